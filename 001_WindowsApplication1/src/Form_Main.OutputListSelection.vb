' Handles selection changes and row reordering in the ListView3 output list on the main form. When
' the selection changes, the handler reads the chosen row's columns and does three things: it sets
' the five LAN button images, it builds an RTSP tuning URL for a preview in TextBox1, and it
' copies four more columns into ComboBox3 and TextBox7 to TextBox9. The URL draws on the
' frequency, delivery system, symbol rate or bandwidth, PID and CI columns. The up and down
' buttons call lvItem_Up or lvItem_Down to move the single selected row by one place, then
' renumber column 0 and set AskForSaveChanges. State is shared through form fields such as
' LastListFocus, delete, EPGOn and AskForSaveChanges, and through Label21's visibility, which
' switches CI selection to test mode.
Imports System
Imports System.Security
Imports System.Xml.XPath
Imports Ionic.Zip
Imports Bitfrickler.Windows.Forms

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ComboBox3 and TextBox7 to TextBox9 show columns 18 to 21 of the selected ListView3 row and
    ''' are filled at the end of ListView3_SelectedIndexChanged.
    ''' </summary>
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Rebuilds the LAN button images and the preview URL from the selected row. Every exception is
    ''' swallowed by the empty Catch blocks, so a short row or an empty selection leaves the form
    ''' partly updated rather than raising.
    ''' </summary>
    Private Sub ListView3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView3.SelectedIndexChanged
        ' Records "L3" as the list last interacted with, before any step below can throw.
        LastListFocus = "L3"
        If Label21.Visible = True Then
            Dim tune1 = Tuner1.Checked
            Dim tune2 = Tuner2.Checked
            Dim tune3 = Tuner3.Checked
            Dim tune4 = Tuner4.Checked
            Dim tune5 = Tuner5.Checked
            Dim tune6 = Tuner6.Checked
            Dim tune7 = Tuner7.Checked
            Dim tune8 = Tuner8.Checked
            Dim tuneauto = TunerAuto.Checked
        End If
        ' Set only by the DVB-T and DVB-T2 branches from column 4. A code other than 1, 2 or 3
        ' leaves it Nothing, which concatenates as an empty string and gives "&bw=" with no value.
        Dim Bandwidth As String

        ' An exception in the LAN button block lands in the outer Catch and skips the preview text
        ' entirely. One example is reading SelectedItems(0) just after the selection was cleared
        ' while CheckBox1 is on.
        Try

            If CheckBox1.Checked Then
                ' With CheckBox1 on, multiselect is switched off unless the delete flag is set, so
                ' the LAN buttons describe a single row.
                If CheckBox1.Checked And delete = False Then
                    ListView3.MultiSelect = False
                End If
                ' Column 12 holds the LAN setting. The exact text "IGMP v3" greys out all five
                ' buttons; otherwise each of Button11 to Button15 is enabled if its digit 1 to 5
                ' appears anywhere in the text. Example: "1,3" enables Button11 and Button13 and
                ' disables the other three.
                If ListView3.SelectedItems(0).SubItems(12).Text = "IGMP v3" Then
                    Button11.BackgroundImage = My.Resources.OnetLanDisable
                    Button12.BackgroundImage = My.Resources.OnetLanDisable
                    Button13.BackgroundImage = My.Resources.OnetLanDisable
                    Button14.BackgroundImage = My.Resources.OnetLanDisable
                    Button15.BackgroundImage = My.Resources.OnetLanDisable
                Else
                    If ListView3.SelectedItems(0).SubItems(12).Text.Contains("1") Then
                        Button11.BackgroundImage = My.Resources.OnetLanEnable
                    Else
                        Button11.BackgroundImage = My.Resources.OnetLanDisable
                    End If

                    If ListView3.SelectedItems(0).SubItems(12).Text.Contains("2") Then
                        Button12.BackgroundImage = My.Resources.OnetLanEnable
                    Else
                        Button12.BackgroundImage = My.Resources.OnetLanDisable
                    End If

                    If ListView3.SelectedItems(0).SubItems(12).Text.Contains("3") Then
                        Button13.BackgroundImage = My.Resources.OnetLanEnable
                    Else
                        Button13.BackgroundImage = My.Resources.OnetLanDisable
                    End If

                    If ListView3.SelectedItems(0).SubItems(12).Text.Contains("4") Then
                        Button14.BackgroundImage = My.Resources.OnetLanEnable
                    Else
                        Button14.BackgroundImage = My.Resources.OnetLanDisable
                    End If

                    If ListView3.SelectedItems(0).SubItems(12).Text.Contains("5") Then
                        Button15.BackgroundImage = My.Resources.OnetLanEnable
                    Else
                        Button15.BackgroundImage = My.Resources.OnetLanDisable
                    End If
                End If

            End If


            ' Sets double buffering on the form itself, not on the list, and does so again on
            ' every selection change.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.DoubleBuffered = True

            ' More than one selected row disables the preview Button1 and shows a warning in red.
            ' The language setting is compared exactly, so any value other than Deutsch or English
            ' leaves the old TextBox1 text in red.
            If ListView3.SelectedItems.Count > 1 Then 'Preview Button stoppen
                Button1.Enabled = False

                If My.Settings.language = "Deutsch" Then
                    TextBox1.Text = "Eine Vorschau ist bei Mehrfachselektion leider momentan nicht möglich !"
                End If

                If My.Settings.language = "English" Then
                    TextBox1.Text = "A preview is at multiselection unfortunately not possible !"
                End If

                TextBox1.ForeColor = Color.DarkRed
            Else 'Preview starten und Vorschautext parsen
                Try
                    ' Button1 and the green colour are set before any column is read. With an
                    ' empty selection they stay set while SelectedItems(0) throws, and the inner
                    ' Catch leaves TextBox1 holding its previous text.
                    Button1.Enabled = True
                    TextBox1.ForeColor = Color.DarkGreen
                    ' Column 5 picks the delivery system. The four blocks are separate Ifs, but
                    ' dvbc, dvbt and dvbt2 are matched exactly and dvbs by Contains, so at most
                    ' one block runs. A value matching none leaves TextBox1 unchanged.
                    If ListView3.SelectedItems(0).SubItems(5).Text = "dvbc" Then 'Vorschautext für DVB-C parsen

                        TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & ListView3.SelectedItems(0).SubItems(3).Text & "&msys=dvbc" & "&sr=" & ListView3.SelectedItems(0).SubItems(6).Text & "&mtype=" & ListView3.SelectedItems(0).SubItems(4).Text & "&pids=" & ListView3.SelectedItems(0).SubItems(7).Text
                        ' VB reads this as (Text = "N/A") = False, so the column is appended as a
                        ' further comma-separated PID unless it is exactly N/A. Columns 8 to 11
                        ' and then 22 are checked in that order.
                        If ListView3.SelectedItems(0).SubItems(8).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(8).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(9).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(9).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(10).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(10).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(11).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(11).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(22).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(22).Text
                        End If
                        ' With EPGOn, the fixed PIDs 18, 17 and 16 go after the row's own PIDs and
                        ' before any CI parameters.
                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & ",18,17,16"
                        End If
                        ' Label21 being visible selects test mode. There the CI choice comes from
                        ' the TestMode radio buttons instead of column 17; the PMT PID is still the
                        ' row's column 8.
                        If Label21.Visible = False Then
                            ' Outside test mode, column 17 decides the CI parameters. FTA, or any
                            ' text not listed, adds nothing; Auto CI adds only x_pmt; CI 1 to CI 4
                            ' add x_pmt plus x_ci with that slot number. Column 8 supplies the
                            ' x_pmt value.
                            If ListView3.SelectedItems(0).SubItems(17).Text = "FTA" = False Then
                                If ListView3.SelectedItems(0).SubItems(17).Text = "Auto CI" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 1" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 2" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 3" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 4" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                                End If
                            End If
                        Else ' testMode
                            ' Each test-mode option is tested on its own and appends the same
                            ' strings as the matching column 17 value. TestModeNoCI leaves the URL
                            ' as it is.
                            If TestModeAutoCI.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text
                            End If
                            If TestModeCI1.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                            End If
                            If TestmodeCI2.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                            End If
                            If TestmodeCI3.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                            End If
                            If TestmodeCI4.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                            End If
                            If TestModeNoCI.Checked = True Then
                                TextBox1.Text = TextBox1.Text
                            End If
                        End If
                    End If

                    ' Maps the column 4 code to a bandwidth: 1 gives 7, 2 gives 8 and 3 gives 5,
                    ' so a row with column 4 = 2 yields &bw=8. Unlike DVB-C, the URL has no sr or
                    ' mtype; PID, EPG and CI handling match the DVB-C block.
                    If ListView3.SelectedItems(0).SubItems(5).Text = "dvbt" Then 'Vorschautext für DVB-T parsen
                        If ListView3.SelectedItems(0).SubItems(4).Text = "2" Then
                            Bandwidth = "8"
                        End If
                        If ListView3.SelectedItems(0).SubItems(4).Text = "1" Then
                            Bandwidth = "7"
                        End If
                        If ListView3.SelectedItems(0).SubItems(4).Text = "3" Then
                            Bandwidth = "5"
                        End If
                        TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & ListView3.SelectedItems(0).SubItems(3).Text & "&bw=" & Bandwidth & "&msys=dvbt" & "&pids=" & ListView3.SelectedItems(0).SubItems(7).Text
                        If ListView3.SelectedItems(0).SubItems(8).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(8).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(9).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(9).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(10).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(10).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(11).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(11).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(22).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(22).Text
                        End If
                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & ",18,17,16"
                        End If
                        If Label21.Visible = False Then
                            If ListView3.SelectedItems(0).SubItems(17).Text = "FTA" = False Then
                                If ListView3.SelectedItems(0).SubItems(17).Text = "Auto CI" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 1" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 2" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 3" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 4" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                                End If
                            End If
                        Else ' testmode
                            If TestModeAutoCI.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text
                            End If
                            If TestModeCI1.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                            End If
                            If TestmodeCI2.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                            End If
                            If TestmodeCI3.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                            End If
                            If TestmodeCI4.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                            End If
                            If TestModeNoCI.Checked = True Then
                                TextBox1.Text = TextBox1.Text
                            End If
                        End If

                    End If

                    ' Uses the same bandwidth mapping as DVB-T and also passes column 14 as plp,
                    ' placed between msys and pids.
                    If ListView3.SelectedItems(0).SubItems(5).Text = "dvbt2" Then
                        If ListView3.SelectedItems(0).SubItems(4).Text = "2" Then
                            Bandwidth = "8"
                        End If
                        If ListView3.SelectedItems(0).SubItems(4).Text = "1" Then
                            Bandwidth = "7"
                        End If
                        If ListView3.SelectedItems(0).SubItems(4).Text = "3" Then
                            Bandwidth = "5"
                        End If
                        TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & ListView3.SelectedItems(0).SubItems(3).Text & "&bw=" & Bandwidth & "&msys=dvbt2" & "&plp=" & ListView3.SelectedItems(0).SubItems(14).Text & "&pids=" & ListView3.SelectedItems(0).SubItems(7).Text
                        If ListView3.SelectedItems(0).SubItems(8).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(8).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(9).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(9).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(10).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(10).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(11).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(11).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(22).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(22).Text
                        End If
                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & ",18,17,16"
                        End If
                        If Label21.Visible = False Then
                            If ListView3.SelectedItems(0).SubItems(17).Text = "FTA" = False Then
                                If ListView3.SelectedItems(0).SubItems(17).Text = "Auto CI" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 1" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 2" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 3" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 4" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                                End If
                            End If
                        Else 'testmode
                            If TestModeAutoCI.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text
                            End If
                            If TestModeCI1.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                            End If
                            If TestmodeCI2.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                            End If
                            If TestmodeCI3.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                            End If
                            If TestmodeCI4.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                            End If
                            If TestModeNoCI.Checked = True Then
                                TextBox1.Text = TextBox1.Text
                            End If
                        End If

                    End If

                    ' Contains matches both dvbs and dvbs2. Column 5 is copied as-is into msys, so
                    ' the URL carries whichever variant the row holds.
                    If ListView3.SelectedItems(0).SubItems(5).Text.Contains("dvbs") = True Then 'Vorschautext für DVB-S parsen
                        ' Splits column 2 at the first hyphen only and strips spaces from the left
                        ' part to form src. Example: "3 - West" gives arr(0) = "3" and src=3. Text
                        ' without a hyphen is used whole, minus its spaces.
                        Dim arr() As String = Split(ListView3.SelectedItems(0).SubItems(2).Text, "-", 2)
                        arr(0) = arr(0).Replace(" ", "")
                        ' Sends column 4 as pol here, while the terrestrial blocks treat it as a
                        ' bandwidth code and DVB-C sends it as mtype.
                        TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?src=" & arr(0) & "&freq=" & ListView3.SelectedItems(0).SubItems(3).Text & "&pol=" & ListView3.SelectedItems(0).SubItems(4).Text & "&msys=" & ListView3.SelectedItems(0).SubItems(5).Text & "&sr=" & ListView3.SelectedItems(0).SubItems(6).Text & "&pids=" & ListView3.SelectedItems(0).SubItems(7).Text
                        If ListView3.SelectedItems(0).SubItems(8).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(8).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(9).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(9).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(10).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(10).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(11).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(11).Text
                        End If
                        If ListView3.SelectedItems(0).SubItems(22).Text = "N/A" = False Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.SelectedItems(0).SubItems(22).Text
                        End If
                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & ",18,17,16"
                        End If
                        If Label21.Visible = False Then
                            If ListView3.SelectedItems(0).SubItems(17).Text = "FTA" = False Then
                                If ListView3.SelectedItems(0).SubItems(17).Text = "Auto CI" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 1" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 2" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 3" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                                End If
                                If ListView3.SelectedItems(0).SubItems(17).Text = "CI 4" Then
                                    TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                                End If
                            End If
                        Else 'testmode
                            If TestModeAutoCI.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text
                            End If
                            If TestModeCI1.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                            End If
                            If TestmodeCI2.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                            End If
                            If TestmodeCI3.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                            End If
                            If TestmodeCI4.Checked = True Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                            End If
                            If TestModeNoCI.Checked = True Then
                                TextBox1.Text = TextBox1.Text
                            End If
                        End If
                    End If

                    ' Copies columns 18 to 21 only after the URL is built. If any earlier column
                    ' access throws, these controls keep the previous row's values.
                    ComboBox3.Text = ListView3.SelectedItems(0).SubItems(18).Text
                    TextBox7.Text = ListView3.SelectedItems(0).SubItems(19).Text
                    TextBox8.Text = ListView3.SelectedItems(0).SubItems(20).Text
                    TextBox9.Text = ListView3.SelectedItems(0).SubItems(21).Text

                Catch
                End Try
            End If
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Moves the selected row up one place. AskForSaveChanges is set even when lvItem_Up refuses
    ''' the move, because its return value is ignored.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        AskForSaveChanges = True
        lvItem_Up(ListView3)
        ' Rewrites column 0 with each row's 1-based position so the numbers follow the new order.
        ' Example: after the third row moves up, it shows 2 and the former second row shows 3.
        For irow As Integer = 0 To ListView3.Items.Count - 1
            ListView3.Items(irow).SubItems(0).Text = irow + 1
        Next

        ' Scrolls the moved row into view and returns focus from the clicked button to the list.
        If ListView3.SelectedItems.Count > 0 Then ListView3.SelectedItems(0).EnsureVisible()
        ListView3.Select()
    End Sub

    ''' <summary>
    ''' Moves the single selected item up one place and returns True only when it moved. No
    ''' selection, several selected items, or the top item fall through to End Function, which
    ''' returns the default False.
    ''' </summary>
    Public Function lvItem_Up(ByVal sender As System.Windows.Forms.ListView) As Boolean

        With sender

            If (.SelectedItems.Count = 1) Then

                ' Keeps the reference before removal so the same ListViewItem, with all its
                ' subitems, is reinserted.
                Dim Item As ListViewItem = .SelectedItems(0)

                Dim idx As Integer = Item.Index

                If idx > 0 Then

                    ' Removing the item clears its selection, which is why Selected and Focused
                    ' are set again after the insert. Rows above idx don't shift on removal, so
                    ' Insert(idx - 1) places the item just above its former upper neighbour.
                    .SelectedItems(0).Remove()
                    .Items.Insert(idx - 1, Item)
                    Item.Selected = True
                    Item.EnsureVisible()
                    Item.Focused = True
                    Return True

                End If

            End If

        End With

    End Function

    ''' <summary>
    ''' Works like lvItem_Up but moves down. The last item, or any selection other than exactly one
    ''' item, returns False.
    ''' </summary>
    Public Function lvItem_Down(ByVal sender As System.Windows.Forms.ListView) As Boolean
        With sender
            If (.SelectedItems.Count = 1) Then
                Dim Item As ListViewItem = .SelectedItems(0)
                Dim idx As Integer = Item.Index
                ' This guard keeps idx + 1 within the insert range of the list once it is one item
                ' shorter.
                If idx < .Items.Count - 1 Then

                    ' After removal the list is one shorter, so Insert(idx + 1) puts the item one
                    ' place below its old lower neighbour. Example: A, B, C with B selected
                    ' becomes A, C, then A, C, B.
                    .SelectedItems(0).Remove()
                    .Items.Insert(idx + 1, Item)
                    Item.Selected = True
                    Item.EnsureVisible()
                    Item.Focused = True
                    Return True

                End If

            End If

        End With
    End Function

    ''' <summary>
    ''' Same as Button6_Click, but moves the selected row down one place through lvItem_Down, again
    ''' setting AskForSaveChanges regardless of the result.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        AskForSaveChanges = True
        lvItem_Down(ListView3)
        ' Renumbers column 0 from 1 after the move so the numbering matches the new order.
        For irow As Integer = 0 To ListView3.Items.Count - 1
            ListView3.Items(irow).SubItems(0).Text = irow + 1
        Next

        If ListView3.SelectedItems.Count > 0 Then ListView3.SelectedItems(0).EnsureVisible()
        ListView3.Select()
    End Sub
End Class
