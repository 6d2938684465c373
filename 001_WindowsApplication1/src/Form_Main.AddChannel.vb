Option Explicit On
Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As Bitfrickler.Windows.Forms.ListViewEx
    Friend WithEvents TSAVS As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSTuner As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSKinList As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton

#Region "Form_Main_Subs"

    ''' <summary>
    ''' Moves every selected row of ListView1 into ListView3 without a group, numbering each from
    ''' Counter. It is refused only when CheckBox7 is checked and ComboBox4 has no entries. With no
    ''' selection the loop does nothing.
    ''' </summary>
    Private Sub HinzufuegenSingleCast()
        ' Check if the user wants to add the channel to a multicast list, if so exit now.
        If CheckBox7.Checked = True And ComboBox4.Items.Count = 0 Then
            ' No Multicast List configurated yet
            If My.Settings.language = "Deutsch" Then
                ' Messages are shown only for the language settings "Deutsch" and "English". Any
                ' other value shows nothing and the method simply ends.
                MessageBox.Show("Es wurde noch keine Liste angelegt. Bitte legen Sie mindestens eine Liste an um Sender hinzuzufügen !", "Keine Liste vorhanden", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If My.Settings.language = "English" Then
                MessageBox.Show("It was no list created. Please add a list to add channels", "No list found...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else ' Multicast checkbox is not activated or at least one multicast list exists, let's go
            ' Check if a item is selected from first listview
            For counter_selected_items As Integer = 0 To ListView1.SelectedItems.Count - 1
                Try
                    ' Add Channel selected to the output listview
                    Dim item As ListViewItem
                    item = ListView3.Items.Add(Counter) ' Nr.
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(0).Text) ' Channel Name
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(2).Text) ' SID
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(3).Text) ' Frequenz
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(4).Text) ' Polarisierung
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(5).Text) ' Symbolrate
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(6).Text) ' LNB Power
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(7).Text) ' 22 kHz
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(8).Text) ' DiSEqC (Select)
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(9).Text) ' F.E.
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(10).Text) ' F.E.
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(11).Text) ' Fehler Zuweisung
                    item.SubItems.Add("IGMP v3") ' IGMP Version
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(1).Text) ' CAM
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(12).Text) ' VPid - Video Pid
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(13).Text) ' APid - Audio Pid
                    ' Indexes so far run from Nr. 0 to Type 16. The CI or FTA text added next
                    ' becomes index 17, which HinzufuegenMultiCast reads from existing rows. If
                    ' the CAM column is neither "Ja" nor "Nein", or no radio button is checked,
                    ' nothing is added and every later column shifts down by one.
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(14).Text) ' Type
                    ' CI Konfiguration speichern
                    If RadioButton1.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' Auto CI
                        item.SubItems.Add("Auto CI")
                    End If
                    If RadioButton2.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 1
                        item.SubItems.Add("CI 1")
                    End If
                    If RadioButton3.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 2
                        item.SubItems.Add("CI 2")
                    End If
                    If RadioButton4.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 3
                        item.SubItems.Add("CI 3")
                    End If
                    If RadioButton5.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 4
                        item.SubItems.Add("CI 4")
                    End If
                    ' Check if Radiobutton "Free2Air" is selected
                    If RadioButton1.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                        ' All five radio buttons give "FTA" for a channel whose CAM column is
                        ' "Nein". The CI choice only matters for "Ja".
                        item.SubItems.Add("FTA")
                    End If
                    If RadioButton2.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                        item.SubItems.Add("FTA")
                    End If
                    If RadioButton3.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                        item.SubItems.Add("FTA")
                    End If
                    If RadioButton4.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                        item.SubItems.Add("FTA")
                    End If
                    If RadioButton5.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                        item.SubItems.Add("FTA")
                    End If
                    ' These four "N/A" cells sit at indexes 18 to 21, where multicast rows carry
                    ' RTP, Auto, 6670 and 5. That way source columns 15 to 17 land at indexes 22
                    ' to 24 in both kinds of row.
                    item.SubItems.Add("N/A") ' Always override EPG Pid (leave this value A TAL C-Client EPG Plugin detail to add EPG PID!
                    item.SubItems.Add("N/A") ' Always override TT Pid (leave this value A TAL C-Client EPG Plugin detail to add EPG PID!
                    item.SubItems.Add("N/A") ' Always override SubTT Pid (leave this value A TAL C-Client EPG Plugin detail to add EPG PID!
                    item.SubItems.Add("N/A") ' Conditional Access Pid (leave this value A TAL C-Client EPG Plugin detail to add the needed PID!
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(15).Text)
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(16).Text)
                    item.SubItems.Add(ListView1.SelectedItems(0).SubItems(17).Text)
                    item = Nothing
                Catch ex As Exception
                End Try
                ' Each pass reads SelectedItems(0) and then removes it, so the next selected row
                ' moves up to index 0. The loop bound is fixed on entry. Without this removal the
                ' same row would be copied on every pass. The removal runs outside the Try, so a
                ' row that failed to copy is still removed and Counter still advances.
                ListView1.SelectedItems(0).Remove()
                Counter = Counter + 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Moves only the first selected row of ListView1 into the ListView3 group of its transponder,
    ''' after two CI checks. With nothing selected, SelectedItems(0) throws at once and the outer
    ''' Catch makes the call do nothing.
    ''' </summary>
    Private Sub HinzufuegenMultiCast() ' Übertragen der Informationen von TV Liste zu MulticastListe
        Dim NewText As String = ""
        Dim Exist As Boolean = False
        Dim Transponder As String
        Try
            ' Generate Transponder String
            If ListView2.Visible = False Then
                Transponder = ListView1.SelectedItems(0).SubItems(3).Text & " | " & ListView1.SelectedItems(0).SubItems(4).Text.ToUpper
            End If
            If ListView2.Visible = True Then
                Transponder = ListView1.SelectedItems(0).SubItems(3).Text & " | " & ListView1.SelectedItems(0).SubItems(4).Text.ToUpper
            End If
            ' Example: frequency "11494" and polarisation "h" give "Transponder 11494 | H".
            ' Polarisation is upper-cased so "h" and "H" land in the same group.
            Dim Group_to_exist As String = "Transponder " & Transponder
            ' Check if Group exist
            For Each group As ListViewGroup In ListView3.Groups
                If group.ToString = Group_to_exist Then
                    Exist = True
                    Exit For
                End If
            Next
            If Exist = False Then
                ListView3.Groups.Add(New ListViewGroup(Group_to_exist, Group_to_exist))
            End If

            Try
                ' Check if CI configuration is already set but provides a FTA Channel, if so a FTA channel should be added, that is not
                ' a part of the same configuration as the CI and so shouldn't provided by any CI, otherwise stop here.
                For Each group As ListViewGroup In ListView3.Groups
                    ' Same-transponder rule: a CI channel may join a group only if its frequency
                    ' plus CI text equals that of the group's CI rows. Example: a row with "11494"
                    ' and "CI 1" gives "11494CI 1", and adding a CI 2 channel gives "11494CI 2",
                    ' so it is refused. FTA channels pass because the refusal needs CAM "Ja".
                    If group.ToString.Contains(ListView1.SelectedItems(0).SubItems(3).Text) And group.ToString.ToUpper.Contains(ListView1.SelectedItems(0).SubItems(4).Text.ToUpper) Then
                        ' FTA rows carry no CI and are passed over, so every CI row of the group
                        ' is compared.
                        For Each groupItem As ListViewItem In group.Items
                            ' Check if FTA or CI is present in this Transponder or Group
                            If groupItem.SubItems(17).Text = "FTA" Then Continue For
                            ' Check Config 
                            Dim Config_DB As String = groupItem.SubItems(3).Text & groupItem.SubItems(17).Text
                            ' Add Type CI Text from Radio Buttons
                            If RadioButton1.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' Auto CI
                                NewText = ListView1.SelectedItems(0).SubItems(3).Text & "Auto CI"
                            End If
                            If RadioButton2.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 1
                                NewText = ListView1.SelectedItems(0).SubItems(3).Text & "CI 1"
                            End If
                            If RadioButton3.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 2
                                NewText = ListView1.SelectedItems(0).SubItems(3).Text & "CI 2"
                            End If
                            If RadioButton4.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 3
                                NewText = ListView1.SelectedItems(0).SubItems(3).Text & "CI 3"
                            End If
                            If RadioButton5.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 4
                                NewText = ListView1.SelectedItems(0).SubItems(3).Text & "CI 4"
                            End If
                            If Config_DB <> NewText And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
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

                ' Check if the CI to be added is already configured in a different transponder, if so than deny adding the configuration.
                ' This way it is sure that the CI is only configured once to a Transponder and that there is not theoretically the need
                ' to swap between different CIs with the same SmartCard provided. (if needed once between SmartCards than you can use
                ' Auto CI or just use a CAMServer often).
                For Each group As ListViewGroup In ListView3.Groups
                    ' Cross-transponder rule: CI 1 to CI 4 may each serve one transponder only.
                    ' There is no Auto CI case below, so NewText keeps "" or a frequency-prefixed
                    ' value from the first check, such as "11494Auto CI", which never equals a
                    ' bare CI name. Auto CI can therefore be used on any number of transponders.
                    If Not group.ToString.Contains(ListView1.SelectedItems(0).SubItems(3).Text) Then
                        For Each groupItem As ListViewItem In group.Items
                            ' Check if FTA or CI is present in this Transponder or Group
                            If Not groupItem.SubItems(17).Text = "FTA" Then
                                ' Get CI from database
                                Dim Config_DB As String = groupItem.SubItems(17).Text
                                'Add Type CI Text from Radio Buttons
                                If RadioButton2.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 1
                                    NewText = "CI 1"
                                End If
                                If RadioButton3.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 2
                                    NewText = "CI 2"
                                End If
                                If RadioButton4.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 3
                                    NewText = "CI 3"
                                End If
                                If RadioButton5.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 4
                                    NewText = "CI 4"
                                End If
                                ' Compare if Items are equal
                                ' If CI and Config are the same, than we should not add this channel right now.
                                If Config_DB = NewText And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                                    If My.Settings.language = "Deutsch" Then
                                        MessageBox.Show("Das von Ihnen ausgewählte CI wird bereits für Sender des Transponders: " & group.ToString & " verwendet. " &
                                                       "Ein CI kann nur direkt einem Transponder / Tuner zugewiesen werden. " &
                                                       "Wenn Sie mehrere CIs mit dem gleichen Kartentyp benutzen, verwenden Sie stattdessen die Funktion ""Auto CI""", "Das CI wird bereits verwendet", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End If
                                    If My.Settings.language = "English" Then
                                        MessageBox.Show("Your selected CI is already used for channels from the transponder: " & group.ToString & ". " &
                                                   "A CI can only directly assigned to one transponder / tuner. " &
                                                       "If you use multiple CIs with the same type of SmartCard, use the function ""Auto CI"" instead.", "CI Already used in configuration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End If
                                    Exit Sub
                                End If
                                ' Get Next Item
                            End If
                        Next
                    End If
                Next

                ' Continue with importing the selected sender to the multicast configuration
                Dim item As ListViewItem
                ' New ListViewItem(text, group) puts the row into the transponder group, which
                ' Groups.Item finds by key.
                item = ListView3.Items.Add(New ListViewItem(CStr(Counter), ListView3.Groups.Item(Group_to_exist))) ' Nr.
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(0).Text) ' Channel Name
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(2).Text) ' SID
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(3).Text) ' Frequenz
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(4).Text) ' Polarisierung
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(5).Text) ' Symbolrate
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(6).Text) ' LNB Power
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(7).Text) ' 22 kHz
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(8).Text) ' DiSEqC (Select)
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(9).Text) ' F.E.
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(10).Text) ' F.E.
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(11).Text) ' Fehler Zuweisung
                ' Multicast informations
                item.SubItems.Add("IGMP v3") ' IGMP Version
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(1).Text) ' CAM
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(12).Text) ' VPid - Video Pid
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(13).Text) ' APid - Audio Pid
                ' As in HinzufuegenSingleCast, the CI or FTA text added next must land at index
                ' 17, because both CI checks above read groupItem.SubItems(17).
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(14).Text) ' Type
                ' CI Konfiguration speichern
                If RadioButton1.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' Auto CI
                    item.SubItems.Add("Auto CI")
                End If
                If RadioButton2.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 1
                    item.SubItems.Add("CI 1")
                End If
                If RadioButton3.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 2
                    item.SubItems.Add("CI 2")
                End If
                If RadioButton4.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 3
                    item.SubItems.Add("CI 3")
                End If
                If RadioButton5.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Ja" Then ' CI 4
                    item.SubItems.Add("CI 4")
                End If
                ' Check if Radiobutton "Free2Air" is selected
                If RadioButton1.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                    item.SubItems.Add("FTA")
                End If
                If RadioButton2.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                    item.SubItems.Add("FTA")
                End If
                If RadioButton3.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                    item.SubItems.Add("FTA")
                End If
                If RadioButton4.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                    item.SubItems.Add("FTA")
                End If
                If RadioButton5.Checked = True And ListView1.SelectedItems(0).SubItems(1).Text = "Nein" Then ' FTA
                    item.SubItems.Add("FTA")
                End If
                item.SubItems.Add("RTP") ' Multicast Type
                item.SubItems.Add("Auto") ' UDP Pid
                item.SubItems.Add("6670") ' Source Port (Multicast aus Satnet Installations anleitung Seite 58)
                item.SubItems.Add("5") ' TTL (Time to Life; Live time of a Multicast Package, Setting: 5 lets the Package life/run over 5 Distributors)
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(15).Text)
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(16).Text)
                item.SubItems.Add(ListView1.SelectedItems(0).SubItems(17).Text)
                item = Nothing
            Catch ex As Exception
            End Try
            ' Remove Item from ListView
            ListView1.SelectedItems(0).Remove()
            ' Die Einträge hochzählen
            Counter = Counter + 1
            ' Check if the ListView exceeding the maximum number of unique multicasts 
            ' Since the latest Astra hd+ UPC cards you get 12 multicast channels on one address set
            For I As Integer = 0 To ListView3.Items.Count - 1
                ' Nr. comes from Counter, so this compares the numbering, not
                ' ListView3.Items.Count. Exceeding 12 only warns once, and the row stays added. A
                ' non-numeric Nr. makes CDbl throw into the outer Catch, which also skips
                ' Refresh_Status_Bar.
                If CDbl(ListView3.Items(I).SubItems(0).Text) > 12 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Die Anzahl von 12 Streams wurde überschritten. Die Maximale Anzahl an Multicast Streams liegt derzeit bei 12 Streams ! Reduzieren Sie die Liste auf max. 12 Streams, die Anzahl der Streams können Sie in der ersten Spalte ""Nr."" ablesen...", MsgBoxStyle.Information, "Die Anzahl an verfügbaren Streams wurde überschritten...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("The number of 12 streams was exceeded. The maximum number of multicast streams is currently at 12 stream! Reduce the list to max. 12 streams, the number of streams you can in the first column "" No. "" read ...", MsgBoxStyle.Information, "The number of available streams was exceeded ...")
                    End If
                    Exit For
                End If
            Next
            ' Reached only when neither CI check refused the channel. Those Exit Sub paths leave
            ' the status bar unchanged.
            Refresh_Status_Bar()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Updates the three status labels from ListView3. TSAVS and TSTuner show "N/A" unless
    ''' CheckBox1 is checked, and TSKinList always shows the row count.
    ''' </summary>
    Public Sub Refresh_Status_Bar()
        ' Check the actual number of Channels and groups to display it within the Status strip at the bottom
        Dim highest_Number As Integer = 0
        For I As Integer = 0 To ListView3.Items.Count - 1
            ' TSAVS shows the highest Nr., not the row count: rows numbered 1, 2 and 5 give TSAVS
            ' "5" and TSKinList "3". There is no Try here, so a non-numeric Nr. throws to the
            ' caller.
            If CDbl(ListView3.Items(I).SubItems(0).Text) > highest_Number Then
                highest_Number = CInt(ListView3.Items(I).SubItems(0).Text)
            End If
        Next
        If CheckBox1.CheckState = CheckState.Checked Then
            TSAVS.Text = CStr(highest_Number)
        Else
            TSAVS.Text = "N/A"
        End If
        TSKinList.Text = CStr(ListView3.Items.Count)
        If CheckBox1.CheckState = CheckState.Checked Then
            TSTuner.Text = CStr(ListView3.Groups.Count)
        Else
            TSTuner.Text = "N/A"
        End If
    End Sub

#End Region

End Class
