''' <summary>
''' Steps the project, exit, address and option tests share: starting and restarting the program,
''' answering its file dialogs, and putting channels into the output list as the user does.
''' </summary>
Friend Module ProjectSteps

    ''' <summary>A satellite list with two channels on one transponder (11494 H) and one on another.</summary>
    Private ReadOnly TwoTransponders As String() = {
        "root" & String.Concat(Enumerable.Repeat(vbTab & "0", 30)),
        "1 0 Das_Erste 1 0 0 0 11494 h 22000 0 5102 5101 5100 5101 0 5104 10301 1019 0 1 0 1 0 0 0 0 0 0 0 0",
        "2 0 Phoenix 1 0 0 0 11494 h 22000 0 5122 5121 5120 5121 0 0 10302 1019 0 1 0 1 0 0 0 0 0 0 1 0",
        "3 0 ZDF 1 0 0 0 11953 h 27500 0 110 110 100 110 0 130 28006 1079 0 1 0 0 0 0 0 0 0 0 2 0"}

    ''' <summary>Starts the program again with the settings it saved, the update server kept off.</summary>
    Function Restart() As WindowsApplication1.Form_Main
        ' Unlike the fresh starts elsewhere, this passes keepSettings:=True, so the next start
        ' reads back what the previous one saved; callers must replace their old main with the
        ' form it returns.
        Return UI.StartProgram(keepSettings:=True)
    End Function

    ''' <summary>Answers the next file dialog by typing the path and pressing Save or Open.</summary>
    Sub AnswerFile(ByVal path As String)
        ' Answers are taken in queue order by the windows the program opens next, so an answer
        ' must be queued before the click that opens its dialog, and two AnswerFile calls serve a
        ' save and a later load in that order.
        UI.Answers.Enqueue(UI.PickFile(path))
    End Sub

    ''' <summary>Answers the next Dialog7 (name of a list) with the name.</summary>
    Sub AnswerListName(ByVal name As String)
        ' The cast throws InvalidCastException if the next window is not a Dialog7, so the queue
        ' has to follow the exact order in which the program opens its windows.
        UI.Answers.Enqueue(Function(f)
                               CType(f, WindowsApplication1.Dialog7).TextBox1.Text = name
                               Return DialogResult.OK
                           End Function)
    End Sub

    ''' <summary>A new empty folder for the files a test saves.</summary>
    Function NewFolder() As String
        ' The "N" format writes the Guid as 32 hex digits without hyphens, so each call gets its
        ' own folder under the temp path and tests never read each other's files.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "onet-proj-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Opens TwoTransponders through Datei > Öffne Transponderliste aus Datei. UI thread.</summary>
    Sub OpenTwoTransponders(ByVal main As WindowsApplication1.Form_Main)
        ' Runs inside UI.Do by its callers: it clicks the menu item directly and queues the file
        ' answer right before.
        Dim file = IO.Path.Combine(NewFolder(), "two.csv")
        ' The literals use spaces as separators for readability: each space becomes a tab and then
        ' each underscore a space, so "Das_Erste" ends up as the single field "Das Erste"; the
        ' root line already uses vbTab and has no spaces to change.
        IO.File.WriteAllLines(file, TwoTransponders.Select(Function(l) l.Replace(" ", vbTab).Replace("_", " ")))
        AnswerFile(file)
        main.ÖffneTransponderlisteAusDateiToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>Selects each named channel in ListView1 and presses Button8. UI thread.</summary>
    Sub Add(ByVal main As WindowsApplication1.Form_Main, ByVal ParamArray names() As String)
        For Each name In names
            ' Clearing first makes each Button8 press move exactly one channel, so the output
            ' order follows the order of the names; First throws if no row of ListView1 has that
            ' text.
            main.ListView1.SelectedItems.Clear()
            main.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = name).Selected = True
            main.Button8.PerformClick()
        Next
    End Sub

    ''' <summary>The output list, group headers and all columns of each row. UI thread.</summary>
    Function Rows(ByVal main As WindowsApplication1.Form_Main) As List(Of String)
        ' For example, a row with the sub-items "1" and "ZDF" becomes "1|ZDF".
        Dim lines As New List(Of String)
        Dim row = Function(i As ListViewItem) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
        ' Without groups the rows are listed flat; with groups each header comes before its own
        ' rows, and rows outside every group are left out.
        If main.ListView3.Groups.Count = 0 Then lines.AddRange(main.ListView3.Items.Cast(Of ListViewItem).Select(row))
        For Each g As ListViewGroup In main.ListView3.Groups
            lines.Add(g.Header)
            lines.AddRange(g.Items.Cast(Of ListViewItem).Select(row))
        Next
        Return lines
    End Function

    Function Names(ByVal list As ListView) As String()
        ' Only the first column, the channel name, of each row.
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

