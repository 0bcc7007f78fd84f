' The forms share one display and Form1's default instance, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers shared by the test classes below: a fresh working folder, an encrypted sample zip, and a
''' message pump that runs a form's job to its end.
''' </summary>
Public Module TestFiles
    Public Function NewFolder() As String
        ' A new GUID in "N" format gives each call its own folder, so tests never see each other's
        ' files; the folders are not deleted afterwards.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "rebuild-tests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' An encrypted zip whose first entry is a folder, as zip -r writes it.
    Public Function EncryptedZip(ByVal folder As String, ByVal password As String) As String
        Dim zipPath As String = IO.Path.Combine(folder, "secret.zip")
        Using zip As New ZipFile()
            zip.AddDirectoryByName("sub")
            ' DotNetZip applies Password only to entries added after it is set, so the "sub"
            ' folder entry stays plain while sub/b.txt is encrypted.
            zip.Password = password
            zip.AddEntry("sub/b.txt", "beta")
            zip.Save(zipPath)
        End Using
        Return zipPath
    End Function

    ' Starts a job and pumps messages until it is done, answering OK to every dialog but Form1
    ' as a user would.
    Public Sub RunUntil(ByVal start As Action, ByVal done As Func(Of Boolean))
        ' BackgroundWorker raises its completion event through the context current when it starts,
        ' so installing this one makes RunWorkerCompleted arrive on this thread during DoEvents
        ' instead of on a pool thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' This timer ticks only while the loop below pumps messages; setting DialogResult on a
        ' modal dialog closes it, as clicking OK would.
        Using answer As New Timer With {.Interval = 200}
            AddHandler answer.Tick, Sub()
                                        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            ' Form1 is spared because its own closing or disposal
                                            ' is what some callers wait for.
                                            If Not TypeOf dialog Is Rebuild.Form1 Then dialog.DialogResult = DialogResult.OK
                                        Next
                                    End Sub
            answer.Start()
            start()
            Dim watch As Stopwatch = Stopwatch.StartNew()
            ' The loop gives up after 30 seconds without raising, so each caller must assert on
            ' its own condition to detect a hang.
            While Not done() And watch.Elapsed.TotalSeconds < 30
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        End Using
    End Sub
End Module

Public Class RebuildTests
    <Fact>
    Public Sub ConcatenateFilesJoinsThePartsInTheOrderGiven()
        Dim folder As String = NewFolder()
        Dim parts As New List(Of String)
        ' The names are out of alphabetical order and each file holds its name twice, so "bbaacc"
        ' can only come from joining in the order given.
        For Each name As String In {"b", "a", "c"}
            parts.Add(IO.Path.Combine(folder, name))
            IO.File.WriteAllText(parts.Last(), name & name)
        Next
        Dim joined As String = IO.Path.Combine(folder, "joined.zip")
        ' A stale output file is written first; the expected text shows ConcatenateFiles
        ' overwrites it rather than appending.
        IO.File.WriteAllText(joined, "left by a run that was stopped")

        Using form As New Rebuild.Form1()
            form.ConcatenateFiles(joined, parts.ToArray())
        End Using

        Assert.Equal("bbaacc", IO.File.ReadAllText(joined))
    End Sub

    <Fact>
    Public Sub RebuildJoinsElevenPartsInNumberOrderAndUnzipsThem()
        Dim folder As String = NewFolder()
        ' Three thousand comma-separated numbers make the zip large enough to cut into eleven
        ' pieces.
        Dim text As String = String.Join(",", Enumerable.Range(0, 3000))
        Dim zipPath As String = IO.Path.Combine(NewFolder(), "data.zip")
        Using zip As New ZipFile()
            zip.AddEntry("a.txt", text)
            zip.Save(zipPath)
        End Using
        ' part0 to part10: as text, part10 would sort before part2.
        Dim bytes As Byte() = IO.File.ReadAllBytes(zipPath)
        ' Adding one after integer division makes eleven slices cover every byte: for 1000 bytes,
        ' size is 91 and 11 × 91 = 1001; the last slice may be short.
        Dim size As Integer = bytes.Length \ 11 + 1
        For part As Integer = 0 To 10
            IO.File.WriteAllBytes(IO.Path.Combine(folder, "data.zip.part" & part), bytes.Skip(part * size).Take(size).ToArray())
        Next

        Dim startFolder As String = Environment.CurrentDirectory
        ' The form is run with the part folder as the working directory, and the asserts below
        ' look for its output there.
        Environment.CurrentDirectory = folder
        Dim form As New Rebuild.Form1()
        Try
            ' Showing Form1 starts the whole job; the form disposes itself when finished, which
            ' ends the pump.
            RunUntil(AddressOf form.Show, Function() form.IsDisposed)
        Finally
            Environment.CurrentDirectory = startFolder
        End Try

        Assert.Equal(text, IO.File.ReadAllText(IO.Path.Combine(folder, "a.txt")))
        ' Only the extracted file remains, so the parts and the joined zip must have been removed.
        Assert.Equal({"a.txt"}, IO.Directory.GetFiles(folder).Select(AddressOf IO.Path.GetFileName))
    End Sub

    <Fact>
    Public Sub AFailedStageKeepsItsPartsOrZip()
        Dim folder As String = NewFolder()
        Dim part As String = IO.Path.Combine(folder, "data.zip.part1")
        IO.File.WriteAllText(part, "first part")
        Dim zipPath As String = EncryptedZip(folder, "secret")
        ' The merge meets a part that is gone; the unzip gets a wrong password.
        For Each args As Rebuild.Form1.WorkerOptions In {
            New Rebuild.Form1.WorkerOptions With {.Action = "MergeFiles", .ArquivoZipX = IO.Path.Combine(folder, "data.zip"), .DestPathX = folder, .SpliFiles = {part, IO.Path.Combine(folder, "data.zip.part2")}},
            New Rebuild.Form1.WorkerOptions With {.Action = "UnzipFile", .ArquivoZipX = zipPath, .DestPathX = folder}}
            Using form As New Rebuild.Form1()
                Dim done As Boolean = False
                ' Added after the form's own handler, so it runs once that handler has finished.
                AddHandler form.BW.RunWorkerCompleted, Sub() done = True
                form.Password = "wrong"
                form.Args = args
                ' RunUntil pumps messages so the completion handler can run here and any error
                ' dialog it opens is answered.
                RunUntil(Sub() form.BW.RunWorkerAsync(args), Function() done)
                Assert.True(done, "the completion handler did not finish")
            End Using
        Next

        ' Neither failure may delete its input: the part and the zip must both survive.
        Assert.True(IO.File.Exists(part))
        Assert.True(IO.File.Exists(zipPath))
    End Sub

    <Fact>
    Public Sub WorkerExtractsEveryEntryAndSkipsOneThatClimbsOut()
        Dim folder As String = NewFolder()
        Dim dest As String = IO.Path.Combine(folder, "out")
        IO.Directory.CreateDirectory(dest)
        Dim zipPath As String = IO.Path.Combine(folder, "data.zip")
        Using zip As New ZipFile()
            zip.AddEntry("a.txt", "alpha")
            zip.AddEntry("sub/b.txt", "beta")
            ' An entry whose path climbs above the destination folder.
            zip.AddEntry("../x.txt", "escaped")
            zip.Save(zipPath)
        End Using

        ' DoWork runs on a pool thread, so a wait handle is enough here and no message pump is
        ' needed.
        Using form As New Rebuild.Form1(), done As New Threading.ManualResetEvent(False)
            ' Added after the form's own handler, so it runs once that handler has finished.
            AddHandler form.BW.DoWork, Sub() done.Set()
            form.Args = New Rebuild.Form1.WorkerOptions With {.Action = "UnzipFile", .ArquivoZipX = zipPath, .DestPathX = dest}
            form.BW.RunWorkerAsync(form.Args)
            Assert.True(done.WaitOne(30000), "the worker did not finish")
        End Using

        Assert.Equal("alpha", IO.File.ReadAllText(IO.Path.Combine(dest, "a.txt")))
        Assert.Equal("beta", IO.File.ReadAllText(IO.Path.Combine(dest, "sub", "b.txt")))
        ' The climbing entry must land neither in the parent folder nor, flattened, in the
        ' destination.
        Assert.False(IO.File.Exists(IO.Path.Combine(folder, "x.txt")))
        Assert.False(IO.File.Exists(IO.Path.Combine(dest, "x.txt")))
    End Sub
