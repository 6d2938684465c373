' Event handlers for the main form's output list. Rows move from ListView1 into the output list
' ListView3, and rows marked in ListView2 return to ListView1 first; CheckBox1 picks the
' single-cast or multicast routine for this and for later saving. Other handlers load transponder
' lists through TPLoad.ini, keep a four-slot recent-files menu, store the device IP from TextBox2
' and export ListView3 as playlists. AskForSaveChanges is shared state: edits set it to True, the
' save routines are expected to reset it, and FormClosing reads it to decide whether to prompt or
' cancel closing. A visible Label21 means test mode and blocks both exports.
Imports System.Security.Permissions
Imports System.Security
Imports Ionic.Zip
Imports Ionic.Zip.ReadOptions
Imports Ionic.Zip.ZipErrorAction
Imports Ionic.Zip.ExtractExistingFileAction
Imports Ionic.Zlib.CompressionLevel
Imports Bitfrickler.Windows.Forms
Imports System.IO
Imports System.Xml
Imports OctopusNET

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "Outputliste"


    ''' <summary>
    ''' Each selected ListView2 row is matched to a ListView1 row whose text and subitems 1 to 11
    ''' are all equal, so both rows need at least 12 subitems. The matched ListView1 row is selected
    ''' and the ListView2 row removed; Exit For stops at the first match, so with duplicate
    ''' ListView1 rows only the first is selected.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'Gelöschte Sender kommen wieder in die Programmliste
        AskForSaveChanges = True

        If ListView2.Visible = True Then
            ' Clearing the selection first means that, after the loop, only the rows matched here
            ' are selected in ListView1.
            ListView1.SelectedItems.Clear()
            For Each LC2 As ListViewItem In ListView2.SelectedItems
                For Each LC1 As ListViewItem In ListView1.Items
                    If LC1.Text = LC2.Text And LC1.SubItems(1).Text = LC2.SubItems(1).Text And LC1.SubItems(2).Text = LC2.SubItems(2).Text And LC1.SubItems(3).Text = LC2.SubItems(3).Text And LC1.SubItems(4).Text = LC2.SubItems(4).Text And LC1.SubItems(5).Text = LC2.SubItems(5).Text And LC1.SubItems(6).Text = LC2.SubItems(6).Text And LC1.SubItems(7).Text = LC2.SubItems(7).Text And LC1.SubItems(8).Text = LC2.SubItems(8).Text And LC1.SubItems(9).Text = LC2.SubItems(9).Text And LC1.SubItems(10).Text = LC2.SubItems(10).Text And LC1.SubItems(11).Text = LC2.SubItems(11).Text Then
                        LC1.Selected = True
                        LC2.Remove()
                        Exit For
                    End If
                Next
            Next
        End If

        Dim a As Integer
        ' Remembers the first selected row so the selection can be restored afterwards; with no
        ' selection the exception is swallowed and a stays 0.
        Try
            a = ListView1.SelectedItems(0).Index
        Catch
        End Try

        ' An Indeterminate CheckState matches neither case, so nothing is added.
        Select Case CheckBox1.CheckState
            Case CheckState.Unchecked
                HinzufuegenSingleCast()

            Case CheckState.Checked
                HinzufuegenMultiCast()
                'Zuordnung der Statusfarbe damit nicht auf die Tunerspalte übertragen wird (Color.Black)
                For i As Integer = 0 To ListView3.Groups.Count - 1
                    ' Only groups whose string form lacks "Complete" are recoloured.
                    If ListView3.Groups(i).ToString.Contains("Complete") = False Then
                        For Each LC As ListViewItem In ListView3.Groups(i).Items
                            With LC
                                ' Without this, the item's own ForeColor would override every
                                ' subitem colour set below; each item needs at least 17 subitems
                                ' for index 16.
                                .UseItemStyleForSubItems = False
                                For ispalte = 1 To 15
                                    .SubItems(ispalte).ForeColor = Color.Black
                                Next
                                .SubItems(16).ForeColor = Color.DarkGreen
                            End With
                        Next
                    End If
                Next
        End Select
        ListView1.Select()
        ' Reselects the remembered index, or the row before it when that index no longer exists.
        ' Example: five rows with a = 4 and one row gone, so Items(4) throws and Items(3) is
        ' selected. With an empty list both attempts fail silently.
        Try
            ListView1.Items(a).Selected = True
        Catch
            Try
                ListView1.Items(a - 1).Selected = True
            Catch
            End Try
        End Try
        ' Resorting runs only in multicast mode, and only after the selection has been restored.
        If CheckBox1.Checked = True Then MultiCastReSort()
        Refresh_Status_Bar()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Clears both lists, then reads TPLoad.ini line by line until the part before "=" equals the
    ''' chosen item. The part after it names the CSV in TPLists. Example: the line "Sat A=a.csv"
    ''' loads TPLists\a.csv. If no line matches, ReadLine returns Nothing at end of file, Split
    ''' throws, and the outer Catch ends the search with nothing loaded and no message.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        CustomList = ""
        ListView1.Items.Clear()
        ListView4.Items.Clear()
        Dim sr As New System.IO.StreamReader((Application.StartupPath & "\TPLists\TPLoad.ini"), System.Text.Encoding.UTF8)
        Dim delimiters() As String
        Try
            Do
                ' Only the text between the first and second "=" is used as the file name, because
                ' delimiters(1) is taken and any further parts are ignored.
                delimiters = sr.ReadLine.Split("=")
            Loop Until ComboBox1.SelectedItem = delimiters(0)
            ' A matching line without "=" has no index 1; the inner Catch reports it, as it does a
            ' list that cannot be loaded.
            Try 'Für den Fall das TPLoad.ini falsch geschrieben wurde
                ' The path is stored before loadCSV runs, so it is kept even when loading throws.
                LetzteGeladeneTransponderliste = Application.StartupPath & "\TPLists\" & delimiters(1)
                loadCSV(Application.StartupPath & "\TPLists\" & delimiters(1))
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
        End Try
        sr.Close()

    End Sub

    ''' <summary>
    ''' After OpenFile, the recent list shifts one slot down (3 to 4, 2 to 3, 1 to 2) and the last
    ''' loaded path goes into slot 1, so the old slot 4 is dropped. Paths are not deduplicated:
    ''' opening the same file twice fills two slots.
    ''' </summary>
    Private Sub ÖffneTransponderlisteAusDateiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÖffneTransponderlisteAusDateiToolStripMenuItem.Click
        OpenFile(sender, e)
        My.Settings.LastOpenDocument4 = My.Settings.LastOpenDocument3
        My.Settings.LastOpenDocument3 = My.Settings.LastOpenDocument2
        My.Settings.LastOpenDocument2 = My.Settings.LastOpenDocument1
        My.Settings.LastOpenDocument1 = LetzteGeladeneTransponderliste
        LastOpenDocument1ToolStripMenuItem.Text = My.Settings.LastOpenDocument1
        LastOpenDocument2ToolStripMenuItem.Text = My.Settings.LastOpenDocument2
        LastOpenDocument3ToolStripMenuItem.Text = My.Settings.LastOpenDocument3
        LastOpenDocument4ToolStripMenuItem.Text = My.Settings.LastOpenDocument4
        My.Settings.Save()
        ' In Visual Basic an empty string compares equal to Nothing, so an empty slot hides its
        ' item. An empty slot 1 also disables the parent menu.
        If LastOpenDocument1ToolStripMenuItem.Text = Nothing Then
            LastOpenDocument1ToolStripMenuItem.Visible = False
            ZuletztGeladeneTransponderlistenToolStripMenuItem.Enabled = False
        Else
            LastOpenDocument1ToolStripMenuItem.Visible = True
            ZuletztGeladeneTransponderlistenToolStripMenuItem.Enabled = True
        End If
        If LastOpenDocument2ToolStripMenuItem.Text = Nothing Then
            LastOpenDocument2ToolStripMenuItem.Visible = False
        Else
            LastOpenDocument2ToolStripMenuItem.Visible = True
        End If
        If LastOpenDocument3ToolStripMenuItem.Text = Nothing Then
            LastOpenDocument3ToolStripMenuItem.Visible = False
        Else
            LastOpenDocument3ToolStripMenuItem.Visible = True
        End If
        If LastOpenDocument4ToolStripMenuItem.Text = Nothing Then
            LastOpenDocument4ToolStripMenuItem.Visible = False
        Else
            LastOpenDocument4ToolStripMenuItem.Visible = True
        End If
    End Sub


    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

        Try
            Dim adresse_split As String() = TextBox2.Text.Split(".")
            If adresse_split(3) <> Nothing Then
                ' ElseIf means only the first part over 255 is reported.
                If adresse_split(0) > 255 Then
                    If My.Settings.language = "Deutsch" Then MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", vbInformation, "IP Adress out of range...")
                    If My.Settings.language = "English" Then MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", vbInformation, "IP Adress out of range...")
                    TextBox2.Clear()
                    Exit Try
                ElseIf adresse_split(1) > 255 Then
                    If My.Settings.language = "Deutsch" Then MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", vbInformation, "IP Adress out of range...")
                    If My.Settings.language = "English" Then MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", vbInformation, "IP Adress out of range...")
                    TextBox2.Clear()
                    Exit Try
                ElseIf adresse_split(2) > 255 Then
                    If My.Settings.language = "Deutsch" Then MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", vbInformation, "IP Adress out of range...")
                    If My.Settings.language = "English" Then MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", vbInformation, "IP Adress out of range...")
                    TextBox2.Clear()
                    Exit Try
                ElseIf adresse_split(3) > 255 Then
                    If My.Settings.language = "Deutsch" Then MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", vbInformation, "IP Adress out of range...")
                    If My.Settings.language = "English" Then MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", vbInformation, "IP Adress out of range...")
                    TextBox2.Clear()
                    Exit Try
                End If
            End If
        Catch
        End Try

        ' The text is stored whatever the validation above found, including an empty box after
        ' clearing.
        My.Settings.ONET_IP = TextBox2.Text
        My.Settings.Save()

        ' The file is overwritten each time with an empty first line and the IP on the second
        ' line.
        Dim settings As New StreamWriter(Application.StartupPath & "\settings.cfg")
        settings.WriteLine()
        settings.WriteLine(TextBox2.Text)
        settings.Flush()
        settings.Close()

        ' LastListFocus holds "L1", "L2" or "L3" and reruns the selection handler of the last
        ' focused list, so that view is refreshed with the new IP.
        If LastListFocus = "L1" Then ListView1_SelectedIndexChanged(sender, e)
        If LastListFocus = "L2" Then ListView2_SelectedIndexChanged(sender, e)
        If LastListFocus = "L3" Then ListView3_SelectedIndexChanged(sender, e)

    End Sub


    ''' <summary>
    ''' The guards run in order (test mode, IP still containing the placeholder "x", empty output
    ''' list), and only the first failing one is reported. Otherwise an m3u is written to a fixed
    ''' path under the common application data folder. The success message appears only if
    ''' DVBIPPathFound is True after m3uWriter returns.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If Label21.Visible = True Then
            If My.Settings.language = "Deutsch" Then MessageBox.Show("Testmodus ist derzeit aktiv. Um fortzufahren beenden Sie bitte den Testmodus.", "Testmodus aktiv...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If My.Settings.language = "English" Then MessageBox.Show("The Test-Mode is currently enabled. Please disable the test-mode before you continue.", "Test-mode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf TextBox2.Text.Contains("x") Then
            If My.Settings.language = "Deutsch" Then MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", vbInformation, "Falsche IP Adresse für Octopus NET")
            If My.Settings.language = "English" Then MsgBox("Please enter the IP Adress of the Octopus NET !", vbInformation, "Error in IP Adress of Octopus NET")
        ElseIf ListView3.Items.Count = 0 Then
            If My.Settings.language = "Deutsch" Then MsgBox("Keine Daten zum Speichern vorhanden !", vbInformation, "Keine Daten...")
            If My.Settings.language = "English" Then MsgBox("No Datas was entered !", vbInformation, "No Datas...")
        Else

            m3uWriter(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\Team MediaPortal\MediaPortal TV Server\TuningParameters\dvbip\DigitalDevices.OctopusNET.m3u")
            If DVBIPPathFound = True Then
                If My.Settings.language = "Deutsch" Then MsgBox("Die DVBIP Liste wurde erzeugt. Bitte starten Sie den TV Server und richten Sie nun Ihr TV Signal ein. Sie finden den Octopus Net Server in der DVBIP Liste unter ""DigitalDevices.OctopusNET""", vbInformation, "Liste erzeugt...")
                If My.Settings.language = "English" Then MsgBox("The DVBIP list was generated. Please restart the TV Server and set up now on your TV signal. You will find the Octopus Net server in the list below DVBIP "" DigitalDevices.OctopusNET "" ", vbInformation, "List was create...")
            End If
        End If

    End Sub


    ''' <summary>
    ''' Uses the same three guards as Button4, then lets the user choose the file and format instead
    ''' of using the fixed path.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        If Label21.Visible = True Then
            If My.Settings.language = "Deutsch" Then MessageBox.Show("Testmodus ist derzeit aktiv. Um fortzufahren beenden Sie bitte den Testmodus.", "Testmodus aktiv...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If My.Settings.language = "English" Then MessageBox.Show("The Test-Mode is currently enabled. Please disable the test-mode before you continue.", "Test-mode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf TextBox2.Text.Contains("x") Then
            If My.Settings.language = "Deutsch" Then MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", vbInformation, "Falsche IP Adresse für Octopus NET")
            If My.Settings.language = "English" Then MsgBox("Please enter a value IP Adress of the Octopus NET !", vbInformation, "Error in IP Adress of Octopus NET")
        ElseIf ListView3.Items.Count = 0 Then
            If My.Settings.language = "Deutsch" Then MsgBox("Keine Daten zum Speichern vorhanden !", vbInformation, "Keine Daten...")
            If My.Settings.language = "English" Then MsgBox("No Datas was entered !", vbInformation, "No Datas...")
        Else
            With Me.SaveFileDialog1
                .Filter = "m3u Datei (*.m3u)|*.m3u|m3u8 Datei (*.m3u8)|*.m3u8|Alle Dateien (*.*)|*.*"
                .Title = "M3U PlayList (Wiedergabeliste) speichern..."
                .FileName = "PlayList.m3u"
            End With
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim filenameWithPath As String = Me.SaveFileDialog1.FileName
                ' The extension is compared in lower case, so "LIST.M3U" is written too; any other
                ' extension writes nothing. The three checks never overlap, because ".m3u8" does not
                ' end in ".m3u". ".xspf" is not in the filter, but a typed name with that ending is
                ' handled.
                If SaveFileDialog1.FileName.ToLower.EndsWith(".m3u") Then m3uWriter(filenameWithPath)
                If SaveFileDialog1.FileName.ToLower.EndsWith(".m3u8") Then m3u8Writer(filenameWithPath)
                If SaveFileDialog1.FileName.ToLower.EndsWith(".xspf") Then XMLWriter(filenameWithPath)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes rows from the output list through CheckListAndTrueRemove. The delete flag and
    ''' MultiSelect = True are set before the call. MultiSelect goes back to False only in multicast
    ''' mode, so it stays True in single-cast mode.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        AskForSaveChanges = True
        Dim a As Integer
        Try
            a = ListView3.SelectedItems(0).Index
        Catch
        End Try
        delete = True
        ListView3.MultiSelect = True

        CheckListAndTrueRemove()

        If CheckBox1.Checked = True Then
            ListView3.MultiSelect = False
        End If
        ' In single-cast mode the first column is renumbered from 1. Example: rows 1,2,3,4 with
        ' row 2 removed become 1,2,3.
        If CheckBox1.Checked = False Then
            For I As Integer = 0 To ListView3.Items.Count - 1
                ListView3.Items(I).SubItems(0).Text = I + 1
            Next
        End If
        ' Restores the selection the same way as Button8: the same index, else the row before it.
        ListView3.Select()
        Try
            ListView3.Items(a).Selected = True
        Catch
            Try
                ListView3.Items(a - 1).Selected = True
            Catch
            End Try
        End Try
        'Sonderlösung da ListView in manchen Systemen nicht richtig aktualisiert
        If TextBox6.Text = "" Then
        Else
            ' Adding and removing a space leaves the text unchanged but raises TextChanged twice.
            ' An empty box is skipped.
            TextBox6.Text = TextBox6.Text & " "
            TextBox6.Text = TextBox6.Text.Remove(TextBox6.Text.Length - 1, 1)
        End If
        Refresh_Status_Bar()

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged


    End Sub

    Private Sub NeueSortierungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeueSortierungToolStripMenuItem.Click
        ' Clears the lists through AllListClear; AskForSaveChanges is not touched here.
        AllListClear()
    End Sub

#End Region

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        ' Close raises FormClosing, so the save prompt and the NoCom handling below apply to this
        ' menu item too.
        Me.Close()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The two blocks are exclusive, because CheckBox1 picks which save routine to offer. Yes
        ' saves; if AskForSaveChanges is still True afterwards, closing is cancelled. Cancel also
        ' stops closing, and No continues. If the language setting is neither "Deutsch" nor
        ' "English", msg_result keeps its default value (DialogResult.None), so closing continues
        ' without saving.
        If CheckBox1.Checked = True And AskForSaveChanges = True Then
            Dim msg_result As Windows.Forms.DialogResult
            If My.Settings.language = "Deutsch" Then msg_result = MessageBox.Show("Es wurden Änderungen an der Ausgabeliste vorgenommen." & vbCrLf & vbCrLf & "Möchten Sie diese Änderungen jetzt als Projekt speichern ?", "Speichern...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            If My.Settings.language = "English" Then msg_result = MessageBox.Show("In the Outputlist was some changes." & vbCrLf & vbCrLf & "Do you want save now these changes in a project file ?", "Save...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            If msg_result = Windows.Forms.DialogResult.Yes Then
                ListeSpeichernMultiCast()
                If AskForSaveChanges = True Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            If msg_result = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        If CheckBox1.Checked = False And AskForSaveChanges = True Then
            Dim msg_result As Windows.Forms.DialogResult
            If My.Settings.language = "Deutsch" Then msg_result = MessageBox.Show("Es wurden Änderungen an der Ausgabeliste vorgenommen." & vbCrLf & vbCrLf & "Möchten Sie diese Änderungen jetzt als Projekt speichern ?", "Speichern...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            If My.Settings.language = "English" Then msg_result = MessageBox.Show("In the Outputlist was some changes." & vbCrLf & vbCrLf & "Do you want save now these changes in a project file ?", "Save...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            If msg_result = Windows.Forms.DialogResult.Yes Then
                ListeSpeichernSingleCast()
                If AskForSaveChanges = True Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            If msg_result = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Unless NoCom is True, closing is always cancelled at this point: the form is hidden and
        ' Form7 is shown instead, so this path never closes the main form.
        If My.Settings.NoCom <> True Then
            e.Cancel = True
            Me.Visible = False
            Form7.Show()
        End If
    End Sub

End Class
