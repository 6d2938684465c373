' Builds the receiver's multicast stream table from the rows of ListView3 and writes it as CSV, to
' mclist.csv in the program folder for upload or to a file the user picks, and saves the list as a
' project file. WriteToFileAdvanced checks the list, picks the output path, then walks ListView3
' group by group. Each group opens one line with the tuning query, followed by lines with "-" as
' request for the group's other services, or gets a single "Transponder" line when its header
' contains "Complete". Two values carry over between rows: lastGroup decides whether a row opens a
' new request, and ANZAHL numbers automatic addresses for the whole call.
' ComboBox2_SelectedIndexChanged writes the "N - " source prefix into column 2, which the export
' splits back into the src parameter.
Imports System.Net.Mail
Imports System.Drawing
Imports System.IO
Imports Bitfrickler.Windows.Forms.ListViewEx
Imports System.Xml.XPath
Imports System.Net.Mime.MediaTypeNames

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Public ID As String

    ''' <summary>
    ''' Its text is the device ID, used as the second octet of automatic multicast addresses of the
    ''' form "239.&lt;ID&gt;.2.&lt;n&gt;".
    ''' </summary>
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox

#Region "Save Functions"

    ''' <summary>
    ''' Upload with Save False writes mclist.csv next to the program, Save True asks for a file
    ''' through SaveFileDialog1, and Upload True then passes the written path to
    ''' OctopusNET.MultiCast.FileUpload. At least one flag must be True, because Path is assigned
    ''' only in those two branches before the StreamWriter opens it. Values come from fixed
    ''' ListView3 columns: 1 for TITLE, 12 for LANPORTS, 18 for PROTO, 19 for IP, 20 for PORT and 21
    ''' for TTL. Reordering the columns therefore changes the output.
    ''' </summary>
    Private Sub WriteToFileAdvanced(ByVal Upload As Boolean, ByVal Save As Boolean)
        Dim Path As String
        ' Counter for "Auto" addresses. It starts at 1 on every call and is shared by all rows, so
        ' each automatic address in one export gets its own last octet.
        Dim ANZAHL As Integer = 1

        'Test-Programm der Anzahl an Streams, abricht bei größer 12
        For Each lvi As ListViewItem In ListView3.Items

            ' Column 0 holds the running stream number. Late binding converts its text to a number
            ' for this comparison, so "13" stops the export before any file is opened, and
            ' non-numeric text raises an InvalidCastException.
            If lvi.SubItems(0).Text > 12 Then

                If My.Settings.language = "Deutsch" Then MsgBox("Die Anzahl von 12 Streams wurde überschritten. Die Maximale Anzahl an Multicast Streams liegt derzeit bei 12 Streams ! Reduzieren Sie die Liste auf max. 12 Streams, die Anzahl der Streams können Sie in der ersten Spalte ""Nr."" ablesen...", MsgBoxStyle.Critical, "Die Anzahl an verfügbaren Streams wurde überschritten...")
                If My.Settings.language = "English" Then MsgBox("The number of 12 streams was exceeded. The maximum number of multicast streams is currently at 12 stream! Reduce the list to max. 12 streams, the number of streams you can in the first column "" No. "" read ...", MsgBoxStyle.Critical, "The number of available streams was exceeded ...")
                Exit Sub

            End If

        Next


        ' Unlike the checks around it, an empty device ID only shows a notice, and the export goes
        ' on.
        If TextBox5.Text = "" And My.Settings.language = "Deutsch" Then MsgBox("Bitte geben Sie die Device ID der Octopus Net in dem dafür vorgesehendem Feld an ! Die Device ID finden sie auf der Startseite der Octopus NET", MsgBoxStyle.Information, "Keine Device ID für Octopus NET")
        If TextBox5.Text = "" And My.Settings.language = "English" Then MsgBox("Please enter Device ID of the Octopus NET ! The Device ID you find on the Mainpage on the Octopus NET Site", MsgBoxStyle.Information, "Error in Device ID of Octopus NET")

        ' An empty list leaves before any dialog opens or any file is created.
        If ListView3.Items.Count = 0 Then
            If My.Settings.language = "Deutsch" Then MsgBox("Keine Daten zum Speichern vorhanden !", MsgBoxStyle.Information, "Keine Daten...")
            If My.Settings.language = "English" Then MsgBox("No Datas was entered !", MsgBoxStyle.Information, "No Datas...")
            Exit Sub
        End If


        ' Any "x" in the IP text counts as an unfinished address and stops the export. The same
        ' text later goes into the default file name and the upload call.
        If TextBox2.Text.Contains("x") Then
            If My.Settings.language = "Deutsch" Then MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", MsgBoxStyle.Information, "Falsche IP Adresse für Octopus NET")
            If My.Settings.language = "English" Then MsgBox("Please enter a value IP Adress of the Octopus NET !", MsgBoxStyle.Information, "Error in IP Adress of Octopus NET")
            Exit Sub
        End If

        ' With both flags True the dialog below sets the path, so the upload sends the chosen file
        ' and not mclist.csv.
        If Upload = True And Save = False Then
            Path = System.Windows.Forms.Application.StartupPath & "\" & "mclist.csv"
        End If

        If Save = True Then
            With SaveFileDialog1
                .FileName = TextBox2.Text & " - Octopus NET Multicast.csv"
                .Filter = "MultiCast CSV Datei (*.csv)|*.csv|Alle Dateien (*.*)|*.*"
                .Title = "Octopus NET Multicast Liste Speichern für Octopus Net" & TextBox2.Text
                .InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
            End With

            Dim result = SaveFileDialog1.ShowDialog()

            ' The name is read before the result is checked. On cancel the method leaves before
            ' Path is used, so nothing is written.
            Path = SaveFileDialog1.FileName

            If result <> Windows.Forms.DialogResult.OK Then Exit Sub
        End If

        ' Creates or overwrites the file at Path. It stays open until the Close after the group
        ' loop.
        Dim objWriter As New System.IO.StreamWriter(Path)

        Dim group As Boolean
        Dim sender As String = ""
        Dim transponder As String()
        Dim src As String
        Dim frequenz As String
        Dim origDVBS2 As String
        Dim symrate As String
        Dim polachse As String
        Dim puls As String
        Dim vpid As String
        Dim apid As String
        Dim tpid As String
        Dim lang As String
        Dim port As String
        Dim ttl As String
        Dim addr As String
        Dim Ci2 As String
        Dim plp As String
        Dim pids As String
        Dim proto As String
        Dim lanports As String
        Dim CiPmt As String
        Dim lastGroup As String
        Dim REQUEST As String


        ' Every line below has these eight fields in this order. PORT and TTL are written without
        ' quotes and all other fields inside double quotes.
        objWriter.WriteLine("TITLE,REQUEST,PIDS,PROTO,IP,PORT,TTL,LANPORTS")

        ' Output follows the order of ListView3.Groups, and within a group the order of that
        ' group's Items collection.
        For i = 0 To ListView3.Groups.Count - 1 Step 1

            ' Reset for each group so that CI settings of one group never reach the next group's
            ' request line.
            sender = ""
            CiPmt = ""
            Ci2 = ""

            'CI 1 - Add Pmid to Link

            For Each lvii As ListViewItem In ListView3.Groups.Item(i).Items
                ' For every row, the whole group is scanned again. Each member whose column 17 is
                ' "Auto CI" or "CI 1" to "CI 4" adds its column 8 value and a comma, and Ci2 ends
                ' up with the CI value of the last such member. Example: members "101" and "102",
                ' both on "CI 1", give "101,102," and Ci2 "CI 1".
                For Each item As ListViewItem In ListView3.Groups.Item(i).Items

                    If item.SubItems(17).Text = "Auto CI" Or item.SubItems(17).Text = "CI 1" Or item.SubItems(17).Text = "CI 2" Or item.SubItems(17).Text = "CI 3" Or item.SubItems(17).Text = "CI 4" Then
                        Ci2 = item.SubItems(17).Text
                        sender = sender & item.SubItems(8).Text & ","
                    End If

                Next

                ' Drops the comma after the last collected value. An empty string is skipped,
                ' which avoids Remove(-1, 1).
                If sender.Length > 0 Then
                    sender = sender.Remove(sender.Length - 1, 1)
                End If


                ' In the example, CiPmt becomes "&x_pmt=101,102". With no CI members, sender and
                ' Ci2 both stay empty and no CI parameter is added at all.
                If sender = "" Then
                    CiPmt = ""
                Else
                    CiPmt = CiPmt & "&x_pmt=" & sender
                End If


                ' Slots 1 to 4 append "&x_ci=<n>", giving "&x_pmt=101,102&x_ci=1" in the example.
                ' "Auto CI" contributes only the PMT list. CiPmt is used only on lines that open a
                ' request.
                If Ci2 = "CI 1" Then CiPmt = CiPmt & "&x_ci=1"
                If Ci2 = "CI 2" Then CiPmt = CiPmt & "&x_ci=2"
                If Ci2 = "CI 3" Then CiPmt = CiPmt & "&x_ci=3"
                If Ci2 = "CI 4" Then CiPmt = CiPmt & "&x_ci=4"


                'Abfrage ob Transponder oder Kanal
                If lvii.Group.ToString.Contains("Complete") Then
                    ' A header containing "Complete" makes the whole group one "Transponder" entry
                    ' with PIDS "Pall" instead of one line per service.
                    group = True
                Else
                    group = False

                End If

                'Daten einlesen:

                REQUEST = lvii.Group.ToString

                ' The source is the text before the first "-" in column 2 with spaces removed, so
                ' "1 - Astra" gives "1". Limiting the split to two parts keeps any later dashes
                ' out of the first part. Text without a "-" becomes src as a whole.
                transponder = Split(lvii.SubItems(2).Text, "-", 2)
                transponder(0) = transponder(0).Replace(" ", "")

                src = transponder(0)

                ' Column 5 picks the Select Case branch below: "dvbs" anywhere in the text, or
                ' exactly "dvbc", "dvbt" or "dvbt2".
                origDVBS2 = lvii.SubItems(5).Text
                frequenz = lvii.SubItems(3).Text
                symrate = lvii.SubItems(6).Text
                plp = lvii.SubItems(14).Text

                'Band-Breite oder Polarisation
                polachse = lvii.SubItems(4).Text

                ' For terrestrial rows, the column 4 code is rewritten into the value sent as
                ' "&bw=": 1 becomes 7, 2 becomes 8 and 3 becomes 5. Other codes stay unchanged.
                ' Contains("dvbt") also matches "dvbt2", so both get this mapping.
                If polachse = "2" And origDVBS2.Contains("dvbt") Then polachse = "8"
                If polachse = "1" And origDVBS2.Contains("dvbt") Then polachse = "7"
                If polachse = "3" And origDVBS2.Contains("dvbt") Then polachse = "5"

                puls = lvii.SubItems(7).Text
                vpid = lvii.SubItems(8).Text
                apid = lvii.SubItems(9).Text
                ' The extra PIDs get a trailing colon so they stay apart from the language list
                ' that follows. "N/A" adds nothing.
                If lvii.SubItems(22).Text = "N/A" Then
                    pids = ""
                Else
                    pids = lvii.SubItems(22).Text & ":"
                End If

                tpid = lvii.SubItems(10).Text
                lang = lvii.SubItems(11).Text
                ' When the line is built, commas inside a language list are turned into colons, so
                ' the list never splits the CSV field.
                If lang = "N/A" Then lang = ""
                lanports = lvii.SubItems(12).Text

                Dim auto As Boolean
                auto = False

                proto = lvii.SubItems(18).Text

                If lvii.SubItems(19).Text = "Auto" Then

                    Do While auto = False

                        auto = True

                        ' After a hit the scan starts over, because the raised number must be
                        ' checked against every row again.
                        For Each lviq As ListViewItem In ListView3.Items

                            If lviq.SubItems(19).Text = "239." & TextBox5.Text & ".2." & ANZAHL Then
                                ANZAHL = ANZAHL + 1
                                auto = False
                                Exit For
                            End If

                        Next

                    Loop

                    addr = "239." & TextBox5.Text & ".2." & ANZAHL
                    ' The counter moves on even for rows that end up writing no line, such as a
                    ' row with an unmatched delivery system.
                    ANZAHL = ANZAHL + 1

                Else
                    addr = lvii.SubItems(19).Text
                End If

                port = lvii.SubItems(20).Text
                ttl = lvii.SubItems(21).Text

                ' Cleared first because "IGMP v3" contains the digit 3, which the test below would
                ' otherwise read as LAN port 3.
                If lanports = "IGMP v3" Then lanports = ""

                ' Each digit from 1 to 5 found anywhere in the text becomes one port, listed in
                ' ascending order after "L" and joined by colons, so "1, 4, 2" gives "L1:2:4".
                ' Text without such digits is written unchanged.
                If lanports.Contains("1") Or lanports.Contains("2") Or lanports.Contains("3") Or lanports.Contains("4") Or lanports.Contains("5") Then
                    Dim Temp2 As String

                    Temp2 = "L"

                    If lanports.Contains("1") = True Then
                        Temp2 = Temp2 & "1:"
                    End If

                    If lanports.Contains("2") = True Then
                        Temp2 = Temp2 & "2:"
                    End If

                    If lanports.Contains("3") = True Then
                        Temp2 = Temp2 & "3:"
                    End If

                    If lanports.Contains("4") = True Then
                        Temp2 = Temp2 & "4:"
                    End If

                    If lanports.Contains("5") = True Then
                        Temp2 = Temp2 & "5:"
                    End If

                    ' Removes the colon after the last port. At least one digit matched, so Temp2
                    ' is always longer than "L" here.
                    Temp2 = Temp2.Remove(Temp2.Length - 1, 1)

                    lanports = Temp2

                End If

                ' Select Case True runs the first Case whose expression is True, so the Contains
                ' test catches both "dvbs" and "dvbs2". Any other column 5 value writes no line
                ' for the row.
                Select Case True

                    Case origDVBS2.Contains("dvbs")

                        ' Rows of a service group: the first row writes a full line with the
                        ' tuning query and CI parameters, and later rows of the same group write
                        ' their fields with "-" as REQUEST. The "-" test comes first on purpose:
                        ' lastGroup is set only by the full line, so swapping the two blocks would
                        ' give the first row both lines.
                        If group = False Then
                            'Addline
                            If lastGroup = REQUEST Then
                                ' The PIDS field is "P" and column 7, then columns 8, 9 and 10,
                                ' the extra PIDs and the languages, all joined by colons. Empty
                                ' values leave colon runs for the steps below.
                                Dim addline = """" & lvii.SubItems(1).Text & """,""-"",""P" & puls & ":" & vpid & ":" & apid & ":" & tpid & ":" & pids & lang.Replace(",", ":") & """,""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                                ' A run of colons left by empty PID fields between two values is cut
                                ' to one colon. Runs of two to six colons at the end of a field are
                                ' deleted, longest first, so a long run is removed in one step
                                ' instead of leaving a single colon behind.
                                addline = OneColonBetweenPids(addline)
                                If addline.Contains("::::::") Then addline = addline.Replace("::::::", "")
                                If addline.Contains(":::::") Then addline = addline.Replace(":::::", "")
                                If addline.Contains("::::") Then addline = addline.Replace("::::", "")
                                If addline.Contains(":::") Then addline = addline.Replace(":::", "")
                                If addline.Contains("::") Then addline = addline.Replace("::", "")

                                objWriter.WriteLine(addline)

                            End If

                            ' lastGroup is Nothing before the first row and is never reset between
                            ' groups. Both tests are then True, so the first row of the export,
                            ' and the first row of each new group, opens a request.
                            If lastGroup <> REQUEST Or lastGroup Is Nothing Then
                                'Addline CI !
                                Dim addline2 = """" & lvii.SubItems(1).Text & """,""?src=" & src & "&freq=" & frequenz & "&msys=" & origDVBS2 & "&sr=" & symrate & "&pol=" & polachse & CiPmt & """,""P" & puls & ":" & vpid & ":" & apid & ":" & tpid & ":" & pids & lang.Replace(",", ":") & """,""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                                addline2 = OneColonBetweenPids(addline2)
                                If addline2.Contains("::::::") Then addline2 = addline2.Replace("::::::", "")
                                If addline2.Contains(":::::") Then addline2 = addline2.Replace(":::::", "")
                                If addline2.Contains("::::") Then addline2 = addline2.Replace("::::", "")
                                If addline2.Contains(":::") Then addline2 = addline2.Replace(":::", "")
                                If addline2.Contains("::") Then addline2 = addline2.Replace("::", "")

                                objWriter.WriteLine(addline2)

                                ' Marks the group as opened, so its remaining rows take the "-"
                                ' path above.
                                lastGroup = lvii.Group.ToString

                            End If

                        End If

                        ' A "Complete" group writes one line titled "Transponder: <frequency>"
                        ' with PIDS "Pall". The group's next row jumps to label 2 just before the
                        ' outer Next, which skips the rest of its rows. These lines do not go
                        ' through OneColonBetweenPids.
                        If group = True Then

                            'Addline
                            If lastGroup = REQUEST Then GoTo 2
                            ' The satellite query carries src, freq, msys, sr and pol, then the CI
                            ' parameters.
                            Dim addline = """Transponder: " & frequenz & """,""?src=" & src & "&freq=" & frequenz & "&msys=" & origDVBS2 & "&sr=" & symrate & "&pol=" & polachse & CiPmt & """,""Pall"",""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                            If addline.Contains("::::::") Then addline = addline.Replace("::::::", "")
                            If addline.Contains(":::::") Then addline = addline.Replace(":::::", "")
                            If addline.Contains("::::") Then addline = addline.Replace("::::", "")
                            If addline.Contains(":::") Then addline = addline.Replace(":::", "")
                            If addline.Contains("::") Then addline = addline.Replace("::", "")

                            objWriter.WriteLine(addline)

                            lastGroup = lvii.Group.ToString

                        End If

                    ' Exact match, so only "dvbc" lands here. The cable query sends column 4 as
                    ' "&mtype=" and has no src.
                    Case origDVBS2 = "dvbc"

                        If group = False Then
                            'Addline
                            If lastGroup = REQUEST Then
                                Dim addline = """" & lvii.SubItems(1).Text & """,""-"",""P" & puls & ":" & vpid & ":" & apid & ":" & tpid & ":" & pids & lang.Replace(",", ":") & """,""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                                addline = OneColonBetweenPids(addline)
                                If addline.Contains("::::::") Then addline = addline.Replace("::::::", "")
                                If addline.Contains(":::::") Then addline = addline.Replace(":::::", "")
                                If addline.Contains("::::") Then addline = addline.Replace("::::", "")
                                If addline.Contains(":::") Then addline = addline.Replace(":::", "")
                                If addline.Contains("::") Then addline = addline.Replace("::", "")

                                objWriter.WriteLine(addline)

                            End If

                            If lastGroup <> REQUEST Or lastGroup Is Nothing Then
                                'Addline
                                Dim addline2 = """" & lvii.SubItems(1).Text & """,""?freq=" & frequenz & "&msys=" & origDVBS2 & "&sr=" & symrate & "&mtype=" & polachse & CiPmt & """,""P" & puls & ":" & vpid & ":" & apid & ":" & tpid & ":" & pids & lang.Replace(",", ":") & """,""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                                addline2 = OneColonBetweenPids(addline2)
                                If addline2.Contains("::::::") Then addline2 = addline2.Replace("::::::", "")
                                If addline2.Contains(":::::") Then addline2 = addline2.Replace(":::::", "")
                                If addline2.Contains("::::") Then addline2 = addline2.Replace("::::", "")
                                If addline2.Contains(":::") Then addline2 = addline2.Replace(":::", "")
                                If addline2.Contains("::") Then addline2 = addline2.Replace("::", "")

                                objWriter.WriteLine(addline2)

                                lastGroup = lvii.Group.ToString

                            End If

                        End If

                        If group = True Then
                            'Addline
                            If lastGroup = REQUEST Then GoTo 2
                            ' The title is built from the frequency, not from column 1.
                            Dim addline = """Transponder: " & frequenz & """,""?freq=" & frequenz & "&msys=" & origDVBS2 & "&sr=" & symrate & "&mtype=" & polachse & CiPmt & """,""Pall"",""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                            If addline.Contains("::::::") Then addline = addline.Replace("::::::", "")
                            If addline.Contains(":::::") Then addline = addline.Replace(":::::", "")
                            If addline.Contains("::::") Then addline = addline.Replace("::::", "")
                            If addline.Contains(":::") Then addline = addline.Replace(":::", "")
                            If addline.Contains("::") Then addline = addline.Replace("::", "")

                            objWriter.WriteLine(addline)

                            lastGroup = lvii.Group.ToString

                        End If

                    ' The DVB-T query sends freq, the mapped bandwidth and msys, with no symbol
                    ' rate and no src.
                    Case origDVBS2 = "dvbt"

                        If group = False Then
                            'Addline
                            If lastGroup = REQUEST Then
                                Dim addline = """" & lvii.SubItems(1).Text & """,""-"",""P" & puls & ":" & vpid & ":" & apid & ":" & tpid & ":" & pids & lang.Replace(",", ":") & """,""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                                addline = OneColonBetweenPids(addline)
                                If addline.Contains("::::::") Then addline = addline.Replace("::::::", "")
                                If addline.Contains(":::::") Then addline = addline.Replace(":::::", "")
                                If addline.Contains("::::") Then addline = addline.Replace("::::", "")
                                If addline.Contains(":::") Then addline = addline.Replace(":::", "")
                                If addline.Contains("::") Then addline = addline.Replace("::", "")

                                objWriter.WriteLine(addline)

                            End If

                            If lastGroup <> REQUEST Or lastGroup Is Nothing Then
                                'Addline
                                Dim addline2 = """" & lvii.SubItems(1).Text & """,""?freq=" & frequenz & "&bw=" & polachse & "&msys=" & origDVBS2 & CiPmt & """,""P" & puls & ":" & vpid & ":" & apid & ":" & tpid & ":" & pids & lang.Replace(",", ":") & """,""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                                addline2 = OneColonBetweenPids(addline2)
                                If addline2.Contains("::::::") Then addline2 = addline2.Replace("::::::", "")
                                If addline2.Contains(":::::") Then addline2 = addline2.Replace(":::::", "")
                                If addline2.Contains("::::") Then addline2 = addline2.Replace("::::", "")
                                If addline2.Contains(":::") Then addline2 = addline2.Replace(":::", "")
                                If addline2.Contains("::") Then addline2 = addline2.Replace("::", "")

                                objWriter.WriteLine(addline2)

                                lastGroup = lvii.Group.ToString

                            End If

                        End If

                        If group = True Then
                            'Addline
                            If lastGroup = REQUEST Then GoTo 2
                            Dim addline = """Transponder: " & frequenz & """,""?freq=" & frequenz & "&bw=" & polachse & "&msys=" & origDVBS2 & CiPmt & """,""Pall"",""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                            If addline.Contains("::::::") Then addline = addline.Replace("::::::", "")
                            If addline.Contains(":::::") Then addline = addline.Replace(":::::", "")
                            If addline.Contains("::::") Then addline = addline.Replace("::::", "")
                            If addline.Contains(":::") Then addline = addline.Replace(":::", "")
                            If addline.Contains("::") Then addline = addline.Replace("::", "")

                            objWriter.WriteLine(addline)

                            lastGroup = lvii.Group.ToString

                        End If

                    ' Same as DVB-T, plus "&plp=" taken from column 14.
                    Case origDVBS2 = "dvbt2"

                        If group = False Then
                            'Addline
                            If lastGroup = REQUEST Then
                                Dim addline = """" & lvii.SubItems(1).Text & """,""-"",""P" & puls & ":" & vpid & ":" & apid & ":" & tpid & ":" & pids & lang.Replace(",", ":") & """,""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                                addline = OneColonBetweenPids(addline)
                                If addline.Contains("::::::") Then addline = addline.Replace("::::::", "")
                                If addline.Contains(":::::") Then addline = addline.Replace(":::::", "")
                                If addline.Contains("::::") Then addline = addline.Replace("::::", "")
                                If addline.Contains(":::") Then addline = addline.Replace(":::", "")
                                If addline.Contains("::") Then addline = addline.Replace("::", "")

                                objWriter.WriteLine(addline)

                            End If

                            If lastGroup <> REQUEST Or lastGroup Is Nothing Then
                                'Addline
                                Dim addline2 = """" & lvii.SubItems(1).Text & """,""?freq=" & frequenz & "&bw=" & polachse & "&msys=" & origDVBS2 & "&plp=" & plp & CiPmt & """,""P" & puls & ":" & vpid & ":" & apid & ":" & tpid & ":" & pids & lang.Replace(",", ":") & """,""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                                addline2 = OneColonBetweenPids(addline2)
                                If addline2.Contains("::::::") Then addline2 = addline2.Replace("::::::", "")
                                If addline2.Contains(":::::") Then addline2 = addline2.Replace(":::::", "")
                                If addline2.Contains("::::") Then addline2 = addline2.Replace("::::", "")
                                If addline2.Contains(":::") Then addline2 = addline2.Replace(":::", "")
                                If addline2.Contains("::") Then addline2 = addline2.Replace("::", "")

                                objWriter.WriteLine(addline2)

                                lastGroup = lvii.Group.ToString

                            End If

                        End If

                        If group = True Then
                            'Addline
                            If lastGroup = REQUEST Then GoTo 2
                            Dim addline = """Transponder: " & frequenz & """,""?freq=" & frequenz & "&bw=" & polachse & "&msys=" & origDVBS2 & "&plp=" & plp & CiPmt & """,""Pall"",""" & proto & """,""" & addr & """," & port & "," & ttl & ",""" & lanports & """"

                            If addline.Contains("::::::") Then addline = addline.Replace("::::::", "")
                            If addline.Contains(":::::") Then addline = addline.Replace(":::::", "")
                            If addline.Contains("::::") Then addline = addline.Replace("::::", "")
                            If addline.Contains(":::") Then addline = addline.Replace(":::", "")
                            If addline.Contains("::") Then addline = addline.Replace("::", "")

                            objWriter.WriteLine(addline)

                            lastGroup = lvii.Group.ToString

                        End If

                End Select
            Next
