' Manages named lists kept as paired .csv and .sco files in the tmp folder under the startup path,
' reopens recently loaded lists from menu entries, and searches the local ARP table for a receiver
' on the network. Button24 and Button23 add and remove names in ComboBox4. FillInZipPacker saves
' the current list under LastComboEntry, then builds Form6's table from every .csv in tmp. Button2
' runs "arp -a", writes the output to a file and reads it back, probes two pages on each matching
' address and adds one ContextMenuStrip3 entry per device whose info table parses. Picking an
' entry fills TextBox2 and TextBox5, and Button25 checks TextBox2 before opening it as an http
' address.
Imports OctopusNET
Imports Update
Imports System.IO
Imports System.Net
Imports Bitfrickler.Windows.Forms
Imports System.ComponentModel

Imports Ionic.Zip

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without a type, so it is an Object. Button2_Click sets it from the fifth info-table
    ''' row after dropping that row's first five characters, so it holds the value from the last
    ''' device whose page was read.
    ''' </summary>
    Public FPGA

    ''' <summary>
    ''' Declared WithEvents so the ItemClicked and Opening handlers below can attach through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip


    ''' <summary>
    ''' Asks Dialog7 for a new list name, refuses names already in ComboBox4, and adds and selects
    ''' the new name. The name that was selected before is stored in LastComboEntry first.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click



        ' Clearing the box first makes the dialog open empty instead of showing the last name
        ' typed.
        Dialog7.TextBox1.Text = Nothing

        If Dialog7.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Letter case is ignored, because each name also names files in tmp\.
            For Each cbItem In ComboBox4.Items
                ' For example, an existing "Astra" blocks a new "astra". An empty name passes
                ' unless an empty entry already exists.
                If cbItem.ToString.ToLower = Dialog7.TextBox1.Text.ToLower Then
                    If My.Settings.language = "Deutsch" Then
                        MessageBox.Show("Der Name für die Liste ist bereits vorhanden, bitte wählen Sie einen anderen Namen !", "Eintrag bereits vorhanden", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    If My.Settings.language = "English" Then
                        MessageBox.Show("The name for the list already exists, please choose a different name!", "Entry already exist...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    Exit Sub
                End If
            Next

            ' With no items, SelectedItem is Nothing and ToString would throw, so on the first
            ' list LastComboEntry keeps its earlier value.
            If Not ComboBox4.Items.Count = 0 Then
                LastComboEntry = ComboBox4.SelectedItem.ToString
            End If

            ComboBox4.Items.Add(Dialog7.TextBox1.Text)
            ' The name is stored with the casing as typed. Setting SelectedItem raises ComboBox4's
            ' SelectedIndexChanged event.
            ComboBox4.SelectedItem = Dialog7.TextBox1.Text

        End If
    End Sub


    ''' <summary>
    ''' Deletes both files of the selected list, removes its name, clears the lists and selects the
    ''' first remaining name, if any. File.Delete raises no error for a missing file, but the tmp
    ''' folder must exist.
    ''' </summary>
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click

        If Not ComboBox4.Items.Count = 0 Then

            File.Delete(Application.StartupPath & "\tmp\" & ComboBox4.SelectedItem.ToString & ".sco")
            File.Delete(Application.StartupPath & "\tmp\" & ComboBox4.SelectedItem.ToString & ".csv")

            ' The handler is detached only around Remove, so the selection change caused by
            ' removing does not run ComboBox4_SelectedIndexChanged. It is reattached before
            ' SelectedIndex = 0, so that later change does run it.
            RemoveHandler ComboBox4.SelectedIndexChanged, AddressOf ComboBox4_SelectedIndexChanged
            ComboBox4.Items.Remove(ComboBox4.SelectedItem)
            AddHandler ComboBox4.SelectedIndexChanged, AddressOf ComboBox4_SelectedIndexChanged

            AllListClear()

            ' The flag is set before the new selection, so it is already True when the selection
            ' change raises the handler.
            ComboDelete = True

            ' When the last name was removed, nothing is selected and the lists stay empty.
            If Not ComboBox4.Items.Count = 0 Then

                ComboBox4.SelectedIndex = 0

            End If


        End If
    End Sub


    ''' <summary>
    ''' Fills Form6.ListView1 with one row per .csv in tmp and shows Form6 modally. Each row holds
    ''' the file name, a list name, the modulation field, a bandwidth or "0", and the full path.
    ''' </summary>
    Private Sub FillInZipPacker()


        ' The order matters: the current data is written under the old LastComboEntry before the
        ' newly selected list's .sco is loaded and before LastComboEntry moves to the new name.
        ' Updating the name first would overwrite the new list.
        If CheckBox7.Checked Then
            WriteCTmpFile(Application.StartupPath & "\tmp\" & LastComboEntry & ".csv")
            WriteCTmpSaveFile(Application.StartupPath & "\tmp\" & LastComboEntry & ".sco")

            LoadCTmpSaveFile(Application.StartupPath & "\tmp\" & ComboBox4.SelectedItem.ToString & ".sco")

            LastComboEntry = ComboBox4.SelectedItem.ToString
        End If

        Form6.ListView1.Items.Clear()

        ' There is no Try here. A .csv without a matching .sco, or a .sco with fewer than three
        ' lines, ends the method with an exception, and Form6 is not shown.
        For Each Datei In Directory.GetFiles(Application.StartupPath & "\tmp\")

            ' EndsWith compares case-sensitively, so a file ending in ".CSV" is not listed.
            If Datei.EndsWith(".csv") Then

                ' Drops the four characters of ".csv" to get the shared base path. For example,
                ' "...\tmp\Astra.csv" becomes "...\tmp\Astra", and ".sco" is appended to that.
                Dim filename_without_ext As String = Datei.Remove(Datei.Length - 4, 4)
                Dim ScoReader As New StreamReader(filename_without_ext & ".sco")
                ScoReader.ReadLine()
                ScoReader.ReadLine()
                ' The third .sco line is split at its first "-", and the part before it, with
                ' spaces removed, is the bandwidth. For example, "7 - A" gives "7".
                Dim BW As String = Split(ScoReader.ReadLine, "-", 2)(0)
                BW = BW.Replace(" ", "")
                ScoReader.Close()

                ' Under Mono the file name follows a "/", so both separators end the folder.
                Dim s() As String = Datei.Split("\"c, "/"c)

                ' The last element after splitting is the bare file name.
                Dim FoundItem As String = s(s.GetUpperBound(0))

                Dim ItmX As ListViewItem = Form6.ListView1.Items.Add(FoundItem)

                ' Replace removes every ".csv" in the name, not just the trailing one.
                If FoundItem.Contains(".csv") Then
                    FoundItem = FoundItem.Replace(".csv", "")
                End If

                If CheckBox7.Checked Then
                    ' Add(1) creates a subitem whose text is "1", which is replaced at once by the
                    ' list name.
                    ItmX.SubItems.Add(1).Text = FoundItem
                Else
                    ' Takes the third column of ListView3's first row and keeps what follows the
                    ' first "-", minus one character. For example, "A - Foo" gives "Foo".
                    ' ListView3 needs at least one row, and that text must contain a "-".
                    Dim positioner() As String = Split(ListView3.Items(0).SubItems(2).Text, "-", 2)
                    positioner(0) = positioner(0).Replace(" ", "")
                    positioner(1) = positioner(1).Remove(0, 1)
                    ItmX.SubItems.Add(1).Text = positioner(1)
                End If

                ' The first .csv line is skipped. The second is split on commas, and its third
                ' field is the modulation, with its quotes kept.
                Dim sReader As New StreamReader(Datei)
                ' This is set for each file in turn, so after the loop it names the last .csv
                ' read.
                CurrentLoadFile = Datei

                sReader.ReadLine()

                Dim splitter() As String = sReader.ReadLine.Split(New Char() {","c})


                ' Only modulations containing "dvbs" get the bandwidth read from the .sco. All
                ' others show "0".
                If Not splitter(2).Contains("dvbs") Then
                    ItmX.SubItems.Add(splitter(2))
                    ItmX.SubItems.Add("0")
                    ItmX.SubItems.Add(Datei)
                Else

                    If SetModulationToDVBS Then
                        ' The comparison includes the literal quotes from the file, so the field
                        ' "dvbs2" (quoted) becomes "dvbs" (quoted) only when SetModulationToDVBS
                        ' is set.
                        If splitter(2) = """dvbs2""" Then
                            splitter(2) = """dvbs"""
                        End If
                    End If

                    ItmX.SubItems.Add(splitter(2))
                    ItmX.SubItems.Add(BW)


                    ItmX.SubItems.Add(Datei)

                End If



                sReader.Close()
                ItmX = Nothing

            End If
        Next

        Form6.ShowDialog()

    End Sub


    ''' <summary>
    ''' The menu item's text is the full path of a recently loaded list. That path is stored in
    ''' LetzteGeladeneTransponderliste and passed to loadCSV.
    ''' </summary>
    Private Sub LastOpenDocument1ToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles LastOpenDocument1ToolStripMenuItem.Click

        Dim sPath As String

        Try
            sPath = LastOpenDocument1ToolStripMenuItem.Text
            LetzteGeladeneTransponderliste = sPath

            ' Both list views are emptied before loadCSV, so the load starts from empty views. If
            ' loading fails, its message is shown and the views stay empty.
            ListView1.Items.Clear()
            ListView4.Items.Clear()

            ' For example, "C:\lists\Astra.csv" ends as "Astra", which becomes CustomList.
            Dim s() As String = sPath.Split("\"c, "/"c)

            Dim FoundItem As String = s(s.GetUpperBound(0))

            If FoundItem.Contains(".csv") Then
                FoundItem = FoundItem.Replace(".csv", "")
            End If

            ComboBox1.SelectedItem = Nothing

            CustomList = FoundItem
            loadCSV(sPath)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the first recent-document handler, but reading the second menu entry. A change
    ''' to one of the four handlers has to be repeated in the others.
    ''' </summary>
    Private Sub LastOpenDocument2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LastOpenDocument2ToolStripMenuItem.Click

        Dim sPath As String

        Try
            sPath = LastOpenDocument2ToolStripMenuItem.Text
            LetzteGeladeneTransponderliste = sPath

            ListView1.Items.Clear()
            ListView4.Items.Clear()

            Dim s() As String = sPath.Split("\"c, "/"c)

            Dim FoundItem As String = s(s.GetUpperBound(0))

            If FoundItem.Contains(".csv") Then
                FoundItem = FoundItem.Replace(".csv", "")
            End If

            ComboBox1.SelectedItem = Nothing

            CustomList = FoundItem
            loadCSV(sPath)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the first recent-document handler, for the third menu entry.
    ''' </summary>
    Private Sub LastOpenDocument3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LastOpenDocument3ToolStripMenuItem.Click
        Dim sPath As String

        Try
            sPath = LastOpenDocument3ToolStripMenuItem.Text
            LetzteGeladeneTransponderliste = sPath

            ListView1.Items.Clear()
            ListView4.Items.Clear()

            Dim s() As String = sPath.Split("\"c, "/"c)

            Dim FoundItem As String = s(s.GetUpperBound(0))

            If FoundItem.Contains(".csv") Then
                FoundItem = FoundItem.Replace(".csv", "")
            End If

            ComboBox1.SelectedItem = Nothing

            CustomList = FoundItem
            loadCSV(sPath)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the first recent-document handler, for the fourth menu entry.
    ''' </summary>
    Private Sub LastOpenDocument4ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LastOpenDocument4ToolStripMenuItem.Click
        Dim sPath As String

        Try
            sPath = LastOpenDocument4ToolStripMenuItem.Text
            LetzteGeladeneTransponderliste = sPath

            ListView1.Items.Clear()
            ListView4.Items.Clear()

            Dim s() As String = sPath.Split("\"c, "/"c)

            Dim FoundItem As String = s(s.GetUpperBound(0))

            If FoundItem.Contains(".csv") Then
                FoundItem = FoundItem.Replace(".csv", "")
            End If

            ComboBox1.SelectedItem = Nothing

            CustomList = FoundItem
            loadCSV(sPath)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem.Click

        Form_StaticIP.ShowDialog()

    End Sub

    Private Sub ZuletztGeladeneTransponderlistenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZuletztGeladeneTransponderlistenToolStripMenuItem.Click

    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click

    End Sub

    ''' <summary>
    ''' Only Checked and Unchecked are handled, and an Indeterminate state leaves the setting as it
    ''' was. Each change is saved at once.
    ''' </summary>
    Private Sub KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Click

        If KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.CheckState = CheckState.Checked Then
            My.Settings.ChannelSync = True
            My.Settings.Save()
        End If


        If KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.CheckState = CheckState.Unchecked Then
            My.Settings.ChannelSync = False
            My.Settings.Save()
        End If

    End Sub

    Private Sub LastTransponderlistUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LastTransponderlistUpdateToolStripMenuItem.Click
        Form9.ShowDialog()
    End Sub

    Private Sub VLCProgramToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VLCProgramToolStripMenuItem.Click
        SelectVLC()
    End Sub

    Private Sub OptionenToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Label2 stays visible from here until ContextMenuStrip3 opens. If arp cannot be run, the
    ''' message is shown and the method returns before the temporary file is deleted at the end.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try
            Label2.Visible = True
            ContextMenuStrip3.Items.Clear()

            Try

                Dim Arp As Process
                Dim ArpOutput As String

                Arp = New Process
                With Arp
                    .StartInfo.FileName = "arp"
                    .StartInfo.Arguments = "-a"
                    .StartInfo.CreateNoWindow = True
                    .StartInfo.RedirectStandardOutput = True
                    .StartInfo.UseShellExecute = False
                End With

                Arp.Start()
                ' The output is read to the end before WaitForExit. Waiting first could block once
                ' arp filled the redirected output buffer.
                ArpOutput = Arp.StandardOutput.ReadToEnd
                Arp.WaitForExit()

                Dim ArpWriter As New System.IO.StreamWriter((Application.StartupPath & "\IPAddress"))
                ArpWriter.Write(ArpOutput)
                ArpWriter.Flush()
                ArpWriter.Close()

                Log("Ablauf 1 Beendet")

            Catch ex As Exception

                MessageBox.Show("Es ist ein unbekannter Fehler aufgetreten ! Bitte überprüfen Sie ob Sie über genügend Rechte verfügen !", "Unbekanter Fehler...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

            End Try


            Log("IPAdress Streamreader wird dimensioniert")
            Using IPAddresse As New System.IO.StreamReader((Application.StartupPath & "\IPAddress"))

            Log("Starte auslesen")

            ' Entry lines of the ARP table begin with a space and contain dots. Header lines that
            ' start in the first column are skipped.
            Do While IPAddresse.Peek >= 0

                Dim LineOfText As String
                Dim IPAddress() As String
                Dim IPAddress2() As String

                Log("Zeile wird in LineOfText geladen")
                LineOfText = IPAddresse.ReadLine()

                Log("LineOfText wird untersucht")


                If Not LineOfText = "" Then
                    If LineOfText.StartsWith(" ") Then
                        If LineOfText.Contains(".") Then

                            Log("LineOfText Split by Point")
                            IPAddress = LineOfText.Split(".")

                            Log("LineOfText Split by "" """)
                            IPAddress2 = LineOfText.Split(" ")


                            Log("Starte MAC Adress überprüfung")


                            ' This index needs at least ten spaces in the line. A shorter line
                            ' throws here, and the outer Catch ends the whole search.
                            Log("MAC Adresse: " & IPAddress2(10))
                            ' Only lines holding this text after a space are probed. The prefix is
                            ' compared with its letter case as written.
                            If LineOfText.Contains(" " & "54-84-7b") Then


                                Log("MAC Adresse gefunden")
                                Log("Baue IP Adresse")

                                IPAddress(3) = IPAddress(3).Remove(3, IPAddress(3).Length - 3)
                                IPAddress(3) = IPAddress(3).Replace(" ", "")

                                Dim LocalIP As String
                                LocalIP = IPAddress(0).Remove(0, 2) & "." & IPAddress(1) & "." & IPAddress(2) & "." & IPAddress(3)

                                Log("IPAdresse: " & LocalIP)

                                Dim URL1, URL2 As String

                                URL1 = String.Concat("http://", LocalIP, "/tunerstatus.html")
                                URL2 = String.Concat("http://", LocalIP, "/lnbsettings.html")

                                Log("URL1: " & URL1)
                                Log("URL2: " & URL2)

                                ' And, not AndAlso, so both pages are always checked. Both must
                                ' pass before the device's index page is loaded.
                                If CheckURL(URL1) And CheckURL(URL2) Then

                                    Log("URL Test Bestenanden")
                                    WebInfo.Navigate("http://" & LocalIP & "/index.html")
                                    Log("Navigiere in WEBInfo")

                                    ' DoEvents keeps the form handling messages while the page
                                    ' loads. There is no time limit, so the loop waits until the
                                    ' browser reports Complete.
                                    While WebInfo.ReadyState <> WebBrowserReadyState.Complete
                                        Application.DoEvents()
                                    End While
                                    Log("Laden abgeschlossen")

                                    Try
                                        Log("Dimensioniere INFOTable")
                                        ' Each row drops a fixed-length label prefix. Seven rows
                                        ' are required, and any failure is only logged, so that
                                        ' device gets no menu entry.
                                        Dim InfoTable() As String = WebInfo.Document.GetElementById("infotable").InnerText.Split(vbCrLf)

                                        Log("Lade Daten in Strings")
                                        Dim FirmwareVersion As String = InfoTable(0).Remove(0, 7)
                                        Dim MAC As String = InfoTable(1).Remove(0, 4)
                                        Dim IPAddresse1 As String = InfoTable(2).Remove(0, 6)
                                        Dim Firmware2 As String = InfoTable(3).Remove(0, 14)
                                        FPGA = InfoTable(4).Remove(0, 5)
                                        Dim UnitID As String = InfoTable(5).Remove(0, 8)
                                        Dim DeviceID As String = InfoTable(6).Remove(0, 10)

                                        Log("Hinzufügen zu Contextmenu")
                                        ' The entry starts with the address and two words, then a
                                        ' line break and fifteen spaces.
                                        ' ContextMenuStrip3_ItemClicked depends on this exact
                                        ' layout.
                                        ContextMenuStrip3.Items.Add(LocalIP & " Octopus NET" & vbCrLf & "               - Device ID: " & DeviceID & "   - MAC: " & MAC & "   - Firmware: " & Firmware2 & " " & FirmwareVersion)

                                    Catch ex As Exception
                                        Log("Catch")
                                    End Try

                                End If


                            End If

                        End If

                    End If
                End If


            Loop


            Dim SenderButton As Button
            SenderButton = DirectCast(sender, Button)
            ' Point (0, button height) is the button's lower-left corner, so the menu opens just
            ' below the button.
            Dim pPosition As New Point(0, SenderButton.Height)
            pPosition = SenderButton.PointToScreen(pPosition) 'Punktkoordinate vom Client auf absolute Koordinate umrechnen
            ContextMenuStrip3.Show(pPosition)

            IPAddresse.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Log("Lösche File")
        ' Runs after both success and the outer Catch, but not after the early return when arp
        ' fails.
        File.Delete((Application.StartupPath & "\IPAddress"))

    End Sub

    ''' <summary>
    ''' Splitting on single spaces makes token 0 the address. The fifteen spaces leave fourteen
    ''' empty tokens after "NET" and the line break, so "-", "Device" and "ID:" fall at indices 17
    ''' to 19 and the device ID at 20. This holds only while the address and the device ID contain
    ''' no spaces.
    ''' </summary>
    Private Sub ContextMenuStrip3_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip3.ItemClicked
        Dim s = e.ClickedItem.ToString.Split(" ")
        TextBox2.Text = s(0)
        TextBox5.Text = s(20)
    End Sub

    Private Sub ContextMenuStrip3_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip3.Opening
        ' Hides the label shown by Button2_Click once the result menu appears.
        Me.Label2.Visible = False
    End Sub

    Private Sub ToolTip1_Popup(sender As Object, e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup

    End Sub

    ''' <summary>
    ''' Checks that TextBox2 holds four dot-separated parts, each no greater than 255, before
    ''' opening it.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click


        Try
            Dim s() As String = TextBox2.Text.Split(".")

            If Not s.Count = 4 Then
                If My.Settings.language = "Deutsch" Then
                    MessageBox.Show("Bitte tragen Sie eine gültige IP Adresse zur Ihrer Octopus NET ein oder nutzen Sie die Suchfunktion !", "Keine gültige IP Adresse gefunden...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If My.Settings.language = "English" Then
                    MessageBox.Show("Please enter a valid IP Address to your Octopus NET or use the search function !", "No valid IP Address found...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                Exit Sub
            End If
            If s(0) > 255 Then
                If My.Settings.language = "Deutsch" Then
                    MessageBox.Show("Bitte tragen Sie eine gültige IP Adresse zur Ihrer Octopus NET ein oder nutzen Sie die Suchfunktion !", "Keine gültige IP Adresse gefunden...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If My.Settings.language = "English" Then
                    MessageBox.Show("Please enter a valid IP Address to your Octopus NET or use the search function !", "No valid IP Address found...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                Exit Sub
            End If
            If s(1) > 255 Then
                If My.Settings.language = "Deutsch" Then
                    MessageBox.Show("Bitte tragen Sie eine gültige IP Adresse zur Ihrer Octopus NET ein oder nutzen Sie die Suchfunktion !", "Keine gültige IP Adresse gefunden...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If My.Settings.language = "English" Then
                    MessageBox.Show("Please enter a valid IP Address to your Octopus NET or use the search function !", "No valid IP Address found...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                Exit Sub
            End If
            If s(2) > 255 Then
                If My.Settings.language = "Deutsch" Then
                    MessageBox.Show("Bitte tragen Sie eine gültige IP Adresse zur Ihrer Octopus NET ein oder nutzen Sie die Suchfunktion !", "Keine gültige IP Adresse gefunden...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If My.Settings.language = "English" Then
                    MessageBox.Show("Please enter a valid IP Address to your Octopus NET or use the search function !", "No valid IP Address found...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                Exit Sub
            End If
            If s(3) > 255 Then
                If My.Settings.language = "Deutsch" Then
                    MessageBox.Show("Bitte tragen Sie eine gültige IP Adresse zur Ihrer Octopus NET ein oder nutzen Sie die Suchfunktion !", "Keine gültige IP Adresse gefunden...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If My.Settings.language = "English" Then
                    MessageBox.Show("Please enter a valid IP Address to your Octopus NET or use the search function !", "No valid IP Address found...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Exit Sub
            End If
            If TextBox2.Text = "" Then

                If My.Settings.language = "Deutsch" Then
                    MessageBox.Show("Bitte tragen Sie eine gültige IP Adresse zur Ihrer Octopus NET ein oder nutzen Sie die Suchfunktion !", "Keine gültige IP Adresse gefunden...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If My.Settings.language = "English" Then
                    MessageBox.Show("Please enter a valid IP Address to your Octopus NET or use the search function !", "No valid IP Address found...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Exit Sub
            End If
        Catch
            If My.Settings.language = "Deutsch" Then
                MessageBox.Show("Bitte tragen Sie eine gültige IP Adresse zur Ihrer Octopus NET ein oder nutzen Sie die Suchfunktion !", "Keine gültige IP Adresse gefunden...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If My.Settings.language = "English" Then
                MessageBox.Show("Please enter a valid IP Address to your Octopus NET or use the search function !", "No valid IP Address found...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End Try

        Dim sMyProgram As Process

        sMyProgram = New Process

        With sMyProgram.StartInfo
            ' A Process started with a URL as its FileName goes through the shell, which opens it
            ' with the program registered for http.
            .FileName = "http://" & TextBox2.Text
        End With
        sMyProgram.Start()


    End Sub



    ''' <summary>
    ''' CheckedChanged fires on unchecking as well as on checking. ListView1's selection handler is
    ''' rerun only when LastListFocus says ListView1 was the last list used.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged

        If LastListFocus = "L1" Then
            ListView1_SelectedIndexChanged(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Same rule as RadioButton4: the ListView1 selection handler runs again only while "L1" is the
    ''' last list focus.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged

        If LastListFocus = "L1" Then
            ListView1_SelectedIndexChanged(sender, e)
        End If


    End Sub

    Private Sub OctopusNETMaxS8KonfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OctopusNETMaxS8KonfigurationToolStripMenuItem.Click
        Form11.ShowDialog()
    End Sub
End Class