End Module

''' <summary>
''' Each test drives the main form through its menus and buttons inside UI.Do and checks both the
''' saved file and the list read back from it.
''' </summary>
Public Class ProjectTests

    <Fact>
    Public Sub SingleCast_project_is_saved_and_loaded_back_to_the_same_list()
        Dim main = UI.StartProgram()
        Dim file = IO.Path.Combine(NewFolder(), "list.sco")
        Dim before, emptied, after As List(Of String)
        Dim left As String() = Nothing
        ' Two answers for the save dialog and then the load dialog, both given the same path.
        AnswerFile(file)
        AnswerFile(file)
        UI.Do(Sub()
                  main.ComboBox1.SelectedIndex = 0
                  Add(main, "Bayern 3", "Das Erste")
                  before = Rows(main)
                  main.SingleCastListeSpeichernToolStripMenuItem.PerformClick()
                  ' Emptying the output list before loading proves that the rows in after come
                  ' from the file and not from memory.
                  main.NeueSortierungToolStripMenuItem.PerformClick()
                  emptied = Rows(main)
                  main.SingleCastListeInAusProjektdateiLadenToolStripMenuItem.PerformClick()
                  after = Rows(main)
                  ' After the load, ListView1 holds only the channels not in the output list,
                  ' which is why Bayern 3 and Das Erste are missing from left.
                  left = Names(main.ListView1)
              End Sub)
        ' 2 channels × 25 lines per channel = 50 lines, with no header line in this mode.
        Assert.Equal(50, IO.File.ReadAllLines(file).Length)
        Assert.Empty(emptied)
        Assert.Equal(before, after)
        Assert.Equal({"Sport Extra", "ZDF"}, left)
    End Sub

    <Fact>
    Public Sub MultiCast_project_is_saved_and_loaded_back_to_the_same_groups()
        ' The loader probes line 27 for the layout: a data line when the first group holds two
        ' channels, the next group's header when it holds one.
        For Each order In {({"Das Erste", "Phoenix", "ZDF"}), ({"ZDF", "Das Erste", "Phoenix"})}
            ' A fresh program for each order, so the second run does not inherit the first one's
            ' groups.
            Dim main = UI.StartProgram()
            Dim file = IO.Path.Combine(NewFolder(), "list.mco")
            Dim before, emptied, after As List(Of String)
            UI.Do(Sub()
                      OpenTwoTransponders(main)
                      ' Multicast mode must be on before adding, so the rows are grouped by
                      ' transponder.
                      main.CheckBox1.Checked = True
                      Add(main, order)
                      before = Rows(main)
                      AnswerFile(file)
                      main.ListeSpeichernToolStripMenuItem.PerformClick()
                      main.NeueSortierungToolStripMenuItem.PerformClick()
                      emptied = Rows(main)
                      AnswerFile(file)
                      main.ListeLadenToolStripMenuItem.PerformClick()
                      after = Rows(main)
                  End Sub)
            ' A "False,<group>" line per group, then one line per column of each channel.
            Dim lines = IO.File.ReadAllLines(file)
            ' Two transponder groups give 2 header lines, and 3 channels give 3 × 25 = 75 lines,
            ' for a total of 77. The first order writes header, 50, header, 25; the second writes
            ' header, 25, header, 50.
            Assert.Equal(2 + 3 * 25, lines.Length)
            ' before(0) is the first group header, because Rows lists each header ahead of its
            ' rows.
            Assert.Equal("False," & before(0), lines(0))
            ' before(1) is the first channel row, whose "|"-separated columns match the next 25
            ' lines one to one.
            Assert.Equal(before(1).Split("|"c), lines.Skip(1).Take(25))
            Assert.Empty(emptied)
            Assert.Equal(before, after)
        Next
    End Sub

    <Fact>
    Public Sub SingleCast_projects_of_older_layouts_are_converted_on_load_and_others_refused()
        Dim main = UI.StartProgram()
        Dim folder = NewFolder()
        Dim saved = IO.Path.Combine(folder, "list.sco")
        AnswerFile(saved)
        UI.Do(Sub()
                  main.ComboBox1.SelectedIndex = 0
                  ' A single saved channel gives a 25-line file, which is then cut down to the
                  ' older layouts.
                  Add(main, "ZDF")
                  main.SingleCastListeSpeichernToolStripMenuItem.PerformClick()
              End Sub)
        ' Layouts 1040 and 1150 lack the last three and two columns; they are converted after a
        ' Yes, padded with "N/A", and the original is kept as ".backup".
        For Each columns In {22, 23}
            Dim old = IO.Path.Combine(folder, "old" & columns & ".sco")
            Dim oldLines = IO.File.ReadAllLines(saved).Take(columns).ToArray()
            IO.File.WriteAllLines(old, oldLines)
            Dim loaded As List(Of String) = Nothing
            ' Cleared so the message check sees only this load.
            UI.Seen.Clear()
            AnswerFile(old)
            ' Yes accepts the conversion question.
            UI.Answer(DialogResult.Yes)
            UI.Do(Sub()
                      main.SingleCastListeInAusProjektdateiLadenToolStripMenuItem.PerformClick()
                      loaded = Rows(main)
                  End Sub)
            Assert.Contains(UI.Seen, Function(s) s.StartsWith("Datei aus früherer Version..."))
            Assert.Equal(oldLines, IO.File.ReadAllLines(old & ".backup"))
            ' For 22 lines, 25 − 22 = 3 "N/A" values are appended, giving one 25-column row;
            ' exactly one entry means the loaded list has no group header.
            Assert.Equal({String.Join("|", oldLines.Concat(Enumerable.Repeat("N/A", 25 - columns)))}, loaded)
        Next
        Dim other = IO.Path.Combine(folder, "other.sco")
        ' A single line that is not a project.
        IO.File.WriteAllLines(other, {"Kein Projekt"})
        UI.Seen.Clear()
        AnswerFile(other)
        Dim kept As List(Of String) = Nothing
        UI.Do(Sub()
                  main.SingleCastListeInAusProjektdateiLadenToolStripMenuItem.PerformClick()
                  kept = Rows(main)
              End Sub)
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("Datei Inhaltsproblem..."))
        ' The refused file leaves the list as the previous converted load left it: one row.
        Assert.Equal(1, kept.Count)
    End Sub

    <Fact>
    Public Sub Multiple_lists_are_saved_in_one_project_and_loaded_back()
        Dim main = UI.StartProgram()
        Dim file = IO.Path.Combine(NewFolder(), "lists.sco")
        UI.Do(Sub()
                  main.ComboBox1.SelectedIndex = 0
                  ' The name is queued before checking CheckBox7, because turning on multiple-list
                  ' mode asks for the first list's name at once.
                  AnswerListName("Sport")
                  main.CheckBox7.Checked = True
                  Add(main, "Das Erste", "ZDF")
                  AnswerListName("Radio")
                  ' Button24 starts a second list, named by the next Dialog7 answer.
                  main.Button24.PerformClick()
                  Add(main, "Bayern 3")
                  AnswerFile(file)
                  main.SingleCastListeSpeichernToolStripMenuItem.PerformClick()
                  ' Cleared after saving, so an empty Seen shows that Beenden asked nothing.
                  UI.Seen.Clear()
                  main.BeendenToolStripMenuItem.PerformClick()
              End Sub)
        ' Saved, so closing asks nothing.
        Assert.Empty(UI.Seen)
        Assert.True(main.IsDisposed)
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal("MultiList = True", lines(0))
        ' One "MultiList = True" line, one ".sco" line per list (2) and 25 lines for each of the 3
        ' channels: 1 + 2 + 75 = 78.
        Assert.Equal(1 + 2 + 3 * 25, lines.Length)
        Assert.Equal({"Radio.sco", "Sport.sco"}, lines.Where(Function(l) l.EndsWith(".sco")).OrderBy(Function(l) l))

        main = UI.StartProgram()
        Dim lists As String() = Nothing
        Dim sport, radio As String()
        AnswerFile(file)
        UI.Do(Sub()
                  main.ComboBox1.SelectedIndex = 0
                  main.SingleCastListeInAusProjektdateiLadenToolStripMenuItem.PerformClick()
                  ' Sorted, so the check does not depend on the order in which the lists are
                  ' loaded.
                  lists = main.ComboBox4.Items.Cast(Of String).OrderBy(Function(s) s).ToArray()
                  main.ComboBox4.SelectedItem = "Sport"
                  ' Column 1 is the channel name; a group header contains no "|" and would make
                  ' the index throw, so these rows are expected to be ungrouped.
                  sport = Rows(main).Select(Function(r) r.Split("|"c)(1)).ToArray()
                  main.ComboBox4.SelectedItem = "Radio"
                  radio = Rows(main).Select(Function(r) r.Split("|"c)(1)).ToArray()
              End Sub)
        Assert.Equal({"Radio", "Sport"}, lists)
        Assert.Equal({"Das Erste", "ZDF"}, sport)
        Assert.Equal({"Bayern 3"}, radio)
    End Sub

    <Fact>
    Public Sub Exit_with_unsaved_changes_asks_to_save_then_shows_Form7()
        Dim main = UI.StartProgram()
        Dim file = IO.Path.Combine(NewFolder(), "exit.sco")
        Dim form7Text As String = Nothing
        Dim mainVisible As Boolean
        Try
            ' Queued in the order the windows appear: Yes to the save question, then the save
            ' dialog for the path.
            UI.Answer(DialogResult.Yes)
            AnswerFile(file)
            UI.Do(Sub()
                      ' NoCom False is what lets Form7 appear on exit; the Finally block sets it
                      ' back to True for the other tests.
                      WindowsApplication1.My.MySettings.Default.NoCom = False
                      main.ComboBox1.SelectedIndex = 0
                      Add(main, "ZDF")
                      UI.Seen.Clear()
                      main.BeendenToolStripMenuItem.PerformClick()
                      mainVisible = main.Visible
                      ' The My.Forms default instance, read here only to see whether exiting
                      ' showed it.
                      Dim form7 = WindowsApplication1.My.MyProject.Forms.Form7
                      If form7.Visible Then form7Text = form7.Label1.Text
                  End Sub)
        Finally
            ' Closing Form7 ends the process, so it is only hidden.
            UI.Do(Sub()
                      WindowsApplication1.My.MyProject.Forms.Form7.Hide()
                      WindowsApplication1.My.MySettings.Default.NoCom = True
                  End Sub)
        End Try
        Assert.StartsWith("Speichern...: Es wurden Änderungen", UI.Seen(0))
        ' One saved channel, so 25 lines.
        Assert.Equal(25, IO.File.ReadAllLines(file).Length)
        Assert.False(mainVisible)
        Assert.Equal("Vielen Dank, dass Sie Octopus Cast verwenden.", form7Text)
    End Sub

    <Fact>
    Public Sub Exit_question_cancelled_keeps_the_program_and_with_NoCom_ends_it_without_Form7()
        Dim main = UI.StartProgram()
        Dim cancelled, closed, form7Shown As Boolean
        ' Cancel answers the first exit's save question and keeps the program; No answers the
        ' second and closes without saving.
        UI.Answer(DialogResult.Cancel, DialogResult.No)
        UI.Do(Sub()
                  main.ComboBox1.SelectedIndex = 0
                  Add(main, "ZDF")
                  main.BeendenToolStripMenuItem.PerformClick()
                  cancelled = main.Visible AndAlso Not main.IsDisposed
                  main.BeendenToolStripMenuItem.PerformClick()
                  closed = main.IsDisposed
                  ' NoCom is still True here, so closing shows no Form7.
                  form7Shown = WindowsApplication1.My.MyProject.Forms.Form7.Visible
              End Sub)
        Assert.True(cancelled)
        Assert.True(closed)
        Assert.False(form7Shown)
    End Sub

    <Fact>
    Public Sub IP_and_Device_ID_are_kept_across_a_restart()
        Dim main = UI.StartProgram()
        UI.Do(Sub()
                  ' Text raises TextChanged only when the value changes, so the field is cleared
                  ' first to make the next assignment a change.
                  main.TextBox2.Text = ""
                  main.TextBox2.Text = UI.StubIP
                  main.TextBox5.Text = "OctopusNet-0815"
                  ' Only what was saved survives: the values in memory are dropped.
                  WindowsApplication1.My.MySettings.Default.ONET_IP = ""
                  WindowsApplication1.My.MySettings.Default.ONET_ID = ""
              End Sub)
        ' The restart must restore both values from the saved settings, because the ones in memory
        ' were cleared just before.
        main = Restart()
        Dim ip As String = Nothing, id As String = Nothing
        UI.Do(Sub()
                  ip = main.TextBox2.Text
                  id = main.TextBox5.Text
              End Sub)
        Assert.Equal(UI.StubIP, ip)
        Assert.Equal("OctopusNet-0815", id)
        Assert.Equal({"", UI.StubIP}, IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "settings.cfg")))
    End Sub

    <Fact>
    Public Sub IP_with_an_octet_over_255_or_without_four_parts_is_refused()
        Dim main = UI.StartProgram()
        ' Each pass sets one of the four octets to 256, so every position is checked on its own.
        For octet = 0 To 3
            Dim parts = UI.StubIP.Split("."c)
            parts(octet) = "256"
            Dim left As String = Nothing
            UI.Seen.Clear()
            UI.Do(Sub()
                      main.TextBox2.Text = String.Join(".", parts)
                      left = main.TextBox2.Text
                  End Sub)
            ' A refused address empties the field, and Seen, cleared each pass, holds exactly that
            ' one message.
            Assert.Equal("", left)
            Assert.Equal({"IP Adress out of range...: Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255"}, UI.Seen)
        Next
        UI.Seen.Clear()
        UI.Do(Sub()
                  ' Three parts are not refused while typing; Button25 refuses them with exactly
                  ' one matching message.
                  main.TextBox2.Text = "127.0.0"
                  main.Button25.PerformClick()
              End Sub)
        Assert.Single(UI.Seen, Function(s) s.StartsWith("Keine gültige IP Adresse gefunden..."))
    End Sub

End Class