2:
        Next

        ' Close flushes the buffered text and releases the file, so the upload below reads the
        ' complete file.
        objWriter.Close()

        If Upload = True Then
            ' The IP text from TextBox2 goes along with the path.
            OctopusNET.MultiCast.FileUpload(Path, TextBox2.Text)
        End If

    End Sub

    ''' <summary>
    ''' Sets column 2 of every row in ListView1 and ListView4 to "&lt;n&gt; - " plus the ComboBox1
    ''' text plus CustomList, where n is SelectedIndex + 1 for indexes 0 to 3. Example: index 2 and
    ''' "Astra" give "3 - Astra" followed by CustomList, and WriteToFileAdvanced later reads the "3"
    ''' back as src. For any other index, such as -1, CustomiseList stays Nothing and that is what
    ''' gets assigned.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        Dim CustomiseList As String

        For Each item1 As ListViewItem In Me.ListView1.Items
            If Me.ComboBox2.SelectedIndex = 0 Then
                CustomiseList = "1 - " & Me.ComboBox1.Text & CustomList
            End If

            If Me.ComboBox2.SelectedIndex = 1 Then
                CustomiseList = "2 - " & Me.ComboBox1.Text & CustomList
            End If

            If Me.ComboBox2.SelectedIndex = 2 Then
                CustomiseList = "3 - " & Me.ComboBox1.Text & CustomList
            End If

            If Me.ComboBox2.SelectedIndex = 3 Then
                CustomiseList = "4 - " & Me.ComboBox1.Text & CustomList
            End If

            ' The text depends only on the two combo boxes, so every row gets the same value.
            item1.SubItems(2).Text = CustomiseList
        Next


        For Each item As ListViewItem In Me.ListView4.Items
            If Me.ComboBox2.SelectedIndex = 0 Then
                CustomiseList = "1 - " & Me.ComboBox1.Text & CustomList
            End If

            If Me.ComboBox2.SelectedIndex = 1 Then
                CustomiseList = "2 - " & Me.ComboBox1.Text & CustomList
            End If

            If Me.ComboBox2.SelectedIndex = 2 Then
                CustomiseList = "3 - " & Me.ComboBox1.Text & CustomList
            End If

            If Me.ComboBox2.SelectedIndex = 3 Then
                CustomiseList = "4 - " & Me.ComboBox1.Text & CustomList
            End If

            item.SubItems(2).Text = CustomiseList
        Next
    End Sub

