' Turns the channel list in ListView3 into a multicast CSV file, which can be saved, uploaded with
' OctopusNET.MultiCast.FileUpload, or both, and passes selected channels or whole transponder
' groups to LAN with a port string. Button16_Click refuses while test mode is shown. Otherwise it
' picks WriteToFileSimple or WriteToFileAdvanced from columns 18 to 21 of every row, and Dialog4
' decides between saving and uploading. WriteToFileSimple first checks the stream numbers, that
' the list is not empty and the address in TextBox2. It then walks the groups of ListView3, writes
' one quoted line per row or one per complete transponder, closes the file and uploads it if
' asked. The handlers share ListView3's rows and group headers, the address in TextBox2 and the
' AskForSaveChanges flag. My.Settings.language chooses between German and English messages.
Imports System.IO
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Math
Imports Ionic.Zip
Imports Ionic.Zlib
Imports Update
Imports OctopusNET
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends the selected channel to LAN with "4", or, when its group header contains "Complete",
    ''' every row of that group; Button13 and Button15 do the same with "3" and "5". Groups are
    ''' compared by header text, since ListViewGroup.ToString returns the Header.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        ' The flag is set before the selection is read, so it stays set even when the catch below
        ' reports that nothing was selected.
        AskForSaveChanges = True 'Change is made in Channel List

        Try
            Dim a As String
            Dim iStr As String


            ' With nothing selected, SelectedItems(0) throws, and a row outside any group has a
            ' Nothing Group, so ToString throws; both cases end in the catch with the selection
            ' message.
            iStr = ListView3.SelectedItems(0).Group.ToString 'Get Selected Group in Listview3

            If iStr.Contains("Complete") Then
                ListView3.MultiSelect = False 'Disable Multiselect in Listview3
                Dim x As Integer
                ' LAN is called once per row of the group, each time right after that row is
                ' selected, so a group of three rows gives three calls. Matching is by header
                ' text, so rows of another group with the same header are included too.
                For x = 0 To (ListView3.Items.Count - 1) Step 1 'Loop and select complete Transponder
                    a = ListView3.Items(x).Group.ToString 'Get Groupname of each listview3 entry
                    If a = iStr Then
                        ListView3.Items(x).Selected = True
                        LAN("4")
                    End If
                Next
                ListView3.MultiSelect = True 'Enable Multiselect in Listview3
                Exit Sub
            Else
                ' A single channel gets one LAN call, however many other rows are selected at the
                ' time.
                LAN("4")
            End If
        Catch
            ' Any exception in the block ends here, not only a missing selection. A message
            ' appears only when the language setting is exactly "Deutsch" or "English"; any other
            ' value shows nothing.
            If My.Settings.language = "Deutsch" Then MsgBox("Bitte wählen Sie einen Sender oder Transponder aus der rechten Liste aus !", MsgBoxStyle.Information, "LAN Port Auswahlfehler...")
            If My.Settings.language = "English" Then MsgBox("Please select a channel or transponder from the right list !", MsgBoxStyle.Information, "LAN Port Error...")
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as Button14_Click, with "3" as the LAN argument.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        AskForSaveChanges = True 'Change is made in Channel List

        Try
            Dim a As String
            Dim iStr As String

            iStr = ListView3.SelectedItems(0).Group.ToString 'Get Selected Group in Listview3

            If iStr.Contains("Complete") Then
                ListView3.MultiSelect = False 'Disable Multiselect in Listview3
                Dim x As Integer
                For x = 0 To (ListView3.Items.Count - 1) Step 1 'Loop and select complete Transponder
                    a = ListView3.Items(x).Group.ToString 'Get Groupname of each listview3 entry
                    If a = iStr Then
                        ListView3.Items(x).Selected = True
                        LAN("3")
                    End If
                Next
                ListView3.MultiSelect = True 'Enable Multiselect in Listview3
                Exit Sub
            Else
                LAN("3")
            End If
        Catch
            If My.Settings.language = "Deutsch" Then MsgBox("Bitte wählen Sie einen Sender oder Transponder aus der rechten Liste aus !", MsgBoxStyle.Information, "LAN Port Auswahlfehler...")
            If My.Settings.language = "English" Then MsgBox("Please select a channel or transponder from the right list !", MsgBoxStyle.Information, "LAN Port Error...")
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as Button14_Click, with "5" as the LAN argument.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click

        AskForSaveChanges = True 'Change is made in Channel List

        Try
            Dim a As String
            Dim iStr As String

            iStr = ListView3.SelectedItems(0).Group.ToString 'Get Selected Group in Listview3

            If iStr.Contains("Complete") Then
                ListView3.MultiSelect = False 'Disable Multiselect in Listview3
                Dim x As Integer
                For x = 0 To (ListView3.Items.Count - 1) Step 1 'Loop and select complete Transponder
                    a = ListView3.Items(x).Group.ToString 'Get Groupname of each listview3 entry
                    If a = iStr Then
                        ListView3.Items(x).Selected = True
                        LAN("5")
                    End If
                Next
                ListView3.MultiSelect = True 'Enable Multiselect in Listview3
                Exit Sub
            Else
                LAN("5")
            End If
        Catch
            If My.Settings.language = "Deutsch" Then MsgBox("Bitte wählen Sie einen Sender oder Transponder aus der rechten Liste aus !", MsgBoxStyle.Information, "LAN Port Auswahlfehler...")
            If My.Settings.language = "English" Then MsgBox("Please select a channel or transponder from the right list !", MsgBoxStyle.Information, "LAN Port Error...")
        End Try

    End Sub

    ''' <summary>
    ''' The handler is empty, so the menu opens unchanged and is never cancelled here.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click

        ' Test mode is read from Label21's visibility alone. While it is visible nothing is
        ' exported; with a language setting other than the two below, the click does nothing at
        ' all.
        If Label21.Visible = True Then
            If My.Settings.language = "Deutsch" Then MessageBox.Show("Testmodus ist derzeit aktiv. Um fortzufahren beenden Sie bitte den Testmodus.", "Testmodus aktiv...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If My.Settings.language = "English" Then MessageBox.Show("The Test-Mode is currently enabled. Please disable the test-mode before you continue.", "Test-mode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
        Else
            ' Starts False, so the simple writer is used unless some row differs from the defaults
            ' tested below.
            Dim bAdvancedWriteMode As Boolean = False

            'This complex code checks if the list contains ALL Datas that needs to be transmitt to the NET - simple or advanced
            '-------------------------------------------------------------------------------------------------------------------
            For Each LV3 As ListViewItem In ListView3.Items
                ' A single row with any of columns 18 to 21 differing from "RTP", "Auto", "6670"
                ' and "5" respectively, for example "UDP" in column 18, switches the whole export
                ' to WriteToFileAdvanced, and the loop stops at that row. Every row needs at least
                ' 22 sub-items here, as this runs outside any Try.
                If Not LV3.SubItems(18).Text = "RTP" Or Not LV3.SubItems(19).Text = "Auto" Or Not LV3.SubItems(20).Text = "6670" Or Not LV3.SubItems(21).Text = "5" Then bAdvancedWriteMode = True : Exit For
            Next
            '-------------------------------------------------------------------------------------------------------------------

            Dim result As DialogResult = Dialog4.ShowDialog

            ' OK saves only, Yes saves and uploads, and Abort uploads only. Any other dialog
            ' result, such as Cancel from the close box, exports nothing.
            Select Case result

                Case DialogResult.OK

                    If bAdvancedWriteMode = True Then WriteToFileAdvanced(False, True)
                    If bAdvancedWriteMode = False Then WriteToFileSimple(False, True)

                Case DialogResult.Yes

                    ' With both flags set, the file chosen in the save dialog is the one that gets
                    ' uploaded.
                    If bAdvancedWriteMode = True Then WriteToFileAdvanced(True, True)
                    If bAdvancedWriteMode = False Then WriteToFileSimple(True, True)

                Case DialogResult.Abort

                    ' Upload only: WriteToFileSimple then writes mclist.csv in the application
                    ' folder and uploads that, with no dialog shown.
                    If bAdvancedWriteMode = True Then WriteToFileAdvanced(True, False)
                    If bAdvancedWriteMode = False Then WriteToFileSimple(True, False)

            End Select


        End If

    End Sub

    ''' <summary>
    ''' Cuts a run of colons that empty PID fields leave between two values to one colon, so
    ''' "P100::200" becomes "P100:200". Runs at the end of a field (before a quote) stay for the
    ''' writers' own removal. Used by WriteToFileSimple and WriteToFileAdvanced.
    ''' </summary>
    Private Shared Function OneColonBetweenPids(ByVal line As String) As String
        ' The negative lookahead rejects a match followed by a colon, so the greedy quantifier
        ' cannot stop partway through a run. A run is cut only when the character after its last
        ' colon is neither a colon nor a quote, so a run before a comma, for example inside a
        ' title, is cut as well.
        Return System.Text.RegularExpressions.Regex.Replace(line, ":{2,}(?![:""])", ":")
    End Function

    ''' <summary>
    ''' Writes one quoted CSV line per row, or one per complete group, to the saved or default path,
    ''' then uploads when Upload is True. path is assigned only when Upload or Save is True; each
    ''' call in Button16_Click passes at least one True.
    ''' </summary>
    Private Sub WriteToFileSimple(ByVal Upload As Boolean, ByVal Save As Boolean)

        For Each group As ListViewItem In ListView3.Items
            ' Column 0 holds the stream number; a row numbered 13 aborts the export before any
            ' file is opened, while 12 passes. CDbl throws on text that is not a number, and
            ' nothing here catches it.
            If CDbl(group.SubItems(0).Text) > 12 Then
                If My.Settings.language = "Deutsch" Then MsgBox("Die Anzahl von 12 Streams wurde überschritten. Die Maximale Anzahl an Multicast Streams liegt derzeit bei 12 Streams ! Reduzieren Sie die Liste auf max. 12 Streams, die Anzahl der Streams können Sie in der ersten Spalte ""Nr."" ablesen...", MsgBoxStyle.Critical, "Die Anzahl an verfügbaren Streams wurde überschritten...")
                If My.Settings.language = "English" Then MsgBox("The number of 12 streams was exceeded. The maximum number of multicast streams is currently at 12 stream! Reduce the list to max. 12 streams, the number of streams you can in the first column "" No. "" read ...", MsgBoxStyle.Critical, "The number of available streams was exceeded ...")
                Exit Sub
            End If
        Next


        ' On an empty list the loop above has no effect, so this is the check that stops an export
        ' with no rows.
        If ListView3.Items.Count = 0 Then
            If My.Settings.language = "Deutsch" Then MsgBox("Keine Daten zum Speichern vorhanden !", MsgBoxStyle.Information, "Keine Daten...")
            If My.Settings.language = "English" Then MsgBox("No Datas was entered !", MsgBoxStyle.Information, "No Datas...")

            Exit Sub

        Else

        End If
        Dim path As String
        ' Any "x" anywhere in the address text stops the export, even when only saving, since the
        ' address also forms the suggested file name.
        If TextBox2.Text.Contains("x") Then
            If My.Settings.language = "Deutsch" Then MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", MsgBoxStyle.Information, "Falsche IP Adresse für Octopus NET")
            If My.Settings.language = "English" Then MsgBox("Please enter a value IP Adress of the Octopus NET !", MsgBoxStyle.Information, "Error in IP Adress of Octopus NET")
            Exit Sub
        Else
        End If

        ' Upload without Save writes to a fixed mclist.csv in the application folder, which is
        ' replaced on every such export.
        If Upload = True And Save = False Then
            path = Application.StartupPath & "\mclist.csv"
        Else
        End If

        If Save = True Then
            With SaveFileDialog1
                .FileName = TextBox2.Text & " - Octopus NET Multicast" & ".csv"
                .Filter = "MultiCast CSV Datei (*.csv)|*.csv|Alle Dateien (*.*)|*.*"
                .Title = "Octopus NET Multicast Liste Speichern für Octopus Net" & TextBox2.Text
                .InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
            End With
            Dim result As System.Windows.Forms.DialogResult = SaveFileDialog1.ShowDialog()
            ' The name is read before the result is checked, but any result other than OK exits,
            ' so it is only used after OK.
            path = SaveFileDialog1.FileName()
            If result = Windows.Forms.DialogResult.OK Then
            Else
                Exit Sub
            End If
        Else
        End If

        ' StreamWriter(path) creates the file or overwrites an existing one; the writer stays open
        ' until the Close after both loops.
        Dim sw As StreamWriter = New StreamWriter(path)

        Dim bCompleteTrans As Boolean

        Dim sDVBFrequ As String
        Dim sDVBSrc As String
        Dim sDVBMsys As String
        Dim sDVBSR As String

        Dim sDVBTrans_PidYT As String
        Dim sDVBTrans_PidVI As String
        Dim sDVBTrans_PidAU As String
        Dim sDVBTrans_TeHa As String

        Dim sDVBTrans_PidSX As String

        Dim sDVBTrans_CINr As String
        Dim sDVBTrans_CA As String

        Dim sCI As String

        Dim sPrev As String = "" 'Combined Transponder strings

        Dim sLanPorts As String
        Dim sTitle As String
        ' Header of the group whose request line was written last. It separates a group's first
        ' row, which gets the full tuning request, from its later rows, which get "-". It starts
        ' as Nothing, which differs from every non-empty header.
        Dim sLastGroup As String 'Last written group
        Dim sCiPmt As String
        Dim sPlp As String


        ' Each data line below has four quoted fields in this order: title, tuning request, PID
        ' list and LAN ports.
        sw.WriteLine("TITLE,REQUEST,PIDS,LANPORTS")

        ' Rows are visited group by group in the order of ListView3.Groups, not in list order, so
        ' rows outside any group are never written.
        For intGroups As Integer = 0 To ListView3.Groups.Count - 1 'Loop trough each group of listview

            For Each LV3G As ListViewItem In ListView3.Groups(intGroups).Items 'Check if complete Group is 

                sPrev = "" 'Combined Transponder strings
                sCiPmt = "" 'Combined Trans strings
                ' Reset for every row so that a CI choice from an earlier group cannot carry over.
                sCI = Nothing 'Selected CI Port
                ' This pass over the whole group repeats for every row and gives the same result
                ' each time. It collects column 8 of each row whose column 17 names a CI choice,
                ' and sCI keeps the last such choice: rows "CI 2"/101 and then "Auto CI"/202 give
                ' sPrev "101,202" and sCI "Auto CI".
                For Each LV3GI As ListViewItem In ListView3.Groups(intGroups).Items

                    If LV3GI.SubItems(17).Text = "Auto CI" Or LV3GI.SubItems(17).Text = "CI 1" Or LV3GI.SubItems(17).Text = "CI 2" Or LV3GI.SubItems(17).Text = "CI 3" Or LV3GI.SubItems(17).Text = "CI 4" Then
                        sCI = LV3GI.SubItems(17).Text
                        sPrev = (sPrev & LV3GI.SubItems(8).Text & ",")
                    Else
                    End If

                Next

                If sPrev.Length > 0 Then
                    ' Drops the trailing comma left by the loop, so "101,202," becomes "101,202".
                    sPrev = sPrev.Remove(sPrev.Length - 1, 1)
                Else
                End If

                ' The x_pmt part is added only when some row of the group chose a CI; otherwise
                ' the request has no CI part at all.
                If sPrev = "" Then
                    sCiPmt = ""
                Else
                    sCiPmt = sCiPmt + "&x_pmt=" & sPrev
                End If

                ' Only CI 1 to CI 4 add an x_ci number. With "Auto CI" as the last choice the
                ' request carries x_pmt alone, so the example above gives "&x_pmt=101,202".
                If sCI = "CI 1" Then
                    sCiPmt = sCiPmt & "&x_ci=1"
                Else
                End If
                If sCI = "CI 2" Then
                    sCiPmt = sCiPmt & "&x_ci=2"
                Else
                End If
                If sCI = "CI 3" Then
                    sCiPmt = sCiPmt & "&x_ci=3"
                Else
                End If
                If sCI = "CI 4" Then
                    sCiPmt = sCiPmt & "&x_ci=4"
                Else
                End If
                If sCI = "FTA" Then
                    sCiPmt = sCiPmt & ""
                Else
                End If

                ' A group whose header contains "Complete" is written as one whole-transponder
                ' line with "Pall" instead of one line per channel.
                If LV3G.Group.ToString.Contains("Complete") Then
                    bCompleteTrans = True
                Else
                    bCompleteTrans = False
                End If

                ' sTitle is the group header and is used only for comparison with sLastGroup; the
                ' written TITLE comes from column 1, or from the frequency for a complete group.
                sTitle = LV3G.Group.ToString
                ' The source is the text of column 2 before the first "-", with spaces removed, so
                ' "1 - Sat" gives "1"; without a "-" the whole text, minus spaces, is used.
                Dim splits() As String = Split(LV3G.SubItems(2).Text, "-", 2)

                splits(0) = splits(0).Replace(" ", "")


                sDVBSrc = splits(0)
                sDVBMsys = LV3G.SubItems(5).Text
                sDVBFrequ = LV3G.SubItems(3).Text
                sDVBSR = LV3G.SubItems(6).Text
                sPlp = LV3G.SubItems(14).Text

                ' Column 4 becomes pol for dvbs, mtype for dvbc and bw for dvbt and dvbt2 in the
                ' requests below.
                sDVBTrans_PidYT = LV3G.SubItems(4).Text
                ' Contains("dvbt") also matches "dvbt2". The three checks run one after another,
                ' but none of their results matches a later test, so a value is remapped at most
                ' once: "2" becomes "8", "1" becomes "7" and "3" becomes "5", and any other value
                ' passes through.
                If sDVBTrans_PidYT = "2" And sDVBMsys.Contains("dvbt") Then
                    sDVBTrans_PidYT = "8"
                Else
                End If


                If sDVBTrans_PidYT = "1" And sDVBMsys.Contains("dvbt") Then
                    sDVBTrans_PidYT = "7"
                Else
                End If

                If sDVBTrans_PidYT = "3" And sDVBMsys.Contains("dvbt") Then
                    sDVBTrans_PidYT = "5"
                Else
                End If

                sDVBTrans_PidVI = LV3G.SubItems(7).Text
                sDVBTrans_PidAU = LV3G.SubItems(8).Text
                sDVBTrans_TeHa = LV3G.SubItems(9).Text

                If LV3G.SubItems(22).Text <> "N/A" Then
                    ' The value carries its own trailing colon so that the CA list can follow it
                    ' in the PID field; "N/A" adds nothing.
                    sDVBTrans_PidSX = LV3G.SubItems(22).Text & ":"
                Else
                    sDVBTrans_PidSX = ""
                End If

                sDVBTrans_CINr = LV3G.SubItems(10).Text
                ' CA values are comma separated here and are turned into colon separated PIDs
                ' later, so "1,2" ends up as "1:2".
                sDVBTrans_CA = LV3G.SubItems(11).Text
                If sDVBTrans_CA = "N/A" Then sDVBTrans_CA = ""

                sLanPorts = LV3G.SubItems(12).Text
                ' "IGMP v3" stands for no port list, so the LANPORTS field is written empty.
                If sLanPorts = "IGMP v3" Then sLanPorts = ""

                ' Any text that contains a digit from 1 to 5 is rebuilt as "L" followed by those
                ' digits in ascending order, each once and joined by colons, whatever their order
                ' or separators, so "3,1" becomes "L1:3". Text without such digits is written
                ' unchanged.
                If sLanPorts.Contains("1") Or sLanPorts.Contains("2") Or sLanPorts.Contains("3") Or sLanPorts.Contains("4") Or sLanPorts.Contains("5") Then 'Combine IGMP V2 Interfaces
                    Dim Iface As String
                    Iface = "L"
                    If sLanPorts.Contains("1") Then Iface = Iface & "1:"
                    If sLanPorts.Contains("2") Then Iface = Iface & "2:"
                    If sLanPorts.Contains("3") Then Iface = Iface & "3:"
                    If sLanPorts.Contains("4") Then Iface = Iface & "4:"
                    If sLanPorts.Contains("5") Then Iface = Iface & "5:"
                    ' Removes the colon after the last digit; at least one digit was found, so
                    ' there is always a colon to remove.
                    Iface = Iface.Remove(Iface.Length - 1, 1)
                    sLanPorts = Iface
                End If

                ' Select Case True takes the first case whose condition holds. dvbs uses Contains,
                ' so "dvbs2" lands there too, while the other three need an exact match; rows with
                ' any other msys are not written at all.
                Select Case True

                    Case sDVBMsys.Contains("dvbs")

                        ' In a non-complete group, the first row gets the full tuning request and
                        ' later rows get "-" in the REQUEST field, so three rows give one request
                        ' line and two "-" lines. Groups are told apart by header text only, so
                        ' two groups with the same header share one request line.
                        If bCompleteTrans = False Then

                            If sLastGroup = sTitle Then
                                ' Example: VI 100, AU empty, TeHa 300 and the rest empty build
                                ' "P100::300::". OneColonBetweenPids turns this into "P100:300::",
                                ' and the removals below give "P100:300".
                                Dim strPrev As String = ("""" & LV3G.SubItems(1).Text & """" & "," & """" & "-" & """" & "," & """" & "P" & sDVBTrans_PidVI & ":" & sDVBTrans_PidAU & ":" & sDVBTrans_TeHa & ":" & sDVBTrans_CINr & ":" & sDVBTrans_PidSX & sDVBTrans_CA.Replace(",", ":") & """" & "," & """" & sLanPorts & """")
                                strPrev = OneColonBetweenPids(strPrev)
                                If strPrev.Contains("::::::") Then strPrev = strPrev.Replace("::::::", "")
                                If strPrev.Contains(":::::") Then strPrev = strPrev.Replace(":::::", "")
                                If strPrev.Contains("::::") Then strPrev = strPrev.Replace("::::", "")
                                If strPrev.Contains(":::") Then strPrev = strPrev.Replace(":::", "")
                                ' A run of colons left by empty fields between two values is first
                                ' cut to one colon, so "P100::200" becomes "P100:200". The runs
                                ' left, at the end of a field, are removed longest first, so a run
                                ' of three colons vanishes whole instead of leaving a stray colon.
                                ' For example, "P100:200:::" becomes "P100:200". The whole line is
                                ' affected, title included; single colons such as "L1:3" are kept.
                                If strPrev.Contains("::") Then strPrev = strPrev.Replace("::", "")
                                sw.WriteLine(strPrev)
                            Else
                            End If

                            ' Runs only when the If above did not, because sLastGroup changes only
                            ' inside this branch.
                            If sLastGroup <> sTitle Or sLastGroup Is Nothing Then
                                ' With title Ch, src 1, freq 11494, msys dvbs2, sr 22000, column 4
                                ' value h, no CI, PIDs 100 and 200 and ports "L1", the written
                                ' line is
                                ' "Ch","?src=1&freq=11494&msys=dvbs2&sr=22000&pol=h","P100:200","L1".
                                Dim sLog As String = ("""" & LV3G.SubItems(1).Text & """" & "," & """" & "?src=" & sDVBSrc & "&freq=" & sDVBFrequ & "&msys=" & sDVBMsys & "&sr=" & sDVBSR & "&pol=" & sDVBTrans_PidYT & sCiPmt & """" & "," & """" & "P" & sDVBTrans_PidVI & ":" & sDVBTrans_PidAU & ":" & sDVBTrans_TeHa & ":" & sDVBTrans_CINr & ":" & sDVBTrans_PidSX & sDVBTrans_CA.Replace(",", ":") & """" & "," & """" & sLanPorts & """")
                                sLog = OneColonBetweenPids(sLog)
                                If sLog.Contains("::::::") Then sLog = sLog.Replace("::::::", "")
                                If sLog.Contains(":::::") Then sLog = sLog.Replace(":::::", "")
                                If sLog.Contains("::::") Then sLog = sLog.Replace("::::", "")
                                If sLog.Contains(":::") Then sLog = sLog.Replace(":::", "")
                                If sLog.Contains("::") Then sLog = sLog.Replace("::", "")
                                sw.WriteLine(sLog)

                                ' Recording the header here is what sends the later rows of the
                                ' same group into the "-" branch.
                                sLastGroup = LV3G.Group.ToString
                            Else
                            End If
                        Else
                        End If


                        If bCompleteTrans = True Then

                            If sLastGroup = sTitle Then
                                ' The first row of a complete group writes its line, and every
                                ' later row leaves here. Exit For ends only the loop over this
                                ' group's rows, so the export goes on with the next group.
                                Exit For
                            Else
                            End If
                            ' A complete group at frequency 11494 is titled "Transponder: 11494"
                            ' with the PID field "Pall". No PID list is joined here, so
                            ' OneColonBetweenPids is not applied, but the colon removals still run
                            ' over the whole line.
                            Dim sLog As String = ("""" & "Transponder: " & sDVBFrequ & """" & "," & """" & "?src=" & sDVBSrc & "&freq=" & sDVBFrequ & "&msys=" & sDVBMsys & "&sr=" & sDVBSR & "&pol=" & sDVBTrans_PidYT & sCiPmt & """" & "," & """" & "Pall" & """" & "," & """" & sLanPorts & """")
                            If sLog.Contains("::::::") Then sLog = sLog.Replace("::::::", "")
                            If sLog.Contains(":::::") Then sLog = sLog.Replace(":::::", "")
                            If sLog.Contains("::::") Then sLog = sLog.Replace("::::", "")
                            If sLog.Contains(":::") Then sLog = sLog.Replace(":::", "")
                            If sLog.Contains("::") Then sLog = sLog.Replace("::", "")
                            sw.WriteLine(sLog)

                            sLastGroup = LV3G.Group.ToString
                        Else
                        End If

                    ' dvbc sends no src and uses mtype in place of pol; apart from that it follows
                    ' the dvbs branch line for line.
                    Case sDVBMsys = "dvbc"

                        If bCompleteTrans = False Then

                            If sLastGroup = sTitle Then
                                Dim strPrev As String = ("""" & LV3G.SubItems(1).Text & """" & "," & """" & "-" & """" & "," & """" & "P" & sDVBTrans_PidVI & ":" & sDVBTrans_PidAU & ":" & sDVBTrans_TeHa & ":" & sDVBTrans_CINr & ":" & sDVBTrans_PidSX & sDVBTrans_CA.Replace(",", ":") & """" & "," & """" & sLanPorts & """")
                                strPrev = OneColonBetweenPids(strPrev)
                                If strPrev.Contains("::::::") Then strPrev = strPrev.Replace("::::::", "")
                                If strPrev.Contains(":::::") Then strPrev = strPrev.Replace(":::::", "")
                                If strPrev.Contains("::::") Then strPrev = strPrev.Replace("::::", "")
                                If strPrev.Contains(":::") Then strPrev = strPrev.Replace(":::", "")
                                If strPrev.Contains("::") Then strPrev = strPrev.Replace("::", "")
                                sw.WriteLine(strPrev)
                            Else
                            End If

                            If sLastGroup <> sTitle Or sLastGroup Is Nothing Then
                                Dim sLog As String = ("""" & LV3G.SubItems(1).Text & """" & "," & """" & "?freq=" & sDVBFrequ & "&msys=" & sDVBMsys & "&sr=" & sDVBSR & "&mtype=" & sDVBTrans_PidYT & sCiPmt & """" & "," & """" & "P" & sDVBTrans_PidVI & ":" & sDVBTrans_PidAU & ":" & sDVBTrans_TeHa & ":" & sDVBTrans_CINr & ":" & sDVBTrans_PidSX & sDVBTrans_CA.Replace(",", ":") & """" & "," & """" & sLanPorts & """")
                                sLog = OneColonBetweenPids(sLog)
                                If sLog.Contains("::::::") Then sLog = sLog.Replace("::::::", "")
                                If sLog.Contains(":::::") Then sLog = sLog.Replace(":::::", "")
                                If sLog.Contains("::::") Then sLog = sLog.Replace("::::", "")
                                If sLog.Contains(":::") Then sLog = sLog.Replace(":::", "")
                                If sLog.Contains("::") Then sLog = sLog.Replace("::", "")
                                sw.WriteLine(sLog)

                                sLastGroup = LV3G.Group.ToString
                            Else
                            End If
                        Else
                        End If


                        If bCompleteTrans = True Then

                            If sLastGroup = sTitle Then
                                Exit For
                            Else
                            End If

                            Dim sLog As String = ("""" & "Transponder: " & sDVBFrequ & """" & "," & """" & "?freq=" & sDVBFrequ & "&msys=" & sDVBMsys & "&sr=" & sDVBSR & "&mtype=" & sDVBTrans_PidYT & sCiPmt & """" & "," & """" & "Pall" & """" & "," & """" & sLanPorts & """")
                            If sLog.Contains("::::::") Then sLog = sLog.Replace("::::::", "")
                            If sLog.Contains(":::::") Then sLog = sLog.Replace(":::::", "")
                            If sLog.Contains("::::") Then sLog = sLog.Replace("::::", "")
                            If sLog.Contains(":::") Then sLog = sLog.Replace(":::", "")
                            If sLog.Contains("::") Then sLog = sLog.Replace("::", "")
                            sw.WriteLine(sLog)

                            sLastGroup = LV3G.Group.ToString
                        Else
                        End If

                    ' dvbt sends freq, bw and msys only; bw is the remapped column 4 value, so a
                    ' row with "2" there gets "&bw=8".
                    Case sDVBMsys = "dvbt"

                        If bCompleteTrans = False Then

                            If sLastGroup = sTitle Then
                                Dim strPrev As String = ("""" & LV3G.SubItems(1).Text & """" & "," & """" & "-" & """" & "," & """" & "P" & sDVBTrans_PidVI & ":" & sDVBTrans_PidAU & ":" & sDVBTrans_TeHa & ":" & sDVBTrans_CINr & ":" & sDVBTrans_PidSX & sDVBTrans_CA.Replace(",", ":") & """" & "," & """" & sLanPorts & """")
                                strPrev = OneColonBetweenPids(strPrev)
                                If strPrev.Contains("::::::") Then strPrev = strPrev.Replace("::::::", "")
                                If strPrev.Contains(":::::") Then strPrev = strPrev.Replace(":::::", "")
                                If strPrev.Contains("::::") Then strPrev = strPrev.Replace("::::", "")
                                If strPrev.Contains(":::") Then strPrev = strPrev.Replace(":::", "")
                                If strPrev.Contains("::") Then strPrev = strPrev.Replace("::", "")
                                sw.WriteLine(strPrev)
                            Else
                            End If

                            If sLastGroup <> sTitle Or sLastGroup Is Nothing Then
                                Dim sLog As String = ("""" & LV3G.SubItems(1).Text & """" & "," & """" & "?freq=" & sDVBFrequ & "&bw=" & sDVBTrans_PidYT & "&msys=" & sDVBMsys & sCiPmt & """" & "," & """" & "P" & sDVBTrans_PidVI & ":" & sDVBTrans_PidAU & ":" & sDVBTrans_TeHa & ":" & sDVBTrans_CINr & ":" & sDVBTrans_PidSX & sDVBTrans_CA.Replace(",", ":") & """" & "," & """" & sLanPorts & """")
                                sLog = OneColonBetweenPids(sLog)
                                If sLog.Contains("::::::") Then sLog = sLog.Replace("::::::", "")
                                If sLog.Contains(":::::") Then sLog = sLog.Replace(":::::", "")
                                If sLog.Contains("::::") Then sLog = sLog.Replace("::::", "")
                                If sLog.Contains(":::") Then sLog = sLog.Replace(":::", "")
                                If sLog.Contains("::") Then sLog = sLog.Replace("::", "")
                                sw.WriteLine(sLog)

                                sLastGroup = LV3G.Group.ToString
                            Else
                            End If
                        Else
                        End If

                        If bCompleteTrans = True Then

                            If sLastGroup = sTitle Then
                                Exit For
                            Else
                            End If
                            Dim sLog As String = ("""" & "Transponder: " & sDVBFrequ & """" & "," & """" & "?freq=" & sDVBFrequ & "&bw=" & sDVBTrans_PidYT & "&msys=" & sDVBMsys & sCiPmt & """" & "," & """" & "Pall" & """" & "," & """" & sLanPorts & """")
                            If sLog.Contains("::::::") Then sLog = sLog.Replace("::::::", "")
                            If sLog.Contains(":::::") Then sLog = sLog.Replace(":::::", "")
                            If sLog.Contains("::::") Then sLog = sLog.Replace("::::", "")
                            If sLog.Contains(":::") Then sLog = sLog.Replace(":::", "")
                            If sLog.Contains("::") Then sLog = sLog.Replace("::", "")
                            sw.WriteLine(sLog)

                            sLastGroup = LV3G.Group.ToString
                        Else
                        End If

                    ' dvbt2 adds the plp value from column 14 to the dvbt request, on the full
                    ' line and on the whole-transponder line alike.
                    Case sDVBMsys = "dvbt2"

                        If bCompleteTrans = False Then

                            If sLastGroup = sTitle Then
                                Dim strPrev As String = ("""" & LV3G.SubItems(1).Text & """" & "," & """" & "-" & """" & "," & """" & "P" & sDVBTrans_PidVI & ":" & sDVBTrans_PidAU & ":" & sDVBTrans_TeHa & ":" & sDVBTrans_CINr & ":" & sDVBTrans_PidSX & sDVBTrans_CA.Replace(",", ":") & """" & "," & """" & sLanPorts & """")
                                strPrev = OneColonBetweenPids(strPrev)
                                If strPrev.Contains("::::::") Then strPrev = strPrev.Replace("::::::", "")
                                If strPrev.Contains(":::::") Then strPrev = strPrev.Replace(":::::", "")
                                If strPrev.Contains("::::") Then strPrev = strPrev.Replace("::::", "")
                                If strPrev.Contains(":::") Then strPrev = strPrev.Replace(":::", "")
                                If strPrev.Contains("::") Then strPrev = strPrev.Replace("::", "")
                                sw.WriteLine(strPrev)
                            Else
                            End If

                            If sLastGroup <> sTitle Or sLastGroup Is Nothing Then
                                Dim sLog As String = ("""" & LV3G.SubItems(1).Text & """" & "," & """" & "?freq=" & sDVBFrequ & "&bw=" & sDVBTrans_PidYT & "&msys=" & sDVBMsys & "&plp=" & sPlp & sCiPmt & """" & "," & """" & "P" & sDVBTrans_PidVI & ":" & sDVBTrans_PidAU & ":" & sDVBTrans_TeHa & ":" & sDVBTrans_CINr & ":" & sDVBTrans_PidSX & sDVBTrans_CA.Replace(",", ":") & """" & "," & """" & sLanPorts & """")
                                sLog = OneColonBetweenPids(sLog)
                                If sLog.Contains("::::::") Then sLog = sLog.Replace("::::::", "")
                                If sLog.Contains(":::::") Then sLog = sLog.Replace(":::::", "")
                                If sLog.Contains("::::") Then sLog = sLog.Replace("::::", "")
                                If sLog.Contains(":::") Then sLog = sLog.Replace(":::", "")
                                If sLog.Contains("::") Then sLog = sLog.Replace("::", "")
                                sw.WriteLine(sLog)

                                sLastGroup = LV3G.Group.ToString
                            Else
                            End If
                        Else
                        End If


                        If bCompleteTrans = True Then

                            If sLastGroup = sTitle Then
                                Exit For
                            Else
                            End If
                            Dim sLog As String = ("""" & "Transponder: " & sDVBFrequ & """" & "," & """" & "?freq=" & sDVBFrequ & "&bw=" & sDVBTrans_PidYT & "&msys=" & sDVBMsys & "&plp=" & sPlp & sCiPmt & """" & "," & """" & "Pall" & """" & "," & """" & sLanPorts & """")
                            If sLog.Contains("::::::") Then sLog = sLog.Replace("::::::", "")
                            If sLog.Contains(":::::") Then sLog = sLog.Replace(":::::", "")
                            If sLog.Contains("::::") Then sLog = sLog.Replace("::::", "")
                            If sLog.Contains(":::") Then sLog = sLog.Replace(":::", "")
                            If sLog.Contains("::") Then sLog = sLog.Replace("::", "")
                            sw.WriteLine(sLog)

                            sLastGroup = LV3G.Group.ToString
                        Else
                        End If



                End Select

            Next
        Next

        ' Closing flushes the buffered lines to disk; it has to come before the upload so that the
        ' uploaded file is complete.
        sw.Close()

        ' With Upload False, FileUpload is not called and the file stays only where it was saved.
        If Upload = True Then
            ' Passes the path of the file just written, either chosen in the dialog or mclist.csv,
            ' together with the address from TextBox2.
            OctopusNET.MultiCast.FileUpload(path, TextBox2.Text)
        Else
        End If

    End Sub


End Class
