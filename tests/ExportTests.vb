''' <summary>
''' The playlist exports (J20-J23), run as the user does: a transponder list opened through
''' Datei > Öffne Transponderliste aus Datei, channels added with Button8, and the save dialogs
''' answered by typing a file name (under Mono a FileDialog is a modal form).
''' </summary>
Public Class ExportTests
    Implements IDisposable

    ' What the single-cast writers give for the list of WriteList, with the default CI (Auto CI).
    Private Shared ReadOnly SingleCast As String() = {
        "#EXTM3U",
        "#EXTINF:0,Alpha TV", "rtsp://@{ip}/?src=1&freq=11494&pol=h&msys=dvbs&sr=22000&pids=0,5100,5101,5104,5102,5103,5101",
        "#EXTINF:0,Beta & Söhne", "rtsp://@{ip}/?src=1&freq=11914&pol=v&msys=dvbs2&sr=27500&pids=0,1021,1023,0,1020,1023&x_pmt=1021",
        "#EXTINF:0,Cable Radio", "rtsp://@{ip}/?freq=410.000&msys=dvbc&sr=6900&mtype=64qam&pids=0,600,0,0,620,620",
        "#EXTINF:0,Cable TV", "rtsp://@{ip}/?freq=346.000&msys=dvbc&sr=6900&mtype=256qam&pids=0,400,401,0,402,401&x_pmt=400",
        "#EXTINF:0,Sat Radio", "rtsp://@{ip}/?src=1&freq=11053&pol=h&msys=dvbs&sr=22000&pids=0,1001,0,0,1040,1040",
        "#EXTINF:0,Terra T", "rtsp://@{ip}/?freq=474.000&bw=7&msys=dvbt&pids=0,200,201,0,210,201&x_pmt=200",
        "#EXTINF:0,Terra T2", "rtsp://@{ip}/?freq=626.000&bw=8&msys=dvbt2&plp=1&pids=0,300,301,0,310,301&x_pmt=300"}

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test gets its own folder; Dispose
    ''' deletes it afterwards.
    ''' </summary>
    Private dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "onet-export-" & Guid.NewGuid().ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes the list and every exported file along with the folder.
        If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
    End Sub

    Private Shared Function WithIP(ByVal lines As IEnumerable(Of String)) As String()
        ' Puts the program's IP into the "{ip}" placeholders of the expected lines.
        Return lines.Select(Function(l) l.Replace("{ip}", UI.StubIP)).ToArray()
    End Function

    ''' <summary>
    ''' A transponder list as loadCSV reads it (tab-separated, Windows-1252): satellite S and S2,
    ''' cable, DVB-T and DVB-T2, radio and encrypted channels, two audio tracks on Alpha TV, and
    ''' extra channels named Zeta on one more transponder.
    ''' </summary>
    Private Function WriteList(ByVal extra As Integer) As String
        ' The header line has 31 fields like every channel row: "root" followed by 30 zeros.
        Dim lines As New List(Of String) From {"root" & String.Concat(Enumerable.Repeat(vbTab & "0", 30))}
        Dim add = Sub(name As String, delivery As String, freq As String, pol As String, sr As String, audio As String, video As String, pmt As String, ttx As String, sid As String, tsid As String, ca As String, gen As String, plp As String)
                      ' Every field starts as "0", and only the fields a test reads are set.
                      Dim f = Enumerable.Repeat("0", 31).ToArray()
                      f(2) = name : f(3) = delivery : f(7) = freq : f(8) = pol : f(9) = sr : f(11) = audio : f(12) = video : f(13) = pmt
                      ' PCR (field 14) is the video PID, or the audio PID for radio rows; the
                      ' Cable Radio URL therefore ends 620,620.
                      f(14) = If(video = "0", audio, video) : f(16) = ttx : f(17) = sid : f(18) = tsid : f(19) = ca
                      ' Field 20 is 1 for satellite and 8468 otherwise; the multicast test expects
                      ' these as the onid values.
                      f(20) = If(delivery = "1", "1", "8468") : f(22) = gen : f(30) = plp
                      lines.Add(String.Join(vbTab, f))
                  End Sub
        add("Alpha TV", "1", "11494", "h", "22000", "5102", "5101", "5100", "5104", "10301", "1019", "0", "0", "0")
        ' The second Alpha TV line differs only in its audio PID 5103, so the URLs list
        ' "5102,5103".
        add("Alpha TV", "1", "11494", "h", "22000", "5103", "5101", "5100", "5104", "10301", "1019", "0", "0", "0")
        add("Beta & Söhne", "1", "11914", "v", "27500", "1020", "1023", "1021", "0", "61301", "1011", "1", "1", "0")
        add("Cable Radio", "0", "410000", "3", "6900", "620", "0", "600", "0", "28111", "1102", "0", "0", "0")
        add("Cable TV", "0", "346000", "5", "6900", "402", "401", "400", "0", "20001", "1101", "1", "0", "0")
        add("Sat Radio", "1", "11053", "h", "22000", "1040", "0", "1001", "0", "28400", "1019", "0", "0", "0")
        add("Terra T", "2", "474000", "1", "0", "210", "201", "200", "0", "514", "1025", "1", "0", "0")
        add("Terra T2", "2", "626000", "2", "0", "310", "301", "300", "0", "770", "1030", "3", "1", "1")
        ' The extra rows named Zeta share one transponder and get distinct PIDs and service ids
        ' from n; extra:=5 brings the list to 12 channels.
        For n = 1 To extra
            add("Zeta " & n, "1", "12188", "h", "27500", CStr(600 + n), CStr(500 + n), CStr(400 + n), "0", CStr(900 + n), "1041", "0", "0", "0")
        Next
        IO.Directory.CreateDirectory(dir)
        Dim csv = IO.Path.Combine(dir, "list.csv")
        ' Windows-1252 turns "ö" into a single byte in the file.
        IO.File.WriteAllLines(csv, lines, Text.Encoding.GetEncoding(1252))
        Return csv
    End Function

    ''' <summary>
    ''' Starts the program, opens the list, switches to multicast mode (Device ID 5) if asked, and
    ''' adds every channel: all at once in single-cast mode, one by one in multicast mode.
    ''' </summary>
    Private Function Prepare(ByVal multicast As Boolean, Optional ByVal extra As Integer = 0, Optional ByVal before As Action(Of WindowsApplication1.Form_Main) = Nothing, Optional ByVal csv As String = Nothing) As WindowsApplication1.Form_Main
        ' When a csv is passed it is used as given, and extra is then ignored.
        If csv Is Nothing Then csv = WriteList(extra)
        Dim main = UI.StartProgram()
        UI.Answers.Enqueue(UI.PickFile(csv))
        UI.Do(Sub() main.ÖffneTransponderlisteAusDateiToolStripMenuItem.PerformClick())
        UI.Do(Sub()
                  If multicast Then
                      main.CheckBox1.Checked = True
                      main.TextBox5.Text = "5"
                  End If
                  ' This runs after the mode switch but before any channel is added, so a setting
                  ' made here, such as the CI slot, applies to the added channels.
                  If before IsNot Nothing Then before(main)
                  If multicast Then
                      ' The bound is read once, at the start of the loop. Each pass selects the
                      ' top row again, so the loop needs each add to move that row out of
                      ' ListView1; the seven distinct streams below show that it does.
                      For n = 1 To main.ListView1.Items.Count
                          main.ListView1.SelectedItems.Clear()
                          main.ListView1.Items(0).Selected = True
                          main.Button8.PerformClick()
                      Next
                  Else
                      ' Single-cast mode adds the whole selection with one click.
                      For Each item As ListViewItem In main.ListView1.Items
                          item.Selected = True
                      Next
                      main.Button8.PerformClick()
                  End If
              End Sub)
        Return main
    End Function

    ''' <summary>Clicks an export button, types the file name into its save dialog, and returns the file's lines.</summary>
    Private Function Export(ByVal main As WindowsApplication1.Form_Main, ByVal button As Button, ByVal name As String) As String()
        Dim path = IO.Path.Combine(dir, name)
        ' The save dialog's answer is queued before the click; the file is read only after the
        ' click has returned.
        UI.Answers.Enqueue(UI.PickFile(path))
        UI.Do(Sub() button.PerformClick())
        Return IO.File.ReadAllLines(path)
    End Function

    Private Shared Function Locations(ByVal xspf As String()) As String()
        ' Elements are matched by local name, so the XSPF namespaces don't matter; Value gives the
        ' text with "&amp;" already turned back into "&".
        Return Xml.Linq.XDocument.Parse(String.Join(vbLf, xspf)).Descendants().Where(Function(e) e.Name.LocalName = "location").Select(Function(e) e.Value).ToArray()
    End Function

    <Fact>
    Public Sub Vlc_playlist_export_writes_xspf_or_m3u8_by_the_typed_extension()
        Dim main = Prepare(multicast:=False)
        ' Lines are trimmed so that indentation doesn't affect the StartsWith filters below.
        Dim xspf = Export(main, main.Button3, "list.xspf").Select(Function(l) l.Trim()).ToArray()
        Dim m3u8 = Export(main, main.Button3, "list.m3u8")

        ' XSPF: UTF-8 without byte order mark, "&" escaped in text and URLs, tracks numbered from 1, ids from 0.
        Assert.Equal(AscW("<"), IO.File.ReadAllBytes(IO.Path.Combine(dir, "list.xspf"))(0))
        ' The parsed locations match the rtsp lines of the M3U export.
        Assert.Equal(WithIP(SingleCast.Where(Function(l) l.StartsWith("rtsp"))), Locations(xspf))
        ' The raw line shows every "&" in the URL written as "&amp;".
        Assert.Contains("<location>rtsp://@" & UI.StubIP & "/?src=1&amp;freq=11494&amp;pol=h&amp;msys=dvbs&amp;sr=22000&amp;pids=0,5100,5101,5104,5102,5103,5101</location>", xspf)
        ' The first title belongs to the playlist itself; the track titles follow.
        Assert.Equal({"<title>Wiedergabeliste</title>", "<title>Alpha TV</title>", "<title>Beta &amp; Söhne</title>"}, xspf.Where(Function(l) l.StartsWith("<title>")).Take(3))
        ' Seven channels give track numbers 1 to 7, while ids and tid values run from 0 to 6.
        Assert.Equal(Enumerable.Range(1, 7).Select(Function(i) "<trackNum>" & i & "</trackNum>"), xspf.Where(Function(l) l.StartsWith("<trackNum>")))
        Assert.Equal(Enumerable.Range(0, 7).Select(Function(i) "<vlc:id>" & i & "</vlc:id>"), xspf.Where(Function(l) l.StartsWith("<vlc:id>")))
        Assert.Equal(Enumerable.Range(0, 7).Select(Function(i) "<vlc:item tid=""" & i & """ />"), xspf.Where(Function(l) l.StartsWith("<vlc:item")))

        ' M3U8: the same entries as M3U, UTF-8 with byte order mark.
        Assert.Equal({&HEF, &HBB, &HBF, AscW("#")}, IO.File.ReadAllBytes(IO.Path.Combine(dir, "list.m3u8")).Take(4).Select(Function(b) CInt(b)))
        ' Apart from the byte order mark the M3U8 content is line for line the M3U content.
        Assert.Equal(WithIP(SingleCast), m3u8)
    End Sub

    <Fact>
    Public Sub M3u_export_writes_a_title_and_an_rtsp_url_per_channel()
        Dim main = Prepare(multicast:=False)
        Assert.Equal(WithIP(SingleCast), Export(main, main.Button10, "PlayList.m3u"))
        ' UTF-8 without byte order mark.
        Assert.Equal(AscW("#"), IO.File.ReadAllBytes(IO.Path.Combine(dir, "PlayList.m3u"))(0))
    End Sub

    <Fact>
    Public Sub MediaPortal_export_writes_the_list_into_the_dvbip_folder()
        ' The stand-in for MediaPortal TV Server is its dvbip folder (README).
        Dim dvbip = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Team MediaPortal", "MediaPortal TV Server", "TuningParameters", "dvbip")
        IO.Directory.CreateDirectory(dvbip)
        Dim file = IO.Path.Combine(dvbip, "DigitalDevices.OctopusNET.m3u")
        ' An old playlist is deleted so that the assertion reads only the file written by this
        ' run.
        IO.File.Delete(file)
        Dim main = Prepare(multicast:=False)
        ' Button4 opens no save dialog: it writes directly to the fixed path and reports "Liste
        ' erzeugt...".
        UI.Do(Sub() main.Button4.PerformClick())
        Assert.Equal(WithIP(SingleCast), IO.File.ReadAllLines(file))
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("Liste erzeugt..."))
    End Sub

    <Fact>
    Public Sub Multicast_client_playlists_address_each_stream()
        Dim main = Prepare(multicast:=True)
        Dim stream = Export(main, main.Button19, "PlayList.m3u")
        Dim xspf = Export(main, main.Button20, "PlayList MultiCast.xspf")
        Dim satip = Export(main, main.Button26, "satip.m3u")

        Assert.Equal(WithIP({"#EXTM3U",
            "#EXTINF:0,Alpha TV", "rtsp://{ip}:554/stream=1?pids=0,5100,5101,5104,5102,5103,5101",
            "#EXTINF:0,Beta & Söhne", "rtsp://{ip}:554/stream=2?pids=0,1021,1023,0,1020,1023&x_pmt=1021",
            "#EXTINF:0,Cable Radio", "rtsp://{ip}:554/stream=3?pids=0,600,0,0,620,620",
            "#EXTINF:0,Cable TV", "rtsp://{ip}:554/stream=4?pids=0,400,401,0,402,401&x_pmt=400",
            "#EXTINF:0,Sat Radio", "rtsp://{ip}:554/stream=5?pids=0,1001,0,0,1040,1040",
            "#EXTINF:0,Terra T", "rtsp://{ip}:554/stream=6?pids=0,200,201,0,210,201&x_pmt=200",
            "#EXTINF:0,Terra T2", "rtsp://{ip}:554/stream=7?pids=0,300,301,0,310,301&x_pmt=300"}), stream)

        ' Stream i of seven is given the address 239.5.2.i on port 6670.
        Assert.Equal(Enumerable.Range(1, 7).Select(Function(i) "rtp://239.5.2." & i & ":6670"), Locations(xspf))
        ' Each stream's option carries its channel's service id as program=, in adding order.
        Assert.Equal({"program=10301", "program=61301", "program=28111", "program=20001", "program=28400", "program=514", "program=770"},
                     Xml.Linq.XDocument.Parse(String.Join(vbLf, xspf)).Descendants().Where(Function(e) e.Name.LocalName = "option").Select(Function(e) e.Value))

        ' Panasonic: numbered titles, stype 2 for radio, the channel's network, transport stream and service ids.
        Assert.Equal({"#EXTM3U",
            "#EXTINF:0,1. Alpha TV", "rtp://239.5.2.1:6670?stype=1&onid=1&tsid=1019&svcid=10301",
            "#EXTINF:0,2. Beta & Söhne", "rtp://239.5.2.2:6670?stype=1&onid=1&tsid=1011&svcid=61301",
            "#EXTINF:0,3. Cable Radio", "rtp://239.5.2.3:6670?stype=2&onid=8468&tsid=1102&svcid=28111",
            "#EXTINF:0,4. Cable TV", "rtp://239.5.2.4:6670?stype=1&onid=8468&tsid=1101&svcid=20001",
            "#EXTINF:0,5. Sat Radio", "rtp://239.5.2.5:6670?stype=2&onid=1&tsid=1019&svcid=28400",
            "#EXTINF:0,6. Terra T", "rtp://239.5.2.6:6670?stype=1&onid=8468&tsid=1025&svcid=514",
            "#EXTINF:0,7. Terra T2", "rtp://239.5.2.7:6670?stype=1&onid=8468&tsid=1030&svcid=770"}, satip)
    End Sub

    <Fact>
    Public Sub Stream_playlist_leaves_out_pids_marked_N_A()
        Dim csv = IO.Path.Combine(dir, "na.csv")
        IO.Directory.CreateDirectory(dir)
        UI.WriteTransponderList(csv, {"Radio Eins|1|11053|h|22000|1040|0|1001|1040|N/A|28400|1019|0|1|0|0"})
        Dim main = Prepare(multicast:=True, csv:=csv)
        ' A teletext PID of N/A is dropped from the list instead of being written as 0. Compared
        ' with the single-cast Sat Radio URL (0,1001,0,0,1040,1040), one 0 is gone.
        Assert.Equal(WithIP({"#EXTM3U", "#EXTINF:0,Radio Eins", "rtsp://{ip}:554/stream=1?pids=0,1001,0,1040,1040"}), Export(main, main.Button19, "PlayList.m3u"))
    End Sub

    <Fact>
    Public Sub Panasonic_playlist_that_cannot_be_written_says_so()
        Dim main = Prepare(multicast:=True)
        Dim path = IO.Path.Combine(dir, "satip.m3u")
        Dim locked As IO.FileStream = Nothing
        ' Another program takes the file once the dialog has accepted its name.
        UI.Answers.Enqueue(Function(f)
                               UI.PickFile(path)(f)
                               locked = New IO.FileStream(path, IO.FileMode.CreateNew, IO.FileAccess.Write, IO.FileShare.None)
                               Return DialogResult.None
                           End Function)
        UI.Answer(DialogResult.OK)
        UI.Do(Sub() main.Button26.PerformClick())
        locked.Close()
        ' The message shown for the failed write must name the file's path.
        Assert.Contains(UI.Seen, Function(s) s.Contains(path))
    End Sub

    <Fact>
    Public Sub Single_cast_urls_carry_the_chosen_ci_slot_and_the_epg_pids_in_every_format()
        ' CI 3 chosen before adding, EPG ticked: EPG pids end the pid list, x_ci follows x_pmt.
        Dim main = Prepare(multicast:=False, before:=Sub(m) m.RadioButton4.Checked = True)
        UI.Do(Sub() main.CheckBox2.Checked = True)
        ' Example: the Beta line becomes
        ' "...pids=0,1021,1023,0,1020,1023,18,17,16&x_pmt=1021&x_ci=3"; lines without x_pmt only
        ' gain the EPG PIDs.
        Dim expected = WithIP(SingleCast.Where(Function(l) l.StartsWith("rtsp")).Select(Function(l)
                                                                                             Dim parts = l.Split({"&x_pmt="}, StringSplitOptions.None)
                                                                                             Return parts(0) & ",18,17,16" & If(parts.Length > 1, "&x_pmt=" & parts(1) & "&x_ci=3", "")
                                                                                         End Function))
        ' The same Button10 chooses M3U, M3U8 or XSPF from the extension typed into the dialog.
        Assert.Equal(expected, Export(main, main.Button10, "ci.m3u").Where(Function(l) l.StartsWith("rtsp")))
        Assert.Equal(expected, Export(main, main.Button10, "ci.m3u8").Where(Function(l) l.StartsWith("rtsp")))
        Assert.Equal(expected, Locations(Export(main, main.Button10, "ci.xspf")))
    End Sub

    <Fact>
    Public Sub Multicast_playlists_keep_set_addresses_and_refuse_auto_or_udp_streams()
        Dim main = Prepare(multicast:=True)
        UI.Do(Sub()
                  main.AdvancedModeForMultiCastsetupToolStripMenuItem.PerformClick()
                  main.ListView3.Items(0).Selected = True
                  main.TextBox7.Text = "239.5.2.2"
              End Sub)
        ' Auto addresses count up past the one set by hand.
        Assert.Equal({"239.5.2.2", "239.5.2.1", "239.5.2.3", "239.5.2.4", "239.5.2.5", "239.5.2.6", "239.5.2.7"},
                     Export(main, main.Button26, "satip.m3u").Where(Function(l) l.StartsWith("rtp")).Select(Function(l) l.Substring(6, l.IndexOf(":"c, 6) - 6)))

        ' The extended XSPF list needs a set address on every stream.
        UI.Do(Sub() main.Button20.PerformClick())
        ' Button20 is refused because the other streams still have automatic addresses.
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("Ausführung nicht möglich..."))

        ' Panasonic TVs take RTP only.
        UI.Do(Sub()
                  main.ListView3.SelectedItems.Clear()
                  main.ListView3.Items(1).Selected = True
                  main.ComboBox3.SelectedItem = "UDP"
                  ' A UDP stream makes Button26 refuse with "UDP Nicht erlaubt".
                  main.Button26.PerformClick()
              End Sub)
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("UDP Nicht erlaubt"))
        ' Exactly one shown text contains "PlayList" at the end, and the two refused clicks add
        ' none.
        Assert.Equal(1, UI.Seen.Where(Function(s) s.Contains("PlayList")).Count())
    End Sub

    <Fact>
    Public Sub Stream_playlist_is_refused_when_all_twelve_streams_are_multicast()
        ' Seven channels plus five extra make twelve multicast streams, so Button19 finds no
        ' stream left for its playlist.
        Dim main = Prepare(multicast:=True, extra:=5)
        UI.Do(Sub() main.Button19.PerformClick())
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("Alle Streams bereits in Verwendung..."))
        ' No text containing "PlayList" is shown at all.
        Assert.DoesNotContain(UI.Seen, Function(s) s.Contains("PlayList"))
    End Sub

End Class
