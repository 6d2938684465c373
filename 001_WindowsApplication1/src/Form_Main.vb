Imports System.IO
Imports System.Text
Imports Update

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs once when the form loads and drives the whole startup sequence: command-line switches,
    ''' the transponder-list update check, restoring menu and control state from My.Settings,
    ''' clearing temp files, applying the language, the first-run notice, the program version check
    ''' and filling the provider list. Order matters here: the language is normalized before Update
    ''' runs, because Update picks its prompts by comparing that setting with "English" or
    ''' "Deutsch".
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sCommandLine As String()
        sCommandLine = System.Environment.GetCommandLineArgs()

        ' Index 0 of GetCommandLineArgs is the executable path, so only the real arguments from
        ' index 1 on are checked. Matching ignores case through ToLower, and if both switches are
        ' given the later one wins, e.g. "-dc -EC" leaves NoCom False. An unknown argument only
        ' shows a message and the loop goes on.
        For i = 1 To sCommandLine.Length - 1
            Select Case sCommandLine(i).ToLower
                Case "-dc"
                    My.Settings.NoCom = True
                Case "-ec"
                    My.Settings.NoCom = False
                Case Else
                    MessageBox.Show("Unbekannter Parameter:" & vbCrLf & sCommandLine(i), "Unbekannt!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Next
        ' Runs before the menus and controls below are set up, so an accepted list update shows
        ' its download progress and Form9 during startup.
        CheckTPUpdate()

        If My.Settings.Testmode = True Then
            TunerDirectionToolStripMenuItem.PerformClick()
        End If

        ' The nested check covers both values of the Boolean setting, so the menu item's check
        ' state mirrors ChannelSync.
        If My.Settings.ChannelSync = True Then
            KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.CheckState = CheckState.Checked
        Else
            If My.Settings.ChannelSync = False Then
                KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.CheckState = CheckState.Unchecked
            End If
        End If
        ' The four recent-file entries come straight from settings; an empty entry is hidden
        ' below.
        Me.LastOpenDocument1ToolStripMenuItem.Text = My.Settings.LastOpenDocument1
        Me.LastOpenDocument2ToolStripMenuItem.Text = My.Settings.LastOpenDocument2
        Me.LastOpenDocument3ToolStripMenuItem.Text = My.Settings.LastOpenDocument3
        Me.LastOpenDocument4ToolStripMenuItem.Text = My.Settings.LastOpenDocument4
        ' The parent recent-lists menu is enabled or disabled from slot 1 alone; slots 2 to 4 only
        ' toggle their own visibility.
        If LastOpenDocument1ToolStripMenuItem.Text = Nothing Then
            LastOpenDocument1ToolStripMenuItem.Visible = False
            ZuletztGeladeneTransponderlistenToolStripMenuItem.Enabled = False
        Else
            LastOpenDocument1ToolStripMenuItem.Visible = True
            ZuletztGeladeneTransponderlistenToolStripMenuItem.Enabled = True
        End If

        If LastOpenDocument2ToolStripMenuItem.Text = Nothing Then
            LastOpenDocument2ToolStripMenuItem.Visible = False
        Else
            LastOpenDocument2ToolStripMenuItem.Visible = True
        End If
        If LastOpenDocument3ToolStripMenuItem.Text = Nothing Then
            LastOpenDocument3ToolStripMenuItem.Visible = False
        Else
            LastOpenDocument3ToolStripMenuItem.Visible = True
        End If
        If LastOpenDocument4ToolStripMenuItem.Text = Nothing Then
            LastOpenDocument4ToolStripMenuItem.Visible = False
        Else
            LastOpenDocument4ToolStripMenuItem.Visible = True
        End If
        'DEL the old TMP Files
        Dim tmpFiles As String()
        Dim tmpFile As String
        ' GetFiles returns only the files directly inside the tmp folder, so subfolders and their
        ' contents stay in place; each of those files is deleted at every start.
        tmpFiles = Directory.GetFiles(System.Windows.Forms.Application.StartupPath & "\tmp\")
        For Each tmpFile In tmpFiles
            File.Delete(tmpFile)
        Next
        ' Any other or empty language value falls back to "Deutsch", so exactly one of the two
        ' branches below runs and exactly one language menu item ends up checked.
        If My.Settings.language <> "English" And My.Settings.language <> "Deutsch" Then
            My.Settings.language = "Deutsch"
        End If
        If My.Settings.language = "Deutsch" Then
            DeutschToolStripMenuItem.Checked = True
            EnglishToolStripMenuItem.Checked = False
            TranslateToDeutsch()

        End If
        If My.Settings.language = "English" Then
            DeutschToolStripMenuItem.Checked = False
            EnglishToolStripMenuItem.Checked = True
            TranslateToEnglish()
        End If

        ToolTip1.UseAnimation = True
        ToolTip1.ToolTipTitle = "OctopusCast Quick Help" & vbCrLf
        ToolTip1.IsBalloon = True
        ' AutoPopDelay is in milliseconds; the large value keeps each balloon open far longer than
        ' the default.
        ToolTip1.AutoPopDelay = 1000000


        RadioButton1.Checked = True
        TunerAuto.Checked = True
        TestModeAutoCI.Checked = True
        ' The notice appears once: the flag is cleared and saved before Form9 opens, so the notice
        ' does not return on the next start however that dialog is closed.
        If My.Settings.FirstRun = True Then
            MsgBox("Diese Version des Octopus CAST Tools benötigt auf der Octopus NET für spezielle Funktionen die Firmware 1.0.17 ! Sollten Sie eine ältere Firmware verwenden, updaten Sie bitte Ihre Octopus Net über den Menüpunkt ""Update"" im WEB Interface." & vbNewLine & vbNewLine & _
                   "Für ältere Firmwareversionen aktivieren Sie den Kompatibilitätsmodus im Menü ""Optionen""" & vbNewLine & vbNewLine & vbNewLine & _
                   "This version of the Octopus CAST tools needed on the Octopus NET for special functions, the firmware 1.0.17! If you are using an older firmware, please update your Octopus Net via the menu item ""Update"" in the WEB interface." & vbNewLine & vbNewLine & _
                   "For older firmware versions, you can turn on the compatibility mode in menu ""Options"" ", MsgBoxStyle.Information, "Hinweis...")
            My.Settings.FirstRun = False
            My.Settings.Save()
            Form9.ShowDialog()
        End If
        ' Anchors are assigned from raw integers cast to AnchorStyles; the controls given 17 share
        ' one anchoring, and those given 18 share another.
        Button8.Anchor = CType(17, AnchorStyles)
        Button9.Anchor = CType(17, AnchorStyles)
        Button6.Anchor = CType(17, AnchorStyles)
        Button7.Anchor = CType(17, AnchorStyles)
        Button11.Anchor = CType(18, AnchorStyles)
        Button12.Anchor = CType(18, AnchorStyles)
        Button13.Anchor = CType(18, AnchorStyles)
        Button14.Anchor = CType(18, AnchorStyles)
        Button15.Anchor = CType(18, AnchorStyles)
        Button21.Anchor = CType(18, AnchorStyles)
        Label10.Anchor = CType(18, AnchorStyles)
        RadioButton1.Anchor = CType(17, AnchorStyles)
        RadioButton2.Anchor = CType(17, AnchorStyles)
        RadioButton3.Anchor = CType(17, AnchorStyles)
        GroupBox2.Anchor = CType(17, AnchorStyles)
        Label15.Anchor = CType(17, AnchorStyles)
        CheckBox1.Anchor = CType(17, AnchorStyles)
        CheckBox7.Anchor = CType(18, AnchorStyles)
        ComboBox4.Anchor = CType(18, AnchorStyles)
        Button23.Anchor = CType(18, AnchorStyles)
        Button24.Anchor = CType(18, AnchorStyles)
        Label16.Anchor = CType(18, AnchorStyles)
        Label17.Anchor = CType(18, AnchorStyles)
        Label18.Anchor = CType(18, AnchorStyles)
        Label19.Anchor = CType(18, AnchorStyles)
        Label4.Anchor = CType(18, AnchorStyles)
        Label6.Anchor = CType(18, AnchorStyles)
        Label8.Anchor = CType(18, AnchorStyles)
        Label7.Anchor = CType(18, AnchorStyles)
        Label9.Anchor = CType(18, AnchorStyles)
        GroupBox1.Anchor = CType(18, AnchorStyles)
        ComboBox3.Anchor = CType(18, AnchorStyles)
        TextBox7.Anchor = CType(18, AnchorStyles)
        TextBox8.Anchor = CType(18, AnchorStyles)
        TextBox9.Anchor = CType(18, AnchorStyles)
        ' The device address and ID are prefilled with the last saved values.
        TextBox2.Text = My.Settings.ONET_IP
        TextBox5.Text = My.Settings.ONET_ID
        ' This class declares its own Private Sub Update, so this call binds to that method rather
        ' than Control.Update. It runs the online program version check, which may end the process
        ' or start an installer.
        Me.Update()
        ListView1.Sorting = SortOrder.Ascending
        ' The two menu groups exclude each other: the list load/save items are enabled only when
        ' CheckBox1 is checked, and the single-cast items only when it is not.
        If CheckBox1.Checked = False Then
            ListeLadenToolStripMenuItem.Enabled = False
            ListeSpeichernToolStripMenuItem.Enabled = False
            SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Enabled = True
            SingleCastListeSpeichernToolStripMenuItem.Enabled = True
        End If
        If CheckBox1.Checked = True Then
            SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Enabled = False
            SingleCastListeSpeichernToolStripMenuItem.Enabled = False
            ListeLadenToolStripMenuItem.Enabled = True
            ListeSpeichernToolStripMenuItem.Enabled = True
        End If

        ComboBox2.SelectedIndex = 0
        ' Double buffering reduces flicker while Form1_SizeChanged resizes the list views.
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.DoubleBuffered = True

        ' Each line of providers.dat, read as UTF-8, becomes one ComboBox1 entry in file order.
        Dim sr As New StreamReader(Application.StartupPath & "\TPLists\providers.dat", Encoding.UTF8)
        Dim s As String
        Try
            ' The loop is left through the Catch block: at end of file ReadLine returns Nothing,
            ' and ComboBox Items.Add throws ArgumentNullException for a null item.
            Do

                s = sr.ReadLine
                ComboBox1.Items.Add(s)


            Loop Until sr Is Nothing
        Catch ex As Exception
            sr.Close()
        End Try


        sr.Close()

        ' New Bitmap makes a separate copy of the resource image for the picture box, which is
        ' stretched to fit.
        PictureBox1.Image = New Bitmap(My.Resources.logo)
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage


    End Sub

    ''' <summary>
    ''' Compares the transponder-list release named by the update server with the one recorded in
    ''' TPLists\latestTPUpdate.txt and, if the user agrees, downloads every file listed for that
    ''' release. Each failure returns early without rewriting latestTPUpdate.txt, so the same update
    ''' is offered again on the next start.
    ''' </summary>
    Private Sub CheckTPUpdate()
        Dim strChr As String = vbNewLine
        ' When the server cannot be reached, the check is skipped with a warning, and Form1_Load
        ' goes on with the rest of startup.
        If Not Global.Update.Download.InternetConnectionCheck(My.Settings.UpdateServerPing) Then
            MessageBox.Show("Der Updateserver antwortet nicht oder es besteht keine aktive Internetverbindung, bitte überprüfen Sie Ihre Internetverbindung um Updates zu erhalten !" & strChr & strChr & "Ebenso wird zur Nutzung dieses Programmes eine aktive Internetverbindung benötigt ! ", "Updateserver Antwortet nicht...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim file As String
        Dim server As String
        ' The debug flag reads a separate pointer file (.debug instead of .txt), so the two modes
        ' can point at different release folders.
        If DebugModeTPListsUpdate Then
            server = Global.Update.Download.CheckServer("http://" & My.Settings.UpdateServer & "/download/tools/onetcast/latestTPUpdateServer.debug")
        Else
            server = Global.Update.Download.CheckServer("http://" & My.Settings.UpdateServer & "/download/tools/onetcast/latestTPUpdateServer.txt")
        End If

        Dim sr As New StreamReader(Application.StartupPath & "\TPLists\latestTPUpdate.txt")
        Dim latestTPUpdate As String
        ' Only the first line of the local file is used as the installed release identifier.
        latestTPUpdate = sr.ReadLine
        sr.Close()
        ' In debug mode the local identifier is forced to "0000", so any server identifier that
        ' sorts above it, such as "0001", triggers the offer even when that release is already
        ' installed.
        If DebugModeTPListsUpdate = True Then latestTPUpdate = "0000"
        ' The identifiers are compared as strings, not numbers, so they must have equal length to
        ' order correctly: "0010" > "0009" holds, but "10" > "9" does not.
        If server > latestTPUpdate Then
            If MessageBox.Show("Neue Transponderlisten stehen zum Download bereit" & strChr & strChr & "Möchten Sie diese jetzt herunterladen ?", "Neue Transponderlisten verfügbar...", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Try
                    ' The old list is removed first, so the list read below can only come from
                    ' this download.
                    If IO.File.Exists(Application.StartupPath & "\TPLists\filelist.txt") Then IO.File.Delete(Application.StartupPath & "\TPLists\filelist.txt")
                    Global.Update.Download.DownloadFile("http://" & My.Settings.UpdateServer & "/download/tools/onetcast/" & server & "/filelist.txt", Application.StartupPath & "\TPLists", "", True, False)

                Catch ex As Exception
                    MessageBox.Show("Beim herunterladen des Updates ist ein Fehler aufgetreten !" & strChr & strChr & "Bitte kontaktieren Sie den Author dieser Software !", "Download abgebrochen...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try

                Try
                    ' Each line of filelist.txt names one file of the release, fetched from the
                    ' server folder named by the release identifier into TPLists.
                    Dim DLCList As New StreamReader(Application.StartupPath & "\TPLists\filelist.txt")
                    Do Until DLCList.Peek < 0
                        file = DLCList.ReadLine
                        ' Blank lines are skipped, and so is any line with a directory part, such
                        ' as "sub\a.tpl" or "..\x.dat", where GetFileName differs from the line;
                        ' so every download lands directly in TPLists.
                        If file = "" OrElse Path.GetFileName(file) <> file Then Continue Do
                        ' An existing copy is deleted before the new file is fetched in its place.
                        If IO.File.Exists(Application.StartupPath & "\TPLists\" & file) Then IO.File.Delete(Application.StartupPath & "\TPLists\" & file)
                        Global.Update.Download.DownloadFile("http://" & My.Settings.UpdateServer & "/download/tools/onetcast/" & server & "/" & file, Application.StartupPath & "\TPLists\", "Download von: download.example/download... " & vbNewLine & vbNewLine & "Datei: " & file, True, True)
                    Loop
                    DLCList.Close()

                Catch ex As Exception
                    ' The download progress window is closed before the error box, so it does not
                    ' stay open behind the message.
                    Global.Update.Download.DownloadInfoClose()
                    MessageBox.Show("Beim herunterladen des Updates ist ein Fehler aufgetreten !", "Download abgebrochen...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                Global.Update.Download.DownloadInfoClose()
                MessageBox.Show("Das Update wurde erfolgreich heruntergeladen.", "Download beendet...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The server identifier is written only after every file has arrived, which marks
                ' this release as installed so it is not offered again; StreamWriter overwrites
                ' the old content.
                Dim sw As New StreamWriter(Application.StartupPath & "\TPLists\latestTPUpdate.txt")
                sw.WriteLine(server)
                sw.Close()
                ' After a successful list update Form9 is shown, as on the first run.
                Form9.ShowDialog()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resizes controls when the form size changes: half of the extra width beyond the base form
    ''' width goes to each of TextBox1, Button1 and the three list views, and ListView3 also shifts
    ''' right by that half. Extra height goes in full to the three list views. Example: 200 pixels
    ''' wider gives i = 100, so each width grows by 100 and ListView3 moves 100 right; CInt rounds
    ''' halves to even, so 101 extra pixels give 50 and 103 give 52.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Suspending layout groups all size changes into one layout pass when ResumeLayout is
        ' called.
        Me.SuspendLayout()
        Dim i As Integer
        i = Me.Width - Form_Breite
        i = CInt(i / 2)
        TextBox1.Width = Textbox1_Breite + i
        Button1.Width = Button1_Breite + i
        ListView1.Width = Listview1_Breite + i
        ListView2.Width = Listview2_Breite + i
        ListView3.Width = Listview3_Breite + i
        ListView3.Location = New Point(Listview3_X + i, ListView3.Location.Y)
        i = Me.Height - Form_Hoehe
        ListView1.Height = Listview1_Hoehe + i
        ListView2.Height = Listview2_Hoehe + i
        ListView3.Height = Listview3_Hoehe + i
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Downloads sURL over HTTP into strFolder\strFile with no progress display; Update uses it for
    ''' the small version file. On failure it logs the exception and then either ends the program or
    ''' only warns, depending on Hardcore.
    ''' </summary>
    Private Sub DownloadItem(ByVal sURL As String, ByVal strFile As String, ByVal strFolder As String)

        Dim Response As System.Net.HttpWebResponse
        Dim Reader As BinaryReader
        Dim Writer As BinaryWriter
        Dim Stream As FileStream

        'Buffer for reading data
        Dim bytesToRead(1024) As Byte
        Try
            'Stream to the file location on the server

            Response = CType(System.Net.HttpWebRequest.Create(sURL).GetResponse(), System.Net.HttpWebResponse)

            'Streams to the file location locally
            Stream = New FileStream(strFolder + "\" + strFile, FileMode.Create)
            Reader = New BinaryReader(Response.GetResponseStream)

            'Get the actual data
            Writer = New BinaryWriter(Stream)
            ' Chunks of up to 1024 bytes are copied until Read returns 0 at end of stream; the
            ' last Write, with a count of zero, writes nothing.
            Dim readCount As Integer

            Do
                readCount = Reader.Read(bytesToRead, 0, 1024)
                Writer.Write(bytesToRead, 0, readCount)
            Loop While Not readCount = 0
            Writer.Close()
            Reader.Close()
            Stream.Close()


        Catch ex As Exception
            ' The log file is rewritten, not appended to, so DDCGLog.txt holds only the latest
            ' failure with its timestamp.
            Dim sw = New StreamWriter(Application.StartupPath & "\DDCGLog.txt")
            sw.WriteLine(Now & ": " & ex.ToString)
            sw.Close()
            ' Stream and Response are closed here because the exception skipped the normal Close
            ' calls above.
            If Stream IsNot Nothing Then Stream.Close()
            If Response IsNot Nothing Then Response.Close()
            ' With Hardcore set, a failed download is fatal and End stops the process at once;
            ' otherwise only a warning is shown, and the caller continues without a version file.
            If Hardcore = True Then
                MessageBox.Show("Zum Fortfahren benötigen Sie eine aktive Internetverbindung ! Das Programm wird beendet...", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End
            End If
            If Hardcore = False Then
                MessageBox.Show("Updateüberprüfung fehlgeschlagen ! Um automatische Updates zu erhalten, benötigen Sie eine aktive Internetverbindung !", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Does the same HTTP copy as DownloadItem, but for the installer: Form5 shows a progress bar
    ''' and a kilobyte counter, and every failure ends the program after logging.
    ''' </summary>
    Private Sub DownloadItemVersion(ByVal sURL As String, ByVal strFile As String, ByVal strFolder As String)

        Dim Response As System.Net.HttpWebResponse
        Dim Reader As BinaryReader
        Dim Writer As BinaryWriter
        Dim Stream As FileStream

        'Buffer for reading data
        Dim bytesToRead(1024) As Byte
        Form5.Show()
        Form5.ProgressBar1.Value = 0
        Try
            'Stream to the file location on the server
            Dim readCount As Integer
            Response = CType(System.Net.HttpWebRequest.Create(sURL).GetResponse(), System.Net.HttpWebResponse)
            ' The progress bar maximum is the server's Content-Length in bytes, and each chunk
            ' adds its byte count, so the bar is full when all announced bytes have arrived.
            Form5.ProgressBar1.Maximum = CType(Response.ContentLength, Integer)
            'Streams to the file location locally
            Stream = New FileStream(strFolder + "\" + strFile, FileMode.Create)
            Reader = New BinaryReader(Response.GetResponseStream)
            Dim downloadSize As Integer
            Dim max As Integer
            'Get the actual data
            Writer = New BinaryWriter(Stream)

            Do
                ' DoEvents before and after each chunk lets Form5 repaint while the download runs
                ' on the UI thread.
                Application.DoEvents()
                readCount = Reader.Read(bytesToRead, 0, 1024)
                Writer.Write(bytesToRead, 0, readCount)
                Form5.ProgressBar1.Value += readCount
                Form5.ProgressBar1.Update()
                downloadSize = downloadSize + readCount
                ' Kilobytes here are thousands of bytes, rounded by CInt: with 512000 of 2048000
                ' bytes read, the label shows "512 KB von: 2048 KB".
                max = CInt(Response.ContentLength / 1000)
                Form5.Label3.Text = CInt(downloadSize / 1000) & " KB von: " & max & " KB"
                Application.DoEvents()
            Loop While Not readCount = 0
            Writer.Close()
            Reader.Close()
            Stream.Close()
            Form5.Close()

        Catch ex As Exception
            ' As in DownloadItem, the log file is overwritten with only the latest exception.
            Dim sw = New StreamWriter(Application.StartupPath & "\DDCGLog.txt")
            sw.WriteLine(Now & ": " & ex.ToString)
            sw.Close()
            Form5.Close()

            ' Unlike DownloadItem, this path ignores Hardcore, so a failed installer download
            ' always ends the program.
            MessageBox.Show(vbNewLine & ex.Message & vbNewLine & vbNewLine & "Zum Fortfahren benötigen Sie eine aktive Internetverbindung ! Das Programm wird beendet...", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End

        End Try
    End Sub

    ''' <summary>
    ''' Checks the server for a newer program version and, with the user's consent, downloads
    ''' setup.exe and runs it. The steps are: fetch VersionsCheckServer.ddc, compare its first line
    ''' with VersionsCheck, ask, download the installer, ask again, then start setup silently and
    ''' end. With Hardcore on, each refusal ends the program. Exceptions inside the check are
    ''' swallowed, so a missing or unreadable version file lets startup continue.
    ''' </summary>
    Private Sub Update()
        Dim sURL As String
        Dim strFile As String
        Dim strFolder As String
        Dim strVersion As String
        Dim bDownload As Boolean
        sURL = "http://" & My.Settings.UpdateServer & "/download/tools/onetcast/VersionsCheckServer.ddc"
        ' The local file name is the last URL segment, here "VersionsCheckServer.ddc", which is
        ' the name the reader below opens in the startup folder.
        Dim astr As String() = sURL.Split("/")
        strFile = astr(astr.GetUpperBound(0))
        strFolder = Application.StartupPath
        DownloadItem(sURL, strFile, strFolder)
        Try
            Dim sr As New StreamReader(Application.StartupPath & "\VersionsCheckServer.ddc", Encoding.UTF8)
            strVersion = sr.ReadLine
            sr.Close()
            ' The version file is deleted right after reading, so each start fetches it again.
            IO.File.Delete(Application.StartupPath & "\VersionsCheckServer.ddc")
            ' Versions are compared as strings, so they must be formatted to sort correctly as
            ' text.
            If strVersion > VersionsCheck Then

                Dim Update1 As MsgBoxResult
                ' The prompt language follows the setting normalized in Form1_Load; the answer
                ' drives both the download and the Hardcore exit below.
                If My.Settings.language = "Deutsch" Then
                    Update1 = MsgBox("Es ist eine neue Version vorhanden, bitte laden Sie sich die neue Version herunter ! Möchten Sie die neue Version jetzt herunterladen ?", MsgBoxStyle.YesNo, "Neue Version verfügbar...")
                End If
                If My.Settings.language = "English" Then
                    Update1 = MsgBox("For this program is an update available. Please download the latest Version. Do you want start the download now ?", MsgBoxStyle.YesNo, "New version available...")
                End If
                If Update1 = MsgBoxResult.Yes Then
                    Try
                        ' Any previous setup.exe is removed first; a failure here is only shown,
                        ' and the download still goes ahead.
                        If IO.File.Exists(Application.StartupPath & "\setup.exe") Then IO.File.Delete(Application.StartupPath & "\setup.exe")
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                    ' The installer is fetched from a server folder named "ver" followed by the
                    ' version string just read.
                    sURL = "http://" & My.Settings.UpdateServer & "/download/tools/onetcast/ver" & strVersion & "/setup.exe"
                    astr = sURL.Split("/")
                    strFile = astr(astr.GetUpperBound(0))
                    DownloadItemVersion(sURL, strFile, strFolder)
                    Dim Update2 As MsgBoxResult
                    If My.Settings.language = "Deutsch" Then
                        Update2 = MsgBox("Download abgeschlossen !" & vbNewLine & vbNewLine & _
                                         "Soll das Update jetzt ausgeführt werden ?", MsgBoxStyle.YesNo, Nothing)
                    End If
                    If My.Settings.language = "English" Then
                        Update2 = MsgBox("Download Done !" & vbNewLine & vbNewLine & _
                                         "Install the update now ?", MsgBoxStyle.YesNo, Nothing)
                    End If
                    ' Accepting only sets bDownload; the installer is started after the Try block.
                    If Update2 = MsgBoxResult.Yes Then
                        bDownload = True
                    Else
                        ' Declining with Hardcore off leaves setup.exe in the program folder for a
                        ' later run, and the program continues normally.
                        If Hardcore = False Then
                            If My.Settings.language = "Deutsch" Then
                                MsgBox("Das Update kann jederzeit ausgeführt werden. Sie finden die Setup Datei im Programmverzeichnis. Alternativ kann das Update beim nächsten Start von Octopus Cast durchgeführt werden", MsgBoxStyle.Information, Nothing)
                            End If
                            If My.Settings.language = "English" Then
                                MsgBox("The update you can start anytime. You find the setup file in the program directory. Alternatively, the update can be performed at the next start of Octopus Cast", MsgBoxStyle.Information, Nothing)
                            End If
                            Form5.Close()
                        End If
                        ' With Hardcore on, declining the install ends the program; setup.exe
                        ' stays in the program folder.
                        If Hardcore Then
                            If My.Settings.language = "Deutsch" Then
                                MsgBox("Das Update ist erforderlich zur Fortführung des Programmes ! Das Programm wird beendet. Bitte führen Sie im Anschluss die ""Setup.exe"" Datei aus, diese finden Sie im Programmverzeichniss vom Octopus Cast. Alternativ können Sie den Updatevorgang durch erneutes ausführen des Octopus Cast starten !", MsgBoxStyle.Critical, Nothing)
                            End If
                            If My.Settings.language = "English" Then
                                MsgBox("The update is required to continue the program! The program is terminated. Please run as next the "" Setup.exe "" file, this can be found in the program directory of the Octopus Cast. Alternatively you can start the update process after a restart of Octopus Cast!", MsgBoxStyle.Critical, Nothing)
                            End If
                            End
                        End If
                    End If
                End If
                ' Refusing the download itself also ends the program when Hardcore is set.
                If Update1 = MsgBoxResult.No And Hardcore Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Das Update ist erforderlich zur Fortführung des Programmes ! Das Programm wird beendet", MsgBoxStyle.Critical, Nothing)
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("The Update is required for continue the program ! The program will now closed.", MsgBoxStyle.Critical, Nothing)
                    End If
                    End
                End If
            End If
        Catch ex As Exception

        End Try
        ' setup.exe is started with /SILENT, and End stops this process at once, so the program
        ' does not keep running alongside the installer.
        If bDownload Then
            If My.Settings.language = "Deutsch" Then
                MsgBox("Das Update wird jetzt gestartet, bitte starten Sie im Anschluss das Programm neu !", MsgBoxStyle.Information, Nothing)
            End If
            If My.Settings.language = "English" Then
                MsgBox("The Update will in the next Step installed, please start after the installation process the program again !", MsgBoxStyle.Information, Nothing)
            End If
            Dim Proc As New Process
            Proc.StartInfo.FileName = Application.StartupPath & "\setup.exe"
            Proc.StartInfo.Arguments = "/SILENT"
            Proc.Start()
            End
        End If
    End Sub

End Class
