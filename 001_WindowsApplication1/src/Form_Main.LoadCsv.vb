' Loads a tab-separated transponder list, read as Windows-1252, into ListView1 and ListView4,
' which get the same subitems for each kept row. Rows are filtered by CheckBox3 to CheckBox6, and
' each kept row gets a delivery system, a dotted frequency and a modulation name. Consecutive rows
' with the same frequency, column 17 and non-zero column 12 are folded into the last added row.
' After loading, bracketed name suffixes are trimmed, subitem 2 is overwritten from the combo
' boxes, and FindDoubleEntrys may remove from both lists the transponders that ListView3 already
' holds.
Imports System.IO
Imports System.Text
Imports OctopusNET

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the number of lines loadCSV counted in the file, including the root row and rows that
    ''' are later filtered or merged.
    ''' </summary>
    Friend WithEvents TSVSender As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' CheckBox3 to CheckBox6 act as row filters in the loadCSV loop, through the Continue Do tests
    ''' there.
    ''' </summary>
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Cleared and refilled on every right-click in ListView3, so its entries do not pile up across
    ''' openings.
    ''' </summary>
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip

    ''' <summary>
    ''' Reads the file twice: first only to count lines for the progress bar, then to parse it. The
    ''' parse loop has no exit test. It ends when ReadLine returns Nothing at end of file and Split
    ''' throws, or at the first row with too few fields or a non-numeric column 19. Either way the
    ''' Catch below runs once the loop has started.
    ''' </summary>
    Public Sub loadCSV(ByVal PathtoCSV As String)

        If My.Settings.language = "Deutsch" Then
            ToolStripStatusLabel1.Text = "Transponderliste wird geladen:"
        End If

        If My.Settings.language = "English" Then
            ToolStripStatusLabel1.Text = "Transponder list is loaded:"
        End If

        System.Windows.Forms.Application.DoEvents()

        ' In VB an empty string equals Nothing here, so both Nothing and "" return, after the
        ' status text was already set.
        If PathtoCSV = Nothing Then
            Exit Sub
        End If

        '############################# neu

        Dim lines = 0
        ' This pass only sizes TSBar1, so the bar advances once per physical line, including lines
        ' that are skipped or merged.
        Using fs As FileStream = New FileStream(PathtoCSV, FileMode.Open, FileAccess.Read)

            Using sr2 As StreamReader = New StreamReader(fs)

                While Not sr2.EndOfStream

                    sr2.ReadLine()
                    lines += 1

                End While

                fs.Close()

            End Using

            '##################################################
        End Using

        ' Nothing assigned to an Integer property is 0, so the bar runs from 0 to the line count
        ' in steps of 1.
        TSBar1.Value = Nothing
        TSBar1.Maximum = lines
        TSBar1.Minimum = Nothing
        TSBar1.Step = 1

        TSVSender.Text = lines


        Dim windows1252 = Encoding.GetEncoding(1252)

        Dim sr As StreamReader = New StreamReader(PathtoCSV, windows1252)

        Try

            ' Stays True through parsing and post-processing and is reset near the end, before
            ' FindDoubleEntrys runs.
            RefreshListView2 = True

            Dim Columns() As String

            Dim systemtyp As String

            ' These hold the undotted column 7, column 17 and column 12 of the last added row for
            ' the merge test on the next row; they are Nothing until a row is added.
            Dim Frequenzvergleich As String
            Dim Missionvergleich As String
            Dim lnb As String

            Dim System1 As Boolean 'Kabel DVBC
            Dim System2 As Boolean 'SAT DVBS
            Dim System3 As Boolean 'SAT DVBS2 
            Dim System4 As Boolean 'Antenne DVBT 
            Dim System5 As Boolean 'Antenne DVBT2

            Dim FreqSave As Integer = -1
            ' ListView1 sorts each row in as it is added, so its last row is kept by reference.
            Dim ItemSave As System.Windows.Forms.ListViewItem

            Do

                System2 = False
                System3 = False
                System1 = False
                System4 = False
                System5 = False


                Dim line As String = sr.ReadLine

                ' Steps for every line read, skipped ones too, which matches the count from the
                ' first pass.
                TSBar1.PerformStep()

                ' Fields are read by fixed index. A row too short for an index it reaches throws
                ' and ends the whole load through the outer Catch: added rows need 30 fields,
                ' DVB-T2 rows 31.
                Columns = line.Split(vbTab)

                If Columns(0).ToLower = "root" Then
                    Continue Do
                End If

                ' With CheckBox3, only rows whose column 12 is not "0" are kept.
                If CheckBox3.Checked = True And Columns(12) = "0" Then
                    Continue Do
                End If

                ' With CheckBox4, the two tests together keep only rows whose column 12 is "0" and
                ' column 11 is not. For example, 11="0",12="0" and 11="5",12="3" are dropped,
                ' while 11="5",12="0" is kept.
                If CheckBox4.Checked = True And Columns(11) = "0" And Columns(12) = "0" Then
                    Continue Do
                End If

                If CheckBox4.Checked = True And Columns(12) <> "0" Then
                    Continue Do
                End If

                ' Column 19 is converted to Integer and its parity is the flag. Odd rows are
                ' dropped under CheckBox5 and shown as "Ja", even rows are dropped under CheckBox6
                ' and shown as "Nein". With both boxes checked no row is kept.
                Dim CAFlag As Integer = Columns(19)
                If CheckBox5.Checked = True And CAFlag Mod 2 <> 0 Then
                    Continue Do
                End If
                If CheckBox6.Checked = True And CAFlag Mod 2 = 0 Then
                    Continue Do
                End If

                '############################# Zusätzlich für Multicast 
                'hidden

                If Columns(3) = "0" And Columns(22) = "0" Then
                    System1 = True
                End If

                ' Column 3 picks cable, satellite or terrestrial, and a non-zero column 22 picks
                ' the second generation. At most one flag is set, and none for other combinations
                ' such as column 3 = "0" with column 22 = "5".
                If Columns(3) = "1" And Columns(22) = "0" Then
                    System2 = True
                End If

                If Columns(3) = "1" And Columns(22) <> "0" Then
                    System3 = True
                End If

                If Columns(3) = "2" And Columns(22) = "0" Then
                    System4 = True
                End If


                If Columns(3) = "2" And Columns(22) <> "0" Then
                    System5 = True
                End If


                If Columns(0) = "Root" Then Continue Do

                ' Merge test against the last added row: equal raw frequency, column 17 and column
                ' 12, and column 12 not zero (lnb is converted to a number for that test). Only
                ' column 11 is kept, appended after a comma. For example, rows 11362/192/1 with
                ' column 11 values 101 and 102 give "101,102".
                If Columns(7) = Frequenzvergleich _
                    And Columns(17) = Missionvergleich _
                And Columns(12) = lnb _
                And lnb <> 0 Then

                    ' Both lists get the same suffix so they stay in step; ItemSave reaches the
                    ' ListView1 row wherever sorting put it, while FreqSave indexes ListView4.
                    ItemSave.SubItems(11).Text = ItemSave.SubItems(11).Text & "," & Columns(11)
                    ListView4.Items(FreqSave).SubItems(11).Text = ListView4.Items(FreqSave).SubItems(11).Text & "," & Columns(11)

                Else

                    '###################### Größe

                    Dim MCOL As Integer = 0
                    Dim ItemFrequenz As System.Windows.Forms.ListViewItem
                    Dim SortierNummer As String
                    Dim SortierNummer2 As String

                    ' Column 2 becomes the row text; trailing bracketed parts of it are stripped
                    ' after loading.
                    ItemFrequenz = ListView1.Items.Add(Columns(2))
                    ItemSave = ItemFrequenz

                    If Columns(19) Mod 2 = 0 Then
                        SortierNummer2 = "Nein"
                        ItemFrequenz.SubItems.Add(SortierNummer2)
                    Else
                        SortierNummer2 = "Ja"
                        ItemFrequenz.SubItems.Add(SortierNummer2)
                    End If

                    ' Column 29 is a string, so += 1 converts it to a number and back: "7" becomes
                    ' "8". The combo-box pass after loading overwrites this subitem 2 on every
                    ' row.
                    Columns(29) += 1
                    SortierNummer = Columns(29)
                    ItemFrequenz.SubItems.Add(SortierNummer)

                    'Frequenz
                    If System1 = True Then
                        ' For cable and terrestrial systems a dot is inserted three characters
                        ' from the end for display, so "346000" becomes "346.000"; satellite
                        ' values stay undotted. A value shorter than three characters throws.
                        Columns(7) = Columns(7).Insert(Columns(7).Length - 3, ".")
                    End If

                    If System4 = True Then
                        Columns(7) = Columns(7).Insert(Columns(7).Length - 3, ".")
                    End If

                    If System5 = True Then
                        Columns(7) = Columns(7).Insert(Columns(7).Length - 3, ".")
                    End If

                    ' Subitem indexes are fixed by add order: 3 frequency, 8 column 13, 11 column
                    ' 11, 14 column 17. The merge and FindDoubleEntrys read these indexes.
                    ItemFrequenz.SubItems.Add(Columns(7))

                    '################################### qam fehlt bei Kabel

                    If System1 = True And Columns(8) = "5" Then
                        Columns(8) = "256qam"
                    End If

                    If System1 = True And Columns(8) = "3" Then
                        Columns(8) = "64qam"
                    End If

                    If System1 = True And Columns(8) = "4" Then
                        Columns(8) = "128qam"
                    End If

                    If System1 = True And Columns(8) = "2" Then
                        Columns(8) = "32qam"
                    End If

                    ' Column 8 is shown raw, except cable codes 2, 3, 4 and 5, which the tests
                    ' above turn into 32qam, 64qam, 128qam and 256qam.
                    ItemFrequenz.SubItems.Add(Columns(8))
                    '#########################################

                    'Systemtyp
                    If System1 = True Then
                        systemtyp = "dvbc"
                    End If

                    If System2 = True Then
                        systemtyp = "dvbs"
                    End If

                    If System3 = True Then
                        systemtyp = "dvbs2"
                    End If

                    If System4 = True Then
                        systemtyp = "dvbt"
                    End If

                    If System5 = True Then
                        systemtyp = "dvbt2"
                    End If

                    ItemFrequenz.SubItems.Add(systemtyp)

                    ItemFrequenz.SubItems.Add(Columns(9))

                    ItemFrequenz.SubItems.Add("0")

                    ItemFrequenz.SubItems.Add(Columns(13))

                    ItemFrequenz.SubItems.Add(Columns(12))

                    ItemFrequenz.SubItems.Add(Columns(16))
                    ItemFrequenz.SubItems.Add(Columns(11))
                    'Systemtyp
                    Try
                        ' Each known system adds exactly two subitems here, so column 17 lands at
                        ' index 14. DVB-T2 adds column 30 and "0", DVB-T adds two zeros, and the
                        ' others add two "N/A".
                        If systemtyp = "dvbt2" Then
                            ItemFrequenz.SubItems.Add(Columns(30))
                            ItemFrequenz.SubItems.Add("0")
                        End If

                        If systemtyp = "dvbt" Then
                            ItemFrequenz.SubItems.Add("0")
                            '#####################################################
                            ItemFrequenz.SubItems.Add("0")
                        End If

                        If Not systemtyp.Contains("dvbt") Then
                            ItemFrequenz.SubItems.Add("N/A")
                            ItemFrequenz.SubItems.Add("N/A")
                        End If
                    Catch ex As Exception
                    End Try
                    '#############################################################

                    ItemFrequenz.SubItems.Add(Columns(17))
                    ItemFrequenz.SubItems.Add(Columns(14))
                    ItemFrequenz.SubItems.Add(Columns(20))
                    ItemFrequenz.SubItems.Add(Columns(18))
                    ' Clearing the local leaves the row in place; ItemSave still refers to it for
                    ' later merges.
                    ItemFrequenz = Nothing

                    '##########################################

                    Dim ItemFrequenz2 As System.Windows.Forms.ListViewItem
                    ' ListView4 gets the same subitems in the same order, so a ListView1 row and
                    ' its ListView4 twin compare equal on text, frequency, column 13 and position
                    ' in FindDoubleEntrys.
                    ItemFrequenz2 = ListView4.Items.Add(Columns(2))

                    ItemFrequenz2.SubItems.Add(SortierNummer2)

                    ItemFrequenz2.SubItems.Add(Columns(29))
                    ItemFrequenz2.SubItems.Add(Columns(7)) 'Frequenz
                    ItemFrequenz2.SubItems.Add(Columns(8))
                    ItemFrequenz2.SubItems.Add(systemtyp)

                    ItemFrequenz2.SubItems.Add(Columns(9))

                    ItemFrequenz2.SubItems.Add("0")

                    ItemFrequenz2.SubItems.Add(Columns(13)) 'FEC
                    ItemFrequenz2.SubItems.Add(Columns(12))
                    ItemFrequenz2.SubItems.Add(Columns(16))
                    ItemFrequenz2.SubItems.Add(Columns(11))
                    'Systemtyp
                    Try
                        If systemtyp = "dvbt2" Then
                            ItemFrequenz2.SubItems.Add(Columns(30)) 'MC1
                            ItemFrequenz2.SubItems.Add("0") 'MC2
                        End If

                        If systemtyp = "dvbt" Then
                            ItemFrequenz2.SubItems.Add("0") 'MC1
                            '#####################################################
                            ItemFrequenz2.SubItems.Add("0") 'MC2
                        End If

                        If Not systemtyp = "dvbt" And Not systemtyp = "dvbt2" Then
                            ItemFrequenz2.SubItems.Add("N/A") 'MC1
                            ItemFrequenz2.SubItems.Add("N/A") 'MC2
                        End If
                    Catch ex As Exception
                    End Try
                    '#############################################################

                    ItemFrequenz2.SubItems.Add(Columns(17)) 'satposition
                    ItemFrequenz2.SubItems.Add(Columns(14))
                    ItemFrequenz2.SubItems.Add(Columns(20)) 'field 20
                    ItemFrequenz2.SubItems.Add(Columns(18)) 'transportstream ID
                    ItemFrequenz2 = Nothing

                    If System1 = True Then
                        ' The display dot sits at Length − 4 and is removed again ("346.000" →
                        ' "346000"), so the saved value compares with the raw column 7 of the next
                        ' row.
                        Columns(7) = Columns(7).Remove(Columns(7).Length - 4, 1)
                    End If

                    If System4 = True Then
                        Columns(7) = Columns(7).Remove(Columns(7).Length - 4, 1)
                    End If

                    If System5 = True Then
                        Columns(7) = Columns(7).Remove(Columns(7).Length - 4, 1)
                    End If

                    Frequenzvergleich = Columns(7)
                    Missionvergleich = Columns(17) 'Position
                    lnb = Columns(12)

                    ' FreqSave starts at -1 and counts rows added in this call. It equals the
                    ' index of the last row in ListView4 only while it was empty before
                    ' loading.
                    FreqSave += 1

                    MCOL += 1

                    System1 = False
                    System4 = False
                    System5 = False
                    '###########################################
                End If

            Loop

        Catch

            ' Reached at end of file or at the first bad row. Six "N/A" subitems go to the row at
            ' the highest index of each list. If a list is empty, that index is −1 and the inner
            ' Catch stops the loop.
            sr.Close()

            Try

                Dim Counter = 0

                Do

                    ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("N/A")
                    ListView4.Items(ListView4.Items.Count - 1).SubItems.Add("N/A")

                    Counter += 1

                Loop While Counter <= 5
            Catch
            End Try
        End Try

        ' Ascending sorting orders ListView1 by item text.
        ListView1.Sorting = SortOrder.Ascending

        Try

            For Each Items As ListViewItem In ListView1.Items

                ' Strips a trailing bracketed suffix with the space before it: "Name (HD)" loses
                ' ")", "D", "H", "(" and then the space, giving "Name". At most 21 characters go,
                ' and with no space in reach all 21 are cut. A shorter text makes Remove throw,
                ' which ends the trimming for all remaining rows of both lists.
                If Items.Text.EndsWith(")") Then

                    For i = 0 To 20

                        Items.Text = Items.Text.Remove(Items.Text.Length - 1, 1)

                        If Items.Text.EndsWith(" ") Then
                            Items.Text = Items.Text.Remove(Items.Text.Length - 1, 1)
                            Exit For
                        End If
                    Next
                End If
            Next

            ' The same trim runs on ListView4, so its names stay equal to ListView1's, which the
            ' lookup in FindDoubleEntrys compares.
            For Each Items As ListViewItem In ListView4.Items

                If Items.Text.EndsWith(")") Then

                    For i = 0 To 20

                        Items.Text = Items.Text.Remove(Items.Text.Length - 1, 1)

                        If Items.Text.EndsWith(" ") Then
                            Items.Text = Items.Text.Remove(Items.Text.Length - 1, 1)
                            Exit For
                        End If
                    Next
                End If
            Next

        Catch ex As Exception

        End Try

        Try
            Dim CC As String

            ' Subitem 2 of every row becomes the 1-based ComboBox2 index, " - ", ComboBox1's text
            ' and CustomList. For example, index 1 with text "X" gives "2 - X" followed by
            ' CustomList.
            For Each Item As ListViewItem In ListView1.Items
                If ComboBox2.SelectedIndex = 0 Then
                    CC = "1 - " & ComboBox1.Text & CustomList
                End If
                If ComboBox2.SelectedIndex = 1 Then
                    CC = "2 - " & ComboBox1.Text & CustomList
                End If
                If ComboBox2.SelectedIndex = 2 Then
                    CC = "3 - " & ComboBox1.Text & CustomList
                End If
                If ComboBox2.SelectedIndex = 3 Then
                    CC = "4 - " & ComboBox1.Text & CustomList
                End If
                Item.SubItems(2).Text = CC
            Next


            For Each Item As ListViewItem In ListView4.Items
                If ComboBox2.SelectedIndex = 0 Then
                    CC = "1 - " & ComboBox1.Text & CustomList
                End If
                If ComboBox2.SelectedIndex = 1 Then
                    CC = "2 - " & ComboBox1.Text & CustomList
                End If
                If ComboBox2.SelectedIndex = 2 Then
                    CC = "3 - " & ComboBox1.Text & CustomList
                End If
                If ComboBox2.SelectedIndex = 3 Then
                    CC = "4 - " & ComboBox1.Text & CustomList
                End If
                Item.SubItems(2).Text = CC
            Next
        Catch
        End Try

        RefreshListView2 = False
        ListView1.EndUpdate()
        ListView1.ResumeLayout()
        ' Sort reapplies the ascending order after the names were trimmed.
        ListView1.Sort()

        ' When this menu item is checked, transponders already present in ListView3 are removed
        ' from both lists.
        If KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Checked = True Then
            FindDoubleEntrys()
        End If

    End Sub

    ''' <summary>
    ''' For each ListView3 entry, removes the first matching ListView1 row and its ListView4 twin,
    ''' at a cost of up to ListView3 count times ListView1 count comparisons. If no ListView4 row
    ''' matches, First throws InvalidOperationException, which is not caught here.
    ''' </summary>
    Public Sub FindDoubleEntrys()

        If My.Settings.language = "Deutsch" Then
            ToolStripStatusLabel1.Text = "Sender in Transponderliste werden synchronisiert"
        End If

        If My.Settings.language = "English" Then
            ToolStripStatusLabel1.Text = "Channels in the transponder list are synchronized"
        End If

        ' Progress advances once per ListView3 entry.
        TSBar1.Maximum = ListView3.Items.Count
        TSBar1.Minimum = Nothing
        TSBar1.Step = 1
        TSBar1.Value = Nothing


        System.Windows.Forms.Application.DoEvents()

        For Each ItemX As ListViewItem In ListView3.Items

            TSBar1.PerformStep()

            For Each item As ListViewItem In ListView1.Items

                ' Matches frequency, name against ListView3 column 1, FEC, and satellite position
                ' against ListView3 column 16, by their texts.
                If item.SubItems.Item(3).Text = ItemX.SubItems.Item(3).Text _
                And item.SubItems.Item(0).Text = ItemX.SubItems.Item(1).Text _
                And item.SubItems.Item(8).Text = ItemX.SubItems.Item(8).Text _
                And item.SubItems.Item(14).Text = ItemX.SubItems.Item(16).Text Then

                    ' The ListView4 row with the same texts is removed with it; ListView1 may be
                    ' sorted by another column, so its index does not name that row. Exit For stops
                    ' enumerating ListView1 right after it was changed, so each ListView3 entry
                    ' removes at most one transponder.
                    ListView4.Items.Remove(ListView4.Items.Cast(Of ListViewItem).First(Function(l4) l4.Text = item.Text And l4.SubItems(3).Text = item.SubItems(3).Text And l4.SubItems(8).Text = item.SubItems(8).Text And l4.SubItems(14).Text = item.SubItems(14).Text))
                    item.Remove()
                    Exit For

                End If
            Next
        Next

    End Sub

    '#################################################################################### HIDDEN

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Show makes the form visible and does nothing further when it is already shown.
        Show()
    End Sub

    ''' <summary>
    ''' Records the index of the first selected row and sets delete and MultiSelect before calling
    ''' CheckListAndTrueRemove, then renumbers and restores the selection. If nothing was selected,
    ''' the Catch leaves X1 at 0.
    ''' </summary>
    Private Sub ListView3_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView3.MouseDoubleClick

        AskForSaveChanges = True

        Dim X1 As Integer

        Try
            X1 = ListView3.SelectedItems.Item(0).Index
        Catch
        End Try

        delete = True
        ListView3.MultiSelect = True
        CheckListAndTrueRemove()

        If CheckBox1.Checked = True Then
            ListView3.MultiSelect = False
        End If
        If CheckBox1.Checked = False Then

            ' Without CheckBox1, column 0 of every row is rewritten as its 1-based position, so
            ' the numbers read 1, 2, 3 with no gaps.
            For i = 0 To ListView3.Items.Count - 1
                ListView3.Items(i).SubItems(0).Text = i + 1
            Next

        End If

        ListView3.Select()

        ' The old index is selected again. If it now lies beyond the end, for example because the
        ' list became shorter, Items(X1) throws and row X1 − 1 is selected instead.
        Try
            ListView3.Items(X1).Selected = True

        Catch ex As Exception
            Try
                ListView3.Items(X1 - 1).Selected = True
            Catch

            End Try

        End Try

        ' Appending and removing a space leaves the text unchanged but sets Text twice, which
        ' raises TextChanged so TextBox6's handlers run again. An empty box is left alone.
        If Not TextBox6.Text = "" Then
            TextBox6.Text = TextBox6.Text & " "
            TextBox6.Text = TextBox6.Text.Remove(TextBox6.Text.Length - 1, 1)
        End If

        Refresh_Status_Bar()

    End Sub

    ''' <summary>
    ''' On right-click with rows selected, the menu is rebuilt. It gets a header label (the
    ''' multicast notice when CheckBox1 is checked, "CI Settings:" otherwise), then Auto CI, CI 1 to
    ''' CI 4 and FTA, and is shown at the mouse position. Any exception is swallowed.
    ''' </summary>
    Private Sub ListView3_MouseDown(sender As Object, e As MouseEventArgs) Handles ListView3.MouseDown

        Dim Kombination = "CI Settings für Multicast:" & vbCrLf & _
           "Bitte beachten Sie folgende Einschränkungen:" & vbCrLf & vbCrLf & _
           "CI Einstellungen, können nur einem Transponder zugewiesen werden." & vbCrLf & _
           "Z.B. kann CI1 nicht in zwei verschiedenen Transpondern verwendet werden" & _
           vbCrLf & "Kombinationen mit FTA Sendern sind immer möglich."


        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then

                If ListView3.SelectedItems.Count < 0 Then
                    ListView3.GetItemAt(e.X, e.Y).Selected = True
                End If

                If ListView3.SelectedItems.Count > 0 Then


                    ContextMenuStrip2.Items.Clear()

                    If CheckBox1.Checked = False Then

                        ContextMenuStrip2.Items.Insert(0, New ToolStripControlHost(New Label With {.Text = "CI Settings:"}))
                    End If

                    ContextMenuStrip2.Height = 220
                    ContextMenuStrip2.Width = 200

                    ' With CheckBox1, the menu is made larger to hold the multi-line notice, and a
                    ' separator follows it.
                    If CheckBox1.Checked = True Then

                        If CheckBox1.Checked = True Then
                            ContextMenuStrip2.Items.Insert(0, New ToolStripControlHost(New Label With {.Text = Kombination}))
                        End If

                        ContextMenuStrip2.Height = 300
                        ContextMenuStrip2.Width = 500
                        ContextMenuStrip2.Items.Add(New ToolStripSeparator)

                    End If

                    ContextMenuStrip2.Items.Add("Auto CI")
                    ContextMenuStrip2.Items.Add("CI 1")
                    ContextMenuStrip2.Items.Add("CI 2")
                    ContextMenuStrip2.Items.Add("CI 3")
                    ContextMenuStrip2.Items.Add("CI 4")
                    ContextMenuStrip2.Items.Add("FTA")
                    ContextMenuStrip2.Show(ListView3, e.X, e.Y)

                End If

            End If

        Catch
        End Try

    End Sub

End Class
