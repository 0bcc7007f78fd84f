Imports Ionic.Zip
Imports System.ComponentModel


Public Class Form1
    ''' <summary>
    ''' Index 0 to 3 into every T_ translation array.
    ''' </summary>
    Public Lang As Integer
    Public TotalBytesToProcess As Long = 0
    Public TotalBytesProcessed As Long = 0
    Public Password As String = ""

    Public Args As WorkerOptions
    ''' <summary>
    ''' Carries the stage name and paths between the form and the worker through both stages.
    ''' </summary>
    Public Class WorkerOptions
        Public Action As String
        Public DestPathX As String
        Public ArquivoZipX As String
        Public SpliFiles() As String
    End Class
    Public Myname As String = "Rebuild"


    ' User's language translations
    Private T_Rebuild() As String = {"Reconstituir", "Rebuild", "Reconstituer", "Reconstituir"}
    Public T_RebuildSplitedFiles() As String = {"Reconstrução de ficheiros divididos por Pack", _
                                                "Rebuilding of files splitted by Pack", _
                                                "Reconstruction de fichiers fractionnés par Pack", _
                                                "Reconstrucción de archivos divididos por Pack"}
    Public T_SplittedFilesFound() As String = {"Não foram encontrados ficheiros divididos por Pack!", _
                                               "No Pack Split Files Found!", _
                                               "Aucun fichier divisé par Pack trouvé!", _
                                               "¡No se encontraron archivos divididos por Pack!"}
    Public T_RebuildFinished() As String = {"Reconstrução terminada com êxito!", _
                                            "Rebuild completed successfully!", _
                                            "Reconstruction terminée avec succès!", _
                                            "¡Reconstrucción completada con éxito!"}
    Public T_Unzipping() As String = {"Descompactando", "Unzipping", "Décompresser", "Descomprimiendo"}
    Public T_Adding() As String = {"Adicionando", "Adding", "Ajouter", "Añadiendo"}
    Public T_To() As String = {"a", "to", "à", "a"}
    Public T_Cancel() As String = {"Cancelar", "Cancel", "Annuler", "Cancelar"}

    Public T_CancelingRunningProcess() As String = {"Cancelar o procedimento em curso?", _
                                                    "Cancel the ongoing procedure?", _
                                                    "Annuler la procédure en cours?", _
                                                    "¿Cancelar el procedimiento en curso?"}
    Public T_SearchFolder() As String = {"Procurar/criar pasta para guardar os ficheiros reconstruidos", _
                               "Browse/Create Folder to Save Rebuilt Files", _
                               "Parcourir/Créer un dossier pour enregistrer les fichiers reconstruits", _
                               "Buscar/crear carpeta para guardar archivos reconstruidos"}

    ' WORKER BW DO WORK: MERGES SPLITED FILES or UNZIP A ZIP file with password
    Private Sub BW_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        ' e.Argument is an Object, so these member accesses are late-bound and need Option Strict
        ' Off.
        If e.Argument.Action = "MergeFiles" Then
            ConcatenateFiles(e.Argument.ArquivoZipX, e.Argument.SpliFiles)

        ElseIf e.Argument.Action = "UnzipFile" Then
            ' UNZIP Source File with pass
            TotalBytesToProcess = 0
            TotalBytesProcessed = 0

            Using MyZip As ZipFile = ZipFile.Read(e.Argument.ArquivoZipX)

                ' Get Total Bytes To Unzip
                For Each entry As ZipEntry In MyZip.Entries
                    ' The sum of uncompressed sizes is the denominator for unzip progress.
                    TotalBytesToProcess += entry.UncompressedSize
                Next

                AddHandler MyZip.ExtractProgress, AddressOf MyZip_ExtractProgress

                ' Extract zip with right encoding for file names
                MyZip.AlternateEncoding = System.Text.Encoding.GetEncoding("UTF-8")
                MyZip.AlternateEncodingUsage = ZipOption.AsNecessary

                ' Delete tmp file if it exists
                For Each entry As ZipEntry In MyZip.Entries
                    Dim entryPath As String = e.Argument.DestPathX & "\" & entry.FileName.Replace("/", "\")
                    ' Entries whose name resolves outside DestPathX, for example through "..", are
                    ' not extracted.
                    If Not IsInsideFolder(e.Argument.DestPathX, entryPath) Then Continue For

                    Dim tmpFile As String = entryPath & ".tmp"
                    If IO.File.Exists(tmpFile) Then IO.File.Delete(tmpFile)

                    entry.ExtractWithPassword(e.Argument.DestPathX, ExtractExistingFileAction.OverwriteSilently, Password)
                Next

                RemoveHandler MyZip.ExtractProgress, AddressOf MyZip_ExtractProgress

            End Using
        End If
    End Sub


    ' Checks that a path resolves to a location under the given folder
    Private Function IsInsideFolder(ByVal BaseFolder As String, ByVal FilePath As String) As Boolean
        Try
            Dim fullBase As String = IO.Path.GetFullPath(BaseFolder)
            ' Without the trailing separator, "C:\Out" would also match "C:\Outside\file".
            If Not fullBase.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then fullBase &= IO.Path.DirectorySeparatorChar
            Dim fullPath As String = IO.Path.GetFullPath(FilePath)
            ' Case-insensitive because Windows paths are compared without case.
            Return fullPath.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Any path that cannot be resolved counts as outside, so its entry is skipped.
            Return False
        End Try
    End Function


    ' WORKER BW PROGRESS CHANGED
    Private Sub BW_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW.ProgressChanged
        ' ProgressPercentage is an Integer, so callers send percent times ten to keep one decimal.
        ' For example 374 becomes 37.4, and the bar is 4.5 pixels per percent, so 100% is 450
        ' pixels wide.
        Dim Percent As Single = e.ProgressPercentage / 10
        LabelProgress.Width = 4.5 * Percent
        Dim ProgPercent As String = Percent.ToString("0.0")
        ' Keeps a full bar as "100" instead of "100.0".
        If Percent >= 100 Then ProgPercent = "100"
        LabelStatus.Text = CStr(e.UserState)
        LabelPercentage.Text = ProgPercent & "%"
    End Sub


    ' BW RUN WORKER COMPLETE
    Private Sub BW_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' A stage that failed keeps its input: the parts or the zip are not deleted and no
        ' success is shown.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, T_Rebuild(Lang), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End If

        ' Args is the same object given to the worker. Its Action decides which stage just
        ' finished.
        If (Args.Action = "MergeFiles") Then
            ' Remove Spliited Files from Target Folder
            For Each SpliFile As String In Args.SpliFiles
                ' Parts are deleted before the password prompt, so cancelling that prompt leaves
                ' only the joined zip.
                If IO.File.Exists(SpliFile) Then IO.File.Delete(SpliFile)
            Next

            ' Clean up
            LabelPercentage.Text = ""
            LabelStatus.Text = ""
            LabelProgress.Width = 0

            ' Start UNZIP File
            Password = ""

            ' Check if File has Password
            If CheckZipPassword(Args.ArquivoZipX, Password) = False Then
                Dim result As DialogResult = InputPass.ShowDialog()

                If result = System.Windows.Forms.DialogResult.Cancel Then
                    Close()
                    Exit Sub
                End If
            End If

            ' Switching Action makes the next completion run the final branch.
            Args.Action = "UnzipFile"
            ' The worker can be restarted here because it is no longer busy once
            ' RunWorkerCompleted is raised.
            BW.RunWorkerAsync(Args)

        ElseIf (Args.Action = "UnzipFile") Then
            LabelPercentage.Text = "100%"
            LabelProgress.Width = Panel1.Width

            My.Computer.Audio.Play(My.Resources.Success, AudioPlayMode.Background)

            ' Delete Zip File
            If IO.File.Exists(Args.ArquivoZipX) Then IO.File.Delete(Args.ArquivoZipX)

            ' Present Message
            MessageBox.Show(T_RebuildFinished(Lang), T_Rebuild(Lang), MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Open Results Folder
            OpenOrRestoreMinimizedExplorerWindow(Args.DestPathX)

            ' Job Done. Close
            Close()
        End If
    End Sub

    ' CONCATENATE Splited FILEs
    Sub ConcatenateFiles(ByVal OutputFile As String, ByVal InputFiles() As String)
        ' Set Buffer
        Dim BUFFER_SIZE As Integer = 8192
        Dim buffer(BUFFER_SIZE - 1) As Byte
        Dim bytesread As Integer

        ' Count DONE BYTES
        Dim BytesDone As Long = 0

        ' Calculates TOTAL BYTE TO PROCESS
        Dim TotalBytes As Long = 0
        For Each SpliFile As String In InputFiles
            Dim fi As New IO.FileInfo(SpliFile)
            TotalBytes += fi.Length
        Next

        ' START PROCESSING
        Using output As New IO.FileStream(OutputFile, IO.FileMode.Create, IO.FileAccess.Write)
            ' Parts are written in array order, which is the sorted order built in Form1_Load.
            For Each InputFile As String In InputFiles
                Using input As New IO.FileStream(InputFile, IO.FileMode.Open)

                    Do
                        bytesread = input.Read(buffer, 0, buffer.Length)
                        If bytesread > 0 Then
                            output.Write(buffer, 0, bytesread)
                        End If
                        BytesDone += bytesread


                        ' VB "/" divides as Double, so 3,000 of 8,000 bytes gives 37.5 * 10 = 375
                        ' before conversion to Integer.
                        BW.ReportProgress((BytesDone * 100 / TotalBytes) * 10, _
                                          T_Adding(Lang) & " " & ControlChars.Quote & _
                                          IO.Path.GetFileName(InputFile) & ControlChars.Quote & " " & _
                                          T_To(Lang) & " " & ControlChars.Quote & _
                                          IO.Path.GetFileName(OutputFile) & ControlChars.Quote & "...")
                    Loop While (bytesread > 0)

                End Using
            Next
        End Using

        ' Wait until File is Released
        While Not IO.File.Exists(OutputFile)
            Threading.Thread.Sleep(100)
        End While
    End Sub


    ' UNZIP PROGRESS WORK
    Private Sub MyZip_ExtractProgress(sender As Object, e As ExtractProgressEventArgs)
        If e.BytesTransferred > 0 Then
            ' The numerator is all bytes of finished entries plus the bytes of the current entry
            ' so far, so the bar keeps rising across entries.
            BW.ReportProgress(((TotalBytesProcessed + e.BytesTransferred) * 100 / TotalBytesToProcess) * 10, _
                              T_Unzipping(Lang) & ": " & ControlChars.Quote & _
                              e.CurrentEntry.FileName & ControlChars.Quote & "...")

            ' An entry's size is added to the running total only once, on the event where it is
            ' complete, so it is not counted twice.
            If e.BytesTransferred = e.TotalBytesToTransfer Then TotalBytesProcessed += e.TotalBytesToTransfer
        End If
    End Sub


    ' CANCEL BY USER
    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Dim result As DialogResult = MessageBox.Show(T_CancelingRunningProcess(Lang), T_Rebuild(Lang), _
                                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = System.Windows.Forms.DialogResult.Yes Then Close()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Language =======================================================================================
        ' 0 = Portuguese
        ' 1 = English
        ' 2 = French
        ' 3 = Spanish
        Lang = 1
        ' Any culture other than pt, fr or es keeps English. The indices match the order of every
        ' T_ array.
        Select Case System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName
            Case "pt" : Lang = 0
            Case "fr" : Lang = 2
            Case "es" : Lang = 3
        End Select

        Me.Text = T_RebuildSplitedFiles(Lang)
        Cab_Label.Text = T_RebuildSplitedFiles(Lang)
        Cancel_Button.Text = T_Cancel(Lang)


        LabelPercentage.Text = ""
        LabelStatus.Text = ""
        LabelProgress.Width = 0

        ' Check if exists FILE.PARTx in Dest Path
        Dim DestPath As String = System.Environment.CurrentDirectory
        Dim SplitFiles As New List(Of String)

        ' Get Files
        Dim arrFiles As String() = System.IO.Directory.GetFiles(DestPath)
        If arrFiles.Length > 0 Then
            Dim NameCheck As String = ""

            ' Go thru string
            For Each Fichero As String In arrFiles

                ' Check if this File has Part Extension
                If System.IO.Path.GetExtension(Fichero).StartsWith(".part") And SplitFiles.Count = 0 Then

                    ' Check if All other Files of this FILE(.part0, part1, etc) exist in directory
                    ' CHECK if SPLIT FILES EXIST in current directory
                    NameCheck = System.IO.Path.GetFileNameWithoutExtension(Fichero)
                    SplitFiles.Add(Fichero)

                    ' Add other files if they exist
                Else
                    If (SplitFiles.Count > 0 And System.IO.Path.GetExtension(Fichero).StartsWith(".part") And _
                        System.IO.Path.GetFileNameWithoutExtension(Fichero) = NameCheck) Then

                        SplitFiles.Add(Fichero)
                    End If
                End If
            Next
        End If

        ' If Any Split File Found
        If SplitFiles.Count = 0 Then
            My.Computer.Audio.Play(My.Resources.Canceled, AudioPlayMode.Background)

            ' Present Message
            MessageBox.Show(T_SplittedFilesFound(Lang), T_Rebuild(Lang), MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Job Done. Close
            Close()
        Else

            ' Sort Split Files by the number after ".part", so part10 comes after part9
            SplitFiles = SplitFiles.OrderBy(Function(part) Val(IO.Path.GetExtension(part).Substring(5))).ToList()

            ' Ask for TARGET Folder
            Dim TargetFolder As String = BrowseFolderDialog(DestPath)

            ' If none, then quit
            If TargetFolder = "" Then
                Close()
                Exit Sub
            End If

            ' START CONCATENATE
            Dim ZipFileX As String = TargetFolder & "\" & System.IO.Path.GetFileNameWithoutExtension(SplitFiles(0))
            ' Refresh repaints the form before the worker starts.
            System.Threading.Thread.Sleep(100)
            Me.Refresh()

            Args = New WorkerOptions With {.Action = "MergeFiles", .ArquivoZipX = ZipFileX, .DestPathX = TargetFolder, .SpliFiles = SplitFiles.ToArray}
            BW.RunWorkerAsync(Args)

        End If
    End Sub

    ' File CONTAINs PASSWORD ?
    Public Function CheckZipPassword(filename As String, password As String) As Boolean
        Dim result As Boolean
        Try
            Using zip As ZipFile = ZipFile.Read(filename)
                zip.AlternateEncoding = System.Text.Encoding.GetEncoding("UTF-8")
                zip.AlternateEncodingUsage = ZipOption.Always

                'Read the first encrypted entry and extract it:
                Dim testEntry As ZipEntry = Nothing
                ' Folders carry no data to test, so the first encrypted file is taken. If there is
                ' none, nothing is extracted and the result is True.
                testEntry = zip.Entries.FirstOrDefault(Function(entry) entry.IsDirectory = False And entry.UsesEncryption)
                If (testEntry IsNot Nothing) Then
                    ' Extracting to Stream.Null checks the password and throws the decrypted data
                    ' away.
                    testEntry.ExtractWithPassword(IO.Stream.Null, password)
                End If
            End Using
            result = True
        Catch ex As BadPasswordException
            ' Only a wrong password gives False. Other read errors are not caught here.
            result = False
        End Try
        Return result
    End Function

    ' Select target Folder
    Private Function BrowseFolderDialog(ByVal SelPath As String) As String
        Using FBDialog As New FolderBrowserDialog
            With FBDialog
                .Description = T_SearchFolder(Lang)
                .RootFolder = Environment.SpecialFolder.Desktop
                .SelectedPath = SelPath
                .ShowNewFolderButton = True

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Return .SelectedPath
                Else
                    Return ""
                End If
            End With
        End Using
    End Function

    ' Close Worker if BUSY
    Private Sub Form1_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If BW.IsBusy Then BW.CancelAsync()
    End Sub

    ' Handle Windows Explorer
    Friend Declare Function ShowWindow Lib "user32.dll" _
       (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

    ' Opens Folder in Explorer No existing One or Restores it if minimized
    Private Sub OpenOrRestoreMinimizedExplorerWindow(ByVal FolderPath As String)
        Dim LocationFolder As String = ""

        ' Reference http://msdn.microsoft.com/en-us/library/aa752084(VS.85).aspx.
        ' Note that this page unhelpfully fails to mention that ShellWindows is a
        ' collection, as you can clearly see by its name and the code sample, but it
        ' does not clarify which objects it contains.

        Dim x As New SHDocVw.ShellWindows
        For Each Xpl As Object In x
            ' We look for Explorer objects that have "explorer.exe" in their FullName.
            ' This is not the same as "Windows Explorer" [sic] as it appears in Task Manager
            ' (the latter has a path of "%windir%explorer.exe", while the former has that
            ' expanded to "c:\windows\explorer.exe", where c: is the drive where WIndows resides).
            ' This code prevents us from seeing shell instances that aren't really those.
            Dim ExplorerWindow As SHDocVw.InternetExplorer = TryCast(Xpl, SHDocVw.InternetExplorer)
            If ExplorerWindow.FullName.IndexOf("explorer.exe", StringComparison.InvariantCultureIgnoreCase) > -1 Then
                LocationFolder = ExplorerWindow.LocationURL.Remove(0, 8).Replace("/", "\")

                If LocationFolder = FolderPath Then
                    ' 9 is SW_RESTORE, which brings a minimized window back.
                    ShowWindow(ExplorerWindow.HWND, 9)
                    Exit Sub
                End If
            End If
        Next Xpl

        ' Used only when no open Explorer window already shows FolderPath.
        Process.Start("explorer.exe", "/root," & FolderPath)
    End Sub
End Class
