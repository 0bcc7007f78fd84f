''' <summary>
''' Password dialog for a protected zip archive. Its captions come from four-language arrays indexed
''' by Form1.Lang. The typed text is stored in Form1.Password and then checked with
''' Form1.CheckZipPassword against Form1.Args.ArquivoZipX. Enter or OK runs that check: success
''' closes the dialog with DialogResult OK, while failure shows an error, plays a sound and keeps
''' the dialog open. Escape and Cancel both close with DialogResult Cancel, but only Cancel clears
''' Form1.Password.
''' </summary>
Public Class InputPass
    ''' <summary>
    ''' Each text array holds four translations in the same order, so Form1.Lang must be 0 to 3 or
    ''' the lookups on load throw.
    ''' </summary>
    Dim T_FileProtected() As String = {"Ficheiro protegido por palavra passe.", "Password protected file.", "Fichier protégé par mot de passe.", "Archivo protegido con contraseña."}
    Dim T_EnterPass() As String = {"Escreva a palavra passe:", "Enter password:", "Tapez le mot de passe:", "Escriba la contraseña:"}
    Dim T_ShowChars() As String = {"Mostar caracteres", "Show characters", "Afficher les caractères", "Muestra caracteres"}
    Dim T_PasswordError() As String = {" *** Palavra passe errada ***", " *** Wrong password ***", " *** Mauvais mot de passe ***", " *** Contraseña incorrecta ***"}

    Private Sub InputPass_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = T_FileProtected(Form1.Lang)
        Me.EnterPass_label.Text = T_EnterPass(Form1.Lang)
        Me.Cancel_Button.Text = Form1.T_Cancel(Form1.Lang)
        Me.ShowChars_CheckBox.Text = T_ShowChars(Form1.Lang)
    End Sub
    Private Sub ShowChars_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ShowChars_CheckBox.CheckedChanged
        If ShowChars_CheckBox.Checked Then
            ' An empty PasswordChar shows the typed text, and unchecking the box restores the
            ' masking character.
            Pass_TextBox.PasswordChar = ""
        Else
            Pass_TextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        End If
        Pass_TextBox.Refresh()
        ' Focus goes back to the box so typing continues after the checkbox is clicked.
        Pass_TextBox.Focus()
    End Sub
    Private Sub Pass_TextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Pass_TextBox.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Suppressing the key keeps Enter from reaching the text box.
            e.SuppressKeyPress = True
            CheckPass()
        End If
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True           ' prevent "beep"
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
    Private Sub CheckPass()
        Me.Cursor = Cursors.WaitCursor
        ' The password is stored before it is checked, so a wrong entry stays in Form1.Password
        ' until it is overwritten or Cancel clears it.
        Form1.Password = Pass_TextBox.Text
        If Not Form1.CheckZipPassword(Form1.Args.ArquivoZipX, Form1.Password) Then
            Me.Cursor = Cursors.Default
            PassError_Label.Text = T_PasswordError(Form1.Lang)
            My.Computer.Audio.Play(My.Resources.Canceled, AudioPlayMode.Background)
            ' Refresh repaints the label at once, while this handler is still running.
            PassError_Label.Refresh()
            Pass_TextBox.Focus()
            Pass_TextBox.Select()
        Else
            Me.Cursor = Cursors.Default
            PassError_Label.Text = ""
            PassError_Label.Refresh()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
            Me.Close()
        End If
    End Sub
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Form1.Password = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        CheckPass()
    End Sub
    Private Sub InputPass_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Clears any error text left from an earlier showing of the dialog.
        PassError_Label.Text = ""
        PassError_Label.Refresh()
        Pass_TextBox.Focus()
        Pass_TextBox.Select()
    End Sub
End Class
