''' <summary>
''' J11-J18: the output list ListView3 (add, add a whole transponder, remove, reorder, mode switch,
''' CI, LAN ports, advanced multicast settings), run from the program's start on a transponder
''' list written here and opened from Datei > Zuletzt geladene Transponderlisten.
''' </summary>
Public Class OutputListTests

    ' name|delivery|frequency|polarisation, QAM or bandwidth code|symbol rate|audio|video|PMT|PCR|
    ' teletext|service id|TSID|CA flag|ONID|second generation|PLP. Beta's second line is its
    ' second audio track; "Kanal 01" to "Kanal 10" follow on their own transponder.
    Private Shared ReadOnly Channels As String() = {
        "Alpha HD|1|11494|h|22000|5102|5101|5100|5101|5104|10301|1019|1|1|1|0",
        "Beta|1|11494|h|22000|6102|6101|6100|6101|6104|10302|1019|0|1|0|0",
        "Beta|1|11494|h|22000|6103|6101|6100|6101|6104|10302|1019|0|1|0|0",
        "Delta|1|12070|h|27500|3652|3651|3650|3651|0|4501|1022|1|1|0|0",
        "Epsilon|0|346000|5|6900|402|401|400|401|0|20001|1101|0|61441|0|0",
        "Gamma Radio|1|11494|h|22000|7102|0|7100|7102|0|10303|1019|0|1|0|0"}

    ''' <summary>Starts the program, opens the list as a recent file and sets the mode.</summary>
    Private Shared Function Start(ByVal multicast As Boolean) As WindowsApplication1.Form_Main
        ' Kept with backslashes because LastOpenDocument1 is set to this form; only the file write
        ' swaps them for the platform's separator.
        Dim path As String = Application.StartupPath & "\TPLists\Ausgabe.csv"
        Dim all = Channels.ToList()
        ' Adds ten channels on transponder 12603 v; for k = 3 the format yields "Kanal
        ' 03|1|12603|v|22000|32|31|30|31|0|3|1051|0|1|0|0", so audio, video, PMT and service id
        ' are built from k, and only Kanal 01 and 02 get CA flag 1.
        For k As Integer = 1 To 10
            all.Add(String.Format("Kanal {0:00}|1|12603|v|22000|{0}2|{0}1|{0}0|{0}1|0|{0}|1051|{1}|1|0|0", k, If(k <= 2, 1, 0)))
        Next
        ' Zeta T2 is the only row with delivery code 2 and second generation flag 1; J11 shows its
        ' frequency 522000 as 522.000.
        all.Add("Zeta T2|2|522000|2|0|802|801|800|801|0|30001|3001|0|8468|1|1")
        ' The first UI call makes the program's folder afresh, so the list is written after it.
        UI.Do(Sub() WindowsApplication1.My.MySettings.Default.LastOpenDocument1 = path)
        UI.WriteTransponderList(path.Replace("\", IO.Path.DirectorySeparatorChar), all)
        ' The program starts after the file exists, and the recent-file entry then loads it;
        ' multicast mode is switched on only after loading.
        Dim main = UI.StartProgram()
        UI.Do(Sub()
                  main.LastOpenDocument1ToolStripMenuItem.PerformClick()
                  If multicast Then main.CheckBox1.Checked = True
              End Sub)
        Return main
    End Function

    ''' <summary>Selects just the rows whose name (ListView1/2) or column 1 (ListView3) ends with one of the names.</summary>
    Private Shared Sub SelectRows(ByVal lv As ListView, ByVal ParamArray names() As String)
        ' Clearing first makes the selection exactly the named rows; EndsWith also matches the
        ' indented "     - Beta" rows of a complete-transponder stream.
        lv.SelectedItems.Clear()
        For Each it As ListViewItem In lv.Items
            ' ListView3 keeps the channel name in column 1 because column 0 holds the row number,
            ' as "1|Alpha HD" from Out(main, 0, 1) shows.
            If names.Any(Function(n) it.SubItems(If(lv.Name = "ListView3", 1, 0)).Text.EndsWith(n)) Then it.Selected = True
        Next
    End Sub

    ''' <summary>Raises a mouse event on the control as the user's click does, on the item if one is given.</summary>
    Private Shared Sub Mouse(ByVal c As Control, ByVal handler As String, ByVal button As MouseButtons, Optional ByVal item As ListViewItem = Nothing)
        Dim x = 5, y = 5
        ' The offsets of 5 and 3 put the point inside the row's bounds so a hit test lands on that
        ' item; without an item the point 5,5 is used.
        If item IsNot Nothing Then x = item.Bounds.X + 5 : y = item.Bounds.Y + 3
        ' Calling the protected On handler through reflection runs the control's own handling and
        ' raises its event for the form; a double click passes a click count of 2.
        GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(c, {New MouseEventArgs(button, If(handler = "OnMouseDoubleClick", 2, 1), x, y, 0)})
    End Sub

    ''' <summary>Right-clicks the first of the named rows, all selected, and clicks the entry of the context menu it opens.</summary>
    Private Shared Sub Menu(ByVal main As WindowsApplication1.Form_Main, ByVal lv As ListView, ByVal entry As String, ByVal ParamArray rows() As String)
        SelectRows(lv, rows)
        ' At least one row must match, and the right click goes to the first selected item in list
        ' order, not to the first name given.
        Mouse(lv, "OnMouseDown", MouseButtons.Right, lv.SelectedItems(0))
        ' Output rows use ContextMenuStrip2; both search lists share ContextMenuStrip1.
        Dim strip = If(lv Is main.ListView3, main.ContextMenuStrip2, main.ContextMenuStrip1)
        ' The entry is found by its exact text, and its bounds are read after the right click has
        ' opened the strip.
        Dim b = strip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = entry).Bounds
        ' A mouse click on the entry, as Mono's PerformClick does not raise the menu's ItemClicked.
        For Each handler In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(strip, {New MouseEventArgs(If(handler = "OnMouseMove", MouseButtons.None, MouseButtons.Left), 1, b.X + 5, b.Y + 3, 0)})
        Next
    End Sub

    ''' <summary>
    ''' Double clicks at 5,5 without naming an item, so the outcome rests on the selection made just
    ''' before.
    ''' </summary>
    Private Shared Sub DoubleClick(ByVal lv As ListView, ByVal ParamArray names() As String)
        SelectRows(lv, names)
        Mouse(lv, "OnMouseDoubleClick", MouseButtons.Left)
    End Sub

    Private Shared Sub Key(ByVal c As Control, ByVal k As Keys)
        ' Used for Delete, F11 and F12 on the output list.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
    End Sub

    ''' <summary>The given columns of each output row, joined by "|"; column -1 is the row's group.</summary>
    Private Shared Function Out(ByVal main As WindowsApplication1.Form_Main, ByVal ParamArray cols() As Integer) As String()
        ' For Out(main, -1, 0, 1, 18) a row gives "Transponder 11494 | H|1|Beta|RTP"; the group
        ' header itself contains " | ", so results are compared whole rather than split.
        Return main.ListView3.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", cols.Select(Function(c) If(c < 0, i.Group.Header, i.SubItems(c).Text)))).ToArray()
    End Function

    Private Shared Function Names(ByVal lv As ListView) As String()
        ' Reads the item text, column 0, which holds the name in the two search lists.
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub J11_double_click_and_Button8_move_channels_into_the_single_cast_list()
        Dim main = Start(False)
        Dim rows As String() = Nothing, left As String() = Nothing
        UI.Do(Sub()
                  ' A double click moves one channel, and Button8 moves every selected one; rows
                  ' are numbered 1 to 3 in the order they arrive.
                  DoubleClick(main.ListView1, "Alpha HD")
                  SelectRows(main.ListView1, "Epsilon", "Zeta T2")
                  main.Button8.PerformClick()
                  rows = Out(main, 0, 1, 3, 8, 13, 17, 22, 24)
                  left = Names(main.ListView1)
              End Sub)
        ' For Epsilon, frequency 346000 shows as 346.000, PMT 400, CA flag 0 as "Nein" with FTA,
        ' video 401 and TSID 1101; Alpha HD's CA flag 1 gives "Ja" and "Auto CI".
        Assert.Equal({"1|Alpha HD|11494|5100|Ja|Auto CI|5101|1019", "2|Epsilon|346.000|400|Nein|FTA|401|1101", "3|Zeta T2|522.000|800|Nein|FTA|801|3001"}, rows)
        ' Moved channels leave the search list.
        Assert.DoesNotContain("Alpha HD", left)
        Assert.DoesNotContain("Zeta T2", left)
    End Sub

    <Fact>
    Public Sub Multicast_adds_from_search_list_and_channel_menu_group_by_transponder_numbered_in_group_order()
        Dim main = Start(True)
        Dim rows As String() = Nothing, bar As String = ""
        UI.Do(Sub()
                  ' The search text makes Beta appear in ListView2, and it is cleared again before
                  ' ListView1 is used.
                  main.TextBox6.Text = "bet"
                  DoubleClick(main.ListView2, "Beta")
                  main.TextBox6.Text = ""
                  ' The context menu entry that carries the channel's own name adds it.
                  Menu(main, main.ListView1, "Epsilon", "Epsilon")
                  DoubleClick(main.ListView1, "Alpha HD")
                  rows = Out(main, -1, 0, 1, 18)
                  bar = main.TSAVS.Text & "/" & main.TSTuner.Text
              End Sub)
        ' Rows stay in the order added, but numbers follow the groups: both 11494 | H rows take 1
        ' and 2, so Epsilon, added second, gets 3. TSAVS and TSTuner read 3 and 2, with three rows
        ' on two transponders.
        Assert.Equal({"Transponder 11494 | H|1|Beta|RTP", "Transponder 346.000 | 256QAM|3|Epsilon|RTP", "Transponder 11494 | H|2|Alpha HD|RTP"}, rows)
        Assert.Equal("3/2", bar)
    End Sub

    <Fact>
    Public Sub J12_both_context_menus_add_a_whole_transponder_channel_by_channel_or_as_one_stream()
        Dim main = Start(True)
        Dim rows As String() = Nothing, left As String() = Nothing
        UI.Do(Sub()
                  ' The three channels of 11494 become rows 1 to 3; Beta's second audio line adds
                  ' no fourth row, since these three and the ten stream rows make 13 in all.
                  Menu(main, main.ListView1, "Alle Kanäle dieses Transponders hinzufügen", "Beta")
                  main.TextBox6.Text = "kanal"
                  ' As one stream, all ten Kanal rows share number 4, carry names indented with "
                  ' - ", and sit under a header ending " - Complete Transponder".
                  Menu(main, main.ListView2, "Gesamten Transponder als Stream hinzufügen", "Kanal 03")
                  rows = Out(main, -1, 0, 1, 17, 22, 23, 24)
                  main.TextBox6.Text = ""
                  ' Read after the search text is cleared; every channel of both added
                  ' transponders is gone from ListView1.
                  left = Names(main.ListView1)
              End Sub)
        Assert.Equal({"Transponder 11494|1|Alpha HD|Auto CI|5101|1|1019", "Transponder 11494|2|Beta|FTA|6101|1|1019", "Transponder 11494|3|Gamma Radio|FTA|7102|1|1019"}, rows.Take(3))
        Assert.Equal(Enumerable.Range(1, 10).Select(Function(k) String.Format("Transponder 12603 - Complete Transponder|4|     - Kanal {0:00}|{1}|{0}1|1|1051", k, If(k <= 2, "Auto CI", "FTA"))), rows.Skip(3))
        Assert.Equal({"Delta", "Epsilon", "Zeta T2"}, left)
    End Sub

    <Fact>
    Public Sub More_than_twelve_streams_warn_once_and_the_stream_stays()
        Dim main = Start(True)
        Dim warnings As New List(Of Integer), count As Integer
        UI.Do(Sub()
                  ' Five named channels and Kanal 01 to 08 make 13 additions; the running count of
                  ' warnings seen so far is recorded after each one.
                  For Each n In {"Alpha HD", "Beta", "Delta", "Epsilon", "Gamma Radio"}.Concat(Enumerable.Range(1, 8).Select(Function(k) "Kanal 0" & k))
                      DoubleClick(main.ListView1, n)
                      warnings.Add(UI.Seen.Where(Function(s) s.Contains("12 Streams wurde überschritten")).Count)
                  Next
                  count = main.ListView3.Items.Count
              End Sub)
        ' There is no warning through the twelfth stream and one at the thirteenth, and that
        ' stream is still added.
        Assert.Equal(Enumerable.Repeat(0, 12).Concat({1}), warnings)
        Assert.Equal(13, count)
    End Sub

    <Fact>
    Public Sub Multicast_CI_rules_refuse_two_CIs_on_one_transponder_and_one_CI_on_two()
        Dim main = Start(True)
        Dim rows As String() = Nothing
        UI.Do(Sub()
                  ' RadioButton2 gives Alpha HD "CI 1"; Delta under the same choice is refused
                  ' because that CI is already on another transponder; with RadioButton1 Delta
                  ' comes in as "Auto CI".
                  main.RadioButton2.Checked = True
                  DoubleClick(main.ListView1, "Alpha HD")
                  DoubleClick(main.ListView1, "Delta")
                  main.RadioButton1.Checked = True
                  DoubleClick(main.ListView1, "Delta")
                  ' A free channel ahead of the transponder's CI channel is passed over, not the end of the check.
                  DoubleClick(main.ListView1, "Kanal 03")
                  ' Encrypted Kanal 01 gets Auto CI on the transponder that already holds free
                  ' Kanal 03.
                  DoubleClick(main.ListView1, "Kanal 01")
                  ' With RadioButton4, Kanal 02 alone and then its whole transponder are each
                  ' refused with the different-CI message, so that message is counted twice and no
                  ' row is added.
                  main.RadioButton4.Checked = True
                  DoubleClick(main.ListView1, "Kanal 02")
                  Menu(main, main.ListView1, "Alle Kanäle dieses Transponders hinzufügen", "Kanal 02")
                  rows = Out(main, 1, 17)
              End Sub)
        Assert.Equal({"Alpha HD|CI 1", "Delta|Auto CI", "Kanal 03|FTA", "Kanal 01|Auto CI"}, rows)
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("Das CI wird bereits verwendet"))
        Assert.Equal(2, UI.Seen.Where(Function(s) s.StartsWith("Unterschiedliche CI Konfiguration erkannt")).Count())
    End Sub

    <Fact>
    Public Sub J13_double_click_Button9_and_Delete_put_channels_back_and_renumber()
        Dim main = Start(False)
        Dim rows As String() = Nothing, left As String() = Nothing
        UI.Do(Sub()
                  SelectRows(main.ListView1, "Alpha HD", "Beta", "Delta", "Epsilon")
                  main.Button8.PerformClick()
                  ' Double click, Button9 and Delete each return one channel to ListView1, leaving
                  ' Alpha HD as the only row, number 1.
                  DoubleClick(main.ListView3, "Beta")
                  SelectRows(main.ListView3, "Delta")
                  main.Button9.PerformClick()
                  SelectRows(main.ListView3, "Epsilon")
                  Key(main.ListView3, Keys.Delete)
                  rows = Out(main, 0, 1)
                  left = Names(main.ListView1)
              End Sub)
        Assert.Equal({"1|Alpha HD"}, rows)
        Assert.Contains("Beta", left)
        Assert.Contains("Delta", left)
        Assert.Contains("Epsilon", left)
    End Sub

    <Fact>
    Public Sub Removing_a_channel_of_a_complete_transponder_asks_then_removes_the_whole_stream()
        Dim main = Start(True)
        Dim kept As String() = Nothing, rows As String() = Nothing, left As String() = Nothing
        UI.Do(Sub()
                  ' The complete transponder of Beta becomes stream 1 with three indented rows,
                  ' and Epsilon becomes stream 2.
                  Menu(main, main.ListView1, "Gesamten Transponder als Stream hinzufügen", "Beta")
                  DoubleClick(main.ListView1, "Epsilon")
                  ' The answer is set before Button9; No keeps all three rows of the stream.
                  UI.Answer(DialogResult.No)
                  SelectRows(main.ListView3, "Beta")
                  main.Button9.PerformClick()
                  kept = Out(main, 0, 1)
                  ' Yes removes the whole stream, not just Gamma Radio, so Epsilon is renumbered 1
                  ' and all three channels return to ListView1.
                  UI.Answer(DialogResult.Yes)
                  SelectRows(main.ListView3, "Gamma Radio")
                  main.Button9.PerformClick()
                  rows = Out(main, 0, 1)
                  left = Names(main.ListView1)
              End Sub)
        Assert.Equal({"1|     - Alpha HD", "1|     - Beta", "1|     - Gamma Radio", "2|Epsilon"}, kept)
        Assert.Equal({"1|Epsilon"}, rows)
        Assert.Equal(3, left.Intersect({"Alpha HD", "Beta", "Gamma Radio"}).Count)
    End Sub

    <Fact>
    Public Sub J14_Button6_Button7_F11_and_F12_move_the_selected_channel_and_renumber()
        Dim main = Start(False)
        Dim orders As New List(Of String)
        UI.Do(Sub()
                  ' The rows start as 1 Alpha HD, 2 Beta, 3 Delta. Button6 and F11 move the
                  ' selection up one place, Button7 and F12 move it down one, and the numbers are
                  ' rewritten after each move.
                  SelectRows(main.ListView1, "Alpha HD", "Beta", "Delta")
                  main.Button8.PerformClick()
                  SelectRows(main.ListView3, "Delta")
                  main.Button6.PerformClick()
                  orders.Add(String.Join(",", Out(main, 0, 1)))
                  Key(main.ListView3, Keys.F11)
                  orders.Add(String.Join(",", Out(main, 0, 1)))
                  SelectRows(main.ListView3, "Alpha HD")
                  main.Button7.PerformClick()
                  orders.Add(String.Join(",", Out(main, 0, 1)))
                  ' Delta at position 1 moves down to 2, giving "1|Beta,2|Delta,3|Alpha HD".
                  SelectRows(main.ListView3, "Delta")
                  Key(main.ListView3, Keys.F12)
                  orders.Add(String.Join(",", Out(main, 0, 1)))
                  ' With no channel selected both buttons leave the list as it is.
                  main.ListView3.SelectedItems.Clear()
                  main.Button6.PerformClick()
                  main.Button7.PerformClick()
                  orders.Add(String.Join(",", Out(main, 0, 1)))
              End Sub)
        Assert.Equal({"1|Alpha HD,2|Delta,3|Beta", "1|Delta,2|Alpha HD,3|Beta", "1|Delta,2|Beta,3|Alpha HD", "1|Beta,2|Delta,3|Alpha HD", "1|Beta,2|Delta,3|Alpha HD"}, orders)
    End Sub

    <Fact>
    Public Sub J15_CheckBox1_switches_mode_after_the_save_question_and_Cancel_keeps_the_list()
        Dim main = Start(False)
        Dim afterCancel As String() = Nothing, afterNo As String = "", back As String = ""
        UI.Do(Sub()
                  DoubleClick(main.ListView1, "Alpha HD")
                  ' Checking the box with a row present asks to save; Cancel leaves both the row
                  ' and the box unchecked.
                  UI.Answer(DialogResult.Cancel)
                  main.CheckBox1.Checked = True
                  afterCancel = Out(main, 1).Concat({main.CheckBox1.Checked.ToString()}).ToArray()
                  UI.Answer(DialogResult.No)
                  ' No clears the output list; ListView1 then holds 16 names from the 17 lines
                  ' Start wrote, Beta's two lines counting once, with Alpha HD back.
                  main.CheckBox1.Checked = True
                  afterNo = String.Join(",", main.ListView3.Items.Count, main.ListView1.Items.Count, main.Button11.Visible, main.Button6.Enabled, main.AdvancedModeForMultiCastsetupToolStripMenuItem.Enabled)
                  main.AdvancedModeForMultiCastsetupToolStripMenuItem.PerformClick()
                  ' Unchecking with the list empty brings no save question, as the count of
                  ' exactly two below shows, and it clears the advanced-mode check.
                  main.CheckBox1.Checked = False
                  back = String.Join(",", main.Button11.Visible, main.Button6.Enabled, main.AdvancedModeForMultiCastsetupToolStripMenuItem.Checked)
              End Sub)
        Assert.Equal({"Alpha HD", "False"}, afterCancel)
        Assert.Equal("0,16,True,False,True", afterNo)
        Assert.Equal("False,True,False", back)
        Assert.Equal(2, UI.Seen.Where(Function(s) s.StartsWith("Speichern...")).Count)
    End Sub

    <Fact>
    Public Sub J16_CI_radio_sets_the_CI_of_encrypted_channels_and_the_context_menu_changes_it()
        Dim main = Start(False)
        Dim added As String() = Nothing, afterNo As String() = Nothing, afterYes As String() = Nothing
        UI.Do(Sub()
                  ' RadioButton3 gives encrypted Alpha HD "CI 2" while free Beta stays FTA.
                  main.RadioButton3.Checked = True
                  SelectRows(main.ListView1, "Alpha HD", "Beta")
                  main.Button8.PerformClick()
                  added = Out(main, 1, 17)
                  ' The answer decides the free channel: after No only Alpha HD changes to CI 4,
                  ' and after Yes both rows take Auto CI.
                  UI.Answer(DialogResult.No)
                  Menu(main, main.ListView3, "CI 4", "Alpha HD", "Beta")
                  afterNo = Out(main, 1, 17)
                  UI.Answer(DialogResult.Yes)
                  Menu(main, main.ListView3, "Auto CI", "Alpha HD", "Beta")
                  afterYes = Out(main, 1, 17)
              End Sub)
        Assert.Equal({"Alpha HD|CI 2", "Beta|FTA"}, added)
        Assert.Equal({"Alpha HD|CI 4", "Beta|FTA"}, afterNo)
        Assert.Equal({"Alpha HD|Auto CI", "Beta|Auto CI"}, afterYes)
    End Sub

    <Fact>
    Public Sub Test_mode_preview_of_an_output_row_takes_the_PMT_of_that_row()
        Dim main = Start(False)
        Dim urls As New List(Of String)
        UI.Do(Sub()
                  main.TunerDirectionToolStripMenuItem.PerformClick()
                  ' Each selected output row rewrites the preview; the part from "&x_pmt" onward
                  ' carries that row's PMT (5100, 400, 800) and x_ci=1 from TestModeCI1, free
                  ' channels included.
                  main.TestModeCI1.Checked = True
                  SelectRows(main.ListView1, "Alpha HD", "Epsilon", "Zeta T2")
                  main.Button8.PerformClick()
                  For Each n In {"Alpha HD", "Epsilon", "Zeta T2"}
                      SelectRows(main.ListView3, n)
                      urls.Add(main.TextBox1.Text.Substring(main.TextBox1.Text.IndexOf("&x_pmt")))
                  Next
              End Sub)
        Assert.Equal({"&x_pmt=5100&x_ci=1", "&x_pmt=400&x_ci=1", "&x_pmt=800&x_ci=1"}, urls)
    End Sub

    <Fact>
    Public Sub J17_LAN_buttons_toggle_ports_of_a_channel_or_of_every_row_of_a_complete_transponder()
        Dim main = Start(True)
        Dim ports As New List(Of String)
        UI.Do(Sub()
                  DoubleClick(main.ListView1, "Epsilon")
                  Menu(main, main.ListView1, "Gesamten Transponder als Stream hinzufügen", "Beta")
                  SelectRows(main.ListView3, "Epsilon")
                  ' On Epsilon, Button13 pressed twice cancels itself, so the ports of Button11
                  ' and Button15 remain and column 12 shows "15"; rows with no port show "IGMP
                  ' v3".
                  For Each b In {main.Button11, main.Button13, main.Button15, main.Button13}
                      b.PerformClick()
                  Next
                  ports.Add(String.Join(",", Out(main, 12)))
                  ' Pressing Button11 and Button15 again returns Epsilon to IGMP v3; Beta's
                  ' Button12 and Button14 set "24" on all three rows of its stream.
                  main.Button11.PerformClick() : main.Button15.PerformClick()
                  SelectRows(main.ListView3, "Beta")
                  main.Button12.PerformClick() : main.Button14.PerformClick()
                  ports.Add(String.Join(",", Out(main, 12)))
                  main.ListView3.SelectedItems.Clear()
                  ' With nothing selected, a LAN button gives the port error message.
                  main.Button12.PerformClick()
              End Sub)
        Assert.Equal({"15,IGMP v3,IGMP v3,IGMP v3", "IGMP v3,24,24,24"}, ports)
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("LAN Port Auswahlfehler"))
    End Sub

    <Fact>
    Public Sub J18_advanced_settings_write_the_selected_stream_and_refuse_an_octet_over_255()
        Dim main = Start(True)
        Dim shown As String = "", rows As String() = Nothing, refused As String = ""
        UI.Do(Sub()
                  DoubleClick(main.ListView1, "Epsilon")
                  Menu(main, main.ListView1, "Gesamten Transponder als Stream hinzufügen", "Beta")
                  ' Advanced mode shows the protocol box and the three text boxes.
                  main.AdvancedModeForMultiCastsetupToolStripMenuItem.PerformClick()
                  shown = String.Join(",", main.ComboBox3.Visible, main.TextBox7.Visible, main.TextBox8.Visible, main.TextBox9.Visible)
                  SelectRows(main.ListView3, "Epsilon")
                  ' Index 1 shows as UDP; the address and TextBox9's value go to Epsilon's columns
                  ' 19 and 21, while its port column 20 stays 6670.
                  main.ComboBox3.SelectedIndex = 1
                  main.TextBox7.Text = "239.0.0.1"
                  main.TextBox9.Text = "9"
                  SelectRows(main.ListView3, "Beta")
                  ' A port typed for one row of the complete transponder lands on all three rows,
                  ' whose other columns keep RTP, Auto and 5.
                  main.TextBox8.Text = "7100"
                  rows = Out(main, 18, 19, 20, 21)
                  SelectRows(main.ListView3, "Epsilon")
                  ' Octet 256 is over 255, so both the box and column 19 of Epsilon, the first
                  ' output row, end up empty rather than keeping 239.0.0.1.
                  main.TextBox7.Text = "239.0.0.256"
                  refused = main.TextBox7.Text & "|" & main.ListView3.Items(0).SubItems(19).Text
              End Sub)
        Assert.Equal("True,True,True,True", shown)
        Assert.Equal({"UDP|239.0.0.1|6670|9", "RTP|Auto|7100|5", "RTP|Auto|7100|5", "RTP|Auto|7100|5"}, rows)
        Assert.Equal("|", refused)
        Assert.Contains(UI.Seen, Function(s) s.StartsWith("IP Adress out of range..."))
    End Sub

End Class
