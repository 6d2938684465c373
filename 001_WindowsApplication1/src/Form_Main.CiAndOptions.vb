' Edits the CI assignment and multicast fields of ListView3 rows, and provides menu toggles that
' show or hide groups of controls. Each ListView3 row holds its CI slot in column 17 and the
' values from the multicast controls in columns 18 to 21. The context menu and the edit controls
' write straight into those subitems and set AskForSaveChanges. A row whose column 1 starts with
' five spaces and a dash belongs to a group keyed by its column 3 number, so an edit on one such
' row is copied to every such row with the same column 3. The tuner and radio-button handlers
' re-run the selection handler of whichever list LastListFocus names, and the test-mode toggle
' stores its state in My.Settings.
Imports System.Security.AccessControl
Imports System.Threading.Thread
Imports System.Net.Sockets
Imports System
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.Windows.Forms.ListView
Imports System.Security.Cryptography
Imports Ionic.Zip
Imports System.Resources
Imports Bitfrickler.Windows.Forms

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "ContextMenu"


    ''' <summary>
    ''' Assigns the clicked CI slot to every selected ListView3 row. Rows already marked "FTA"
    ''' change only if the user agrees, and they are asked at most once per click. For example, with
    ''' three selected rows, one of them "FTA", clicking "CI 2" and answering No leaves two rows on
    ''' "CI 2" and the third on "FTA".
    ''' </summary>
    Private Sub ContextMenuStrip2_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip2.ItemClicked
        ' Stays None unless the question below is shown. An FTA row is overwritten only when this
        ' is Yes, so with a language setting other than the two handled, FTA rows are left as they
        ' are.
        Dim FTAAnswer As Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        ' Closes the menu before any message box can appear.
        ContextMenuStrip2.Close()
        AskForSaveChanges = True

        For Each wonderItem As ListViewItem In ListView3.SelectedItems
            ' Asks only when at least one selected row is FTA and the chosen slot is something
            ' other than FTA. Exit For stops after the first FTA row, so the question is asked
            ' once.
            If wonderItem.SubItems(17).Text = "FTA" And e.ClickedItem.ToString() <> "FTA" Then


                If My.Settings.language = "Deutsch" Then
                    FTAAnswer = MessageBox.Show("In der Auswahl sind FTA (Free to Air) Sender vorhanden, möchten Sie diese auch einem CI Zuweisen ?", "FTA Sender gefunden...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                If My.Settings.language = "English" Then
                    FTAAnswer = MessageBox.Show("In your selection are FTA (Free to Air) channels. Do you want also assign these Channels to a CI ?", "Found FTA Channels...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                Exit For

            End If

        Next


        ' The clicked item is matched by the string it converts to, which has to equal these case
        ' labels exactly. Any other item changes no row, although AskForSaveChanges has already
        ' been set.
        Select Case e.ClickedItem.ToString()

            ' Marking rows as FTA needs no confirmation and replaces whatever slot they had.
            Case "FTA"
                For Each wonderItem As ListViewItem In ListView3.SelectedItems
                    wonderItem.SubItems(17).Text = "FTA"
                Next


            ' Every slot case below follows the same rule: non-FTA rows are always overwritten,
            ' and FTA rows only after a Yes answer.
            Case "Auto CI"
                For Each Item As ListViewItem In ListView3.SelectedItems
                    If Item.SubItems(17).Text <> "FTA" Then
                        Item.SubItems(17).Text = "Auto CI"
                    ElseIf Item.SubItems(17).Text = "FTA" And FTAAnswer = Windows.Forms.DialogResult.Yes Then
                        Item.SubItems(17).Text = "Auto CI"
                    End If

                Next

            Case "CI 1"
                For Each Item As ListViewItem In ListView3.SelectedItems
                    If Item.SubItems(17).Text <> "FTA" Then
                        Item.SubItems(17).Text = "CI 1"
                    ElseIf Item.SubItems(17).Text = "FTA" And FTAAnswer = Windows.Forms.DialogResult.Yes Then
                        Item.SubItems(17).Text = "CI 1"
                    End If
                Next

            Case "CI 2"
                For Each Item As ListViewItem In ListView3.SelectedItems
                    If Item.SubItems(17).Text <> "FTA" Then
                        Item.SubItems(17).Text = "CI 2"
                    ElseIf Item.SubItems(17).Text = "FTA" And FTAAnswer = Windows.Forms.DialogResult.Yes Then
                        Item.SubItems(17).Text = "CI 2"
                    End If
                Next

            Case "CI 3"
                For Each Item As ListViewItem In ListView3.SelectedItems
                    If Item.SubItems(17).Text <> "FTA" Then
                        Item.SubItems(17).Text = "CI 3"
                    ElseIf Item.SubItems(17).Text = "FTA" And FTAAnswer = Windows.Forms.DialogResult.Yes Then
                        Item.SubItems(17).Text = "CI 3"
                    End If
                Next

            Case "CI 4"
                For Each Item As ListViewItem In ListView3.SelectedItems
                    If Item.SubItems(17).Text <> "FTA" Then
                        Item.SubItems(17).Text = "CI 4"
                    ElseIf Item.SubItems(17).Text = "FTA" And FTAAnswer = Windows.Forms.DialogResult.Yes Then
                        Item.SubItems(17).Text = "CI 4"
                    End If
                Next

        End Select


    End Sub


#End Region


    ''' <summary>
    ''' Each of these three radio buttons refreshes only when ListView1 last had focus, by
    ''' re-running its selection handler. Focus on the other lists is ignored here.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
    End Sub



    ''' <summary>
    ''' Checks that each octet typed so far is at most 255, then stores the text in column 19 of the
    ''' selected row or of its whole group.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

        AskForSaveChanges = True

        Try


            ' Until four dot-separated parts exist, indexing v7(3) throws and the empty Catch
            ' skips the range check. The check therefore starts only once the fourth octet begins.
            ' A non-numeric octet makes CDbl throw and is skipped in the same way.
            Dim v7 As String() = TextBox7.Text.Split(".")
            If v7(3) <> Nothing Then


                If CDbl(v7(0)) > 255 Then

                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige Multicast IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 - 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid Multicast IP Adress. Please use only a IP adress range between 0.0.0.0 - 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    ' Clearing the box raises TextChanged again with empty text, and that call
                    ' writes the empty text to the row. This call then also stores the now empty
                    ' text, so a rejected address leaves column 19 blank.
                    TextBox7.Clear()

                ElseIf CDbl(v7(1)) > 255 Then

                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige Multicast IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 - 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid Multicast IP Adress. Please use only a IP adress range between 0.0.0.0 - 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox7.Clear()

                ElseIf CDbl(v7(2)) > 255 Then

                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige Multicast IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 - 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid Multicast IP Adress. Please use only a IP adress range between 0.0.0.0 - 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox7.Clear()


                ElseIf CDbl(v7(3)) > 255 Then

                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige Multicast IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 - 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid Multicast IP Adress. Please use only a IP adress range between 0.0.0.0 - 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox7.Clear()

                End If
            End If

        Catch

        End Try

        ' This storing step runs even when the range check failed to parse, so text that is not
        ' numeric still reaches column 19.
        Try
            ' Set empty fields without MSG Boxes


            If ListView3.SelectedItems.Item(0).SubItems(1).Text.StartsWith("     -") = True Then

                ' The string in column 3 is converted implicitly to Integer. If there is no
                ' selection, Item(0) throws first, and the Catch leaves every row unchanged.
                Dim Origin3 As Integer = ListView3.SelectedItems.Item(0).SubItems(3).Text
                For Each wonderItem As ListViewItem In ListView3.Items
                    ' Selects grouped rows with the same column 3 value, compared as numbers. A
                    ' row with non-numeric text in column 3 throws, and the Catch ends the copy
                    ' for all rows after it.
                    If wonderItem.SubItems(1).Text.StartsWith("     -") = True And CDbl(wonderItem.SubItems(3).Text) = Origin3 Then
                        wonderItem.SubItems(19).Text = TextBox7.Text
                    End If
                Next

            Else

                ' A row that is not grouped is updated only by itself.
                ListView3.SelectedItems.Item(0).SubItems(19).Text = TextBox7.Text

            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Applies the same grouped-or-single rule as TextBox7, writing to column 20 without any
    ''' validation.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        AskForSaveChanges = True

        Try

            If ListView3.SelectedItems.Item(0).SubItems(1).Text.StartsWith("     -") = True Then

                Dim Origin3 As Integer = ListView3.SelectedItems.Item(0).SubItems(3).Text
                For Each wonderItem As ListViewItem In ListView3.Items
                    If wonderItem.SubItems(1).Text.StartsWith("     -") = True And CDbl(wonderItem.SubItems(3).Text) = Origin3 Then
                        wonderItem.SubItems(20).Text = TextBox8.Text
                    End If
                Next

            Else

                ListView3.SelectedItems.Item(0).SubItems(20).Text = TextBox8.Text

            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Applies the same grouped-or-single rule, writing to column 21.
    ''' </summary>
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        AskForSaveChanges = True

        Try

            If ListView3.SelectedItems.Item(0).SubItems(1).Text.StartsWith("     -") = True Then

                Dim Origin3 As Integer = ListView3.SelectedItems.Item(0).SubItems(3).Text
                For Each wonderItem As ListViewItem In ListView3.Items
                    If wonderItem.SubItems(1).Text.StartsWith("     -") = True And CDbl(wonderItem.SubItems(3).Text) = Origin3 Then
                        wonderItem.SubItems(21).Text = TextBox9.Text
                    End If
                Next

            Else

                ListView3.SelectedItems.Item(0).SubItems(21).Text = TextBox9.Text

            End If

        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Stores the chosen ComboBox3 entry in column 18 with the same group rule. If nothing is
    ''' selected, SelectedItem.ToString throws and the Catch skips the write.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        AskForSaveChanges = True
        Try

            If ListView3.SelectedItems.Item(0).SubItems(1).Text.StartsWith("     -") = True Then

                Dim Origin3 As Integer = ListView3.SelectedItems.Item(0).SubItems(3).Text
                For Each wonderItem As ListViewItem In ListView3.Items
                    If wonderItem.SubItems(1).Text.StartsWith("     -") = True And CDbl(wonderItem.SubItems(3).Text) = Origin3 Then
                        wonderItem.SubItems(18).Text = ComboBox3.SelectedItem.ToString
                    End If
                Next

            Else

                ListView3.SelectedItems.Item(0).SubItems(18).Text = ComboBox3.SelectedItem.ToString

            End If

        Catch

        End Try
    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

    End Sub

    ''' <summary>
    ''' Shows or hides the whole set of multicast editing controls from the menu item's Checked
    ''' state at the time of the click. Both branches change the same nine controls.
    ''' </summary>
    Private Sub AdvancedModeForMultiCastsetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedModeForMultiCastsetupToolStripMenuItem.Click
        If AdvancedModeForMultiCastsetupToolStripMenuItem.Checked = True Then
            ComboBox3.Visible = True
            TextBox7.Visible = True
            TextBox8.Visible = True
            TextBox9.Visible = True
            Label16.Visible = True
            Label17.Visible = True
            Label18.Visible = True
            Label19.Visible = True
            GroupBox1.Visible = True
        Else
            ComboBox3.Visible = False
            TextBox7.Visible = False
            TextBox8.Visible = False
            TextBox9.Visible = False
            Label16.Visible = False
            Label17.Visible = False
            Label18.Visible = False
            Label19.Visible = False
            GroupBox1.Visible = False
        End If

    End Sub

    Private Sub ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem.Click
        ' Opens the form modally, so Form_Main waits until it is closed.
        Form_OldVersion.ShowDialog()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Label20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label20.Click

    End Sub

    Private Sub OctopusNetLiveViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        ' Adds a placeholder row that has only its first column. UseItemStyleForSubItems is off,
        ' so the dark green colour applies to that first column and not to the whole row.
        Dim LI As ListViewItem = ListView3.Items.Add("*******")
        LI.UseItemStyleForSubItems = False
        LI.ForeColor = Color.DarkGreen
    End Sub

    Private Sub AllgemeinToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllgemeinToolStripMenuItem.Click
        ' Opens the file that sits beside the executable with the program associated with PDF
        ' files.
        Process.Start(Application.StartupPath & "\manual.pdf")
    End Sub

    Private Sub OctopusNetLiveViewToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OctopusNetLiveViewToolStripMenuItem1.Click
        Process.Start(Application.StartupPath & "\ONetInfo.exe")
    End Sub

    Private Sub DMSPackerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DMSPackerToolStripMenuItem.Click
        Form6.ShowDialog()
    End Sub

    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click

    End Sub

    ''' <summary>
    ''' Turns the test-mode tuner and CI controls on or off and hides or shows the normal action
    ''' buttons to match. The choice is saved in My.Settings.Testmode. Only one of the two If blocks
    ''' runs, because neither block changes Checked.
    ''' </summary>
    Private Sub TunerDirectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TunerDirectionToolStripMenuItem.Click


        If TunerDirectionToolStripMenuItem.Checked = True Then
            Tuner1.Visible = True
            Tuner2.Visible = True
            Tuner3.Visible = True
            Tuner4.Visible = True
            Tuner5.Visible = True
            Tuner6.Visible = True
            Tuner7.Visible = True
            Tuner8.Visible = True
            TunerAuto.Visible = True
            Label21.Visible = True
            Label22.Visible = True
            TestModeAutoCI.Visible = True
            TestModeCI1.Visible = True
            TestmodeCI2.Visible = True
            TestmodeCI3.Visible = True
            TestmodeCI4.Visible = True
            TestModeNoCI.Visible = True
            ' Widens TextBox1 to 900 to use the space freed by the hidden buttons. The other
            ' branch sets it back to 481.
            TextBox1.Size = New Point(900, 10)
            Button3.Visible = False
            Button4.Visible = False
            Button10.Visible = False
            Button17.Visible = False
            Button16.Visible = False
            Button19.Visible = False
            Button20.Visible = False
            Button26.Visible = False
            ' Save writes the setting to storage straight away instead of waiting for the
            ' application to exit.
            My.Settings.Testmode = True
            My.Settings.Save()
        End If

        If TunerDirectionToolStripMenuItem.Checked = False Then
            Tuner1.Visible = False
            Tuner2.Visible = False
            Tuner3.Visible = False
            Tuner4.Visible = False
            Tuner5.Visible = False
            Tuner6.Visible = False
            Tuner7.Visible = False
            Tuner8.Visible = False
            TunerAuto.Visible = False
            Label21.Visible = False
            Label22.Visible = False
            TestModeAutoCI.Visible = False
            TestModeCI1.Visible = False
            TestmodeCI2.Visible = False
            TestmodeCI3.Visible = False
            TestmodeCI4.Visible = False
            TestModeNoCI.Visible = False
            TextBox1.Size = New Point(481, 10)
            ' When leaving test mode, CheckBox1 decides which set of buttons comes back. Unchecked
            ' shows 3, 4, 10 and 17, and checked shows 16, 19, 20 and 26. Neither set is hidden
            ' here, so buttons shown by other code keep their state.
            If CheckBox1.Checked = False Then Button3.Visible = True
            If CheckBox1.Checked = False Then Button4.Visible = True
            If CheckBox1.Checked = False Then Button10.Visible = True
            If CheckBox1.Checked = False Then Button17.Visible = True
            If CheckBox1.Checked = True Then Button16.Visible = True
            If CheckBox1.Checked = True Then Button19.Visible = True
            If CheckBox1.Checked = True Then Button20.Visible = True
            If CheckBox1.Checked = True Then Button26.Visible = True
            My.Settings.Testmode = False
            My.Settings.Save()
        End If

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Each tuner handler re-runs the selection handler of the list that last had focus, so the
    ''' shown details reflect the new tuner choice. If LastListFocus matches none of "L1", "L2" or
    ''' "L3", nothing happens.
    ''' </summary>
    Private Sub Tuner1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tuner1.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub Tuner2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tuner2.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub Tuner3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tuner3.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub Tuner4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tuner4.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub Tuner5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tuner5.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub Tuner6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tuner6.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub Tuner7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tuner7.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub Tuner8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tuner8.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)
    End Sub
    ''' <summary>
    ''' TunerAuto follows the same refresh rule as the numbered tuners.
    ''' </summary>
    Private Sub TunerAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TunerAuto.CheckedChanged
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)
    End Sub


End Class
