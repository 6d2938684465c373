' Keeps several named channel lists in multiple-list mode, one at a time in ListView3. Each list
' is stored in the tmp folder under the startup path as a .sco save file, one cell per line, and
' as a .csv playlist. ComboBox4 holds the list names. Switching the selection saves the current
' list under LastComboEntry before loading the chosen one. CheckBox7 turns the mode on or off;
' both directions clear the lists, and leaving the mode deletes every tmp file. The flags
' CancelStartMultipleList, CancelExitMultipleList, ComboStart and ComboDelete make the next
' handler run return early when the code itself changes a control.
Imports Bitfrickler.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Re-runs the selection handler of the list named in LastListFocus ("L1", "L2" or "L3") so its
    ''' result is rebuilt for the new CI setting. Any other value of LastListFocus does nothing.
    ''' </summary>
    Private Sub TestModeCI1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestModeCI1.CheckedChanged

        If LastListFocus = "L1" Then
            Call ListView1_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L2" Then
            Call ListView2_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L3" Then
            Call ListView3_SelectedIndexChanged(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' The same dispatch runs in all six test-mode handlers, so a change to it has to be copied
    ''' into each of them.
    ''' </summary>
    Private Sub TestModeCI2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestmodeCI2.CheckedChanged

        If LastListFocus = "L1" Then
            Call ListView1_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L2" Then
            Call ListView2_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L3" Then
            Call ListView3_SelectedIndexChanged(sender, e)
        End If

    End Sub

    Private Sub TestModeCI3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestmodeCI3.CheckedChanged

        If LastListFocus = "L1" Then
            Call ListView1_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L2" Then
            Call ListView2_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L3" Then
            Call ListView3_SelectedIndexChanged(sender, e)
        End If

    End Sub

    Private Sub TestModeCI4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestmodeCI4.CheckedChanged

        If LastListFocus = "L1" Then
            Call ListView1_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L2" Then
            Call ListView2_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L3" Then
            Call ListView3_SelectedIndexChanged(sender, e)
        End If

    End Sub

    Private Sub TestModeAutoCI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestModeAutoCI.CheckedChanged

        If LastListFocus = "L1" Then
            Call ListView1_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L2" Then
            Call ListView2_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L3" Then
            Call ListView3_SelectedIndexChanged(sender, e)
        End If

    End Sub

    Private Sub TestModeNoCI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestModeNoCI.CheckedChanged

        If LastListFocus = "L1" Then
            Call ListView1_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L2" Then
            Call ListView2_SelectedIndexChanged(sender, e)
        End If
        If LastListFocus = "L3" Then
            Call ListView3_SelectedIndexChanged(sender, e)
        End If

    End Sub

    Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)


    End Sub

    ''' <summary>
    ''' Checking the box enters multiple-list mode and asks for the first list's name. Unchecking it
    ''' leaves the mode, deletes all saved lists and clears the lists.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged


        ' When the user refuses, this handler sets a flag and then flips Checked back, which
        ' raises this event again. The flag makes that second run return at once and resets
        ' itself, so the prompt and the clearing do not happen twice.
        If CancelExitMultipleList Then
            CancelExitMultipleList = False
            Exit Sub
        End If

        If CancelStartMultipleList Then
            CancelStartMultipleList = False
            Exit Sub
        End If

        Dim dialog As DialogResult

        If CheckBox7.Checked Then

            If ListView3.Items.Count > 0 Then
                ' If the language setting is neither "Deutsch" nor "English", no prompt is shown
                ' and dialog keeps its default value, which is not vbNo, so the mode is entered as
                ' if confirmed.
                If My.Settings.language = "Deutsch" Then : dialog = MessageBox.Show("Es wurden bereits Daten angelegt, wenn Sie in den Multiple List Modus wechseln, werden die eingegeben Daten gelöscht...", "Multiple-Listen Modus aktivieren ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) : End If
                If My.Settings.language = "English" Then : dialog = MessageBox.Show("Datas was already created, when you go to the Multiple List mode, the entered data will deleted ...", "Activate Multiple-List Mode ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) : End If
                ' The flag must be set before Checked is reset, because the reset re-enters this
                ' handler at once.
                If dialog = vbNo Then : CancelStartMultipleList = True : CheckBox7.Checked = False : Exit Sub : End If
            End If

            ComboBox4.Enabled = True
            Button23.Enabled = True
            Button24.Enabled = True

            ' Each reset picks its clear routine by LoadFromSaveFile; LoadCTmpSaveFile makes the
            ' same choice.
            If LoadFromSaveFile = False Then
                Call AllListClear()
            Else
                Call AllListClearWithoutLoad()
            End If

            ' If the dialog is cancelled, the mode stays on with an empty ComboBox4, and nothing
            ' is saved until a name exists.
            If Dialog7.ShowDialog() = DialogResult.OK Then
                ComboBox4.Items.Add(Dialog7.TextBox1.Text)
                LastComboEntry = Dialog7.TextBox1.Text
                ' Setting Text to the new item's text selects that item and raises
                ' SelectedIndexChanged. ComboStart makes that run skip its save and load, since
                ' the lists were just cleared and no file exists yet for the new name.
                ComboStart = True
                ComboBox4.Text = Dialog7.TextBox1.Text
            End If

        End If

        Dim dialog2 As DialogResult

        ' Reached only when the box is unchecked. After the entry branch above, Checked is still
        ' True, so this block is skipped.
        If CheckBox7.Checked = False Then

            If ComboBox4.Items.Count > 0 Then
                If My.Settings.language = "Deutsch" Then : dialog2 = MessageBox.Show("Es wurden bereits Daten angelegt, wenn Sie den Multiple List Modus verlassen, werden die eingegeben Daten gelöscht...", "Multiple-Listen Modus verlassen ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) : End If
                If My.Settings.language = "English" Then : dialog2 = MessageBox.Show("Datas was already created, when you leave the Multiple List mode, the entered data will deleted ...", "Leave Multiple-List Mode ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) : End If
                ' Mirrors the entry case: the flag absorbs the re-entrant run caused by checking
                ' the box again.
                If dialog2 = vbNo Then : CancelExitMultipleList = True : CheckBox7.Checked = True : Exit Sub : End If
            End If

            ComboBox4.Enabled = False
            Button23.Enabled = False
            Button24.Enabled = False

            ' Removes every .csv and .sco list file at once. Directory.GetFiles throws if the tmp
            ' folder does not exist, so it must be present here.
            Dim StrFiles() As String = IO.Directory.GetFiles(Application.StartupPath + "\tmp\")

            For Each StrFile As String In StrFiles
                IO.File.Delete(StrFile)
            Next StrFile

            ComboBox4.Items.Clear()

            If LoadFromSaveFile = False Then
                Call AllListClear()
            Else
                Call AllListClearWithoutLoad()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves the list shown in ListView3 under the previous name, then loads the list saved under
    ''' the newly selected name.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Consumes the flag set when CheckBox7 adds and selects a new name.
        If ComboStart Then
            ComboStart = False
            Exit Sub
        End If

        ' ComboDelete means the previous entry is no longer to be kept. Its contents are not
        ' written, and only the newly selected list is loaded.
        If ComboDelete = True Then
            ComboDelete = False
            Call LoadCTmpSaveFile(Application.StartupPath + "\tmp\" & ComboBox4.SelectedItem.ToString & ".sco")
            LastComboEntry = ComboBox4.SelectedItem.ToString
        Else
            ' Both writes must run before LoadCTmpSaveFile, which clears ListView3. LastComboEntry
            ' changes only afterwards, so each save goes to the right name. Example: with
            ' LastComboEntry "List1" and "List2" chosen, tmp\List1.csv and tmp\List1.sco are
            ' written, tmp\List2.sco is loaded, and LastComboEntry becomes "List2".
            Call WriteCTmpFile(Application.StartupPath + "\tmp\" & LastComboEntry & ".csv")
            Call WriteCTmpSaveFile(Application.StartupPath + "\tmp\" & LastComboEntry & ".sco")
            Call LoadCTmpSaveFile(Application.StartupPath + "\tmp\" & ComboBox4.SelectedItem.ToString & ".sco")
            LastComboEntry = ComboBox4.SelectedItem.ToString
        End If

    End Sub

    ''' <summary>
    ''' Exports ListView3 as a quoted CSV playlist whose header and columns depend on the broadcast
    ''' system (column 5) and on BetaMode.
    ''' </summary>
    Private Sub WriteCTmpFile(ByVal CTmpName As String)

        ' Deleting first means that an empty list, or a list refused by the checks below, leaves
        ' no .csv behind.
        If IO.File.Exists(CTmpName) Then
            IO.File.Delete(CTmpName)
        End If

        If Not ListView3.Items.Count = 0 Then

            'PlayList Check if its fine for Browser TV / DMS Server
            Dim LastSystem As String = ListView3.Items.Item(0).SubItems.Item(5).Text
            Dim LastFreq As String = ListView3.Items.Item(0).SubItems.Item(2).Text

            ' Each item is compared with the one before it, and the first item is compared with
            ' itself. Because of this chaining, the whole list must be all DVB-T, all DVB-C, or
            ' all DVB-S sharing the same column 2 text. "dvbs" and "dvbs2" both pass the Contains
            ' test, so they may be mixed.
            For Each itm As ListViewItem In ListView3.Items

                If ((LastSystem.Contains("dvbt") And itm.SubItems.Item(5).Text.Contains("dvbt"))) Then

                Else
                    If ((LastSystem.Contains("dvbc") And itm.SubItems.Item(5).Text.Contains("dvbc"))) Then

                    Else
                        'If diffirent systems DVB-T / DVB-S / DVB-C of different satellites in playlist then error message
                        If ((LastSystem.Contains("dvbs") And itm.SubItems.Item(5).Text.Contains("dvbs")) And LastFreq = itm.SubItems.Item(2).Text) Then

                        Else
                            ' Any pair that fits none of the three families but still has equal
                            ' system and column 2 text is accepted. A pair that differs in either
                            ' one shows the message, and no file is written.
                            If (LastSystem <> itm.SubItems.Item(5).Text) Or (LastFreq <> itm.SubItems.Item(2).Text) Then

                                If My.Settings.language = "Deutsch" Then : MsgBox("Es befinden sich unterschiedliche Systeme (DVB-C, DVB-S etc.) in Ihrer Liste. Für die Erzeugung von Listen für Browser TV / DMS Server darf jeweils nur eine Quelle verwendet werden. Auch bei der Verwendung von DVB-S, benötigen Sie für jeden einzurichtenden Satelliten eine Liste !", MsgBoxStyle.Information, "Fehler in Listenzusammenstellung...") : End If
                                If My.Settings.language = "English" Then : MsgBox("There are different systems (DVB-C, DVB-S, etc.) in your list. For the generation of lists for browsers TV / DMS server, may in each case only one source be used. Even with the use of DVB-S, you need a separate list for each satellite you want set up!", MsgBoxStyle.Information, "Error in List...") : End If

                                Exit Sub

                            End If
                        End If
                    End If
                End If


                ' After the loop, LastSystem holds the last item's system, which the checks above
                ' make representative of the whole list.
                LastSystem = itm.SubItems.Item(5).Text
                LastFreq = itm.SubItems.Item(2).Text

            Next


            ' Without BetaMode, DVB-T is refused with a German-only message, and the deleted .csv
            ' is not recreated.
            If LastSystem.Contains("dvbt") And BetaMode = False Then

                MsgBox("Der DVB-T Modus wird derzeit noch nicht für BrowserTV unterstützt ! Sie können jedoch für DVB-T eine M3U PlayList erstellen oder eine XSPF PlayList für VLC.", MsgBoxStyle.Information, "Leider derzeit nicht möglich...")
                Exit Sub

            End If

            ' StreamWriter overwrites the path. The header is chosen before the rows, and the
            ' final assignment without BetaMode replaces any header set above it.
            Dim sw1 As New System.IO.StreamWriter(CTmpName)
            Dim Header As String = Nothing
            If (LastSystem = "dvbc") And BetaMode Then : Header = """CATEGORY"",""TITLE"",""SYSTEM"",""FREQ"",""SR"",""MOD"",""RADIO"",""ENC"",""PIDS"",""TRACKS""" : End If
            If LastSystem.Contains("dvbs") And BetaMode Then : Header = """CATEGORY"",""TITLE"",""SYSTEM"",""FREQ"",""SR"",""POL"",""RADIO"",""ENC"",""PIDS"",""TRACKS""" : End If
            If LastSystem.Contains("dvbt") And BetaMode Then : Header = """CATEGORY"",""TITLE"",""SYSTEM"",""FREQ"",""BW"",""PLP"",""LITE"",""RADIO"",""ENC"",""PIDS"",""TRACKS""" : End If
            If BetaMode = False Then : Header = """CATEGORY"",""TITLE"",""SYSTEM"",""FREQ"",""SR"",""POL/MOD"",""RADIO"",""ENC"",""PIDS"",""TRACKS""" : End If
            sw1.WriteLine(Header)

            ' Each DVB-S row is written in header order: CATEGORY from col 0, TITLE col 1, SYSTEM
            ' col 5, FREQ col 3, SR col 6, POL col 4, RADIO the flag derived from col 9, ENC
            ' always 0, then PIDS and TRACKS.
            If LastSystem.Contains("dvbs") Then

                Try

                    For Each lvi As ListViewItem In ListView3.Items

                        ' This writes into the ListView item itself. WriteCTmpSaveFile runs after
                        ' this export, so the .sco file also stores "dvbs".
                        If SetModulationToDVBS Then
                            If lvi.SubItems.Item(5).Text = "dvbs2" Then : lvi.SubItems.Item(5).Text = "dvbs" : End If
                        End If

                        Dim aCas As String

                        ' Column 9 equal to "0" gives RADIO "1"; any other value, including "N/A",
                        ' gives "0".
                        If lvi.SubItems.Item(9).Text = "0" Then : aCas = "1" : Else : aCas = "0" : End If

                        Dim theDotString As String
                        ' Strips thousands dots, so "11.836" becomes "11836".
                        If lvi.SubItems.Item(3).Text.Contains(".") Then
                            theDotString = lvi.SubItems.Item(3).Text.Replace(".", "")
                        Else
                            theDotString = lvi.SubItems.Item(3).Text
                        End If

                        Dim builder As String = """" & lvi.SubItems.Item(0).Text & """," & """" _
                        & lvi.SubItems.Item(1).Text & """," & """" & lvi.SubItems.Item(5).Text & """," _
                        & theDotString & "," & lvi.SubItems.Item(6).Text & "," & """" _
                        & lvi.SubItems.Item(4).Text & """," & aCas & ",0,""P"

                        ' Builds the PIDS field. With col 8 "100", col 9 "101", col 10 "0", col 11
                        ' "102" and col 22 "103,104", it grows to P100:101:0:102:103:104. Any
                        ' "N/A" column is left out.
                        If lvi.SubItems.Item(8).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(8).Text : End If
                        If lvi.SubItems.Item(9).Text <> "N/A" Then : builder = builder & ":" & lvi.SubItems.Item(9).Text : End If
                        If lvi.SubItems.Item(10).Text <> "N/A" Then : builder = builder & ":" & lvi.SubItems.Item(10).Text & ":" : End If
                        If lvi.SubItems.Item(11).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(11).Text & ":" : End If
                        If lvi.SubItems.Item(22).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(22).Text.Replace(",", ":") : End If
                        ' Only when col 13 is "Ja" does col 17 add CI parameters. "Auto CI" adds
                        ' &x_pmt=<col 8>, and "CI 1" to "CI 4" also add &x_ci=1 to 4, so the
                        ' example ends …103:104&x_pmt=100&x_ci=2. Any other col 17 text adds
                        ' nothing.
                        If lvi.SubItems.Item(13).Text = "Ja" Then

                            If lvi.SubItems.Item(17).Text = "Auto CI" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text : End If
                            If lvi.SubItems.Item(17).Text = "CI 1" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=1" : End If
                            If lvi.SubItems.Item(17).Text = "CI 2" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=2" : End If
                            If lvi.SubItems.Item(17).Text = "CI 3" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=3" : End If
                            If lvi.SubItems.Item(17).Text = "CI 4" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=4" : End If

                        End If
                        ' The TRACKS field is "A" followed by col 11 with commas turned into
                        ' colons, for example "A102".
                        builder = builder & """,""A"

                        If lvi.SubItems.Item(11).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(11).Text.Replace(",", ":") : End If

                        builder = builder & """"

                        sw1.WriteLine(builder)

                    Next

                Catch ex As Exception
                    sw1.Close()
                End Try

                sw1.Close()

            End If

            ' Exact match only, unlike the Contains tests for DVB-S and DVB-T. The row layout is
            ' the same as for DVB-S, but without the dvbs2 rewrite, and col 4 is written under the
            ' MOD header.
            If LastSystem = "dvbc" Then

                Try

                    For Each lvi As ListViewItem In ListView3.Items

                        Dim aCas As String

                        If lvi.SubItems.Item(9).Text = "0" Then : aCas = "1" : Else : aCas = "0" : End If

                        Dim theDotString As String
                        If lvi.SubItems.Item(3).Text.Contains(".") Then
                            theDotString = lvi.SubItems.Item(3).Text.Replace(".", "")
                        Else
                            theDotString = lvi.SubItems.Item(3).Text
                        End If

                        Dim builder As String = """" & lvi.SubItems.Item(0).Text & """," & """" _
                        & lvi.SubItems.Item(1).Text & """," & """" & lvi.SubItems.Item(5).Text & """," _
                        & theDotString & "," & lvi.SubItems.Item(6).Text & "," & """" _
                        & lvi.SubItems.Item(4).Text & """," & aCas & ",0,""P"

                        If lvi.SubItems.Item(8).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(8).Text : End If
                        If lvi.SubItems.Item(9).Text <> "N/A" Then : builder = builder & ":" & lvi.SubItems.Item(9).Text : End If
                        If lvi.SubItems.Item(10).Text <> "N/A" Then : builder = builder & ":" & lvi.SubItems.Item(10).Text & ":" : End If
                        If lvi.SubItems.Item(11).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(11).Text & ":" : End If
                        If lvi.SubItems.Item(22).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(22).Text.Replace(",", ":") : End If
                        If lvi.SubItems.Item(13).Text = "Ja" Then

                            If lvi.SubItems.Item(17).Text = "Auto CI" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text : End If
                            If lvi.SubItems.Item(17).Text = "CI 1" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=1" : End If
                            If lvi.SubItems.Item(17).Text = "CI 2" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=2" : End If
                            If lvi.SubItems.Item(17).Text = "CI 3" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=3" : End If
                            If lvi.SubItems.Item(17).Text = "CI 4" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=4" : End If

                        End If
                        builder = builder & """,""A"

                        If lvi.SubItems.Item(11).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(11).Text.Replace(",", ":") : End If

                        builder = builder & """"

                        sw1.WriteLine(builder)

                    Next

                Catch ex As Exception
                    sw1.Close()
                End Try

                sw1.Close()

            End If

            ' DVB-T rows replace SR/POL with BW, PLP (col 14) and LITE (col 15).
            If LastSystem.Contains("dvbt") And BetaMode Then

                Try

                    For Each lvi As ListViewItem In ListView3.Items

                        Dim aCas As String

                        If lvi.SubItems.Item(9).Text = "0" Then : aCas = "1" : Else : aCas = "0" : End If

                        Dim theDotString As String
                        If lvi.SubItems.Item(3).Text.Contains(".") Then
                            theDotString = lvi.SubItems.Item(3).Text.Replace(".", "")
                        Else
                            theDotString = lvi.SubItems.Item(3).Text
                        End If

                        ' Maps the stored bandwidth code to MHz: "1"→7, "2"→8, "3"→5. Any other
                        ' code leaves xmlBw as Nothing, which concatenates as an empty BW field.
                        Dim xmlBw As String
                        If lvi.SubItems.Item(4).Text = "2" Then : xmlBw = "8" : End If
                        If lvi.SubItems.Item(4).Text = "1" Then : xmlBw = "7" : End If
                        If lvi.SubItems.Item(4).Text = "3" Then : xmlBw = "5" : End If

                        Dim builder As String = """" & lvi.SubItems.Item(0).Text & """," & """" _
                        & lvi.SubItems.Item(1).Text & """," & """" & lvi.SubItems.Item(5).Text & """," _
                        & theDotString & "," & xmlBw & "," & lvi.SubItems.Item(14).Text & "," & lvi.SubItems.Item(15).Text & "," & aCas & ",0,""P"

                        If lvi.SubItems.Item(8).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(8).Text : End If
                        If lvi.SubItems.Item(9).Text <> "N/A" Then : builder = builder & ":" & lvi.SubItems.Item(9).Text : End If
                        If lvi.SubItems.Item(10).Text <> "N/A" Then : builder = builder & ":" & lvi.SubItems.Item(10).Text & ":" : End If
                        If lvi.SubItems.Item(11).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(11).Text & ":" : End If
                        If lvi.SubItems.Item(22).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(22).Text.Replace(",", ":") : End If
                        If lvi.SubItems.Item(13).Text = "Ja" Then

                            If lvi.SubItems.Item(17).Text = "Auto CI" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text : End If
                            If lvi.SubItems.Item(17).Text = "CI 1" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=1" : End If
                            If lvi.SubItems.Item(17).Text = "CI 2" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=2" : End If
                            If lvi.SubItems.Item(17).Text = "CI 3" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=3" : End If
                            If lvi.SubItems.Item(17).Text = "CI 4" Then : builder = builder & "&x_pmt=" & lvi.SubItems.Item(8).Text & "&x_ci=4" : End If

                        End If
                        builder = builder & """,""A"

                        If lvi.SubItems.Item(11).Text <> "N/A" Then : builder = builder & lvi.SubItems.Item(11).Text.Replace(",", ":") : End If

                        builder = builder & """"

                        sw1.WriteLine(builder)

                    Next

                Catch ex As Exception
                    sw1.Close()
                End Try

                sw1.Close()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves ListView3 as plain text: for every item, one line per column in column order, with no
    ''' separators between items. StreamWriter overwrites any earlier file of the same name.
    ''' </summary>
    Private Sub WriteCTmpSaveFile(ByVal CTmpSaveFile As String)

        Dim sw1 As New System.IO.StreamWriter(CTmpSaveFile)

        For Each itm As ListViewItem In ListView3.Items
            For x As Integer = 0 To ListView3.Columns.Count - 1
                ' If an item has fewer subitems than the list has columns, the failing lines are
                ' skipped. LoadCTmpSaveFile reads exactly 25 lines per item, so items and columns
                ' must stay at 25 for the file to read back aligned.
                On Error Resume Next
                sw1.WriteLine(itm.SubItems(x).Text)
            Next
        Next

        sw1.Close()

    End Sub

    ''' <summary>
    ''' Replaces ListView3 with the items stored in a .sco file, rebuilding each item from its first
    ''' line plus the next 24 lines as subitems.
    ''' </summary>
    Private Sub LoadCTmpSaveFile(ByVal CTmpLoadFile As String)

        ' Clearing happens before the existence check, so a name with no saved file shows empty
        ' lists.
        If LoadFromSaveFile = False Then
            Call AllListClear()
        Else
            Call AllListClearWithoutLoad()
        End If

        ' This early return also leaves Counter and the file reader untouched.
        If System.IO.File.Exists(CTmpLoadFile) = False Then
            Return
        End If

        Dim sr1 As New System.IO.StreamReader(CTmpLoadFile)

        Try
            Do

                Dim tmp1 As String
                tmp1 = sr1.ReadLine()

                ' VB string comparison treats Nothing and "" as equal, so both end of file and a
                ' blank first-column line stop reading.
                If tmp1 = Nothing Then
                    Exit Do
                Else

                    Dim lvi As ListViewItem = ListView3.Items.Add(tmp1)

                    ' If the file ends partway through an item, ReadLine returns Nothing, and
                    ' those subitems are added empty.
                    For i = 1 To 24
                        tmp1 = sr1.ReadLine()
                        lvi.SubItems.Add(tmp1)
                    Next

                    lvi = Nothing

                End If
            Loop
        Catch
        End Try

        ' Counter becomes one more than the number in the last item's first column; for example
        ' "41" gives 42. An empty list resets it to 0.
        If ListView3.Items.Count = 0 Then
            Counter = 0
        Else
            Counter = CInt(CDbl(ListView3.Items(ListView3.Items.Count - 1).Text) + 1)
        End If

        Call RemoveFromListAfterLoad()

        sr1.Close()

    End Sub

End Class