#End Region

    Private Sub ListeSpeichernToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ListeSpeichernToolStripMenuItem.Click
        ListeSpeichernMultiCast()
    End Sub

    Private Sub ListeLadenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeLadenToolStripMenuItem.Click
        ListeLadenMultiCast()
    End Sub

    ''' <summary>
    ''' Layout of the project file: for each ListView3 group, a line
    ''' "&lt;True|False&gt;,&lt;header&gt;", True when the header contains "Complete", then one line
    ''' per column for each of its rows. Every row therefore spans exactly Columns.Count lines, and
    ''' a reader needs that count to find where rows begin.
    ''' </summary>
    Public Sub ListeSpeichernMultiCast()

        With SaveFileDialog1
            .FileName = TextBox2.Text & " - " & "Multicast Projekt Datei"
            .Filter = "MultiCast Liste (*.mco)|*.mco|Alle Dateien (*.*)|*.*"
            .Title = "Octopus NET Multicast Liste in Projektdatei speichern..." & TextBox2.Text
            .InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        End With

        ' On cancel nothing is written and AskForSaveChanges keeps its value.
        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            Dim objWriter As New System.IO.StreamWriter(SaveFileDialog1.FileName)

            For Each pentry As ListViewGroup In ListView3.Groups

                Dim bool As String

                ' The same "Complete" test the CSV export uses to choose between a transponder
                ' entry and a service entry.
                If pentry.ToString.Contains("Complete") Then
                    bool = "True"
                Else
                    bool = "False"
                End If

                objWriter.WriteLine(bool & "," & pentry.ToString)

                For Each centry As ListViewItem In pentry.Items

                    ' Cells are written in column order, one per line. An empty cell becomes an
                    ' empty line, which keeps the line count per row fixed.
                    For i = 0 To ListView3.Columns.Count - 1 Step 1
                        objWriter.WriteLine(centry.SubItems.Item(i).Text)
                    Next

                Next

            Next

            objWriter.Close()
            ' Cleared only after the file is closed, which marks the list as saved.
            AskForSaveChanges = False
        End If

    End Sub

End Class
