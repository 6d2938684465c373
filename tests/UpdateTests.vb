''' <summary>
''' J2, J3, J30 and J33 against the update stand-in, which serves what each test writes below
''' $STUB_FOLDER/update (at start: the same list token and version as the program's own).
''' </summary>
Public Class UpdateTests
    Implements IDisposable

    ''' <summary>
    ''' Five thousand pseudo-random bytes, served as setup.exe or data.bin, that the tests compare
    ''' downloads against byte for byte.
    ''' </summary>
    Private ReadOnly setup(4999) As Byte
    ''' <summary>
    ''' The path where the tests expect the program's setup download to land; Dispose deletes the
    ''' file afterwards.
    ''' </summary>
    Private ReadOnly setupPath As String = IO.Path.Combine(Application.StartupPath, "setup.exe")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from these two served files.
    ''' </summary>
    Public Sub New()
        ' The fixed seed 5 gives the same bytes in every test.
        Call New Random(5).NextBytes(setup)
        ' A test that needs a newer list token or version overwrites this file with its own Serve
        ' call.
        Serve("download/tools/onetcast/latestTPUpdateServer.txt", "0001")
        Serve("download/tools/onetcast/VersionsCheckServer.ddc", "1203" & vbLf)
    End Sub

    ''' <summary>
    ''' Runs after each test and undoes what that test served or downloaded.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deleting the whole served folder stops files from one test reaching the next; the
        ' constructor writes the two baseline files again.
        IO.Directory.Delete(IO.Path.Combine(UI.StubFolder, "update"), True)
        ' Only the J33 tests create this folder, and Directory.Delete throws on a missing folder,
        ' hence the check.
        If IO.Directory.Exists(IO.Path.Combine(UI.StubFolder, "j33")) Then IO.Directory.Delete(IO.Path.Combine(UI.StubFolder, "j33"), True)
        IO.File.Delete(setupPath)
        ' The next start finds the bundled lists again.
        UI.CopyBundledLists()
    End Sub

    ''' <summary>
    ''' Writes one file below StubFolder/update for the server to serve; a String becomes UTF-8
    ''' bytes, and any other content is written as a byte array.
    ''' </summary>
    Private Shared Sub Serve(ByVal path As String, ByVal content As Object)
        Dim file As String = IO.Path.Combine(UI.StubFolder, "update", path)
        ' Creates nested folders such as download/tools/onetcast/0002 on demand.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        If TypeOf content Is String Then content = Text.Encoding.UTF8.GetBytes(content)
        IO.File.WriteAllBytes(file, content)
    End Sub

    ''' <summary>
    ''' Starts with the update ping aimed at StubIP; the given answers go, in order, to the start's
    ''' windows.
    ''' </summary>
    Private Shared Function Start(ByVal ParamArray answers() As Func(Of Form, DialogResult)) As WindowsApplication1.Form_Main
        Return UI.StartProgram(True, answers)
    End Function

    Private Shared Function Reply(ByVal result As DialogResult) As Func(Of Form, DialogResult)
        Return Function(f) result
    End Function

    ''' <summary>Answers No, noting whether the progress window Form5 was still open at the question.</summary>
    Private Shared Function NoteProgressWindow(ByVal open As List(Of Boolean)) As Func(Of Form, DialogResult)
        ' Records at each question whether any Form5 was still visible; the tests expect {False},
        ' meaning exactly one such question, asked after the progress window had gone.
        Return Function(f)
                   open.Add(Application.OpenForms.OfType(Of WindowsApplication1.Form5)().Any(Function(p) p.Visible))
                   Return DialogResult.No
               End Function
    End Function

    <Fact>
    Public Sub J2_new_lists_land_in_TPLists_and_the_new_provider_loads()
        Dim dir As String = "download/tools/onetcast/0002/"
        ' A token above the baseline 0001, so the start offers the list update that is answered
        ' below.
        Serve("download/tools/onetcast/latestTPUpdateServer.txt", "0002")
        Serve(dir & "filelist.txt", "providers.dat" & vbLf & "TPLoad.ini" & vbLf & "Neu.csv" & vbLf)
        Serve(dir & "providers.dat", "Satellit 19.2E" & vbLf & "Kabel" & vbLf & "Neu" & vbLf)
        Serve(dir & "TPLoad.ini", "Satellit 19.2E=Satellit_19_2E.csv" & vbLf & "Kabel=Kabel.csv" & vbLf & "Neu=Neu.csv" & vbLf)
        ' Neu.csv is a copy of the bundled Kabel.csv, so loading Neu gives a known channel count.
        Serve(dir & "Neu.csv", IO.File.ReadAllBytes(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TPLists", "Kabel.csv")))
        Dim shown As String = Nothing
        ' The answers are Yes to the update question, OK to the next window, and then this
        ' function, which reads Form9's label and file list.
        Dim main = Start(Reply(DialogResult.Yes), Reply(DialogResult.OK),
                         Function(f)
                             Dim form9 = DirectCast(f, WindowsApplication1.Form9)
                             shown = form9.Label1.Text & ": " & String.Join(" ", form9.ListBox1.Items.Cast(Of String))
                             Return DialogResult.OK
                         End Function)
        Assert.Equal("Transponderlisten Update: 0002: providers.dat TPLoad.ini Neu.csv", shown)
        Dim channels As Integer
        UI.Do(Sub()
                  ' The test relies on selecting the provider loading its list inside this same UI
                  ' call, so the count is read straight after.
                  main.ComboBox1.SelectedItem = "Neu"
                  channels = main.ListView1.Items.Count
              End Sub)
        Assert.Equal(2, channels)
    End Sub

    <Fact>
    Public Sub J3_a_newer_version_is_offered_and_its_setup_downloaded()
        Serve("download/tools/onetcast/VersionsCheckServer.ddc", "1300" & vbLf)
        Serve("download/tools/onetcast/ver1300/setup.exe", setup)
        Dim progressOpen As New List(Of Boolean)
        ' Yes accepts the newer version, and the next window answers No while noting Form5.
        Start(Reply(DialogResult.Yes), NoteProgressWindow(progressOpen))
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("Neue Version verfügbar..."))
        Assert.Equal(setup, IO.File.ReadAllBytes(setupPath))
        Assert.Equal({False}, progressOpen)
    End Sub

    <Fact>
    Public Sub J30_the_chosen_older_version_is_downloaded()
        ' The folder path that the 0403 entry in Form_OldVersion downloads from.
        Serve("download/tool/cast/ver0403/setup.exe", setup)
        ' No answers are queued, so every start window gets No.
        Dim main = Start()
        Dim progressOpen As New List(Of Boolean)
        UI.Answers.Enqueue(Function(f)
                               Dim old = DirectCast(f, WindowsApplication1.Form_OldVersion)
                               old.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "0403").Selected = True
                               ' The click and the Cancel are posted to run after AnswerModal
                               ' returns; returning None leaves the dialog open until then.
                               old.BeginInvoke(New MethodInvoker(Sub()
                                                                     old.Button1.PerformClick()
                                                                     old.DialogResult = DialogResult.Cancel
                                                                 End Sub))
                               Return DialogResult.None
                           End Function)
        UI.Answers.Enqueue(NoteProgressWindow(progressOpen))
        ' PerformClick runs the menu handler inside Do, while the timer answers its modal windows.
        UI.Do(Sub() main.ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem.PerformClick())
        Assert.Equal(setup, IO.File.ReadAllBytes(setupPath))
        Assert.Equal({False}, progressOpen)
    End Sub

    <Fact>
    Public Sub J33_DownloadFromFileList_then_DownloadFile_with_its_window()
        ' The list names two files; the test later expects filelist.ddc itself not to be left in
        ' dir.
        Serve("lib/filelist.ddc", "version.txt" & vbLf & "data.bin" & vbLf)
        Serve("lib/version.txt", "1300" & vbLf)
        Serve("lib/data.bin", setup)
        Dim dir As String = IO.Path.Combine(UI.StubFolder, "j33")
        IO.Directory.CreateDirectory(dir & "/again")
        Dim url As String = "http://" & UI.StubIP & ":8080/lib"
        UI.Do(Sub()
                  Global.Update.Download.DownloadFromFileList(url, dir, "Liste", True, True)
                  Global.Update.Download.DownloadFile(url & "/data.bin", dir & "/again", "Datei", True, False)
              End Sub)
        Assert.False(IO.File.Exists(dir & "/filelist.ddc"))
        ' Expects "1300" without the trailing line feed that was served.
        Assert.Equal("1300", Global.Update.Download.CheckLocal(dir & "/version.txt"))
        Assert.Equal(setup, IO.File.ReadAllBytes(dir & "/data.bin"))
        Assert.Equal(setup, IO.File.ReadAllBytes(dir & "/again/data.bin"))
    End Sub

    <Fact>
    Public Sub J2_a_listed_file_the_server_lacks_is_reported_and_the_update_kept_for_the_next_start()
        Serve("download/tools/onetcast/latestTPUpdateServer.txt", "0002")
        ' Neu.csv is listed but never served, so its download fails.
        Serve("download/tools/onetcast/0002/filelist.txt", "Neu.csv" & vbLf)
        Start(Reply(DialogResult.Yes))
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("Download abgebrochen...: Beim herunterladen des Updates ist ein Fehler aufgetreten"))
        Assert.DoesNotContain(UI.Seen, Function(s) s.StartsWith("Download beendet..."))
        ' The local token stays 0001, so the next start offers the same update again.
        Assert.Equal("0001", IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "TPLists", "latestTPUpdate.txt"))(0))
        Assert.DoesNotContain(Application.OpenForms.OfType(Of Global.Update.DLStatus)(), Function(f) f.Visible)
    End Sub

    <Fact>
    Public Sub J33_DownloadFromFileList_reports_an_item_the_server_lacks()
        Serve("lib/filelist.ddc", "fehlt.bin" & vbLf & "data.bin" & vbLf)
        Serve("lib/data.bin", setup)
        Dim dir As String = IO.Path.Combine(UI.StubFolder, "j33")
        IO.Directory.CreateDirectory(dir)
        ' UI.Do rethrows what the call threw, wrapped in a new Exception, hence ThrowsAny.
        Assert.ThrowsAny(Of Exception)(Sub() UI.Do(Sub() Global.Update.Download.DownloadFromFileList("http://" & UI.StubIP & ":8080/lib", dir, "Liste", True, True)))
    End Sub

    <Fact>
    Public Sub J33_failed_downloads_into_a_missing_folder_leave_the_server_free_for_the_next()
        Serve("lib/filelist.ddc", "data.bin" & vbLf)
        Serve("lib/data.bin", setup)
        Dim dir As String = IO.Path.Combine(UI.StubFolder, "j33")
        Dim url As String = "http://" & UI.StubIP & ":8080/lib"
        ' Two failures in a row into a missing folder, then a download into an existing folder
        ' must still succeed.
        For i As Integer = 1 To 2
            Assert.ThrowsAny(Of Exception)(Sub() UI.Do(Sub() Global.Update.Download.DownloadFromFileList(url, dir & "/fehlt", "Liste", True, True)))
        Next
        IO.Directory.CreateDirectory(dir)
        UI.Do(Sub() Global.Update.Download.DownloadFromFileList(url, dir, "Liste", True, True))
        Assert.Equal(setup, IO.File.ReadAllBytes(dir & "/data.bin"))
    End Sub

End Class
