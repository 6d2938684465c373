Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Label15 is changed only by the firmware compatibility menu handler below, which shows it
    ''' while that item is checked and hides it otherwise.
    ''' </summary>
    Friend WithEvents Label15 As System.Windows.Forms.Label

    ''' <summary>
    ''' Builds the stream address for the selected ListView2 row and shows it in TextBox1. Columns
    ''' used: 1 "Ja" flag, 2 source, 3 frequency, 4 mode code, 5 delivery system, 6 symbol rate, 7
    ''' main PID, 8-11 and 15 extra PIDs, 12 PLP.
    ''' </summary>
    Private Sub ListView2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView2.SelectedIndexChanged
        ' LastListFocus is set before any early exit, so it records ListView2 even when several
        ' rows or none are selected.
        LastListFocus = "L2"
        ' Declared without a value, so it stays Nothing until a dvbt or dvbt2 branch maps the code
        ' in column 4. As a local it starts empty on every call, so no value carries over from an
        ' earlier selection.
        Dim bandwidth As String
        ' Starting empty means that outside test mode, or with no tuner checked, nothing is
        ' inserted. The string is placed right after freq for cable and terrestrial rows, and
        ' right after src for satellite rows.
        Dim txtTunerOptions As String = ""

        ' A tuner is chosen only while Label21 is visible. Each later checked tuner overwrites the
        ' earlier one, TunerAuto clears it, and with none checked no &fe is sent.
        If Label21.Visible = True Then
            ' The checks run from 1 to 8, so with several tuners checked the highest number wins.
            ' Example: Tuner2 and Tuner5 both checked gives "&fe=5".
            If Tuner1.Checked = True Then
                txtTunerOptions = "&fe=1"
            End If
            If Tuner2.Checked = True Then
                txtTunerOptions = "&fe=2"
            End If
            If Tuner3.Checked = True Then
                txtTunerOptions = "&fe=3"
            End If
            If Tuner4.Checked = True Then
                txtTunerOptions = "&fe=4"
            End If
            If Tuner5.Checked = True Then
                txtTunerOptions = "&fe=5"
            End If
            If Tuner6.Checked = True Then
                txtTunerOptions = "&fe=6"
            End If
            If Tuner7.Checked = True Then
                txtTunerOptions = "&fe=7"
            End If
            If Tuner8.Checked = True Then
                txtTunerOptions = "&fe=8"
            End If
            If TunerAuto.Checked = True Then
                txtTunerOptions = ""
            End If
        End If

        ' This Try wraps only the MultiSelect setup. On failure it shows the message and the
        ' handler carries on to build the address.
        Try

            ' With CheckBox1 checked both lists allow only a single selection.
            If CheckBox1.Checked = False Then
                ' MultiSelect is set only here, so a change to CheckBox1 takes effect at the next
                ' selection change in ListView2, not when the box is clicked.
                ListView2.MultiSelect = True
            Else
                ListView2.MultiSelect = False
            End If

            If CheckBox1.Checked = False Then
                ' ListView3 is set from ListView2's handler too, so both lists follow CheckBox1
                ' after the same event.
                ListView3.MultiSelect = True
            Else
                ListView3.MultiSelect = False
            End If

        Catch ex As Exception
            ' The Catch does not exit, so the preview is still built after this message.
            MsgBox(ex.Message)
        End Try

        ' Both settings apply to the form itself, not to ListView2. They run on every call, before
        ' the row count check, so they hold even when the handler leaves early.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.DoubleBuffered = True

        ' Only one address can be built, so more than one selected row disables Button1 and stops
        ' here.
        If ListView2.SelectedItems.Count() > 1 Then
            ' Button1 is disabled only for two or more rows. With no row selected, Button1 is
            ' enabled again below before the first read throws.
            Button1.Enabled = False
            ' The message is set only for "Deutsch" or "English". For any other language the old
            ' text stays, shown in red.
            If My.Settings.language = "Deutsch" Then
                TextBox1.Text = "Eine Vorschau ist bei Mehrfachselektion leider momentan nicht möglich !"
            End If
            If My.Settings.language = "English" Then
                TextBox1.Text = "A preview is at multiselection unfortunately not possible !"
            End If
            ' The red colour is set whatever the language, so it also marks an unchanged old text.
            TextBox1.ForeColor = Color.DarkRed
            ' Leaving here skips the second Try, so the warning stays in TextBox1 until exactly
            ' one row is selected again.
            Exit Sub
        End If

        ' This Try covers all four delivery system branches. A read that throws partway through a
        ' branch ends the handler silently and leaves TextBox1 holding the part built before that
        ' read.
        Try
            ' Button1 and the green colour are set before any row is read, so they stay set even
            ' when that read throws.
            Button1.Enabled = True
            ' DarkGreen replaces the DarkRed set in the multi-selection case above.
            TextBox1.ForeColor = Color.DarkGreen

            ' SelectedItems(0) throws when nothing is selected. The empty Catch below then leaves
            ' the previous text in TextBox1.
            If ListView2.SelectedItems(0).SubItems(5).Text = "dvbc" Then

                ' For cable rows column 4 goes to mtype as it is.
                TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & _
                        ListView2.SelectedItems(0).SubItems(3).Text & txtTunerOptions & _
                        "&msys=dvbc" & _
                        "&sr=" & ListView2.SelectedItems(0).SubItems(6).Text & _
                        "&mtype=" & ListView2.SelectedItems(0).SubItems(4).Text & _
                        "&pids=" & ListView2.SelectedItems(0).SubItems(7).Text


                ' "N/A" marks an empty PID column. The others are joined to the PID list with
                ' commas, in column order 8, 9, 10, 11, 15.
                If ListView2.SelectedItems(0).SubItems(8).Text <> "N/A" Then
                    ' Example: columns 7, 8, 9, 10, 11 and 15 holding "100", "200", "N/A", "300",
                    ' "N/A", "N/A" give "&pids=100,200,300".
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(8).Text
                End If

                If ListView2.SelectedItems(0).SubItems(9).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(9).Text
                End If

                If ListView2.SelectedItems(0).SubItems(10).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(10).Text
                End If

                If ListView2.SelectedItems(0).SubItems(11).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(11).Text
                End If

                ' Column 15 is tested after 11. Columns 12 to 14 never enter the PID list, and
                ' column 12 is used only as the PLP in the dvbt2 branch.
                If ListView2.SelectedItems(0).SubItems(15).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(15).Text
                End If

                ' 18, 17 and 16 are the fixed DVB PIDs of the EIT, SDT and NIT tables. They are
                ' added so the guide data comes with the stream.
                If EPGOn = True Then
                    ' The three table PIDs follow the extra PIDs. Example: "&pids=100,200" becomes
                    ' "&pids=100,200,18,17,16".
                    TextBox1.Text = TextBox1.Text & ",18,17,16"
                End If

                ' &x_pmt must come after the whole comma-joined PID list, or its value would be
                ' read as part of pids. Column 8 gives both the first extra PID and the x_pmt
                ' value.
                If Label21.Visible = False Then
                    ' Outside test mode the CI part is added only when column 1 reads exactly
                    ' "Ja". Any other text adds no x_pmt at all.
                    If ListView2.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        ' Each checked button appends its own part. RadioButton1 gives x_pmt
                        ' alone, and RadioButton2 to RadioButton5 add x_ci=1 to x_ci=4. With none
                        ' checked the URL ends at the PID list.
                        If RadioButton1.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text
                        End If
                        If RadioButton2.Checked = True Then
                            ' Example: with column 8 holding "200", the end of the URL reads
                            ' "&pids=100,200&x_pmt=200&x_ci=1".
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                        End If
                        If RadioButton3.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                        End If

                        If RadioButton4.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                        End If

                        If RadioButton5.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                        End If
                    End If
                Else 'Testmodus CI gewählt
                    ' In test mode the column 1 flag is ignored, so the CI choice applies to every
                    ' row. TestModeNoCI adds nothing.
                    If TestModeAutoCI.Checked = True Then
                        ' TestModeAutoCI matches RadioButton1 and gives x_pmt without x_ci.
                        ' TestModeCI1 to TestmodeCI4 add x_ci=1 to x_ci=4.
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text
                    End If
                    If TestModeCI1.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                    End If
                    If TestmodeCI2.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                    End If
                    If TestmodeCI3.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                    End If
                    If TestmodeCI4.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    End If
                    If TestModeNoCI.Checked = True Then
                        TextBox1.Text = TextBox1.Text
                    End If
                End If
            End If

            ' Each branch assigns TextBox1 from scratch and compares exactly, so a "dvbt2" row
            ' does not match here.
            If ListView2.SelectedItems(0).SubItems(5).Text = "dvbt" Then

                ' Column 4 holds a code, not MHz: 2 gives 8, 1 gives 7, 3 gives 5. Any other code
                ' leaves bandwidth Nothing, which VB joins as an empty string, giving
                ' "&bw=&msys=...".
                If ListView2.SelectedItems(0).SubItems(4).Text = "2" Then
                    ' Example: code "2" gives bandwidth "8", which appears in the URL as "&bw=8".
                    bandwidth = "8"
                End If

                If ListView2.SelectedItems(0).SubItems(4).Text = "1" Then
                    bandwidth = "7"
                End If

                If ListView2.SelectedItems(0).SubItems(4).Text = "3" Then
                    bandwidth = "5"
                End If

                ' Unlike the cable URL, the terrestrial URL sends no sr and no mtype, and the
                ' bandwidth takes their place. Example: frequency "506", code "2" and PID "100"
                ' give "?freq=506&bw=8&msys=dvbt&pids=100".
                TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & _
                        ListView2.SelectedItems(0).SubItems(3).Text & txtTunerOptions & _
                        "&bw=" & bandwidth & _
                        "&msys=dvbt" & _
                        "&pids=" & ListView2.SelectedItems(0).SubItems(7).Text


                ' The extra PIDs and the "N/A" rule work exactly as in the cable branch, in the
                ' same column order.
                If ListView2.SelectedItems(0).SubItems(8).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(8).Text
                End If

                If ListView2.SelectedItems(0).SubItems(9).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(9).Text
                End If

                If ListView2.SelectedItems(0).SubItems(10).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(10).Text
                End If

                If ListView2.SelectedItems(0).SubItems(11).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(11).Text
                End If


                If ListView2.SelectedItems(0).SubItems(15).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(15).Text
                End If

                ' As in the cable branch, the table PIDs go after the extra PIDs and before any
                ' x_pmt part.
                If EPGOn = True Then
                    TextBox1.Text = TextBox1.Text & ",18,17,16"
                End If

                ' The CI rules are the same as in the cable branch: the "Ja" flag and radio
                ' buttons outside test mode, and the test mode buttons otherwise.
                If Label21.Visible = False Then
                    If ListView2.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        If RadioButton1.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text
                        End If
                        If RadioButton2.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                        End If

                        If RadioButton3.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                        End If

                        If RadioButton4.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                        End If

                        If RadioButton5.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                        End If
                    End If
                Else 'Testmodus CI gewählt
                    ' As for cable rows, with no test mode CI button checked, or only
                    ' TestModeNoCI, the URL ends at the PID list.
                    If TestModeAutoCI.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text
                    End If
                    If TestModeCI1.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                    End If
                    If TestmodeCI2.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                    End If
                    If TestmodeCI3.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                    End If
                    If TestmodeCI4.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    End If
                    If TestModeNoCI.Checked = True Then
                        TextBox1.Text = TextBox1.Text
                    End If
                End If

            End If

            ' The exact match means only "dvbt2" rows get here. Each branch assigns TextBox1 from
            ' scratch, so at most one branch shapes the final text.
            If ListView2.SelectedItems(0).SubItems(5).Text = "dvbt2" Then

                ' The code-to-MHz mapping is the same as for dvbt. Any change to it must be made
                ' in both branches.
                If ListView2.SelectedItems(0).SubItems(4).Text = "2" Then
                    bandwidth = "8"
                End If

                If ListView2.SelectedItems(0).SubItems(4).Text = "1" Then
                    bandwidth = "7"
                End If

                If ListView2.SelectedItems(0).SubItems(4).Text = "3" Then
                    bandwidth = "5"
                End If

                ' DVB-T2 differs from DVB-T only by the &plp value from column 12.
                TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & _
                        ListView2.SelectedItems(0).SubItems(3).Text & txtTunerOptions & _
                        "&bw=" & bandwidth & _
                        "&msys=dvbt2" & _
                        "&plp=" & ListView2.SelectedItems(0).SubItems(12).Text & _
                        "&pids=" & ListView2.SelectedItems(0).SubItems(7).Text

                ' The extra PIDs follow "&pids=", which ends the base URL after plp. Example:
                ' "&msys=dvbt2&plp=1&pids=100" becomes "&msys=dvbt2&plp=1&pids=100,200".
                If ListView2.SelectedItems(0).SubItems(8).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(8).Text
                End If

                If ListView2.SelectedItems(0).SubItems(9).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(9).Text
                End If

                If ListView2.SelectedItems(0).SubItems(10).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(10).Text
                End If

                If ListView2.SelectedItems(0).SubItems(11).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(11).Text
                End If


                If ListView2.SelectedItems(0).SubItems(15).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                    & ListView2.SelectedItems(0).SubItems(15).Text
                End If

                ' The table PIDs are appended here in the same place as in the other branches.
                If EPGOn = True Then
                    TextBox1.Text = TextBox1.Text & ",18,17,16"
                End If

                ' The CI rules are repeated unchanged from the cable branch.
                If Label21.Visible = False Then
                    If ListView2.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        If RadioButton1.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text
                        End If
                        If RadioButton2.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                        End If

                        If RadioButton3.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                        End If

                        If RadioButton4.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                        End If

                        If RadioButton5.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                        End If
                    End If
                Else 'Testmodus CI gewählt
                    ' The test mode choices are the same as in the other branches.
                    If TestModeAutoCI.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text
                    End If
                    If TestModeCI1.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                    End If
                    If TestmodeCI2.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                    End If
                    If TestmodeCI3.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                    End If
                    If TestmodeCI4.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    End If
                    If TestModeNoCI.Checked = True Then
                        TextBox1.Text = TextBox1.Text
                    End If
                End If

            End If

            ' Contains matches both "dvbs" and "dvbs2". The value is passed on unchanged as msys.
            If ListView2.SelectedItems(0).SubItems(5).Text.Contains("dvbs") Then

                ' Only the part before the first "-" is kept as the source number. Example: "1 -
                ' 19.2E" gives "1 ", and the spaces are then removed to give "1". Without a "-"
                ' the whole text is used.
                Dim SrcStrg() As String = Split(ListView2.SelectedItems(0).SubItems(2).Text, "-", 2)

                ' Replace removes every space, not only the outer ones. Example: " 2 " becomes
                ' "2".
                SrcStrg(0) = SrcStrg(0).Replace(" ", "")


                ' For satellite rows column 4 is the polarisation, not a bandwidth code. The tuner
                ' part follows src here instead of freq.
                TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?src=" & _
                        SrcStrg(0) & txtTunerOptions & _
                        "&freq=" & ListView2.SelectedItems(0).SubItems(3).Text & _
                        "&pol=" & ListView2.SelectedItems(0).SubItems(4).Text & _
                        "&msys=" & ListView2.SelectedItems(0).SubItems(5).Text & _
                        "&sr=" & ListView2.SelectedItems(0).SubItems(6).Text & _
                        "&pids=" & ListView2.SelectedItems(0).SubItems(7).Text


                ' The PID list for satellite rows is built in the same column order, after
                ' "&pids=" from column 7. Example: "&sr=27500&pids=100,200".
                If ListView2.SelectedItems(0).SubItems(8).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                & ListView2.SelectedItems(0).SubItems(8).Text
                End If

                If ListView2.SelectedItems(0).SubItems(9).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                   & ListView2.SelectedItems(0).SubItems(9).Text
                End If

                If ListView2.SelectedItems(0).SubItems(10).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                   & ListView2.SelectedItems(0).SubItems(10).Text
                End If

                If ListView2.SelectedItems(0).SubItems(11).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                   & ListView2.SelectedItems(0).SubItems(11).Text
                End If

                If ListView2.SelectedItems(0).SubItems(15).Text <> "N/A" Then
                    TextBox1.Text = TextBox1.Text & "," _
                                   & ListView2.SelectedItems(0).SubItems(15).Text
                End If

                ' The table PIDs go after the extra PIDs here too, so any x_pmt part still comes
                ' last.
                If EPGOn = True Then
                    TextBox1.Text = TextBox1.Text & ",18,17,16"
                End If

                ' The CI block is copied in all four branches. Changing the rules in one branch
                ' means changing it in each of them.
                If Label21.Visible = False Then
                    If ListView2.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        If RadioButton1.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text
                        End If
                        If RadioButton2.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                        End If

                        If RadioButton3.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                        End If

                        If RadioButton4.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                        End If

                        If RadioButton5.Checked = True Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                        End If
                    End If
                Else 'Testmodus CI gewählt
                    ' The test mode CI choice ignores column 1 here as well.
                    If TestModeAutoCI.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text
                    End If
                    If TestModeCI1.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                    End If
                    If TestmodeCI2.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                    End If
                    If TestmodeCI3.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                    End If
                    If TestmodeCI4.Checked = True Then
                        TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView2.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    End If
                    If TestModeNoCI.Checked = True Then
                        TextBox1.Text = TextBox1.Text
                    End If
                End If

            End If

        Catch
            'Wirft ein Fehler, wenn kein Item vorhanden ist, z.B. eine andere Tabellle ausgewählt
            'ist (Ja / Nein)
        End Try

    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, _
                                       e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub


    ''' <summary>
    ''' Checked means older firmware: BetaMode goes off and Label15 is shown. Unchecked reverses
    ''' both.
    ''' </summary>
    Private Sub KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.Click
        ' The two Ifs test opposite values of the same property, so exactly one runs per click.
        ' BetaMode and Label15.Visible always end opposite to each other.
        If KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.Checked = True Then
            BetaMode = False
            Label15.Visible = True
        End If

        If KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.Checked = False Then
            BetaMode = True
            Label15.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' CheckBox3 and CheckBox4 exclude each other by disabling the partner while checked. CheckBox5
    ''' and CheckBox6 work the same way.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        ' CheckBox4 is only disabled, not unchecked, so its state is kept and takes effect again
        ' once CheckBox3 is cleared.
        If CheckBox3.Checked = True Then
            CheckBox4.Enabled = False
        Else : CheckBox4.Enabled = True
        End If

        ' Every change rebuilds ListView1 and ListView4 from the last loaded transponder list,
        ' clearing them first so the new filter state applies to all rows.
        ListView1.Items.Clear()
        ListView4.Items.Clear()
        loadCSV(LetzteGeladeneTransponderliste)
        ' The TextBox6 filter is applied again only when it holds text. An empty box leaves the
        ' full reloaded list.
        If TextBox6.Text <> "" Then
            ' TextBox6Refresh runs after loadCSV, so it acts on the freshly loaded rows, not on
            ' rows that were just removed.
            TextBox6Refresh()
        End If
    End Sub

    ''' <summary>
    ''' This handler mirrors CheckBox3 with the roles swapped, and it uses the same clear, reload
    ''' and filter order.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            CheckBox3.Enabled = False
        Else : CheckBox3.Enabled = True
        End If

        ' The lists are cleared before the reload, as in CheckBox3_CheckedChanged.
        ListView1.Items.Clear()
        ListView4.Items.Clear()
        loadCSV(LetzteGeladeneTransponderliste)
        If TextBox6.Text <> "" Then
            TextBox6Refresh()
        End If
    End Sub

    ''' <summary>
    ''' CheckBox5 locks CheckBox6 in the same way that CheckBox3 locks CheckBox4, and any change
    ''' triggers the same rebuild.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked = True Then
            CheckBox6.Enabled = False
        Else : CheckBox6.Enabled = True
        End If

        ListView1.Items.Clear()
        ListView4.Items.Clear()
        loadCSV(LetzteGeladeneTransponderliste)
        If TextBox6.Text <> "" Then
            TextBox6Refresh()
        End If
    End Sub

    ''' <summary>
    ''' This is the partner of CheckBox5, with the same reload sequence.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            CheckBox5.Enabled = False
        Else : CheckBox5.Enabled = True
        End If

        ListView1.Items.Clear()
        ListView4.Items.Clear()
        loadCSV(LetzteGeladeneTransponderliste)
        If TextBox6.Text <> "" Then
            TextBox6Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The dialog result is read once: Cancel opens Form3, OK opens Form6, and any other result
    ''' opens nothing.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click

        ' The dialog result is stored once, so both checks compare the same value instead of
        ' opening the dialog twice.
        Dim result As DialogResult
        ' My.Forms gives the default CreatePackage instance. ShowDialog blocks until it closes and
        ' returns its DialogResult.
        result = My.Forms.CreatePackage.ShowDialog

        If result = Windows.Forms.DialogResult.Cancel Then
            ' Form3 opens only after CreatePackage has closed, and the handler returns only after
            ' Form3 closes.
            My.Forms.Form3.ShowDialog()
        End If

        If result = Windows.Forms.DialogResult.OK Then
            ' Cancel and OK exclude each other, so each click opens at most one follow-up form.
            My.Forms.Form6.ShowDialog()
        End If

    End Sub

End Class
