' Stand-in for the Windows shell's SHDocVw library (Microsoft Internet Controls), which this
' machine lacks: ShellWindows lists the open Explorer windows, and there are none here.
Namespace SHDocVw

    Public Class ShellWindows
        Implements IEnumerable

        Private ReadOnly OpenWindows As New List(Of InternetExplorer)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return OpenWindows.GetEnumerator()
        End Function
    End Class

    Public Class InternetExplorer
        Public Property FullName As String
        Public Property LocationURL As String
        Public Property HWND As Integer
    End Class
End Namespace
