' Handles three mouse actions on the channel lists. A double-click on ListView1 adds the chosen
' channel to ListView3 in single- or multi-cast mode, with CheckBox1 choosing the mode.
' CheckListAndTrueRemove moves selected ListView3 rows back into ListView1 when ListView4 holds a
' matching row, then renumbers what is left. A right-click on ListView1 in multi-cast mode builds
' a context menu of the channels that share the clicked row's column 3 value. CheckBox1, the
' current ListView selections and the shared Counter tie these routines together.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Diagnostics

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Public arylstItems As New ArrayList()

    Public LastStartedVLCProcess As New Process

    Public LastListFocus As String = "L1"


    Friend WithEvents ListView4 As System.Windows.Forms.ListView

    ''' <summary>
    ''' Default pixel sizes and positions for the form and its controls. The VLC area starts at the
    ''' same point as ListView3, (516, 114).
    ''' </summary>
    Public Textbox1_Breite As Integer = 479
    Public Button1_Breite As Integer = 479
    Public Listview1_Breite As Integer = 414
    Public Listview1_Hoehe As Integer = 345
    Public Listview2_Breite As Integer = 414
    Public Listview2_Hoehe As Integer = 345
    Public Listview3_Breite As Integer = 672
    Public Listview3_Hoehe As Integer = 345
    Public VLC_Breite As Integer = 672
    Public VLC_Hoehe As Integer = 672

    Public Listview3_X As Integer = 516
    Public Listview3_Y As Integer = 114

    Public VLC_X As Integer = 516
    Public VLC_Y As Integer = 114

    Public Form_Breite As Integer = 1213
    Public Form_Hoehe As Integer = 724

    Public Sub New()
        InitializeComponent()
        ' InitializeComponent has to run first so that ListView1 exists before it is handed to the
        ' comparer.
        cmpFileListViewComparer = New ListViewComparer(ListView1)
    End Sub

    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        ' Marks the list as changed before adding, so any later save prompt knows there is unsaved
        ' work.
        AskForSaveChanges = True

        Dim Row As Integer

        ' With nothing selected, SelectedItems(0) throws and the empty Catch leaves Row at 0.
        Try

            Row = ListView1.SelectedItems(0).Index

        Catch

        End Try

        Dim i As Integer

        Select Case CheckBox1.CheckState

            Case CheckState.Unchecked '--> Aha nicht angehackt also Singlecast
                HinzufuegenSingleCast()
            Case CheckState.Checked

                HinzufuegenMultiCast()

                ' In multi-cast mode, only groups whose header does not contain "Complete" are
                ' recoloured: subitems 1 to 11 turn black and subitem 12 turns dark green.
                For i = 0 To ListView3.Groups.Count - 1


                    If ListView3.Groups(i).ToString.Contains("Complete") = False Then

                        For Each item As ListViewItem In ListView3.Groups(i).Items
                            ' Per-subitem colours only show once the item stops applying its own
                            ' style to all of its subitems.
                            item.UseItemStyleForSubItems = False 'Hintergrund einschalten

                            Dim a As Integer
                            For a = 1 To 11
                                item.SubItems(a).ForeColor = Color.Black
                            Next
                            item.SubItems(12).ForeColor = Color.DarkGreen


                        Next
                    End If


                Next

        End Select


        ' Gives focus back to ListView1 and reselects the same index. If that index is gone (for
        ' example the list now ends one row earlier), the previous row is selected instead. If
        ' both fail, nothing is selected.
        ListView1.Select()

        Try
            ListView1.Items(Row).Selected = True
        Catch
            Try
                ListView1.Items(Row - 1).Selected = True
            Catch

            End Try
        End Try


        If CheckBox1.Checked = True Then
            ' The multi-cast re-sort runs only after the selection has been restored.
            MultiCastReSort()
        End If

        Refresh_Status_Bar()

    End Sub

    ''' <summary>
    ''' Removes the selected ListView3 channels. Where ListView4 proves a row came from the search
    ''' list, it is first put back into ListView1. In multi-cast mode the remaining rows are then
    ''' renumbered.
    ''' </summary>
    Private Sub CheckListAndTrueRemove()

        Dim i As Integer

        Try

            ' Widens the selection to every ListView3 row whose column 0 matches the first
            ' selected row. If that row shows "3", every other row showing "3" is selected as
            ' well.
            If CheckBox1.Checked = True Then


                For i = 0 To ListView3.Items.Count - 1
                    If ListView3.Items.Item(i).SubItems(0).Text = ListView3.SelectedItems.Item(0).SubItems(0).Text Then
                        ListView3.Items.Item(i).Selected = True
                    End If
                Next

            End If

            ' The prompt appears only when the widened selection holds more than one row. With a
            ' language other than the two handled, result keeps its default value, which is not
            ' No, so the code carries on.
            If ListView3.SelectedItems.Count > 1 And CheckBox1.Checked = True Then

                Dim result As Microsoft.VisualBasic.MsgBoxResult

                Select Case My.Settings.language
                    Case "Deutsch"
                        result = MsgBox("Der ausgewählte Sender ist Teil eines komplett gestreamten Transponders. Wenn Sie diesen Sender löschen wird der gesamte Transponder gelöscht ! " & vbNewLine & vbNewLine & "Möchten Sie fortfahren ?", MsgBoxStyle.YesNo, "Kompletten Transponder löschen...")
                    Case "English"
                        result = MsgBox("The selected channel is part of a fully streamed transponder. If you delete this channel, the whole transponder will delete!" & vbNewLine & vbNewLine & "Do you want Continue ?", MsgBoxStyle.YesNo, "Delete complete Transponder...")
                End Select

                If result = MsgBoxResult.No Then

                    Exit Sub

                End If

                For i = 0 To ListView3.SelectedItems.Count - 1
                    If ListView3.SelectedItems(i).SubItems(1).Text.StartsWith("     - ") Then
                        ' Removes exactly the seven-character indent "     - ", so "     - ARD"
                        ' becomes "ARD" and can match ListView4's column 0.
                        ListView3.SelectedItems(i).SubItems(1).Text = ListView3.SelectedItems(i).SubItems(1).Text.Remove(0, 7)
                    End If

                Next
            End If
                For Each LVItem3 As ListViewItem In ListView3.SelectedItems ' ListView 1 durchlaufen

                    Try

                        For Each LVItem4 As ListViewItem In ListView4.Items


                            ' ListView3 column 1 is compared with ListView4 column 0, and columns
                            ' 2 to 8 are compared pairwise. ListView4 column 1 is not checked.
                            If LVItem4.SubItems(0).Text = LVItem3.SubItems(1).Text And LVItem4.SubItems(2).Text = LVItem3.SubItems(2).Text And LVItem4.SubItems(3).Text = LVItem3.SubItems(3).Text And LVItem4.SubItems(4).Text = LVItem3.SubItems(4).Text And LVItem4.SubItems(5).Text = LVItem3.SubItems(5).Text And LVItem4.SubItems(6).Text = LVItem3.SubItems(6).Text And LVItem4.SubItems(7).Text = LVItem3.SubItems(7).Text And LVItem4.SubItems(8).Text = LVItem3.SubItems(8).Text Then 'Hier wird geprüft ob ein Eintrag mit sender,stream und "von der Suche gefunden" eintrag in IPTV3 mit den des zu löschenden Items in IPTV 1 übereinstimmt.

                            ' Rebuilds the ListView1 row in its own column order: name, column 13,
                            ' columns 2 to 11, then 14, 15, 16, 22, 23 and 24.
                            Dim ListItem1 As ListViewItem = ListView1.Items.Add(LVItem3.SubItems(1).Text)

                            ListItem1.SubItems.Add(LVItem3.SubItems(13).Text)

                            ListItem1.SubItems.Add(LVItem3.SubItems(2).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(3).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(4).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(5).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(6).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(7).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(8).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(9).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(10).Text)

                            ListItem1.SubItems.Add(LVItem3.SubItems(11).Text)

                            ListItem1.SubItems.Add(LVItem3.SubItems(14).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(15).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(16).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(22).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(23).Text)
                            ListItem1.SubItems.Add(LVItem3.SubItems(24).Text)
                            If ListView3.SelectedItems.Count <> 0 Then Exit For
                            ' Stops at the first match, so each removed item adds at most one
                            ' ListView1 row.
                            Exit For
                        End If
                        Next


                        If CheckBox1.Checked = True Then

                            LVItem3.Remove()

                            ' Renumbering starts at 1. A "Complete" group shares one number across
                            ' all its items, while other groups get one number per item. For
                            ' example, a complete group of three shows 1,1,1 and a following group
                            ' of two shows 2,3.
                            Counter = 1

                            Dim l As Integer

                            For l = 0 To ListView3.Groups.Count - 1


                                If ListView3.Groups(l).Items.Count = 0 Then ListView3.Groups.RemoveAt(l)
                                If ListView3.Groups(l).ToString.Contains("Complete") = True Then

                                    For Each GroupItem As ListViewItem In ListView3.Groups(l).Items

                                        GroupItem.SubItems(0).Text = Counter


                                    Next
                                    Counter += 1
                                End If

                                If ListView3.Groups(l).ToString.Contains("Complete") = False Then
                                    For Each GroupItem As ListViewItem In ListView3.Groups(l).Items

                                        GroupItem.SubItems(0).Text = Counter
                                        Counter += 1
                                    Next
                                End If


                            Next

                        Else
                            ' In single-cast mode the row is not removed here; Counter just drops
                            ' by one for each selected item.
                            Counter -= 1
                        End If

                    Catch

                        ' Any failure stops processing of the remaining selected items.
                        Exit For

                    End Try


                Next


            ' In single-cast mode the selected rows are removed only after the copy loop has
            ' finished.
            If CheckBox1.Checked = False Then
                For Each LVItem3 As ListViewItem In ListView3.SelectedItems
                    LVItem3.Remove()
                Next
            End If

        Catch

        End Try


        ' Runs after the outer Try even if an error was swallowed. Answering No exits before this
        ' point, so the sort order is not set in that case.
        ListView1.Sorting = SortOrder.Ascending

        Exit Sub


    End Sub

    'Kontextmenü generieren
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown


        Try

            ' Single selection ensures that selecting the clicked item makes it SelectedItems(0),
            ' the reference row used below. It is switched back on at the end.
            ListView1.MultiSelect = False



        ' The menu opens only on a right-click in multi-cast mode and only over an existing item.
        If e.Button = Windows.Forms.MouseButtons.Right And CheckBox1.Checked = True Then

            Dim TheItem As ListViewItem = ListView1.GetItemAt(e.X, e.Y)

            If TheItem IsNot Nothing Then

                    TheItem.Selected = True

                    ' The menu is rebuilt on every click, with a label header inserted at index 0.
                    ContextMenuStrip1.Items.Clear()

                    Select Case My.Settings.language
                        Case "Deutsch"
                            ContextMenuStrip1.Items.Insert(0, New ToolStripControlHost(New Label() With {.Text = "Verfügbare Kanäle auf diesem Transponder:"}))
                        Case "English"
                            ContextMenuStrip1.Items.Insert(0, New ToolStripControlHost(New Label() With {.Text = "Available Channels on these Transponder:"}))
                    End Select

                    Dim i As Integer

                    'Kanäle eines transponders werden angezeigt und auswahl ermöglicht
                    For i = 0 To ListView1.Items.Count - 1
                        ' Lists every ListView1 channel whose column 3 equals the clicked row's,
                        ' including the clicked channel itself.
                        If ListView1.Items(i).SubItems(3).Text = ListView1.SelectedItems(0).SubItems(3).Text Then
                            ContextMenuStrip1.Items.Add(ListView1.Items(i).SubItems(0).Text)

                        End If
                    Next

                    ' The two bulk actions follow the separator. With a language other than the
                    ' two handled, neither one is added.
                    ContextMenuStrip1.Items.Add(New ToolStripSeparator)

                    Select Case My.Settings.language
                        Case "Deutsch"
                            ContextMenuStrip1.Items.Add("Alle Kanäle dieses Transponders hinzufügen")
                        Case "English"
                            ContextMenuStrip1.Items.Add("Add all channels on these Transponder")
                    End Select

                    Select Case My.Settings.language
                        Case "Deutsch"
                            ContextMenuStrip1.Items.Add("Gesamten Transponder als Stream hinzufügen")
                        Case "English"
                            ContextMenuStrip1.Items.Add("Add complete Transponder as one stream")
                    End Select

                ' The menu opens at the click position relative to ListView1.
                ContextMenuStrip1.Show(ListView1, e.X, e.Y)
                End If

        End If

            ListView1.MultiSelect = True

        Catch

        End Try

    End Sub

End Class
