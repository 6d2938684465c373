' Switches the form between a SingleCast and a MultiCast layout through CheckBox1, adds channels
' to the output lists from a context menu, and toggles LAN port assignments on output rows. When
' the mode handler reverts CheckBox1 itself, it first sets one of the flags DoNothing,
' ChecBoxreturn or CHeckCancel, so the re-raised CheckedChanged event exits at once. It can also
' offer to save unsaved output changes before switching. A switch empties ListView1, ListView3 and
' ListView4 through AllListClear and reloads the last transponder list. Context-menu additions set
' AskForSaveChanges and recolor ListView3 rows, and the port buttons go through LAN, which edits
' column 12 of the one selected ListView3 row and redraws the port button images.
Partial Public Class Form_Main
    Inherits Form


    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

        ' CheckBox1 is set in code further down to undo a change, and that assignment raises this
        ' event again; DoNothing marks that nested call, so it only clears the flag and returns
        ' without prompting a second time.
        If DoNothing = True Then

            DoNothing = False
            Exit Sub

        End If

        ' While the test mode menu item is checked, the mode may not change. The handler warns in
        ' the chosen language and flips CheckBox1 back, setting DoNothing first so the flip is
        ' ignored.
        If TunerDirectionToolStripMenuItem.CheckState = CheckState.Checked Then

            DoNothing = True

            If My.Settings.language = "Deutsch" Then MessageBox.Show("Bitte beenden Sie vorher den ""Testmode"" !", "Testmode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If My.Settings.language = "English" Then MessageBox.Show("Please exit the ""Testmode"" before !", "Testmode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Warning)


            If CheckBox1.CheckState = CheckState.Checked Then

                CheckBox1.CheckState = CheckState.Unchecked

            Else

                CheckBox1.CheckState = CheckState.Checked

            End If

            Exit Sub

        End If

        ' ChecBoxreturn guards the reverts made by the save prompts below; the nested event
        ' consumes the flag and stops here.
        If ChecBoxreturn = True Then

            ChecBoxreturn = False

            Exit Sub

        End If

        Dim result As DialogResult

        ' CheckBox1.Checked already holds the new state, so True here means the form is leaving
        ' SingleCast, and the SingleCast list is the one offered for saving. The prompt only
        ' appears when AskForSaveChanges says the output list has unsaved edits.
        If CheckBox1.Checked = True And AskForSaveChanges = True Then

            If My.Settings.language = "Deutsch" Then result = MessageBox.Show("Beim Wechsel zwischen SingleCast und MultiCast Modus werden bereits hinzugefügte Sender gelöscht !" & vbNewLine & vbNewLine & "Es wurden Änderungen an der Ausgabeliste vorgenommen." & vbNewLine & vbNewLine & "Möchten Sie diese Änderungen jetzt als Projekt speichern ?", "Speichern...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If My.Settings.language = "English" Then result = MessageBox.Show("At Change between SingleCast and MultiCast Mode, allready added channels will remove ! " & vbNewLine & vbNewLine & "In the Outputlist was some changes." & vbNewLine & vbNewLine & "Do you want save now these changes in a project file ?", "Speichern...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)

            If result = DialogResult.Yes Then

                ' If AskForSaveChanges is still True after the save returns, the switch counts as
                ' not confirmed and CheckBox1 is reverted. Otherwise execution falls through to
                ' rebuild the layout.
                ListeSpeichernSingleCast()

                If AskForSaveChanges = True Then

                    ChecBoxreturn = True

                    If CheckBox1.Checked = True Then

                        CheckBox1.Checked = False
                        Exit Sub

                    ElseIf CheckBox1.Checked = False Then

                        CheckBox1.Checked = True

                        Exit Sub

                    End If

                End If

            End If

            ' No discards the edits. Clearing AskForSaveChanges lets the switch go ahead and also
            ' keeps the second prompt below from opening.
            If result = DialogResult.No Then

                AskForSaveChanges = False

            End If

            ' Cancel restores the previous check state, guarded by ChecBoxreturn, and leaves the
            ' layout as it was.
            If result = DialogResult.Cancel Then

                ChecBoxreturn = True

                If CheckBox1.Checked = True Then

                    CheckBox1.Checked = False

                    Exit Sub

                ElseIf CheckBox1.Checked = False Then

                    CheckBox1.Checked = True

                    Exit Sub

                End If

            End If

        End If

        ' resultchange is a MsgBoxResult but receives a DialogResult. Yes, No and Cancel have the
        ' same numeric values in both enums (6, 7 and 2), so the comparisons below still match.
        Dim resultchange As MsgBoxResult

        ' Mirror of the block above for leaving MultiCast: here the MultiCast list is offered for
        ' saving, with the same revert and discard rules.
        If CheckBox1.Checked = False And AskForSaveChanges = True Then

            If My.Settings.language = "Deutsch" Then resultchange = MessageBox.Show("Beim Wechsel zwischen SingleCast und MultiCast Modus werden bereits hinzugefügte Sender gelöscht !" & vbNewLine & vbNewLine & "Es wurden Änderungen an der Ausgabeliste vorgenommen." & vbNewLine & vbNewLine & "Möchten Sie diese Änderungen jetzt als Projekt speichern ?", "Speichern...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If My.Settings.language = "English" Then resultchange = MessageBox.Show("At Change between SingleCast and MultiCast Mode, allready added channels will remove ! " & vbNewLine & vbNewLine & "In the Outputlist was some changes." & vbNewLine & vbNewLine & "Do you want save now these changes in a project file ?", "Speichern...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)

            If resultchange = MsgBoxResult.Yes Then

                ListeSpeichernMultiCast()

                If AskForSaveChanges = True Then

                    ChecBoxreturn = True

                    If CheckBox1.Checked = True Then

                        CheckBox1.Checked = False

                        Exit Sub

                    ElseIf CheckBox1.Checked = False Then

                        CheckBox1.Checked = True

                        Exit Sub

                    End If

                End If

            End If

            If resultchange = MsgBoxResult.No Then

                AskForSaveChanges = False

            End If

            If resultchange = MsgBoxResult.Cancel Then

                ChecBoxreturn = True

                If CheckBox1.Checked = True Then

                    CheckBox1.Checked = False

                    Exit Sub

                ElseIf CheckBox1.Checked = False Then

                    CheckBox1.Checked = True

                    Exit Sub

                End If

            End If

        End If


        ' CHeckCancel works like the other guard flags: when it is set, it is cleared and the
        ' handler stops before the layout is rebuilt.
        If CHeckCancel = True Then

            CHeckCancel = False

            Exit Sub

        End If

        Dim mode As Integer

        mode = 6

        Select Case mode
            Case 6

                ListView3.MultiSelect = False
 
                ' MultiCast layout: the multicast list load and save menu items replace the
                ' SingleCast ones, and the LAN port buttons Button11 to Button16 and their labels
                ' appear. Button3, Button4 and Button10 are hidden, Button6 and Button7 are
                ' disabled, and ListView2 allows only one selection.
                If CheckBox1.Checked = True Then


                    SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Enabled = False

                    SingleCastListeSpeichernToolStripMenuItem.Enabled = False

                    ListeLadenToolStripMenuItem.Enabled = True

                    ListeSpeichernToolStripMenuItem.Enabled = True
                    ComboBox4.Items.Clear()
                
                    ' Empties the lists and reloads the last transponder list, so channels added
                    ' in the old mode do not carry over. This runs after ComboBox4 has been
                    ' cleared.
                    AllListClear()

                    AdvancedModeForMultiCastsetupToolStripMenuItem.Enabled = True

                    SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Visible = False

                    SingleCastListeSpeichernToolStripMenuItem.Visible = False

                    ListeLadenToolStripMenuItem.Visible = True

                    
                    ListeSpeichernToolStripMenuItem.Visible = True



                    Button11.Visible = True

                    Button12.Visible = True

                    Button13.Visible = True

                    Button14.Visible = True

                    Button15.Visible = True

                    Button16.Visible = True


                    Button4.Visible = False
                    Button3.Visible = False
                    Button10.Visible = False

                    Label4.Visible = True

                    Label6.Visible = True

                    Label7.Visible = True

                    Label8.Visible = True

                    Label9.Visible = True


                    Button6.Enabled = False
                    Button7.Enabled = False

                    Label10.Visible = True

                    Button17.Visible = False

                    CheckBox2.Visible = False
                    Button19.Visible = True
                    Button20.Visible = True
                    ListView2.MultiSelect = False

                    TextBox6.Text = ""

                    RadioButton1.Visible = True

                    RadioButton2.Visible = True

                    RadioButton3.Visible = True

                    GroupBox2.Visible = True

                    CheckBox7.Visible = False

                    Button23.Visible = False

                    Button24.Visible = False

                    ComboBox4.Visible = False

                    Button26.Visible = True

                End If

                Counter = 1

                ' SingleCast layout, the reverse of the branch above. It also hides GroupBox1 and
                ' unchecks the advanced MultiCast menu item, which is disabled in this mode, and
                ' lets ListView2 select several rows.
                If CheckBox1.Checked = False Then

                    SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Enabled = True

                    SingleCastListeSpeichernToolStripMenuItem.Enabled = True

                    ListeLadenToolStripMenuItem.Enabled = False

                    ListeSpeichernToolStripMenuItem.Enabled = False
                
                    AllListClear()

                    GroupBox1.Visible = False

                    AdvancedModeForMultiCastsetupToolStripMenuItem.Enabled = False

                    SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Visible = True

                    SingleCastListeSpeichernToolStripMenuItem.Visible = True

                    ListeLadenToolStripMenuItem.Visible = False


                    ListeSpeichernToolStripMenuItem.Visible = False

                    AdvancedModeForMultiCastsetupToolStripMenuItem.Checked = False

                    Button11.Visible = False

                    Button12.Visible = False

                    Button13.Visible = False

                    Button14.Visible = False

                    Button15.Visible = False

                    Button16.Visible = False

                    Button4.Visible = True
                    Button3.Visible = True
                    Button10.Visible = True

                    Label4.Visible = False

                    Label6.Visible = False

                    Label7.Visible = False

                    Label8.Visible = False

                    Label9.Visible = False

                    Button6.Enabled = True
                    Button7.Enabled = True

                    Label10.Visible = False

                    Button17.Visible = True

                    CheckBox2.Visible = True
                    Button19.Visible = False
                    Button20.Visible = False
                    ListView2.MultiSelect = True

                    TextBox6.Text = ""

                    RadioButton1.Visible = True

                    RadioButton2.Visible = True

                    RadioButton3.Visible = True

                    GroupBox2.Visible = True

                    CheckBox7.Visible = True

                    Button23.Visible = True

                    Button24.Visible = True

                    ComboBox4.Visible = True

                    Button26.Visible = False

                End If

                Counter = 1

            Case 7
                If CheckBox1.Checked = True Then
                    CHeckCancel = True
                    CheckBox1.Checked = False
                    Exit Sub
                Else
                    CHeckCancel = True
                    CheckBox1.Checked = True
                    Exit Sub
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Resets Counter, empties ListView3 (items and groups), ListView1 and ListView4, then reloads
    ''' the transponder list from LetzteGeladeneTransponderliste through loadCSV.
    ''' </summary>
    Public Sub AllListClear()


        Counter = 1

        ListView3.Items.Clear()

        ListView1.Items.Clear()
        ListView4.Items.Clear()

        Dim IClear As Integer

        IClear = ListView3.Groups.Count()

        ListView3.Groups.Clear()

        ' After Groups.Clear the collection is normally empty, so RemoveAt(0) would raise
        ' ArgumentOutOfRangeException, and On Error Resume Next skips it. The handler stays active
        ' to the end of the method, so an error raised inside loadCSV also resumes here instead of
        ' reaching the caller.
        On Error Resume Next
        ListView3.Groups.RemoveAt(0)
        IClear = ListView3.Groups.Count()

        loadCSV(LetzteGeladeneTransponderliste)


    End Sub

    ''' <summary>
    ''' Same reset as AllListClear, except that ListView4 keeps its items and no list is reloaded.
    ''' </summary>
    Public Sub AllListClearWithoutLoad()


        Counter = 1

        ListView3.Items.Clear()

        ListView1.Items.Clear()

        Dim IClear As Integer

        IClear = ListView3.Groups.Count()

        ListView3.Groups.Clear()

        On Error Resume Next
        ListView3.Groups.RemoveAt(0)
        IClear = ListView3.Groups.Count()


    End Sub

    ''' <summary>
    ''' The clicked item's text decides the action: add all channels of a transponder, add the
    ''' transponder as one stream, or add the single channel whose name is the item text.
    ''' </summary>
    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked

        AskForSaveChanges = True

        ' For every row selected in ListView2, selects the ListView1 row whose first twelve
        ' columns (text plus subitems 1 to 11) are equal, and scrolls it into view. Both lists
        ' need at least twelve columns per row, or SubItems throws.
        For Each Liste2 As ListViewItem In ListView2.SelectedItems

            For Each Liste As ListViewItem In ListView1.Items

                If Liste.Text = Liste2.Text And Liste.SubItems(1).Text = Liste2.SubItems(1).Text And Liste.SubItems(2).Text = Liste2.SubItems(2).Text And Liste.SubItems(3).Text = Liste2.SubItems(3).Text And Liste.SubItems(4).Text = Liste2.SubItems(4).Text And Liste.SubItems(5).Text = Liste2.SubItems(5).Text And Liste.SubItems(6).Text = Liste2.SubItems(6).Text And Liste.SubItems(7).Text = Liste2.SubItems(7).Text And Liste.SubItems(8).Text = Liste2.SubItems(8).Text And Liste.SubItems(9).Text = Liste2.SubItems(9).Text And Liste.SubItems(10).Text = Liste2.SubItems(10).Text And Liste.SubItems(11).Text = Liste2.SubItems(11).Text Then

                    Liste.Selected = True

                    Liste.EnsureVisible()

                End If

            Next

        Next

        ' Single-select mode is used while a channel is being added; it is set back to True at the
        ' end of the handler.
        ListView1.MultiSelect = False

        Dim itemText As String = e.ClickedItem.ToString

        ' Checked means MultiCast mode. Menu texts are matched in both the German and the English
        ' wording.
        If CheckBox1.Checked Then

            Select Case e.ClickedItem.ToString
                Case "Alle Kanäle dieses Transponders hinzufügen"
                    HinzufuegenMultiCastAllEinzeln()

                    ' The Try swallows errors such as rows with fewer than 13 subitems; recoloring
                    ' is then skipped.
                    Try
                        For i As Integer = 0 To ListView3.Groups.Count - 1

                            ' Groups whose name lacks "Complete" hold individually added channels:
                            ' their data columns 1 to 11 turn black and the port column 12 turns
                            ' dark green. UseItemStyleForSubItems must be False, or the
                            ' per-subitem colors are not drawn.
                            If ListView3.Groups(i).ToString.Contains("Complete") = False Then

                                For Each Listview3Item As ListViewItem In ListView3.Groups(i).Items

                                    Listview3Item.UseItemStyleForSubItems = False

                                    For ii As Integer = 1 To 11

                                        Listview3Item.SubItems(ii).ForeColor = Color.Black

                                    Next

                                    Listview3Item.SubItems(12).ForeColor = Color.DarkGreen

                                Next

                            End If

                        Next
                    Catch

                    End Try
                Case "Add all channels on these Transponder"
                    HinzufuegenMultiCastAllEinzeln()

                    Try
                        For i As Integer = 0 To ListView3.Groups.Count - 1

                            If ListView3.Groups(i).ToString.Contains("Complete") = False Then

                                For Each Listview3Item As ListViewItem In ListView3.Groups(i).Items

                                    Listview3Item.UseItemStyleForSubItems = False

                                    For ii As Integer = 1 To 11

                                        Listview3Item.SubItems(ii).ForeColor = Color.Black

                                    Next

                                    Listview3Item.SubItems(12).ForeColor = Color.DarkGreen

                                Next

                            End If

                        Next
                    Catch

                    End Try
                Case "Gesamten Transponder als Stream hinzufügen"
                    HinzufuegenMultiCastAlsStream()
                    For i As Integer = 0 To ListView3.Groups.Count - 1

                        ' Only groups whose name contains "Complete" hold whole-transponder
                        ' streams: their data columns turn gray and the port column dark green.
                        ' Unlike the per-channel case, this loop has no Try.
                        If ListView3.Groups(i).ToString.Contains("Complete") = True Then

                            For Each Listview3Item As ListViewItem In ListView3.Groups(i).Items

                                Listview3Item.UseItemStyleForSubItems = False

                                For ii As Integer = 1 To 11

                                    Listview3Item.SubItems(ii).ForeColor = Color.Gray

                                Next

                                Listview3Item.SubItems(12).ForeColor = Color.DarkGreen

                            Next

                        End If

                    Next
                Case "Add complete Transponder as one stream"
                    HinzufuegenMultiCastAlsStream()

                    For i As Integer = 0 To ListView3.Groups.Count - 1

                        If ListView3.Groups(i).ToString.Contains("Complete") = True Then

                            For Each Listview3Item As ListViewItem In ListView3.Groups(i).Items

                                Listview3Item.UseItemStyleForSubItems = False

                                For ii As Integer = 1 To 11

                                    Listview3Item.SubItems(ii).ForeColor = Color.Gray

                                Next

                                Listview3Item.SubItems(12).ForeColor = Color.DarkGreen

                            Next

                        End If

                    Next
                Case Else
                    ' The item text is a channel name. The first ListView1 row with that name in
                    ' column 0 and the same column 2 value as the currently selected row is
                    ' selected and added, and then the search stops. ListView1 needs a selected
                    ' row here, which the matching loop above provides.
                    For i As Integer = 0 To ListView1.Items.Count - 1

                        If ListView1.Items(i).SubItems(0).Text = itemText And _
                           ListView1.Items(i).SubItems(2).Text = ListView1.SelectedItems(0).SubItems(2).Text Then

                            ' With MultiSelect off, selecting this row replaces the previous
                            ' selection, so the add call sees just this channel.
                            ListView1.Items.Item(i).Selected = True

                            HinzufuegenMultiCast()

                            Exit For

                        End If

                    Next
            End Select

        End If

        ' TextBox6 is refreshed only while ListView2 is shown.
        If ListView2.Visible Then TextBox6Refresh()

        If CheckBox1.Checked = False Then

            Select Case e.ClickedItem.ToString
                ' In SingleCast mode, both wordings of "add all channels" call the same add
                ' routine, which works from the ListView1 selection made above.
                Case "Alle Kanäle dieses Transponders hinzufügen", "Add all channels on these Transponder"
                    HinzufuegenSingleCast()

                Case Else
                    For i As Integer = 0 To ListView1.Items.Count - 1

                        If ListView1.Items(i).SubItems(0).Text = itemText And _
                           ListView1.Items(i).SubItems(2).Text = ListView1.SelectedItems(0).SubItems(2).Text Then

                            ListView1.Items.Item(i).Selected = True

                            HinzufuegenSingleCast()

                            Exit For

                        End If

                    Next
            End Select

        End If

        ListView1.MultiSelect = True

    End Sub

    ''' <summary>
    ''' LAN port 1 button. When no row in ListView3 is selected, SelectedItems(0) throws and the
    ''' Catch shows a hint instead.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click

        AskForSaveChanges = True

        Try

            Dim Gruppen_Name As String = ListView3.SelectedItems(0).Group.ToString()

            ' A "Complete" group is a whole transponder stream, so every row of that group gets
            ' the same port toggle. MultiSelect is turned off so that each Selected = True leaves
            ' exactly one selected row, as LAN requires; otherwise its multiselection check would
            ' reject the call.
            If Gruppen_Name.Contains("Complete") Then

                ListView3.MultiSelect = False

                For I As Integer = 0 To ListView3.Items.Count - 1

                    If ListView3.Items.Item(I).Group.ToString() = Gruppen_Name Then

                        ListView3.Items.Item(I).Selected = True

                        LAN("1")

                    End If

                Next

                ListView3.MultiSelect = True

            Else


                LAN("1")

            End If

        Catch
            If My.Settings.language = "Deutsch" Then MsgBox("Bitte wählen Sie einen Sender oder Transponder aus der rechten Liste aus !", MsgBoxStyle.Information, "LAN Port Auswahlfehler...")
            If My.Settings.language = "English" Then MsgBox("Please select a channel or transponder from the right list !", MsgBoxStyle.Information, "LAN Port Error...")
        End Try
    End Sub

    ''' <summary>
    ''' LAN port 2 button, with the same flow as Button11_Click but port "2".
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click

        AskForSaveChanges = True

        Try

            Dim Gruppen_Name As String = ListView3.SelectedItems(0).Group.ToString()

            If Gruppen_Name.Contains("Complete") Then

                ListView3.MultiSelect = False

                For I As Integer = 0 To ListView3.Items.Count - 1

                    If ListView3.Items.Item(I).Group.ToString() = Gruppen_Name Then

                        ListView3.Items.Item(I).Selected = True

                        LAN("2")

                    End If

                Next

                ListView3.MultiSelect = True

            Else

                LAN("2")

            End If

        Catch

            If My.Settings.language = "Deutsch" Then MsgBox("Bitte wählen Sie einen Sender oder Transponder aus der rechten Liste aus !", MsgBoxStyle.Information, "LAN Port Auswahlfehler...")
            If My.Settings.language = "English" Then MsgBox("Please select a channel or transponder from the right list !", MsgBoxStyle.Information, "LAN Port Error...")

        End Try

    End Sub

    ''' <summary>
    ''' Returns the index of the ListView3 group whose ToString equals Gruppen_Name. With no match,
    ''' the function ends without Return and yields 0, the Integer default. The ByRef argument is
    ''' not changed.
    ''' </summary>
    Private Function GroupIdentIndex(ByRef Gruppen_Name As String) As Integer

        For i As Integer = 0 To ListView3.Groups.Count - 1

            If ListView3.Groups(i).ToString() = Gruppen_Name Then

                Return i

            End If

        Next

    End Function

    ''' <summary>
    ''' Toggles Port in column 12 of the selected ListView3 row. Column 12 holds either the joined
    ''' port digits, for example "13", or "IGMP v3" when no port is set.
    ''' </summary>
    Private Sub LAN(ByVal Port As String)

        Try

            ' Only one row may be edited at a time; with several rows selected, an error is shown
            ' and nothing changes.
            If ListView3.SelectedItems.Count > 1 Then

                If My.Settings.language = "Deutsch" Then MsgBox("Bei Multiselektion nicht möglich !", MsgBoxStyle.Critical, "Algemeiner Fehler...")
                If My.Settings.language = "English" Then MsgBox("At multiselection not available !", MsgBoxStyle.Critical, "Error...")

                Exit Sub

            End If

            ' Select Case True runs the first case that holds. The "IGMP v3" test must come first:
            ' that text contains "3", so port "3" would otherwise fall into the removal case and
            ' leave "IGMP v". Examples: "IGMP v3" with "1" gives "1", "13" with "3" gives "1", and
            ' "1" with "2" gives "12".
            Select Case True

                Case ListView3.SelectedItems(0).SubItems(12).Text = "IGMP v3"

                    ListView3.SelectedItems(0).SubItems(12).Text = Port

                Case ListView3.SelectedItems(0).SubItems(12).Text.Contains(Port)

                    ListView3.SelectedItems(0).SubItems(12).Text = ListView3.SelectedItems(0).SubItems(12).Text.Replace(Port, "")

                Case Not (ListView3.SelectedItems(0).SubItems(12).Text.Contains(Port))

                    ListView3.SelectedItems(0).SubItems(12).Text = ListView3.SelectedItems(0).SubItems(12).Text & Port

            End Select

            ' Removing the last port, for example "1" toggled with "1", leaves an empty string,
            ' which is turned back into "IGMP v3".
            If ListView3.SelectedItems(0).SubItems(12).Text = "" Then

                ListView3.SelectedItems(0).SubItems(12).Text = "IGMP v3"

            End If

            ' Redraws the images of Button11 to Button15 for ports 1 to 5: a button shows enabled
            ' where its digit appears in column 12, and all show disabled for "IGMP v3".
            If ListView3.SelectedItems(0).SubItems(12).Text = "IGMP v3" Then

                Button11.BackgroundImage = My.Resources.OnetLanDisable
                Button12.BackgroundImage = My.Resources.OnetLanDisable
                Button13.BackgroundImage = My.Resources.OnetLanDisable
                Button14.BackgroundImage = My.Resources.OnetLanDisable
                Button15.BackgroundImage = My.Resources.OnetLanDisable

            Else

                If ListView3.SelectedItems(0).SubItems(12).Text.Contains("1") Then

                    Button11.BackgroundImage = My.Resources.OnetLanEnable

                Else

                    Button11.BackgroundImage = My.Resources.OnetLanDisable

                End If

                If ListView3.SelectedItems(0).SubItems(12).Text.Contains("2") Then

                    Button12.BackgroundImage = My.Resources.OnetLanEnable

                Else

                    Button12.BackgroundImage = My.Resources.OnetLanDisable

                End If

                If ListView3.SelectedItems(0).SubItems(12).Text.Contains("3") Then

                    Button13.BackgroundImage = My.Resources.OnetLanEnable

                Else

                    Button13.BackgroundImage = My.Resources.OnetLanDisable

                End If

                If ListView3.SelectedItems(0).SubItems(12).Text.Contains("4") Then

                    Button14.BackgroundImage = My.Resources.OnetLanEnable

                Else

                    Button14.BackgroundImage = My.Resources.OnetLanDisable

                End If

                If ListView3.SelectedItems(0).SubItems(12).Text.Contains("5") Then

                    Button15.BackgroundImage = My.Resources.OnetLanEnable

                Else

                    Button15.BackgroundImage = My.Resources.OnetLanDisable

                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

End Class
