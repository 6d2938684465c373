' Saves and loads the rows of ListView3 as text project files that hold one field per line, and
' converts files written in older layouts. Saving writes every subitem of every row. In multi-list
' mode it first writes the shown list to the tmp folder under the startup path, then joins all tmp
' .sco files behind a "MultiList = True" header. Loading a .sco goes through CheckVersionOfFile,
' which finds the entry length (22, 23 or 25 lines) and can rewrite the file padded to 25 lines
' after copying it to a .backup. The .mco loader finds its layout from line positions and reads
' groups headed by True/False lines. After a load, RemoveFromListAfterLoad drops matching rows
' from ListView1, and Counter is set one above the last row's number.
Imports System.IO
Imports Ionic.Zip
Imports OctopusNET
Imports Bitfrickler.Windows.Forms

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the layout found by the last CheckVersionOfFile call: 1040, 1150 or 1180. It is
    ''' declared without a type, so it is an Object.
    ''' </summary>
    Public VER

    'SingleCast speichern
    Public Sub ListeSpeichernSingleCast()
        SaveFileDialog1.FileName = TextBox2.Text & " - SingleCast Projekt Datei"
        SaveFileDialog1.Filter = "SingleCast Liste (*.sco)|*.sco|Alle Dateien (*.*)|*.*"
        SaveFileDialog1.Title = "Octopus NET SingleCast Liste in Projektdatei speichern..." & TextBox2.Text
        SaveFileDialog1.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Single list: each row is written as Columns.Count lines. The single-list loader
            ' reads 25 lines per row, so a saved file reads back row for row only when ListView3
            ' has 25 columns.
            If CheckBox7.Checked = False Then


                Dim savelist As New StreamWriter(SaveFileDialog1.FileName)

                For Each item As System.Windows.Forms.ListViewItem In ListView3.Items
                    For i As Integer = 0 To ListView3.Columns.Count - 1
                        ' A row with fewer subitems than columns throws on the missing index;
                        ' execution resumes after the WriteLine, so those lines are left out
                        ' instead of ending the save.
                        On Error Resume Next
                        savelist.WriteLine(item.SubItems(i).Text)
                    Next
                Next

                savelist.Close()
                AskForSaveChanges = False
            End If
            If CheckBox7.Checked Then

                ' The tmp .csv and .sco paths of LastComboEntry are written before the combo box
                ' selection is loaded and becomes LastComboEntry, so the previous entry's files
                ' are written before the switch. The files joined below are read after this step.
                WriteCTmpFile(Application.StartupPath & "\tmp\" & LastComboEntry & ".csv")

                WriteCTmpSaveFile(Application.StartupPath & "\tmp\" & LastComboEntry & ".sco")

                LoadCTmpSaveFile(Application.StartupPath & "\tmp\" & ComboBox4.SelectedItem.ToString & ".sco")
                LastComboEntry = ComboBox4.SelectedItem.ToString

                ' Multi-list layout: a header line, then for each list a line holding its file
                ' name ending in ".sco", followed by that file's whole content.
                ' ListeLadenSingleCast splits the file again at those name lines.
                Dim savelist As New StreamWriter(SaveFileDialog1.FileName)
                savelist.WriteLine("MultiList = True")
                Dim Dateien As String() = Directory.GetFiles(Application.StartupPath & "\tmp\") 'alle Dateien auflisten

                For Each Datei As String In Dateien
                    Dim strArr() As String
                    Dim JustFilename As String
                    ' Splitting on both separators and taking the last piece leaves the bare file
                    ' name. A name that is only ".sco" is skipped.
                    strArr = Datei.Split("\"c, "/"c)
                    JustFilename = strArr(strArr.GetUpperBound(0))
                    If JustFilename.EndsWith(".sco") And JustFilename <> ".sco" Then

                        Dim sco As New StreamReader(Datei)
                        savelist.WriteLine(JustFilename)
                        ' Write, not WriteLine, copies the content as it is. Each tmp file must
                        ' end with a line break, or the next name line is joined to its last line.
                        savelist.Write(sco.ReadToEnd)
                        sco.Close()
                    End If

                Next

                savelist.Close()
                AskForSaveChanges = False

            End If
        End If

    End Sub

    'Multicast laden
    Public Sub ListeLadenMultiCast()
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "MultiCast Liste (*.mco)|*.mco|Alle Dateien (*.*)|*.*"
        OpenFileDialog1.Title = "Octopus NET Multicast Liste aus Projektdatei laden..." & TextBox2.Text
        OpenFileDialog1.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AllListClear()
            Dim minit As Integer = 0
            Dim layoutVersion As Integer = 0
            Dim csvReader2 As New StreamReader(OpenFileDialog1.FileName)
            Dim strArr(5) As String
            strArr(0) = "N/A"
            Do
                strArr = csvReader2.ReadLine.Split(","c)
                minit += 1
                If minit = 24 And strArr(0).StartsWith("True") Then layoutVersion = 1040 : csvReader2.Close() : Exit Do
                If minit = 24 And strArr(0).StartsWith("False") Then layoutVersion = 1040 : csvReader2.Close() : Exit Do
                If minit = 25 And strArr(0).StartsWith("True") Then layoutVersion = 1150 : csvReader2.Close() : Exit Do
                If minit = 25 And strArr(0).StartsWith("False") Then layoutVersion = 1150 : csvReader2.Close() : Exit Do
                If minit = 27 And strArr(0).StartsWith("True") Then layoutVersion = 1180 : csvReader2.Close() : Exit Do
            Loop Until minit = 27 Or csvReader2.Peek() < 0
            ' If no position matched, including a file shorter than 24 lines, the current 1180
            ' layout is assumed.
            If layoutVersion = 0 Then layoutVersion = 1180 : csvReader2.Close()
            ' Resetting the first field makes the first pass of the loaders below read a header
            ' line rather than reuse the last line read during detection.
            strArr(0) = "N/A"


            Dim a As String
            Dim IsPause As Boolean
            ' A second reader starts at the top of the file, because the detection reader has been
            ' closed.
            Dim csvReader3 As New StreamReader(OpenFileDialog1.FileName)
            Select Case layoutVersion
                Case 1040
                    ' Reading ends through an exception: at the end of the file ReadLine returns
                    ' Nothing and Split throws. The empty Catch ends the case and keeps the rows
                    ' read so far.
                    Try
                        Do While csvReader3.Peek() >= 0
                            ' A new line is read only when strArr does not already hold a header.
                            ' The inner loop stops right after reading the next group's header, so
                            ' that header must be reused here.
                            If Not strArr(0) = "True" And Not strArr(0) = "False" Then strArr = csvReader3.ReadLine.Split(","c)
                            If strArr(0) = "True" Then
                                IsPause = True
                            Else
                                IsPause = False
                            End If

                            ' Header lines hold the pause flag in field 0 and the group name in
                            ' field 1. The name is used as both the group key and its header text,
                            ' so ListView3.Groups(a) finds the new group.
                            a = strArr(1)

                            ListView3.Groups.Add(New ListViewGroup(a, a))

                            Do
                                strArr = csvReader3.ReadLine.Split(","c)
                                ' Each entry is the item text line followed by 21 lines. Only the
                                ' first comma field of each line is kept as a subitem. The added
                                ' "N/A" gives a 1040 row 23 columns.
                                If strArr(0) <> "True" And strArr(0) <> "False" Then
                                    Dim SubItem As ListViewItem = ListView3.Items.Add(New ListViewItem(strArr(0), ListView3.Groups(a)))
                                    ' Turning off UseItemStyleForSubItems lets the subitem colours
                                    ' show. Grey marks rows of a paused group. Subitem 12 is set
                                    ' to dark green after the grey, so it stays green even in
                                    ' paused groups.
                                    SubItem.UseItemStyleForSubItems = False
                                    If IsPause Then SubItem.ForeColor = Drawing.Color.DarkGray
                                    For i = 1 To 21
                                        strArr = csvReader3.ReadLine.Split(","c)
                                        SubItem.SubItems.Add(strArr(0))
                                        If IsPause Then SubItem.SubItems(i).ForeColor = Drawing.Color.DarkGray
                                        If i = 12 Then SubItem.SubItems(i).ForeColor = Drawing.Color.DarkGreen
                                    Next
                                    SubItem.SubItems.Add("N/A")

                                End If
                            Loop Until strArr(0) = "True" Or strArr(0) = "False"
                        Loop
                    Catch
                    End Try
                ' Same as 1040, but entries have 22 subitem lines and no "N/A" is added, so a row
                ' also has 23 columns.
                Case 1150
                    Try
                        Do While csvReader3.Peek() >= 0
                            If Not strArr(0) = "True" And Not strArr(0) = "False" Then strArr = csvReader3.ReadLine.Split(","c)
                            If strArr(0) = "True" Then
                                IsPause = True
                            Else
                                IsPause = False
                            End If

                            a = strArr(1)

                            ListView3.Groups.Add(New ListViewGroup(a, a))

                            Do
                                strArr = csvReader3.ReadLine.Split(","c)
                                If strArr(0) <> "True" And strArr(0) <> "False" Then
                                    Dim SubItem As ListViewItem = ListView3.Items.Add(New ListViewItem(strArr(0), ListView3.Groups(a)))
                                    SubItem.UseItemStyleForSubItems = False
                                    If IsPause Then SubItem.ForeColor = Drawing.Color.DarkGray
                                    For i = 1 To 22
                                        strArr = csvReader3.ReadLine.Split(","c)
                                        SubItem.SubItems.Add(strArr(0))
                                        If IsPause Then SubItem.SubItems(i).ForeColor = Drawing.Color.DarkGray
                                        If i = 12 Then SubItem.SubItems(i).ForeColor = Drawing.Color.DarkGreen
                                    Next
                                End If
                            Loop Until strArr(0) = "True" Or strArr(0) = "False"
                        Loop
                    Catch
                    End Try
                ' Same reading scheme with 24 subitem lines, giving 25 columns per row.
                Case 1180
                    Try
                        Do While csvReader3.Peek() >= 0
                            If Not strArr(0) = "True" And Not strArr(0) = "False" Then strArr = csvReader3.ReadLine.Split(","c)
                            If strArr(0) = "True" Then
                                IsPause = True
                            Else
                                IsPause = False
                            End If

                            a = strArr(1)

                            ListView3.Groups.Add(New ListViewGroup(a, a))

                            Do
                                strArr = csvReader3.ReadLine.Split(","c)
                                If strArr(0) <> "True" And strArr(0) <> "False" Then
                                    Dim SubItem As ListViewItem = ListView3.Items.Add(New ListViewItem(strArr(0), ListView3.Groups(a)))
                                    SubItem.UseItemStyleForSubItems = False
                                    If IsPause Then SubItem.ForeColor = Drawing.Color.DarkGray
                                    For i = 1 To 24
                                        strArr = csvReader3.ReadLine.Split(","c)
                                        SubItem.SubItems.Add(strArr(0))
                                        If IsPause Then SubItem.SubItems(i).ForeColor = Drawing.Color.DarkGray
                                        If i = 12 Then SubItem.SubItems(i).ForeColor = Drawing.Color.DarkGreen
                                    Next
                                End If
                            Loop Until strArr(0) = "True" Or strArr(0) = "False"
                        Loop
                    Catch
                    End Try
            End Select
            ' The last row's text is converted to a number implicitly: a last row "17" sets
            ' Counter to 18.
            Counter = ListView3.Items(ListView3.Items.Count - 1).Text + 1
            RemoveFromListAfterLoad()

            csvReader3.Close()
        End If
    End Sub

    'Check file version
    Function CheckVersionOfFile(Filename As String) As Boolean


        ' Only data lines are collected. Lines ending in True, False or ".sco" (group headers, the
        ' "MultiList = True" header and list name lines) are dropped, so the indexes count entry
        ' fields only.
        Dim oldstrArr As New ArrayList
        Dim a As String

        Dim csvReader2 As New StreamReader(Filename)

        Do While csvReader2.Peek() >= 0
            a = csvReader2.ReadLine
            If a.EndsWith("True") = False And a.EndsWith("False") = False And a.EndsWith(".sco") = False Then
                oldstrArr.Add(a)
            End If
        Loop
        csvReader2.Close()

        ' A list of fewer than three entries is checked as if its entries repeated, so the indexes
        ' below exist.
        Do While oldstrArr.Count > 0 And oldstrArr.Count < 51
            ' Doubling continues until there are at least 51 lines, so index 50 exists. For
            ' example, 25 lines become 50 and then 100. An empty list skips this loop.
            oldstrArr.AddRange(oldstrArr.ToArray)
        Loop

        Dim result As Integer
        ' Only data lines are kept, so indexes 0, 22 and 44 are the first field of the first three
        ' entries when each entry is 22 lines long (1040). The next branches test 23-line entries
        ' (0, 23, 46, for 1150) and 25-line entries (0, 25, 50, for 1180). The first layout that
        ' matches wins.
        If (Int32.TryParse(oldstrArr(0).ToString, result) And Int32.TryParse(oldstrArr(22).ToString, result) And Int32.TryParse(oldstrArr(44).ToString, result)) AndAlso
            ((oldstrArr(0).ToString = 0 Or oldstrArr(0).ToString = 1) And (oldstrArr(22).ToString = 0 Or oldstrArr(22).ToString = 1 Or oldstrArr(22).ToString = 2) And
            (oldstrArr(44).ToString = 0 Or oldstrArr(44).ToString = 1 Or oldstrArr(44).ToString = 2 Or oldstrArr(44).ToString = 3)) Then

            VER = 1040

        ElseIf (Int32.TryParse(oldstrArr(0).ToString, result) And Int32.TryParse(oldstrArr(23).ToString, result) And Int32.TryParse(oldstrArr(46).ToString, result)) AndAlso
            ((oldstrArr(0).ToString = 0 Or oldstrArr(0).ToString = 1) And (oldstrArr(23).ToString = 0 Or oldstrArr(23).ToString = 1 Or oldstrArr(23).ToString = 2) And
            (oldstrArr(46).ToString = 0 Or oldstrArr(46).ToString = 1 Or oldstrArr(46).ToString = 2 Or oldstrArr(46).ToString = 3)) Then

            VER = 1150

        ElseIf (Int32.TryParse(oldstrArr(0).ToString, result) And Int32.TryParse(oldstrArr(25).ToString, result) And Int32.TryParse(oldstrArr(50).ToString, result)) AndAlso
            ((oldstrArr(0).ToString = 0 Or oldstrArr(0).ToString = 1) And (oldstrArr(25).ToString = 0 Or oldstrArr(25).ToString = 1 Or oldstrArr(25).ToString = 2) And
            (oldstrArr(50).ToString = 0 Or oldstrArr(50).ToString = 1 Or oldstrArr(50).ToString = 2 Or oldstrArr(50).ToString = 3)) Then

            VER = 1180

        Else
            ' Messages exist only for "Deutsch" and "English". With any other setting, no message
            ' is shown and False is still returned.
            If My.Settings.language = "Deutsch" Then
                MessageBox.Show("Diese Datei stammt aus einer zu alten Version oder es ist keine Singlecast Projektdatei", "Datei Inhaltsproblem...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If My.Settings.language = "English" Then
                MessageBox.Show("This file comes from a to old version or is not a singlecast projectfile", "File exception...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If

        Select Case VER
            Case 1040


                ' If the language setting matches neither branch, Answer keeps its default
                ' DialogResult.None. That is not Yes, so the file is left unconverted and False is
                ' returned.
                Dim Answer As DialogResult

                If My.Settings.language = "Deutsch" Then
                    Answer = MessageBox.Show("Diese Datei wurde mit einer früheren Version des Octopus Cast Tools erstellt. Um die Datei öffnen zu können muss diese in das neue Format konvertiert werden. Eine Sicherungsdatei mit dem Namen "".backup"" wird in dem gleichen Verzeichnis angelegt." & vbCrLf & vbCrLf & "Möchten Sie die Datei jetzt konvertieren ?", "Datei aus früherer Version...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If

                If My.Settings.language = "English" Then
                    Answer = MessageBox.Show("This file was create with an older version of the Octopus Cast Tool. To open the file it must convert in a new format. A backupfile will create in the same directory with the Name "".backup"" " & vbCrLf & vbCrLf & "Do you want convert this file now ?", "File from older version...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If


                If Answer = DialogResult.Yes Then

                    ' File.Copy does not overwrite, so an existing .backup file makes this throw
                    ' before the original is deleted.
                    File.Copy(Filename, Filename & ".backup")

                    File.Delete(Filename)

                    Dim oldscv As New StreamReader(Filename & ".backup")
                    Dim newscv As New StreamWriter(Filename)
                    ' cycles counts data lines from -1, and header lines pass through uncounted.
                    ' After the 22nd data line (cycles = 21), three "N/A" lines are added and the
                    ' count restarts, so each 22-line entry becomes 25 lines.
                    Dim cycles As Integer = -1

                    Do While oldscv.Peek() >= 0
                        a = oldscv.ReadLine
                        If a.EndsWith("True") = False And a.EndsWith("False") = False And a.EndsWith(".sco") = False Then
                            cycles = cycles + 1
                        End If
                        newscv.WriteLine(a)
                        newscv.Flush()
                        If cycles = 21 Then : newscv.WriteLine("N/A") : newscv.WriteLine("N/A") : newscv.WriteLine("N/A") : cycles = -1

                        End If
                    Loop

                    newscv.Close()

                    oldscv.Close()
                    Return True
                Else
                    Return False
                End If
            Case 1150
                Dim Answer As DialogResult

                If My.Settings.language = "Deutsch" Then
                    Answer = MessageBox.Show("Diese Datei wurde mit einer früheren Version des Octopus Cast Tools erstellt. Um die Datei öffnen zu können muss diese in das neue Format konvertiert werden. Eine Sicherungsdatei mit dem Namen "".backup"" wird in dem gleichen Verzeichnis angelegt." & vbCrLf & vbCrLf & "Möchten Sie die Datei jetzt konvertieren ?", "Datei aus früherer Version...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If

                If My.Settings.language = "English" Then
                    Answer = MessageBox.Show("This file was create with an older version of the Octopus Cast Tool. To open the file it must convert in a new format. A backupfile will create in the same directory with the Name "".backup"" " & vbCrLf & vbCrLf & "Do you want convert this file now ?", "File from older version...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If


                If Answer = DialogResult.Yes Then

                    File.Copy(Filename, Filename & ".backup")

                    File.Delete(Filename)
                    Dim a3 As String
                    Dim oldscv As New StreamReader(Filename & ".backup")
                    Dim newscv As New StreamWriter(Filename)
                    Dim cycles As Integer = -1

                    Do While oldscv.Peek() >= 0
                        a3 = oldscv.ReadLine
                        If a3.EndsWith("True") = False And a3.EndsWith("False") = False And a3.EndsWith(".sco") = False Then
                            cycles = cycles + 1
                        End If
                        newscv.WriteLine(a3)
                        newscv.Flush()
                        ' An entry of 1150 layout gets two "N/A" lines after its 23rd data line,
                        ' which also gives 25 lines.
                        If cycles = 22 Then : newscv.WriteLine("N/A") : newscv.WriteLine("N/A") : cycles = -1
                        End If
                    Loop

                    newscv.Close()

                    oldscv.Close()

                    Return True
                Else
                    Return False
                End If
            Case 1180
                ' An 1180 file already has 25-line entries and is opened unchanged.
                Return True

        End Select
        Return False
    End Function

    'SingleCast laden
    Public Sub ListeLadenSingleCast()
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "SingleCast Liste (*.sco)|*.sco|Alle Dateien (*.*)|*.*"
        OpenFileDialog1.Title = "Octopus NET SingleCast Liste aus Projektdatei laden..." & TextBox2.Text
        OpenFileDialog1.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim IsMultiList As Boolean = False

            ' This continues only when the check returns True. By then an older file has been
            ' rewritten with 25-line entries, which the readers below assume.
            If CheckVersionOfFile(OpenFileDialog1.FileName) = True Then

                Dim savelist5 As New StreamReader(OpenFileDialog1.FileName)
                If savelist5.ReadLine = "MultiList = True" Then : IsMultiList = True : savelist5.Close()
                Else
                    IsMultiList = False : savelist5.Close()
                End If


                If Not IsMultiList = True Then

                    AllListClear()
                    ' CancelStartMultipleList is held True only while the multi-list controls are
                    ' switched, then reset.
                    CancelStartMultipleList = True
                    Button23.Enabled = False
                    Button24.Enabled = False
                    ComboBox4.Enabled = False
                    CheckBox7.Checked = False
                    CancelStartMultipleList = False


                    Dim savelist4 As New StreamReader(OpenFileDialog1.FileName)
                    Dim a As String
                    Try
                        ' Each row takes 25 lines: the item text, then 24 subitems. In VB, a
                        ' string compared with Nothing equals the empty string, so a blank line
                        ' stops reading just like the end of the file.
                        Do
                            a = savelist4.ReadLine
                            If a = Nothing Then Exit Do

                            Dim SubItem As ListViewItem = ListView3.Items.Add(a)
                            For i1 = 1 To 24


                                a = savelist4.ReadLine
                                SubItem.SubItems.Add(a)

                            Next

                        Loop
                    Catch

                    End Try
                    Try

                        ' With no rows loaded, Items(-1) throws. The Catch still runs
                        ' RemoveFromListAfterLoad and closes the reader, and Counter keeps its old
                        ' value.
                        Counter = ListView3.Items(ListView3.Items.Count - 1).Text + 1

                        RemoveFromListAfterLoad()
                        savelist4.Close()
                    Catch
                        RemoveFromListAfterLoad()
                        savelist4.Close()
                    End Try
                End If


                If IsMultiList = True Then
                    AllListClearWithoutLoad()

                    ComboBox4.Items.Clear()
                    CancelStartMultipleList = True
                    Button23.Enabled = True
                    Button24.Enabled = True
                    ComboBox4.Enabled = True
                    CheckBox7.Checked = True
                    CancelStartMultipleList = False
                    ' The tmp folder is emptied before splitting, so the combo box and the tmp
                    ' files hold only the lists from this file.
                    Dim Dateien As String() = Directory.GetFiles(Application.StartupPath & "\tmp\") 'alle Dateien auflisten
                    For Each Datei As String In Dateien
                        File.Delete(Datei)
                    Next
                    Dim savelist4 As New StreamReader(OpenFileDialog1.FileName)
                    ' Skips the "MultiList = True" header.
                    savelist4.ReadLine()
                    Dim currentline As String
                    Dim savelist3 As StreamWriter
                    Try
                        Do
                            currentline = savelist4.ReadLine
                            ' Lines not ending in ".sco" go into the current tmp writer. A name
                            ' line closes the previous writer (the Try absorbs the first Close,
                            ' when none is open yet) and opens a new file. The combo entry is the
                            ' name without its last four characters: "A.sco" gives "A". The loop
                            ' ends when ReadLine returns Nothing and EndsWith throws; the Catch
                            ' closes the last writer.
                            If Not currentline.EndsWith(".sco") Then
                                savelist3.WriteLine(currentline)
                            Else
                                Try
                                    savelist3.Close()
                                Catch
                                End Try
                                Dim listFileName As String = Path.GetFileName(currentline)
                                savelist3 = New StreamWriter(Application.StartupPath & "\tmp\" & listFileName)
                                Dim tmp2 As String = listFileName
                                tmp2 = tmp2.Remove(tmp2.Length - 4, 4)
                                ComboBox4.Items.Add(tmp2)
                            End If
                        Loop
                    Catch
                        savelist3.Close()
                    End Try
                    savelist4.Close()
                    ' Each combo entry is then selected in turn with LoadFromSaveFile set, and its
                    ' tmp .csv path is passed to WriteCTmpFile.
                    LastComboEntry = Nothing
                    For Each item As Object In ComboBox4.Items
                        LoadFromSaveFile = True
                        ComboBox4.SelectedItem = item.ToString
                        WriteCTmpFile(Application.StartupPath & "\tmp\" & item.ToString & ".csv")
                        LoadFromSaveFile = False
                    Next


                    loadCSV(LetzteGeladeneTransponderliste)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each ListView3 row, the first ListView1 row is removed whose column 0 text is contained
    ''' in the row's column 1 and whose columns 2–8 equal the row's. At most one ListView1 row is
    ''' removed per ListView3 row. An index error skips that ListView3 row.
    ''' </summary>
    Public Sub RemoveFromListAfterLoad()

        For z = 0 To ListView3.Items.Count - 1
            Try

                For i = 0 To ListView1.Items.Count - 1
                    If ListView3.Items(z).SubItems(1).Text.Contains(ListView1.Items(i).SubItems(0).Text) And ListView1.Items(i).SubItems(2).Text = ListView3.Items(z).SubItems(2).Text And ListView1.Items(i).SubItems(3).Text = ListView3.Items(z).SubItems(3).Text And ListView1.Items(i).SubItems(4).Text = ListView3.Items(z).SubItems(4).Text And ListView1.Items(i).SubItems(5).Text = ListView3.Items(z).SubItems(5).Text And ListView1.Items(i).SubItems(6).Text = ListView3.Items(z).SubItems(6).Text And ListView1.Items(i).SubItems(7).Text = ListView3.Items(z).SubItems(7).Text And ListView1.Items(i).SubItems(8).Text = ListView3.Items(z).SubItems(8).Text Then
                        ListView1.Items(i).Remove()
                        i -= 1
                        ' Leaving the inner loop right after Remove keeps i from running past the
                        ' shortened list, because the loop bound was fixed when the loop started.
                        Exit For
                    End If

                Next

            Catch

            End Try
        Next


    End Sub

    'Save/Load single cast with main menu
    Private Sub SingleCastListeSpeichernToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SingleCastListeSpeichernToolStripMenuItem.Click


        ListeSpeichernSingleCast()

    End Sub

    Private Sub SingleCastListeInAusProjektdateiLadenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Click


        ListeLadenSingleCast()


    End Sub

    'Multicast Resort
    Public Sub MultiCastReSort()
        ' Renumbers column 0 from 1 in group order. Every item in a group whose text contains
        ' "Complete" gets the same number; other groups get one number per item. Example: groups A
        ' (2 items), "Complete" (3), B (1) give 1, 2; 3, 3, 3; 4. Counter ends one above the last
        ' number.
        Counter = 1
        For MultiListReSort = 0 To ListView3.Groups.Count - 1


            If ListView3.Groups(MultiListReSort).ToString.Contains("Complete") Then
                For Each item As ListViewItem In ListView3.Groups(MultiListReSort).Items
                    item.SubItems(0).Text = Counter
                Next
                Counter = Counter + 1

            End If

            If Not ListView3.Groups(MultiListReSort).ToString.Contains("Complete") Then
                For Each item As ListViewItem In ListView3.Groups(MultiListReSort).Items
                    item.SubItems(0).Text = Counter
                    Counter = Counter + 1
                Next

            End If

        Next

    End Sub

    'Language selection
    Private Sub DeutschToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeutschToolStripMenuItem.Click
        ' English is unchecked only when Deutsch is checked. The setting, which CheckVersionOfFile
        ' uses for its messages, is saved and the translation applied either way.
        If DeutschToolStripMenuItem.Checked = True Then EnglishToolStripMenuItem.Checked = False
        My.Settings.language = "Deutsch"
        My.Settings.Save()
        TranslateToDeutsch()
    End Sub


End Class
