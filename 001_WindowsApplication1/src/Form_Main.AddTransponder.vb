' Moves channel rows from the ListView1 channel list into the ListView3 multicast list, and
' re-sorts ListView1 when a column header is clicked. Both add routines read the selected row's
' transponder and group its rows in ListView3. They refuse the add when the chosen CI radio button
' clashes with CI labels already in ListView3, or when a second group already holds CI rows.
' Passing rows are copied into a fixed 25-column layout, removed from ListView1 and numbered from
' the shared Counter. Then the 12-stream limit is checked and the status bar refreshed.
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the sort column and direction for ListView1; it must hold an instance before the first
    ''' column click, since the handler reads its properties without a null test.
    ''' </summary>
    Private cmpFileListViewComparer As ListViewComparer
    ''' <summary>
    ''' Declared WithEvents so handlers can be attached to this text box's events; TextBox6Refresh
    ''' relies on that to make its TextChanged handling run again.
    ''' </summary>
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Adds every channel of the selected transponder as its own stream: each copied row takes the
    ''' current Counter value and Counter advances per row, so five channels numbered from 4 get 4
    ''' to 8.
    ''' </summary>
    Private Sub HinzufuegenMultiCastAllEinzeln()
        Dim TestTNR As String
        Dim TestCI2 As String = ""
        Dim GroupExists As Boolean = False
        ' The transponder number comes from ListView2's selection when that list is shown,
        ' otherwise from ListView1's; the checks below still read the CI flag and group match from
        ' ListView1's selection, so a row must be selected there as well.
        If ListView2.Visible = False Then
            TestTNR = ListView1.SelectedItems(0).SubItems(3).Text
        End If
        If ListView2.Visible = True Then
            TestTNR = ListView2.SelectedItems(0).SubItems(3).Text
        End If
        ' ListViewGroup.ToString returns the header, so this is an exact text match, e.g.
        ' transponder 5 looks for the header "Transponder 5".
        For Each itmG As ListViewGroup In ListView3.Groups
            If itmG.ToString = "Transponder " & TestTNR Then
                GroupExists = True
                Exit For
            End If
        Next
        If GroupExists = False Then
            ' Key and header are the same text so the later lookup by key finds this group; it is
            ' created before the checks, so it stays in ListView3 even when a check exits.
            ListView3.Groups.Add(New ListViewGroup("Transponder " & TestTNR, "Transponder " & TestTNR))
        End If
        ' First check: in groups whose header contains the selected transponder, every non-FTA row
        ' must carry the CI now chosen. Both sides are built as transponder plus label, e.g. "5CI
        ' 2" against "5CI 1" aborts. The header test is a substring match, so "Transponder 112"
        ' also matches transponder 11.
        For Each itmG As ListViewGroup In ListView3.Groups
            If itmG.ToString.Contains(ListView1.SelectedItems(0).SubItems(3).Text) Then
                For Each itmL As ListViewItem In itmG.Items
                    ' FTA rows carry no CI and are passed over; the group's other rows are
                    ' still compared.
                    If itmL.SubItems(17).Text = "FTA" Then
                        Continue For
                    End If
                    Dim TestCI2a As String = itmL.SubItems(3).Text & itmL.SubItems(17).Text
                    ' TestCI2 is set only when the selected channel is flagged Ja; the comparison
                    ' below needs the same flag, so a Nein channel passes this check whatever the
                    ' group holds.
                    If RadioButton1.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        TestCI2 = ListView1.SelectedItems(0).SubItems(3).Text & "Auto CI"
                    End If
                    If RadioButton2.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        TestCI2 = ListView1.SelectedItems(0).SubItems(3).Text & "CI 1"
                    End If
                    If RadioButton3.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        TestCI2 = ListView1.SelectedItems(0).SubItems(3).Text & "CI 2"
                    End If
                    If RadioButton4.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        TestCI2 = ListView1.SelectedItems(0).SubItems(3).Text & "CI 3"
                    End If
                    If RadioButton5.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        TestCI2 = ListView1.SelectedItems(0).SubItems(3).Text & "CI 4"
                    End If
                    ' Exiting here copies nothing, so ListView1 and Counter stay unchanged.
                    If TestCI2a <> TestCI2 And _
                    ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        If My.Settings.language = "Deutsch" Then
                            MessageBox.Show("Unterschiedliche CI Konfigurationen innerhalb eines Transponders sind nicht zulässig !", "Unterschiedliche CI Konfiguration erkannt", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        If My.Settings.language = "English" Then
                            MessageBox.Show("Different CI configurations within one transponder are not allowed!", "Different CI configurations detected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        Exit Sub
                    End If
                Next
            End If
        Next
        ' Second check: in groups of other transponders, a row already using the chosen fixed CI
        ' (CI 1 to CI 4) blocks the add. Auto CI is not assigned in this loop, so TestCI2 keeps
        ' its earlier empty or transponder-prefixed value and never equals a plain label, which
        ' leaves Auto CI free to be shared.
        For Each itmG As ListViewGroup In ListView3.Groups
            If itmG.ToString.Contains(ListView1.SelectedItems(0).SubItems(3).Text) = False Then
                For Each itmL As ListViewItem In itmG.Items
                    If itmL.SubItems(17).Text <> "FTA" Then
                        Dim TestCI2a As String = itmL.SubItems(17).Text
                        If RadioButton2.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            TestCI2 = "CI 1"
                        End If
                        If RadioButton3.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            TestCI2 = "CI 2"
                        End If
                        If RadioButton4.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            TestCI2 = "CI 3"
                        End If
                        If RadioButton5.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            TestCI2 = "CI 4"
                        End If
                        If TestCI2a = TestCI2 And _
                        ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            If My.Settings.language = "Deutsch" Then
                                MessageBox.Show("Das von Ihnen ausgewählte CI wird bereits für Sender des Transponders: " & TestTNR & " verwendet. Ein CI kann nur direkt einem Transponder / Tuner zugewiesen werden. Wenn Sie mehrere CIs mit dem gleichen Kartentyp benutzen, verwenden Sie stattdessen die Funktion ""Auto CI""", "Das CI wird bereits verwendet", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                            If My.Settings.language = "English" Then
                                MessageBox.Show("Your selected CI is already used for channels from the transponder: " & TestTNR & ". A CI can only directly assigned to one transponder / tuner. If you use multiple CIs with the same type of SmartCard, use the function ""Auto CI"" instead.", "CI Already used in configuration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Next
        ' Counts groups holding at least one non-FTA row: the inner Exit For stops at the first
        ' such row, so each group adds at most one. The add is refused once a second such group is
        ' found, counted before the new rows exist; e.g. groups for transponders 3 and 7 both with
        ' CI rows give CIcount 2.
        Dim CIcount As Integer = 0
        If ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
            For Each itmG As ListViewGroup In ListView3.Groups
                For Each itmL As ListViewItem In itmG.Items
                    If itmL.SubItems(17).Text <> "FTA" Then
                        CIcount = CIcount + 1
                        If CIcount > 1 Then
                            If My.Settings.language = "Deutsch" Then
                                MessageBox.Show("Mehr als zwei Transpondern wurden einem CI zugewiesen. CI Einstellungen können für max. 2 Transponder übernommen werden !", "Maximale Anzahl an CI Zuweisungen erreicht", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            If My.Settings.language = "English" Then
                                MessageBox.Show("More than two transponders were assigned to a CI. CI settings for max. 2 transponders are accepted!", "Maximum number of CI reached assignments", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            Exit Sub
                        End If
                        Exit For
                    End If
                Next
            Next
        End If
        ' ToArray takes a snapshot, so Item1.Remove inside the loop does not break the
        ' enumeration.
        For Each Item1 As ListViewItem In ListView1.Items.Cast(Of ListViewItem).ToArray()
            Try
                If Item1.SubItems(3).Text = TestTNR Then
                    Try
                        ' Item text is Counter and the group is found by the key created above.
                        ' Resulting layout: subitem 0 number, 1 source column 0, 2 to 11 source
                        ' columns 2 to 11, so the transponder stays at subitem 3.
                        With Me.ListView3.Items.Add(New ListViewItem(Counter, ListView3.Groups("Transponder " & TestTNR)))
                            .SubItems.Add(Item1.SubItems(0).Text)
                            .SubItems.Add(Item1.SubItems(2).Text)
                            .SubItems.Add(Item1.SubItems(3).Text)
                            .SubItems.Add(Item1.SubItems(4).Text)
                            .SubItems.Add(Item1.SubItems(5).Text)
                            .SubItems.Add(Item1.SubItems(6).Text)
                            .SubItems.Add(Item1.SubItems(7).Text)
                            .SubItems.Add(Item1.SubItems(8).Text)
                            .SubItems.Add(Item1.SubItems(9).Text)
                            .SubItems.Add(Item1.SubItems(10).Text)
                            .SubItems.Add(Item1.SubItems(11).Text)
                            ' IGMP v3 fills subitem 12, the Ja/Nein flag moves to 13, and source
                            ' columns 12 to 14 follow at 14 to 16.
                            .SubItems.Add("IGMP v3")
                            .SubItems.Add(Item1.SubItems(1).Text)
                            .SubItems.Add(Item1.SubItems(12).Text)
                            .SubItems.Add(Item1.SubItems(13).Text)
                            .SubItems.Add(Item1.SubItems(14).Text)
                            ' Exactly one label lands at subitem 17 when one radio button is
                            ' checked and the flag is Ja or Nein. A Nein channel always gets FTA,
                            ' whatever button is set. With any other flag or no checked button no
                            ' label is added, shifting RTP into subitem 17 and later columns down
                            ' by one.
                            If RadioButton1.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("Auto CI")
                            End If
                            If RadioButton2.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("CI 1")
                            End If
                            If RadioButton3.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("CI 2")
                            End If
                            If RadioButton4.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("CI 3")
                            End If
                            If RadioButton5.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("CI 4")
                            End If
                            If RadioButton1.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            If RadioButton2.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            If RadioButton3.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            If RadioButton4.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            If RadioButton5.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            ' Constant values for subitems 18 to 21, identical for every row added
                            ' by either path.
                            .SubItems.Add("RTP")
                            .SubItems.Add("Auto")
                            .SubItems.Add("6670")
                            .SubItems.Add("5")
                            .SubItems.Add(Item1.SubItems(15).Text)
                            .SubItems.Add(Item1.SubItems(16).Text)
                            .SubItems.Add(Item1.SubItems(17).Text)
                        End With
                    Catch
                    End Try
                    ' Runs even when the copy threw, since the inner Catch swallows the error, so
                    ' the row leaves ListView1 and Counter still advances.
                    Item1.Remove()
                    Counter = Counter + 1
                End If
            Catch
            End Try
        Next

        ' Subitem 0 holds the number as text; comparing it with 12 converts it to a number, so a
        ' row numbered 13 triggers the notice. It is shown once and the rows stay in the list.
        For xi2 As Integer = 0 To ListView3.Items.Count - 1
            If ListView3.Items.Item(xi2).SubItems(0).Text > 12 Then
                If My.Settings.language = "Deutsch" Then
                    MsgBox("Die Anzahl von 12 Streams wurde überschritten. Die Maximale Anzahl an Multicast Streams liegt derzeit bei 12 Streams ! Reduzieren Sie die Liste auf max. 12 Streams, die Anzahl der Streams können Sie in der ersten Spalte ""Nr."" ablesen...", MsgBoxStyle.Information, "Die Anzahl an verfügbaren Streams wurde überschritten...")
                End If
                If My.Settings.language = "English" Then
                    MsgBox("The number of 12 streams was exceeded. The maximum number of multicast streams is currently at 12 stream! Reduce the list to max. 12 streams, the number of streams you can in the first column "" No. "" read ...", MsgBoxStyle.Information, "The number of available streams was exceeded ...")
                End If
                Exit For
            End If
        Next
        ' Reached only on the success path; an aborted check returns before the status bar is
        ' refreshed.
        Refresh_Status_Bar()
    End Sub

    ''' <summary>
    ''' Adds the whole selected transponder as one stream. Its rows go into a separate "Complete
    ''' Transponder" group, drawn in dark gray with indented names, and share one Counter value
    ''' because Counter advances only once after the loop.
    ''' </summary>
    Private Sub HinzufuegenMultiCastAlsStream()
        Dim TestCI As String = ""
        Dim TestTNR As String

        If ListView2.Visible = False Then
            TestTNR = ListView1.SelectedItems(0).SubItems(3).Text
        End If
        If ListView2.Visible = True Then
            TestTNR = ListView2.SelectedItems(0).SubItems(3).Text
        End If
        ' Added before any check and without looking for an existing group. Its header contains
        ' the transponder number, so the check below skips it.
        ListView3.Groups.Add(New ListViewGroup("Transponder " & TestTNR & " - Complete Transponder", "Transponder " & TestTNR & " - Complete Transponder"))
        ' Only the cross-transponder CI check runs here; the per-channel path's same-transponder
        ' comparison is not repeated for this group.
        For Each itmG As ListViewGroup In ListView3.Groups
            If itmG.ToString.Contains(ListView1.SelectedItems(0).SubItems(3).Text) = False Then
                For Each itmL As ListViewItem In itmG.Items
                    If itmL.SubItems(17).Text <> "FTA" Then

                        Dim TestCI2 As String = itmL.SubItems(17).Text
                        If RadioButton2.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            TestCI = "CI 1"
                        End If
                        If RadioButton3.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            TestCI = "CI 2"
                        End If
                        If RadioButton4.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            TestCI = "CI 3"
                        End If
                        If RadioButton5.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            TestCI = "CI 4"
                        End If
                        ' With Auto CI chosen or a Nein channel, TestCI stays empty and cannot
                        ' match a stored label, so the add goes ahead.
                        If TestCI2 = TestCI And _
                        ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                            If My.Settings.language = "Deutsch" Then
                                MessageBox.Show("Das von Ihnen ausgewählte CI wird bereits für Sender des Transponders: " & TestTNR & " verwendet. Ein CI kann nur direkt einem Transponder / Tuner zugewiesen werden. Wenn Sie mehrere CIs mit dem gleichen Kartentyp benutzen, verwenden Sie stattdessen die Funktion ""Auto CI""", "Das CI wird bereits verwendet", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                            If My.Settings.language = "English" Then
                                MessageBox.Show("Your selected CI is already used for channels from the transponder: " & TestTNR & ". A CI can only directly assigned to one transponder / tuner. If you use multiple CIs with the same type of SmartCard, use the function ""Auto CI"" instead.", "CI Already used in configuration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Next
        ' Same rule as the per-channel path: at most one count per group, refused when a second
        ' group with a non-FTA row exists.
        Dim CIcount As Integer = 0
        If ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
            For Each itmG As ListViewGroup In ListView3.Groups
                For Each itmL As ListViewItem In itmG.Items
                    If itmL.SubItems(17).Text <> "FTA" Then
                        CIcount = CIcount + 1
                        If CIcount > 1 Then
                            If My.Settings.language = "Deutsch" Then
                                MessageBox.Show("Mehr als zwei Transpondern wurden einem CI zugewiesen. CI Einstellungen können für max. 2 Transponder übernommen werden !", "Maximale Anzahl an CI Zuweisungen erreicht", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            If My.Settings.language = "English" Then
                                MessageBox.Show("More than two transponders were assigned to a CI. CI settings for max. 2 transponders are accepted!", "Maximum number of CI reached assignments", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            Exit Sub
                        End If
                        Exit For
                    End If
                Next
            Next
        End If
        For Each Item1 As ListViewItem In ListView1.Items.Cast(Of ListViewItem).ToArray()
            Try
                If Item1.SubItems(3).Text = TestTNR Then
                    Try
                        ' Every row of the transponder takes the same Counter value, which marks
                        ' them as one stream in the number column.
                        With Me.ListView3.Items.Add(New ListViewItem(Counter, ListView3.Groups("Transponder " & TestTNR & " - Complete Transponder")))
                            .ForeColor = Color.DarkGray
                            ' The leading spaces and dash indent the channel name under the group;
                            ' the remaining columns follow the per-channel layout.
                            .SubItems.Add("     - " & Item1.SubItems(0).Text)
                            .SubItems.Add(Item1.SubItems(2).Text)
                            .SubItems.Add(Item1.SubItems(3).Text)
                            .SubItems.Add(Item1.SubItems(4).Text)
                            .SubItems.Add(Item1.SubItems(5).Text)
                            .SubItems.Add(Item1.SubItems(6).Text)
                            .SubItems.Add(Item1.SubItems(7).Text)
                            .SubItems.Add(Item1.SubItems(8).Text)
                            .SubItems.Add(Item1.SubItems(9).Text)
                            .SubItems.Add(Item1.SubItems(10).Text)
                            .SubItems.Add(Item1.SubItems(11).Text)
                            .SubItems.Add("IGMP v3")
                            .SubItems.Add(Item1.SubItems(1).Text)
                            .SubItems.Add(Item1.SubItems(12).Text)
                            .SubItems.Add(Item1.SubItems(13).Text)
                            .SubItems.Add(Item1.SubItems(14).Text)
                            If RadioButton1.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("Auto CI")
                            End If
                            If RadioButton2.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("CI 1")
                            End If
                            If RadioButton3.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("CI 2")
                            End If
                            If RadioButton4.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("CI 3")
                            End If
                            If RadioButton5.Checked = True And Item1.SubItems(1).Text = "Ja" Then
                                .SubItems.Add("CI 4")
                            End If
                            If RadioButton1.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            If RadioButton2.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            If RadioButton3.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            If RadioButton4.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            If RadioButton5.Checked = True And Item1.SubItems(1).Text = "Nein" Then
                                .SubItems.Add("FTA")
                            End If
                            .SubItems.Add("RTP")
                            .SubItems.Add("Auto")
                            .SubItems.Add("6670")
                            .SubItems.Add("5")
                            .SubItems.Add(Item1.SubItems(15).Text)
                            ' Source columns 15 to 17 land at subitems 22 to 24, as in every add path.
                            .SubItems.Add(Item1.SubItems(16).Text)
                            .SubItems.Add(Item1.SubItems(17).Text)
                        End With
                    Catch

                    End Try
                    ' Removed even if the copy failed, as the inner Catch swallows errors.
                    Item1.Remove()
                End If
            Catch
            End Try
        Next
        ' Runs once per call even when no row matched, so Counter 4 becomes 5 whether the
        ' transponder had three channels or none.
        Counter = Counter + 1
        ' Same 12-stream notice as the per-channel path: rows stay, the message shows once.
        For xi2 As Integer = 0 To ListView3.Items.Count - 1
            If ListView3.Items.Item(xi2).SubItems(0).Text > 12 Then
                If My.Settings.language = "Deutsch" Then
                    MsgBox("Die Anzahl von 12 Streams wurde überschritten. Die Maximale Anzahl an Multicast Streams liegt derzeit bei 12 Streams ! Reduzieren Sie die Liste auf max. 12 Streams, die Anzahl der Streams können Sie in der ersten Spalte ""Nr."" ablesen...", MsgBoxStyle.Information, "Die Anzahl an verfügbaren Streams wurde überschritten...")
                End If
                If My.Settings.language = "English" Then
                    MsgBox("The number of 12 streams was exceeded. The maximum number of multicast streams is currently at 12 stream! Reduce the list to max. 12 streams, the number of streams you can in the first column "" No. "" read ...", MsgBoxStyle.Information, "The number of available streams was exceeded ...")
                End If
                Exit For
            End If
        Next
        Refresh_Status_Bar()
    End Sub


    ''' <summary>
    ''' Leaves the text as it was but changes it twice, appending "Z" and then dropping the last
    ''' character, so TextChanged handling runs again; an empty box becomes "Z" and then empty
    ''' again.
    ''' </summary>
    Private Sub TextBox6Refresh()
        TextBox6.Text = TextBox6.Text & "Z"
        TextBox6.Text = TextBox6.Text.Remove(TextBox6.Text.Length - 1, 1)
    End Sub

    ''' <summary>
    ''' Clicking the current sort column flips its direction; any other column starts ascending,
    ''' e.g. two clicks on column 2 give ascending then descending.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Determine whether the column is the same as the last column clicked.
        If e.Column = cmpFileListViewComparer.SortColumn Then
            ' Reverse the current sort direction for this column.
            If cmpFileListViewComparer.SortOrder = SortOrder.Ascending Then
                ' Set explicitly from the stored order, so the next click on this column returns
                ' to ascending.
                cmpFileListViewComparer.SortOrder = SortOrder.Descending
            Else
                cmpFileListViewComparer.SortOrder = SortOrder.Ascending
            End If
        Else
            ' A new column defaults to ascending.
            cmpFileListViewComparer.SortOrder = SortOrder.Ascending
        End If

        ' Stored only after the direction is decided, because the test above compares the click
        ' with the previous column.
        cmpFileListViewComparer.SortColumn = e.Column
        ' Call the sort method to manually sort.
        ListView1.Sort()
    End Sub

End Class