End Class

Public Class PasswordTests
    <Fact>
    Public Sub CheckZipPasswordTellsAWrongPasswordFromTheRightOne()
        Dim folder As String = NewFolder()
        Dim zipPath As String = EncryptedZip(folder, "secret")
        Dim plainPath As String = IO.Path.Combine(folder, "plain.zip")
        Using zip As New ZipFile()
            zip.AddEntry("a.txt", "alpha")
            zip.Save(plainPath)
        End Using

        Using form As New Rebuild.Form1()
            ' An encrypted zip rejects both an empty and a wrong password, while a plain zip
            ' accepts an empty one.
            Assert.False(form.CheckZipPassword(zipPath, ""))
            Assert.False(form.CheckZipPassword(zipPath, "wrong"))
            Assert.True(form.CheckZipPassword(zipPath, "secret"))
            Assert.True(form.CheckZipPassword(plainPath, ""))
        End Using
    End Sub

    <Fact>
    Public Sub InputPassStaysOpenOnAWrongPasswordAndClosesWithOKOnTheRightOne()
        ' InputPass reads Lang and Args from Form1's default instance, so they are set there and
        ' not on a new form.
        Dim main As Rebuild.Form1 = Global.Rebuild.My.MyProject.Forms.Form1
        ' Lang 1 selects the English texts asserted below.
        main.Lang = 1
        ' The dialog checks the typed password against the zip named in ArquivoZipX.
        main.Args = New Rebuild.Form1.WorkerOptions With {.ArquivoZipX = EncryptedZip(NewFolder(), "secret")}

        Using dialog As New Rebuild.InputPass()
            dialog.Show()
            dialog.Pass_TextBox.Text = "wrong"
            dialog.OK_Button.PerformClick()
            Assert.Equal(" *** Wrong password ***", dialog.PassError_Label.Text)
            Assert.True(dialog.Visible)

            dialog.Pass_TextBox.Text = "secret"
            dialog.OK_Button.PerformClick()
            ' A correct password sets DialogResult to OK, which hides a dialog shown modelessly.
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.False(dialog.Visible)
        End Using
        ' The accepted password is handed back through the default Form1's Password.
        Assert.Equal("secret", main.Password)
    End Sub
End Class

Public Class LanguageTests
    <Fact>
    Public Sub InputPassTextsFollowForm1Lang()
        ' Lang 2 selects the French texts; the default instance is shared state, so each test sets
        ' the Lang it needs.
        Global.Rebuild.My.MyProject.Forms.Form1.Lang = 2

        Using dialog As New Rebuild.InputPass()
            dialog.Show()
            Assert.Equal("Tapez le mot de passe:", dialog.EnterPass_label.Text)
            Assert.Equal("Annuler", dialog.Cancel_Button.Text)
            Assert.Equal("Afficher les caractères", dialog.ShowChars_CheckBox.Text)
        End Using
    End Sub
End Class
