''' <summary>
''' The left-hand channel list: loading a transponder list (bundled, from a file, from the recent
''' files), its filters, the DVB-S source, the quick search, the column sort and the preview.
''' </summary>
Public Class ChannelListTests

    ' name | delivery | freq | pol/QAM/bw | sr | audio | video | PMT | PCR | teletext | sid | tsid | CA | ONID | S2/T2 | PLP
    Private Shared ReadOnly Channels() As String = {
        "Alpha HD|1|11494|h|22000|5102|5101|5100|5101|5104|10301|1019|0|1|1|0",
        "Alpha Info|1|11494|h|22000|5202|5201|5200|5201|0|10302|1019|0|1|1|0",
        "Bravo Kabel|0|474000|5|6900|1102|1101|1100|1101|0|53001|1051|1|61441|0|0",
        "Charlie Radio|1|11053|v|22000|1040|0|1001|1040|0|28400|1073|0|1|0|0",
        "Delta T2|2|626000|2|0|210|110|100|110|0|769|12289|0|8468|1|1",
        "Delta T2|2|626000|2|0|211|110|100|110|0|769|12289|0|8468|1|1",
        "Echo T|2|506000|1|0|202|201|200|201|0|16|3|0|8468|0|0",
        "Foxtrot Pay (HD)|1|12070|h|27500|3652|3651|3650|3651|0|4501|1022|3|1|0|0",
        "Golf Daten|1|12070|h|27500|0|0|3660|0|0|4502|1022|0|1|0|0",
        "Öko Radio|0|474000|5|6900|1112|0|1110|1112|0|53002|1051|1|61441|0|0"}

    ''' <summary>
    ''' The nine names the channel list shows for Channels, in load order: the two "Delta T2" rows
    ''' become one row and "Foxtrot Pay (HD)" loses its suffix, so ten rows yield nine names.
    ''' </summary>
    Private Shared ReadOnly AllNames() As String = {"Alpha HD", "Alpha Info", "Bravo Kabel", "Charlie Radio", "Delta T2", "Echo T", "Foxtrot Pay", "Golf Daten", "Öko Radio"}

    ''' <summary>Writes the transponder list (JOBS.md layout, Windows-1252, CRLF) of these rows, or of Channels, and gives its path.</summary>
    Private Shared Function WriteList(Optional ByVal rows() As String = Nothing) As String
        ' The file name is fixed, so each call overwrites the previous list; J5 builds the same
        ' path again to compare it with the saved recent-file setting.
        Dim path As String = IO.Path.Combine(UI.StubFolder, "Gemischt.csv")
        IO.Directory.CreateDirectory(UI.StubFolder)
        ' Nothing falls back to Channels; any array passed, even an empty one, is written as
        ' given.
        UI.WriteTransponderList(path, If(rows, Channels))
        Return path
    End Function

    ''' <summary>
    ''' Writes the list and loads it through the menu, giving the form with ListView1 filled from
    ''' the file.
    ''' </summary>
    Private Shared Function StartWithList(Optional ByVal rows() As String = Nothing) As WindowsApplication1.Form_Main
        Return StartWithFile(WriteList(rows))
    End Function

    ''' <summary>Starts the program and opens the file through Datei > Öffne Transponderliste aus Datei.</summary>
    Private Shared Function StartWithFile(ByVal path As String) As WindowsApplication1.Form_Main
        Dim main = UI.StartProgram()
        ' The answer is queued before the click so it is already waiting when the menu item opens
        ' its file dialog inside UI.Do.
        UI.Answers.Enqueue(UI.PickFile(path))
        UI.Do(Sub() main.ÖffneTransponderlisteAusDateiToolStripMenuItem.PerformClick())
        Return main
    End Function

    ''' <summary>
    ''' Reads one sub-item column from every row in display order; the read runs on the UI thread
    ''' and fills the captured local, which is returned after UI.Do.
    ''' </summary>
    Private Shared Function Column(ByVal lv As ListView, ByVal index As Integer) As String()
        Dim texts As String() = Nothing
        UI.Do(Sub() texts = lv.Items.Cast(Of ListViewItem).Select(Function(it) it.SubItems(index).Text).ToArray())
        Return texts
    End Function

    ''' <summary>Selects the one row of the list with this name, as a click does, and gives TextBox1.</summary>
    Private Shared Function Preview(ByVal main As WindowsApplication1.Form_Main, ByVal lv As ListView, ByVal name As String) As String
        ' Clears every selection first so that exactly one row ends up selected; First throws if
        ' no row has this name. TextBox1 is read in the same UI.Do, after the selection change has
        ' updated it.
        Dim url As String = Nothing
        UI.Do(Sub()
                  For Each it As ListViewItem In lv.Items
                      it.Selected = False
                  Next
                  lv.Items.Cast(Of ListViewItem).First(Function(it) it.Text = name).Selected = True
                  url = main.TextBox1.Text
              End Sub)
        Return url
    End Function

    ''' <summary>
    ''' Calls a protected On... method by reflection so the control raises its event as user input
    ''' would. If the method name is wrong, GetMethod gives Nothing and Invoke fails.
    ''' </summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal args As EventArgs)
        Dim m = c.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        m.Invoke(c, {args})
    End Sub

    <Fact>
    Public Sub J4_bundled_list_loads_from_ComboBox1()
        Dim main = UI.StartProgram()
        UI.Do(Sub() main.ComboBox1.SelectedItem = "Kabel")
        ' The bundled "Kabel" list replaces the rows with its own two channels; frequencies appear
        ' with three decimals, as cable kHz values from a file do.
        Assert.Equal({"Kabel Eins", "WDR 5"}, Column(main.ListView1, 0))
        Assert.Equal({"1 - Kabel", "1 - Kabel"}, Column(main.ListView1, 2))
        Assert.Equal({"346.000", "410.000"}, Column(main.ListView1, 3))
    End Sub

    <Fact>
    Public Sub J5_opened_file_loads_and_reopens_from_the_recent_menu()
        Dim main = StartWithList()
        Dim path As String = IO.Path.Combine(UI.StubFolder, "Gemischt.csv")
        Assert.Equal(AllNames, Column(main.ListView1, 0))
        ' Opening the file records its full path as the first recent document.
        Assert.Equal(path, WindowsApplication1.My.MySettings.Default.LastOpenDocument1)

        ' A fresh start loads the bundled "Kabel" list first, so the rows checked below can only
        ' come from reopening the file through the recent menu. They must appear in both ListView1
        ' and ListView4.
        main = UI.StartProgram()
        UI.Do(Sub() main.ComboBox1.SelectedItem = "Kabel")
        UI.Do(Sub()
                  Assert.True(main.ZuletztGeladeneTransponderlistenToolStripMenuItem.Enabled)
                  main.LastOpenDocument1ToolStripMenuItem.PerformClick()
              End Sub)
        Assert.Equal(AllNames, Column(main.ListView1, 0))
        Assert.Equal(AllNames, Column(main.ListView4, 0))
    End Sub

    <Fact>
    Public Sub J5_file_another_program_holds_open_for_reading_loads()
        ' FileShare.Read lets the program open the file while this stream holds it, so loading
        ' must ask only for read access.
        Using held As New IO.FileStream(WriteList(), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Assert.Equal(AllNames, Column(StartWithFile(held.Name).ListView1, 0))
        End Using
    End Sub

    <Fact>
    Public Sub Second_audio_track_stays_on_its_row_where_the_file_sorts_capitals_first()
        ' Sorted by character code, "arte" follows "ZDF"; the channel list shows it first.
        Dim main = StartWithList({"ZDF|1|11953|h|27500|110|120|100|120|0|28006|1079|0|1|0|0",
                                  "arte|1|10744|h|22000|401|402|400|402|0|10302|1051|0|1|0|0",
                                  "arte|1|10744|h|22000|403|402|400|402|0|10302|1051|0|1|0|0"})
        ' Lowercase "a" has a higher character code than "Z", so the file puts the arte lines
        ' last. The second arte line must still merge its audio 403 into the arte row, giving
        ' "401,403".
        Assert.Equal({"arte", "ZDF"}, Column(main.ListView1, 0))
        Assert.Equal({"401,403", "110"}, Column(main.ListView1, 11))
    End Sub

    <Fact>
    Public Sub Loaded_rows_carry_each_system_merge_a_second_audio_track_and_drop_the_name_suffix()
        Dim main = StartWithList()
        ' delivery and generation give the system; cable and terrestrial kHz are shown as MHz
        Assert.Equal({"dvbs2", "dvbs2", "dvbc", "dvbs", "dvbt2", "dvbt", "dvbs", "dvbs", "dvbc"}, Column(main.ListView1, 5))
        ' Satellite frequencies stay as written (11494); cable and terrestrial 474000 becomes
        ' "474.000".
        Assert.Equal({"11494", "11494", "474.000", "11053", "626.000", "506.000", "12070", "12070", "474.000"}, Column(main.ListView1, 3))
        ' Column 4 holds the polarisation letter for satellite, "256qam" for the cable code 5, and
        ' the terrestrial bandwidth code unchanged.
        Assert.Equal({"h", "h", "256qam", "v", "2", "1", "h", "h", "256qam"}, Column(main.ListView1, 4))
        ' odd CA flag means encrypted
        Assert.Equal({"Nein", "Nein", "Ja", "Nein", "Nein", "Nein", "Ja", "Nein", "Ja"}, Column(main.ListView1, 1))
        ' the second line of Delta T2 only adds its audio PID, in both lists
        Assert.Equal({"5102", "5202", "1102", "1040", "210,211", "202", "3652", "0", "1112"}, Column(main.ListView1, 11))
        ' The merged audio column has to match in the second list too, since ListView4 is filled
        ' from the same loaded rows.
        Assert.Equal(Column(main.ListView1, 11), Column(main.ListView4, 11))
        ' PLP only for DVB-T2
        Assert.Equal({"N/A", "N/A", "N/A", "N/A", "1", "0", "N/A", "N/A", "N/A"}, Column(main.ListView1, 12))
    End Sub

    <Fact>
    Public Sub J6_filters_keep_their_channels_and_the_second_list_follows()
        Dim main = StartWithList()
        ' Setting Checked on the UI thread fires the box's handler, which reloads both lists
        ' before the next read.
        Dim check = Sub(box As CheckBox, value As Boolean) UI.Do(Sub() box.Checked = value)

        ' CheckBox3 keeps the six rows whose video PID is non-zero, and it disables CheckBox4
        ' while it is ticked.
        check(main.CheckBox3, True)
        Assert.Equal({"Alpha HD", "Alpha Info", "Bravo Kabel", "Delta T2", "Echo T", "Foxtrot Pay"}, Column(main.ListView1, 0))
        UI.Do(Sub() Assert.False(main.CheckBox4.Enabled))
        Assert.Equal(Column(main.ListView1, 0), Column(main.ListView4, 0))
        Assert.Equal(Column(main.ListView1, 11), Column(main.ListView4, 11))
        check(main.CheckBox3, False)

        check(main.CheckBox4, True)
        ' CheckBox4 keeps rows with video 0 and a non-zero audio PID; Golf Daten has both PIDs at
        ' 0 and is dropped.
        Assert.Equal({"Charlie Radio", "Öko Radio"}, Column(main.ListView1, 0))
        check(main.CheckBox6, True)
        ' Together with CheckBox6 only Öko Radio remains (CA 1). Alone, CheckBox6 keeps the odd CA
        ' values: Bravo (1), Foxtrot (3) and Öko (1).
        Assert.Equal({"Öko Radio"}, Column(main.ListView1, 0))
        check(main.CheckBox4, False)
        Assert.Equal({"Bravo Kabel", "Foxtrot Pay", "Öko Radio"}, Column(main.ListView1, 0))
        check(main.CheckBox6, False)

        check(main.CheckBox5, True)
        ' CheckBox5 is the complement: it keeps the rows with an even CA flag (all 0 here).
        Assert.Equal({"Alpha HD", "Alpha Info", "Charlie Radio", "Delta T2", "Echo T", "Golf Daten"}, Column(main.ListView1, 0))
        check(main.CheckBox5, False)
        Assert.Equal(AllNames, Column(main.ListView1, 0))
        Assert.Equal(AllNames, Column(main.ListView4, 0))
    End Sub

    <Fact>
    Public Sub J7_DVB_S_source_relabels_the_rows_and_goes_into_the_url()
        Dim main = StartWithList()
        ' SelectedIndex is zero-based, so index 2 is the third source. It relabels every row "3 -
        ' " and puts src=3 into the preview URL.
        UI.Do(Sub() main.ComboBox2.SelectedIndex = 2)
        Assert.All(Column(main.ListView1, 2), Sub(s) Assert.StartsWith("3 - ", s))
        Assert.StartsWith("rtsp://@" & UI.StubIP & "/?src=3&freq=11053&", Preview(main, main.ListView1, "Charlie Radio"))
    End Sub

    <Fact>
    Public Sub J8_quick_search_lists_matches_previews_and_adds_on_double_click()
        Dim main = StartWithList()
        ' The match ignores case: "RADIO" finds both names that contain "Radio", and ListView2
        ' appears.
        UI.Do(Sub() main.TextBox6.Text = "RADIO")
        Assert.Equal({"Charlie Radio", "Öko Radio"}, Column(main.ListView2, 0))
        UI.Do(Sub() Assert.True(main.ListView2.Visible))
        Assert.Equal(Preview(main, main.ListView1, "Öko Radio"), Preview(main, main.ListView2, "Öko Radio"))

        ' Preview left Öko Radio as the only selected row in ListView2, so the double-click adds
        ' that channel to ListView3 and removes it from the match list.
        UI.Do(Sub() Raise(main.ListView2, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
        Assert.Equal({"Charlie Radio"}, Column(main.ListView2, 0))
        Assert.Equal({"Öko Radio"}, Column(main.ListView3, 1))

        UI.Do(Sub() main.TextBox6.Text = "")
        UI.Do(Sub() Assert.False(main.ListView2.Visible))
    End Sub

    <Fact>
    Public Sub J9_column_click_sorts_numbers_as_numbers_toggles_and_survives_a_reload()
        Dim main = StartWithList()
        ' Each click raises ColumnClick on ListView1 the way a header click would.
        Dim click = Sub(col As Integer) UI.Do(Sub() Raise(main.ListView1, "OnColumnClick", New ColumnClickEventArgs(col)))

        click(6)
        ' The rates sort as numbers: a text sort would put "22000" before "6900".
        Assert.Equal({"0", "0", "6900", "6900", "22000", "22000", "22000", "27500", "27500"}, Column(main.ListView1, 6))
        ' a filter reloads the list: all its rows come back whole, in the chosen order
        UI.Do(Sub() main.CheckBox5.Checked = True)
        Assert.Equal({"0", "0", "22000", "22000", "22000", "27500"}, Column(main.ListView1, 6))
        ' Names are paired with their audio and then ordered, so rows with equal rates can be
        ' checked whatever their order. Each row must keep its own audio, including Delta T2's
        ' merged "210,211".
        Dim audio = Column(main.ListView1, 0).Zip(Column(main.ListView1, 11), Function(n, a) n & "=" & a).OrderBy(Function(r) r)
        Assert.Equal({"Alpha HD=5102", "Alpha Info=5202", "Charlie Radio=1040", "Delta T2=210,211", "Echo T=202", "Golf Daten=0"}, audio)
        ' A second click on the same column reverses the order.
        click(6)
        Assert.Equal({"27500", "22000", "22000", "22000", "0", "0"}, Column(main.ListView1, 6))
        ' Another column sorts ascending again.
        click(0)
        Assert.Equal({"Alpha HD", "Alpha Info", "Charlie Radio", "Delta T2", "Echo T", "Golf Daten"}, Column(main.ListView1, 0))
    End Sub

    <Fact>
    Public Sub J10_preview_url_goes_to_the_VLC_chosen_in_the_options()
        Dim vlc As String = IO.Path.Combine(UI.StubFolder, "vlc.exe")
        IO.Directory.CreateDirectory(UI.StubFolder)
        ' Stubs.exe is copied in under the name vlc.exe; the assertion at the end expects the
        ' started program to write its arguments to vlc.exe.log.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "bin", "Debug", "net48", "Stubs.exe"), vlc, True)
        ' Any log from an earlier run is removed, so the wait below can only see the log of this
        ' start.
        IO.File.Delete(vlc & ".log")
        ' The bundled list: one program start answers only one file dialog (UI keeps the form).
        Dim main = UI.StartProgram()
        UI.Do(Sub() main.ComboBox1.SelectedItem = "Satellit 19.2E")

        Dim url As String = Preview(main, main.ListView1, "Das Erste")
        ' The PID list runs 0, PMT, video, teletext, audio, PCR: 0, 5100, 5101, 5104, 5102, 5101.
        Assert.Equal("rtsp://@" & UI.StubIP & "/?src=1&freq=11494&pol=h&msys=dvbs2&sr=22000&pids=0,5100,5101,5104,5102,5101", url)

        UI.Answers.Enqueue(UI.PickFile(vlc))
        UI.Do(Sub() main.VLCProgramToolStripMenuItem.PerformClick())
        ' The file picked in the options menu is saved as the player path.
        Assert.Equal(vlc, WindowsApplication1.My.MySettings.Default.VLCExecutivePath)

        UI.Do(Sub() main.Button1.PerformClick())
        ' The player runs as a separate process, so the test polls for its log every 100 ms, for
        ' up to 10 s.
        For i = 1 To 100
            If IO.File.Exists(vlc & ".log") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("-vvv " & url & vbLf, IO.File.ReadAllText(vlc & ".log"))
    End Sub

    <Fact>
    Public Sub Preview_url_follows_the_system_EPG_CI_choice_and_test_mode()
        Dim main = StartWithList()
        Dim ip As String = "rtsp://@" & UI.StubIP & "/?"
        ' encrypted cable channel: the default CI choice sends its PMT
        Assert.Equal(ip & "freq=474.000&msys=dvbc&sr=6900&mtype=256qam&pids=0,1100,1101,0,1102,1101&x_pmt=1100", Preview(main, main.ListView1, "Bravo Kabel"))
        ' Echo T has CA 0, so it gets no x_pmt; bandwidth code 1 gives bw=7 (Delta T2's code 2
        ' gives bw=8 below).
        Assert.Equal(ip & "freq=506.000&bw=7&msys=dvbt&pids=0,200,201,0,202,201", Preview(main, main.ListView1, "Echo T"))

        UI.Do(Sub() main.CheckBox2.Checked = True)
        ' CheckBox2 appends 18,17,16 after the PCR, and the PLP column adds plp=1.
        Assert.Equal(ip & "freq=626.000&bw=8&msys=dvbt2&plp=1&pids=0,100,110,0,210,211,110,18,17,16", Preview(main, main.ListView1, "Delta T2"))
        UI.Do(Sub() main.CheckBox2.Checked = False)

        ' a CI slot applies to encrypted channels only
        UI.Do(Sub() main.RadioButton3.Checked = True)
        ' With RadioButton3, encrypted Foxtrot Pay (CA 3) gets x_pmt and x_ci=2. Golf Daten (CA 0)
        ' gets neither, and its zero video, audio and PCR stay in the list.
        Assert.EndsWith("&x_pmt=3650&x_ci=2", Preview(main, main.ListView1, "Foxtrot Pay"))
        Assert.EndsWith("&pids=0,3660,0,0,0,0", Preview(main, main.ListView1, "Golf Daten"))

        ' test mode: the chosen tuner and CI apply to every channel
        UI.Do(Sub()
                  ' In test mode Tuner3 adds fe=3 and TestmodeCI3 adds x_pmt and x_ci=3, even for
                  ' the unencrypted Charlie Radio.
                  main.TunerDirectionToolStripMenuItem.PerformClick()
                  main.Tuner3.Checked = True
                  main.TestmodeCI3.Checked = True
              End Sub)
        Assert.Equal(ip & "src=1&fe=3&freq=11053&pol=v&msys=dvbs&sr=22000&pids=0,1001,0,0,1040,1040&x_pmt=1001&x_ci=3", Preview(main, main.ListView1, "Charlie Radio"))
        ' The menu item is clicked again so that test mode is switched off.
        UI.Do(Sub() main.TunerDirectionToolStripMenuItem.PerformClick())
    End Sub

End Class
