' Builds an RTSP preview URL for the row selected in Listview1 and opens it in an external VLC
' player. ListView1_SelectedIndexChanged reads the selected row's subitems and picks a branch from
' the delivery system in column 5. It writes the URL into TextBox1, and Button1_Click later passes
' that text to the executable stored in My.Settings.VLCExecutivePath. SelectVLC fills that setting
' from a file dialog, and no preview can start until a path is stored there. Button1 is disabled
' while more than one row is selected.
Imports System.IO


Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Public VLC As String

    ''' <summary>
    ''' TextBox1 holds either the generated preview URL or a notice; Button1_Click sends its current
    ''' text to VLC without checking which one it is.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' SelectVLC sets this dialog's filter and title each time before showing it.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' TestmodeCI3 and TestmodeCI4 add x_ci=3 and x_ci=4 when Label21 is visible.
    ''' </summary>
    Friend WithEvents TestmodeCI4 As System.Windows.Forms.RadioButton
    Friend WithEvents TestmodeCI3 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Rebuilds TextBox1 on each selection change. Tuner and CI options come from the Tuner and
    ''' TestMode radios while Label21 is visible, and otherwise from RadioButton1 to 5 gated by
    ''' column 1. Any exception inside the Try is ignored, such as a row with fewer than 16
    ''' subitems, and TextBox1 keeps whatever text it had reached.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim txtTunerOptions As String = "", bw As String
        ' Marks Listview1, as "L1", as the list that last had a selection change.
        LastListFocus = "L1"
        ' The checks are independent, so if several were checked the last one would win.
        ' TunerAuto, tested last, clears the option so that no fe parameter is sent. While Label21
        ' is hidden the string stays empty.
        If Label21.Visible = True Then
            If Tuner1.Checked Then txtTunerOptions = "&fe=1"
            If Tuner2.Checked Then txtTunerOptions = "&fe=2"
            If Tuner3.Checked Then txtTunerOptions = "&fe=3"
            If Tuner4.Checked Then txtTunerOptions = "&fe=4"
            If Tuner5.Checked Then txtTunerOptions = "&fe=5"
            If Tuner6.Checked Then txtTunerOptions = "&fe=6"
            If Tuner7.Checked Then txtTunerOptions = "&fe=7"
            If Tuner8.Checked Then txtTunerOptions = "&fe=8"
            If TunerAuto.Checked Then txtTunerOptions = ""
        End If
        
        ' CheckBox1 switches both Listview1 and Listview3 between single and multiple selection.
        ' While it is checked, Listview1 cannot reach the multiselect branch below.
        If CheckBox1.Checked = True Then
            Listview1.MultiSelect = False
        Else
            Listview1.MultiSelect = True
        End If

        If CheckBox1.Checked = True Then
            Listview3.MultiSelect = False
        Else
            Listview3.MultiSelect = True
        End If


        ' Double buffering is reapplied on every selection change to reduce flicker while the text
        ' box and button repaint.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.DoubleBuffered = True

        ' Several rows cannot become one URL, so the preview is disabled and a red notice is
        ' shown. If the language setting is neither Deutsch nor English, TextBox1 keeps its old
        ' text but still turns red.
        If Listview1.SelectedItems.Count > 1 Then
            Button1.Enabled = False
            If My.Settings.language = "Deutsch" Then TextBox1.Text = "Eine Vorschau ist bei Mehrfachselektion leider momentan nicht möglich !"
            If My.Settings.language = "English" Then TextBox1.Text = "A preview is at multiselection unfortunately not possible !"
            TextBox1.ForeColor = Color.DarkRed
            Exit Sub
        End If

        Try
            ' Button1 is enabled and the colour reset before SelectedItems(0) is read. An empty
            ' selection throws on that index, so it still leaves the button enabled with the
            ' previous URL in place.
            Button1.Enabled = True
            TextBox1.ForeColor = Color.DarkGreen

            ' For dvbc rows, column 3 gives freq, 6 gives sr and 4 gives mtype. Example: suppose
            ' column 7 is "0", column 8 is "100", columns 9 to 11 and 15 are "N/A", EPGOn is False
            ' and there is no tuner option. The URL then ends in
            ' /?freq=...&msys=dvbc&sr=...&mtype=...&pids=0,100.
            If Listview1.SelectedItems(0).SubItems(5).Text = "dvbc" Then
                TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & Listview1.SelectedItems(0).SubItems(3).Text & txtTunerOptions & "&msys=dvbc" & _
                "&sr=" & Listview1.SelectedItems(0).SubItems(6).Text & "&mtype=" & Listview1.SelectedItems(0).SubItems(4).Text & "&pids=" & Listview1.SelectedItems(0).SubItems(7).Text
                ' Columns 8 to 11 and 15 add more entries to the pids list, comma-separated, and
                ' "N/A" marks a column to skip.
                If Listview1.SelectedItems(0).SubItems(8).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(8).Text
                If Listview1.SelectedItems(0).SubItems(9).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(9).Text
                If Listview1.SelectedItems(0).SubItems(10).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(10).Text
                If Listview1.SelectedItems(0).SubItems(11).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(11).Text
                If Listview1.SelectedItems(0).SubItems(15).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(15).Text
                ' When EPGOn is set, three fixed PIDs follow the row's own, still inside the pids
                ' list.
                If EPGOn = True Then TextBox1.Text &= ",18,17,16"
                ' The CI parameters come after the pids list, and column 8 is reused as the x_pmt
                ' value. While Label21 is hidden they are added only for rows whose column 1 is
                ' "Ja". RadioButton1 adds x_pmt alone, and RadioButton2 to 5 also add x_ci=1 to 4.
                If Label21.Visible = False Then
                    If Listview1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        If RadioButton1.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text
                        If RadioButton2.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                        If RadioButton3.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                        If RadioButton4.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                        If RadioButton5.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    End If
                Else
                    ' While Label21 is visible, the test-mode radios apply to every row regardless
                    ' of column 1. TestModeAutoCI sends x_pmt without x_ci, TestModeCI1 to CI4 add
                    ' x_ci=1 to 4, and TestModeNoCI adds nothing.
                    If TestModeAutoCI.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text
                    If TestModeCI1.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                    If TestmodeCI2.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                    If TestmodeCI3.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                    If TestmodeCI4.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    If TestModeNoCI.Checked Then TextBox1.Text &= ""
                End If
            End If

            If Listview1.SelectedItems(0).SubItems(5).Text = "dvbt" Then
                ' Maps the bandwidth code to the bw value: 1 gives 7, 2 gives 8, 3 gives 5. Any
                ' other code leaves bw unset, and it concatenates as an empty bw value.
                If Listview1.SelectedItems(0).SubItems(4).Text = "2" Then bw = "8"
                If Listview1.SelectedItems(0).SubItems(4).Text = "1" Then bw = "7"
                If Listview1.SelectedItems(0).SubItems(4).Text = "3" Then bw = "5"
                ' dvbt rows read column 4 as the bandwidth code instead of a modulation type and
                ' send no sr or mtype. The PID and CI suffixes that follow match the dvbc branch.
                TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & Listview1.SelectedItems(0).SubItems(3).Text & txtTunerOptions & "&bw=" & bw & "&msys=dvbt" & "&pids=" & Listview1.SelectedItems(0).SubItems(7).Text
                If Listview1.SelectedItems(0).SubItems(8).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(8).Text
                If Listview1.SelectedItems(0).SubItems(9).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(9).Text
                If Listview1.SelectedItems(0).SubItems(10).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(10).Text
                If Listview1.SelectedItems(0).SubItems(11).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(11).Text
                If Listview1.SelectedItems(0).SubItems(15).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(15).Text
                If EPGOn = True Then TextBox1.Text &= ",18,17,16"
                If Label21.Visible = False Then
                    If Listview1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        If RadioButton1.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text
                        If RadioButton2.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                        If RadioButton3.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                        If RadioButton4.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                        If RadioButton5.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    End If
                Else
                    If TestModeAutoCI.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text
                    If TestModeCI1.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                    If TestmodeCI2.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                    If TestmodeCI3.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                    If TestmodeCI4.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    If TestModeNoCI.Checked Then TextBox1.Text &= ""
                End If
            End If
         
            If Listview1.SelectedItems(0).SubItems(5).Text = "dvbt2" Then
                If Listview1.SelectedItems(0).SubItems(4).Text = "2" Then bw = "8"
                If Listview1.SelectedItems(0).SubItems(4).Text = "1" Then bw = "7"
                If Listview1.SelectedItems(0).SubItems(4).Text = "3" Then bw = "5"
                ' dvbt2 adds plp from column 12 after msys and maps bw the same way as dvbt.
                ' Example: column 4 "2" and column 12 "0" give &bw=8&msys=dvbt2&plp=0.
                TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & Listview1.SelectedItems(0).SubItems(3).Text & txtTunerOptions & "&bw=" & bw & "&msys=dvbt2" & "&plp=" & Listview1.SelectedItems(0).SubItems(12).Text & "&pids=" & Listview1.SelectedItems(0).SubItems(7).Text
                If Listview1.SelectedItems(0).SubItems(8).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(8).Text
                If Listview1.SelectedItems(0).SubItems(9).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(9).Text
                If Listview1.SelectedItems(0).SubItems(10).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(10).Text
                If Listview1.SelectedItems(0).SubItems(11).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(11).Text
                If Listview1.SelectedItems(0).SubItems(15).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(15).Text
                If EPGOn = True Then TextBox1.Text &= ",18,17,16"
                If Label21.Visible = False Then
                    If Listview1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        If RadioButton1.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text
                        If RadioButton2.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                        If RadioButton3.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                        If RadioButton4.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                        If RadioButton5.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    End If
                Else
                    If TestModeAutoCI.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text
                    If TestModeCI1.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                    If TestmodeCI2.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                    If TestmodeCI3.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                    If TestmodeCI4.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    If TestModeNoCI.Checked Then TextBox1.Text &= ""
                End If
            End If
            ' Any system containing "dvbs" matches here, and column 5 is passed through unchanged
            ' as msys, so a "dvbs2" row sends msys=dvbs2. Here column 4 is sent as pol, and the
            ' tuner option follows src rather than freq.
            If Listview1.SelectedItems(0).SubItems(5).Text.Contains("dvbs") Then
                ' Column 2 is split at its first "-" only, and spaces are stripped from the part
                ' before it, so "1 - X" gives src "1". Text with no "-" yields a one-element
                ' array, and the whole text without spaces becomes src.
                Dim Source As String() = Split(Listview1.SelectedItems(0).SubItems(2).Text, "-", 2)
                Source(0) = Source(0).Replace(" ", "")
                ' Example: src "1", freq "11494", pol "h", msys "dvbs2", sr "22000" and pids "0"
                ' give /?src=1&freq=11494&pol=h&msys=dvbs2&sr=22000&pids=0, before any extra PIDs.
                TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?src=" & Source(0) & txtTunerOptions & "&freq=" & Listview1.SelectedItems(0).SubItems(3).Text & "&pol=" & Listview1.SelectedItems(0).SubItems(4).Text & "&msys=" & Listview1.SelectedItems(0).SubItems(5).Text & "&sr=" & Listview1.SelectedItems(0).SubItems(6).Text & "&pids=" & Listview1.SelectedItems(0).SubItems(7).Text
                If Listview1.SelectedItems(0).SubItems(8).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(8).Text
                If Listview1.SelectedItems(0).SubItems(9).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(9).Text
                If Listview1.SelectedItems(0).SubItems(10).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(10).Text
                If Listview1.SelectedItems(0).SubItems(11).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(11).Text
                If Listview1.SelectedItems(0).SubItems(15).Text <> "N/A" Then TextBox1.Text &= "," & Listview1.SelectedItems(0).SubItems(15).Text
                If EPGOn = True Then TextBox1.Text &= ",18,17,16"
                If Label21.Visible = False Then
                    If Listview1.SelectedItems(0).SubItems(1).Text = "Ja" Then
                        If RadioButton1.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text
                        If RadioButton2.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                        If RadioButton3.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                        If RadioButton4.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                        If RadioButton5.Checked = True Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    End If
                Else
                    If TestModeAutoCI.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text
                    If TestModeCI1.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=1"
                    If TestmodeCI2.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=2"
                    If TestmodeCI3.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=3"
                    If TestmodeCI4.Checked Then TextBox1.Text &= "&x_pmt=" & Listview1.SelectedItems(0).SubItems(8).Text & "&x_ci=4"
                    If TestModeNoCI.Checked Then TextBox1.Text &= ""
                End If
            End If

        Catch
        End Try


    End Sub

   
    ''' <summary>
    ''' Launches VLC on the text in TextBox1. With no path stored it only shows a German or English
    ''' warning and starts nothing, and with any other language setting it returns without a
    ''' message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim vlcProcess As New Process
        If My.Settings.VLCExecutivePath = "" Then
            If My.Settings.language = "Deutsch" Then
                MessageBox.Show("Bitte wählen Sie für die Vorschau zunächst die VLC Startdatei unter ""Optionen -> VLC Programmpfad auswählen..."" aus.", "Pfad zur vlc.exe fehlt...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If My.Settings.language = "English" Then
                MessageBox.Show("Please select firstly for a preview the VLC executable file under ""Options -> Select VLC programpath..."" aus.", "Missing Path to vlc.exe...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Else
            Try
                vlcProcess.StartInfo.FileName = My.Settings.VLCExecutivePath
                ' Double quotes are removed from the URL before it is wrapped in quotes, so VLC
                ' receives it as one argument after -vvv.
                vlcProcess.StartInfo.Arguments = "-vvv """ & TextBox1.Text.Replace("""", "") & """"
                ' Start throws when the stored path does not lead to a runnable file. The Catch
                ' turns that into a message box instead of letting it escape the click handler.
                vlcProcess.Start()
            Catch ex As Exception
                If My.Settings.language = "Deutsch" Then MsgBox("VLC konnte nicht gestartet werden. Bitte überprüfen Sie die Pfadangabe zu VLC !", MsgBoxStyle.Critical)
                If My.Settings.language = "English" Then MsgBox("VLC could not started. Please check the programpath of VLC !", MsgBoxStyle.Critical)
            End Try

        End If

    End Sub


  
    ''' <summary>
    ''' Lets the user pick the VLC executable and saves it to My.Settings at once, so Button1_Click
    ''' can use it, also after a restart. Cancelling leaves the stored path unchanged.
    ''' </summary>
    Private Sub SelectVLC()
        With OpenFileDialog1
            ' The filter offers .exe files first and all files as the second choice.
            .Filter = "EXE Datei (*.exe)|*.exe|Alle Dateien (*.*)|*.*"
            .Title = "Select vlc.exe file"
        End With
        Dim FilePath As String
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        FilePath = OpenFileDialog1.FileName()
        My.Settings.VLCExecutivePath = FilePath
        My.Settings.Save()
    End Sub

End Class
