' Exports the rows of ListView3 as an XSPF playlist with VLC extensions, in two variants: one
' builds RTP multicast addresses from the device ID in TextBox5 and each row's first column, the
' other takes address and port from columns 19 and 20. Both validate input first, ask for a path
' through SaveFileDialog1 and stream the XML with an XmlTextWriter, numbering tracks from 1 so the
' closing vlc:node can list the same ids. The remaining handlers persist the device ID and drive a
' search box: TextBox6 filters ListView1 into ListView2, a double-click in ListView2 locates the
' matching ListView1 row and fires Button8, and a right-click lists the ListView1 channels that
' share the result's column 3 in ContextMenuStrip1.
Imports System.Xml
Imports System.Text

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so its Click handlers run when the search list calls PerformClick on it
    ''' after selecting a row in ListView1.
    ''' </summary>
    Friend WithEvents Button8 As System.Windows.Forms.Button

    ''' <summary>
    ''' Validation is an If/ElseIf chain, so only the first failing check is reported; a message
    ''' appears only when My.Settings.language is exactly Deutsch or English, so with any other
    ''' language value a failed check shows nothing and no file is written.
    ''' </summary>
    Private Sub XSPFMultiCastSimple()
        'PlaylistFormat XSPF START
        If TextBox2.Text.Contains("x") Or TextBox2.Text = "" Then
            If My.Settings.language = "Deutsch" Then
                MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", MsgBoxStyle.Information, "Falsche IP Adresse für Octopus NET")
            End If
            If My.Settings.language = "English" Then
                MsgBox("Please enter a value IP Adress of the Octopus NET !", MsgBoxStyle.Information, "Error in IP Adress of Octopus NET")
            End If
        ElseIf TextBox5.Text = "" Then
            If My.Settings.language = "Deutsch" Then
                MsgBox("Bitte geben Sie die Device ID der Octopus Net in dem dafür vorgesehendem Feld an ! Die Device ID finden sie auf der Startseite der Octopus NET", MsgBoxStyle.Information, "Keine Device ID für Octopus NET")
            End If
            If My.Settings.language = "English" Then
                MsgBox("Please enter Device ID of the Octopus NET ! The Device ID you find on the Mainpage on the Octopus NET Site", MsgBoxStyle.Information, "Error in Device ID of Octopus NET")
            End If
        ElseIf ListView3.Items.Count = 0 Then
            If My.Settings.language = "Deutsch" Then
                MsgBox("Keine Daten zum Speichern vorhanden !", MsgBoxStyle.Information, "Keine Daten...")
            End If
            If My.Settings.language = "English" Then
                MsgBox("No Datas was entered !", MsgBoxStyle.Information, "No Datas...")
            End If
        Else
            With SaveFileDialog1
                .Filter = "xspf Datei (*.xspf)|*.xspf"
                .Title = ("XSPF PlayList (Wiedergabeliste) speichern...")
                .FileName = "PlayList MultiCast" & ".xspf"
            End With
            ' Nothing is written unless the user confirms the dialog; cancelling leaves any
            ' existing file untouched.
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                Dim str As String
                str = SaveFileDialog1.FileName
                Dim fileindex As Integer = 0
                Dim UTF8 As New System.Text.UTF8Encoding
                ' The writer creates or overwrites the chosen file as soon as it is constructed;
                ' it is closed only after the whole document has been written.
                Dim writer As New XmlTextWriter(str, UTF8)
                Dim itm As ListViewItem
                writer.Formatting = Formatting.Indented
                writer.Indentation = 8
                writer.WriteStartDocument() '<?xml version="1.0" encoding="UTF-8"?>
                '------------------------------------------------------------------------------------------------------
                writer.WriteStartElement("playlist") '<playlist xmlns="http://xspf.org/ns/0/" xmlns:vlc="http://www.videolan.org/vlc/playlist/ns/0/" version="1">
                ' Namespace declarations are written as plain attributes on the root, so the vlc
                ' prefix used by later element names is declared before its first use.
                writer.WriteAttributeString("xmlns", "http://xspf.org/ns/0/")
                writer.WriteAttributeString("xmlns:vlc", "http://www.videolan.org/vlc/playlist/ns/0/")
                writer.WriteAttributeString("version", "1")
                '----
                writer.WriteStartElement("title") '   <title>
                writer.WriteString("Wiedergabeliste")
                writer.WriteEndElement()
                '------------------------------------------------------------------------------------------------------
                writer.WriteStartElement("trackList") '   <trackList>
                ' fileindex counts rows, so each track gets a 1-based id equal to its position in
                ' ListView3.
                For Each itm In ListView3.Items
                    fileindex = fileindex + 1

                    writer.WriteStartElement("track") '      <track>
                    writer.WriteStartElement("location") '      <location>

                    writer.WriteString("rtp://239." & TextBox5.Text & ".2." & itm.SubItems(0).Text & ":6670")

                    writer.WriteEndElement()
                    writer.WriteStartElement("title") '         <title>6 KARAT</title>
                    Dim title As String
                    ' Removes every occurrence of five spaces followed by a dash from the column-1
                    ' name; for example "Name     - x" becomes "Name x".
                    If itm.SubItems(1).Text.Contains("     -") Then
                        title = itm.SubItems(1).Text.Replace("     -", "")
                    Else
                        title = itm.SubItems(1).Text
                    End If
                    writer.WriteString(title)
                    writer.WriteEndElement()
                    writer.WriteStartElement("extension") '>
                    writer.WriteAttributeString("application", "http://www.videolan.org/vlc/playlist/0")
                    writer.WriteStartElement("vlc:id") '            <vlc:id>3</vlc:id>
                    ' fileindex is an Integer passed where a String is expected, relying on
                    ' implicit conversion; it must match the tid written for the same track in the
                    ' node below.
                    writer.WriteString(fileindex)
                    writer.WriteEndElement()
                    writer.WriteStartElement("vlc:option") '            <vlc:option>program=0</vlc:option>
                    ' Column 16 supplies the program number written into the VLC option for this
                    ' track.
                    writer.WriteString("program=" & itm.SubItems(16).Text)
                    writer.WriteEndElement()
                    writer.WriteEndElement() '   </extension>
                    writer.WriteEndElement() '</track>
                Next
                writer.WriteEndElement() '</trackList>
                '---
                writer.WriteStartElement("extension") '<extension application="http://www.videolan.org/vlc/playlist/0">
                writer.WriteAttributeString("application", "http://www.videolan.org/vlc/playlist/0")
                writer.WriteStartElement("vlc:node") '   <vlc:node title="Senderliste">
                writer.WriteAttributeString("title", "MultiCast Senderliste")
                ' Writes tids 1 to fileindex, one per track above; with three rows this gives tid
                ' 1, 2 and 3. The empty-list check earlier guarantees at least one.
                For i As Integer = 1 To fileindex '<vlc:item tid="1"/>
                    writer.WriteStartElement("vlc:item")
                    writer.WriteAttributeString("tid", i)
                    writer.WriteEndElement()
                Next
                writer.WriteEndElement() '</vlc:node>
                writer.WriteEndElement() '</extension>
                '------------------------------------------------------------------------------------------------------
                writer.WriteEndElement() '</playlist>
                'geoffnete Elemente schließen 
                writer.Close()
                writer = Nothing
            End If
        End If
    End Sub
    'PlaylistFormat XSPF END

    Private Sub XSPFMultiCastAdvanced()
        ' Checked before any other validation: the first row whose column 19 reads Auto aborts the
        ' export with a message, because this variant needs an explicit address per row.
        For Each it As ListViewItem In ListView3.Items
            If it.SubItems(19).Text = "Auto" Then
                If My.Settings.language = "Deutsch" Then
                    MsgBox("Diese funktion steht im Advanced mode leider nur eingeschränkt zur Verfügung !" & vbNewLine & vbNewLine &
                           "Wenn Sie diese Funktion nutzen möchten, vergeben Sie bitte für jeden Stream eine eindeutige IP Adresse ! Die IP ""Auto"" Funktion wird derzeit nicht unterstützt für dieses Listformat." _
                           , MsgBoxStyle.Information, "Ausführung nicht möglich...")
                End If
                If My.Settings.language = "English" Then
                    MsgBox("This function is in Advanced mode unfortunately only partially available!" & vbNewLine & vbNewLine &
                           "If you want to use this function, please set for each stream a unique IP address! The IP ""Auto"" function is currently not supported for this list format.", MsgBoxStyle.Information, "Not possible...")
                End If
                Exit Sub
            End If
        Next
        'PlaylistFormat XSPF START
        If TextBox2.Text.Contains("x") Or TextBox2.Text = "" Then
            If My.Settings.language = "Deutsch" Then
                MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", MsgBoxStyle.Information, "Falsche IP Adresse für Octopus NET")
            End If
            If My.Settings.language = "English" Then
                MsgBox("Please enter a value IP Adress of the Octopus NET !", MsgBoxStyle.Information, "Error in IP Adress of Octopus NET")
            End If
        ElseIf ListView3.Items.Count = 0 Then
            If My.Settings.language = "Deutsch" Then
                MsgBox("Keine Daten zum Speichern vorhanden !", MsgBoxStyle.Information, "Keine Daten...")
            End If
            If My.Settings.language = "English" Then
                MsgBox("No Datas was entered !", MsgBoxStyle.Information, "No Datas...")
            End If
        Else
            With SaveFileDialog1
                .Filter = "xspf Datei (*.xspf)|*.xspf"
                .Title = ("XSPF PlayList (Wiedergabeliste) speichern...")
                .FileName = "PlayList MultiCast" & ".xspf"
            End With
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                Dim str As String
                str = SaveFileDialog1.FileName
                Dim fileindex As Integer = 0
                Dim UTF8 As New System.Text.UTF8Encoding
                Dim writer As New XmlTextWriter(str, UTF8)
                Dim itm As ListViewItem
                writer.Formatting = Formatting.Indented
                writer.Indentation = 8
                writer.WriteStartDocument() '<?xml version="1.0" encoding="UTF-8"?>
                '------------------------------------------------------------------------------------------------------
                writer.WriteStartElement("playlist") '<playlist xmlns="http://xspf.org/ns/0/" xmlns:vlc="http://www.videolan.org/vlc/playlist/ns/0/" version="1">
                writer.WriteAttributeString("xmlns", "http://xspf.org/ns/0/")
                writer.WriteAttributeString("xmlns:vlc", "http://www.videolan.org/vlc/playlist/ns/0/")
                writer.WriteAttributeString("version", "1")
                '----
                writer.WriteStartElement("title") '   <title>
                writer.WriteString("Wiedergabeliste")
                writer.WriteEndElement()
                '------------------------------------------------------------------------------------------------------
                writer.WriteStartElement("trackList") '   <trackList>
                For Each itm In ListView3.Items
                    fileindex = fileindex + 1

                    writer.WriteStartElement("track") '      <track>
                    writer.WriteStartElement("location") '      <location>

                    ' IP is not declared in this method, so this assignment overwrites a member of
                    ' the form; after the loop it holds the last row's column-19 text.
                    IP = itm.SubItems(19).Text

                    writer.WriteString(IP & ":" & itm.SubItems(20).Text)
                    writer.WriteEndElement()
                    writer.WriteStartElement("title") '         <title>6 KARAT</title>
                    Dim title As String
                    If itm.SubItems(1).Text.Contains("     -") Then
                        title = itm.SubItems(1).Text.Replace("     -", "")
                    Else
                        title = itm.SubItems(1).Text
                    End If
                    writer.WriteString(title)
                    writer.WriteEndElement()
                    writer.WriteStartElement("extension") '>
                    writer.WriteAttributeString("application", "http://www.videolan.org/vlc/playlist/0")
                    writer.WriteStartElement("vlc:id") '            <vlc:id>3</vlc:id>
                    writer.WriteString(fileindex)
                    writer.WriteEndElement()
                    writer.WriteStartElement("vlc:option") '            <vlc:option>program=0</vlc:option>
                    writer.WriteString("program=" & itm.SubItems(16).Text)
                    writer.WriteEndElement()
                    writer.WriteEndElement() '   </extension>
                    writer.WriteEndElement() '</track>
                Next
                writer.WriteEndElement() '</trackList>
                '---
                writer.WriteStartElement("extension") '<extension application="http://www.videolan.org/vlc/playlist/0">
                writer.WriteAttributeString("application", "http://www.videolan.org/vlc/playlist/0")
                writer.WriteStartElement("vlc:node") '   <vlc:node title="Senderliste">
                writer.WriteAttributeString("title", "MultiCast Senderliste")
                For i As Integer = 1 To fileindex '<vlc:item tid="1"/>
                    writer.WriteStartElement("vlc:item")
                    writer.WriteAttributeString("tid", i)
                    writer.WriteEndElement()
                Next
                writer.WriteEndElement() '</vlc:node>
                writer.WriteEndElement() '</extension>
                '------------------------------------------------------------------------------------------------------
                writer.WriteEndElement() '</playlist>
                'geoffnete Elemente schließen 
                writer.Close()
                writer = Nothing
            End If
        End If
    End Sub
    'PlaylistFormat XSPF END

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged
        ' Runs on every text change, including clearing the field, so the setting is saved after
        ' each keystroke.
        My.Settings.ONET_ID = TextBox5.Text 'saving new Device ID
        My.Settings.Save() ' Saving new Device ID  
    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged
        ' An empty search hides the result list instead of showing every row.
        If TextBox6.Text = "" Then
            ListView2.Visible = False
        Else
            ListView2.Visible = True
            ' Results are rebuilt from scratch on each change, so ListView2 reflects only the
            ' current search text.
            ListView2.Items.Clear()
            For Each item As ListViewItem In ListView1.Items
                ' The match is a case-insensitive substring test on the item's main text only;
                ' subitems are not searched.
                If item.Text.ToLower.Contains(TextBox6.Text.ToLower) Then
                    With ListView2.Items.Add(item.Text)
                        ' The column count comes from the first row of ListView1, so every row is
                        ' assumed to have at least as many subitems; this loop only runs when
                        ' ListView1 has rows, so Items(0) exists.
                        For i As Integer = 1 To ListView1.Items(0).SubItems.Count - 1
                            .SubItems.Add(item.SubItems(i).Text)
                        Next
                    End With
                End If
            Next
        End If
    End Sub

    Private Sub ListView2_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView2.MouseDoubleClick
        ' Set before any lookup, so the flag is raised even when no matching source row is found.
        AskForSaveChanges = True
        For Each item As ListViewItem In ListView2.SelectedItems
            For Each it As ListViewItem In ListView1.Items
                ' A search result is matched to its source row by comparing the main text and
                ' subitems 1 to 11; And evaluates every comparison, so both rows need at least 12
                ' subitems.
                If it.Text = item.Text And it.SubItems(1).Text = item.SubItems(1).Text And it.SubItems(2).Text = item.SubItems(2).Text _
                        And it.SubItems(3).Text = item.SubItems(3).Text And it.SubItems(4).Text = item.SubItems(4).Text _
                        And it.SubItems(5).Text = item.SubItems(5).Text And it.SubItems(6).Text = item.SubItems(6).Text _
                        And it.SubItems(7).Text = item.SubItems(7).Text And it.SubItems(8).Text = item.SubItems(8).Text _
                        And it.SubItems(9).Text = item.SubItems(9).Text And it.SubItems(10).Text = item.SubItems(10).Text _
                        And it.SubItems(11).Text = item.SubItems(11).Text Then

                    ' The source row is selected and scrolled into view first, so it is already
                    ' selected in ListView1 when Button8's Click handlers run.
                    it.Selected = True
                    it.EnsureVisible()
                    Button8.PerformClick() 'raus
                    ' The result is removed from ListView2 and the inner loop exits, so each
                    ' selected result acts on only the first matching source row.
                    item.Remove()
                    Exit For
                End If
            Next
        Next
        ' The status bar is refreshed once, after all selected results have been processed.
        Refresh_Status_Bar()
    End Sub

    Private Sub ListView2_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView2.MouseDown
        Try
            ' Single selection is forced on ListView1 while the menu is built and switched back on
            ' at the end of the Try block; any exception is swallowed by the empty Catch.
            ListView1.MultiSelect = False

            ' The transponder menu appears only for a right-click while CheckBox1 is checked; And
            ' evaluates both conditions.
            If e.Button = MouseButtons.Right And CheckBox1.Checked = True Then
                Dim tmpItem As ListViewItem

                tmpItem = ListView2.GetItemAt(e.X, e.Y)

                If tmpItem IsNot Nothing Then 'Nur Anzeigen wenn sich der Cursor auf dem Eintrag befindet.
                    tmpItem.Selected = True
                    ' The menu is cleared and rebuilt on each right-click, with the header label
                    ' inserted at index 0 so the channel entries follow it.
                    ContextMenuStrip1.Items.Clear()
                    If My.Settings.language = "Deutsch" Then
                        ContextMenuStrip1.Items.Insert(0, New ToolStripControlHost(New Label() With {.Text = "Verfügbare Kanäle auf diesem Transponder:"}))
                    End If
                    If My.Settings.language = "English" Then
                        ContextMenuStrip1.Items.Insert(0, New ToolStripControlHost(New Label() With {.Text = "Available Channels on these Transponder:"}))
                    End If

                    For i As Integer = 0 To ListView1.Items.Count - 1
                        ' Channels are grouped by equal column-3 text, which the menu header calls
                        ' the transponder; each matching ListView1 row adds one entry showing its
                        ' column-0 text.
                        If ListView1.Items(i).SubItems(3).Text = ListView2.SelectedItems(0).SubItems(3).Text Then
                            ContextMenuStrip1.Items.Add(ListView1.Items(i).SubItems(0).Text)
                        End If
                    Next

                    ContextMenuStrip1.Items.Add(New ToolStripSeparator)
                    ' The action entries follow the separator and are added only for Deutsch or
                    ' English, so with any other language the menu shows just the header and the
                    ' channel list.
                    If My.Settings.language = "Deutsch" Then : ContextMenuStrip1.Items.Add("Alle Kanäle dieses Transponders hinzufügen") : End If
                    If My.Settings.language = "English" Then : ContextMenuStrip1.Items.Add("Add all channels on these Transponder") : End If
                    If My.Settings.language = "Deutsch" Then : ContextMenuStrip1.Items.Add("Gesamten Transponder als Stream hinzufügen") : End If
                    If My.Settings.language = "English" Then : ContextMenuStrip1.Items.Add("Add complete Transponder as one stream") : End If

                    ' The menu is positioned on ListView1 using the mouse coordinates from
                    ' ListView2's event.
                    ContextMenuStrip1.Show(ListView1, e.X, e.Y)
                End If
            End If
            ListView1.MultiSelect = True
        Catch
        End Try
    End Sub
End Class
