' Exports the rows of ListView3 to files. CreateChannellist writes a quoted CSV channel list,
' Button19_Click writes an M3U playlist of RTSP URLs, and Button20_Click picks one of two XSPF
' writers from each row's stream settings. Every exporter reads fixed subitem positions of the
' same rows: subitem 0 is both the CSV category and the URL stream number, subitem 8 feeds both
' the PID list and x_pmt, and subitem 13 set to "Ja" marks an encrypted row. The exporters share
' SaveFileDialog1, so each one sets its own filter, title and default name before showing it.
' BetaMode changes the CSV header and allows DVB-T rows; Button18_Click switches it on, Button18
' is shown only while TextBox4 holds the unlock text, and any other text there switches it off.
Imports System.IO
Imports System.Resources
Imports System.Threading.Thread
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.ServiceProcess


Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "Fields"

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can attach to them. ListView3_KeyDown triggers
    ''' Button6 with F11 and Button7 with F12 through PerformClick.
    ''' </summary>
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button


#End Region

#Region "Sub's"


    ''' <summary>
    ''' Builds the CSV from ListView3 in a fixed order: validate the address, the row count and that
    ''' the list uses one source, then write a header chosen by source and BetaMode, then write one
    ''' row per item. Each row uses CATEGORY = subitem 0, TITLE = 1, SYSTEM = 5, FREQ = 3 with its
    ''' dots removed, SR = 6 and POL/MOD = 4. For DVB-T, BW comes from subitem 4, PLP from 14 and
    ''' LITE from 15.
    ''' </summary>
    Friend Sub CreateChannellist()

        '
        ' Check the IP Value
        '

        If TextBox2.Text.Contains("x") Then
            ' Any "x" in TextBox2 is treated as the unfilled placeholder address. A message
            ' appears only for the two known language settings, but the method exits in every
            ' case.
            If My.Settings.language = "Deutsch" Then MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", MsgBoxStyle.Information, "Falsche IP Adresse für Octopus NET")
            If My.Settings.language = "English" Then MsgBox("Please enter the IP Adress of the Octopus NET !", MsgBoxStyle.Information, "Error in IP Adress of Octopus NET")
            Exit Sub
        End If

        '
        ' Check if any value available
        '

        If ListView3.Items.Count = 0 Then
            ' The method exits before the save dialog opens, so an empty list never creates or
            ' overwrites a file.
            If My.Settings.language = "Deutsch" Then MsgBox("Keine Daten zum Speichern vorhanden." & vbNewLine & vbNewLine & "Der Vorgang wurde abgebrochen !", MsgBoxStyle.Information, "Vorgang abgebrochen...")
            If My.Settings.language = "English" Then MsgBox("No data available for saving." & vbNewLine & vbNewLine & "The operation was canceled!", MsgBoxStyle.Information, "No Datas...")
            Exit Sub
        End If

        '
        ' Check different device typs in List
        '

        Dim source, provider As String

        ' The check starts from the first row's system (subitem 5) and provider (subitem 2). Each
        ' later row is compared with the row before it, so by chaining every row must agree with
        ' the first.
        source = ListView3.Items(0).SubItems(5).Text
        provider = ListView3.Items(0).SubItems(2).Text

        For Each item As ListViewItem In ListView3.Items

            ' The empty Then branches mean the row is accepted. Any two DVB-T rows pass whatever
            ' their provider. DVB-S rows must also share the provider, which gives one satellite
            ' per list. Any other pair needs exactly the same system and provider. Example:
            ' "dvbs2" then "dvbs" with the same provider passes, because both contain "dvbs".
            ' Example: "dvbc" with provider A then "dvbc" with provider B is rejected by the third
            ' branch.
            If source.Contains("dvbt") And item.SubItems(5).Text.Contains("dvbt") Then
            ElseIf source.Contains("dvbs") And item.SubItems(5).Text.Contains("dvbs") And provider = item.SubItems(2).Text Then
            ElseIf source <> item.SubItems(5).Text Or provider <> item.SubItems(2).Text Then
                If My.Settings.language = "Deutsch" Then MsgBox("Es befinden sich unterschiedliche Systeme (DVB-C, DVB-S etc.) in Ihrer Liste. Für die Erzeugung von Listen für Browser TV / DMS Server darf jeweils nur eine Quelle verwendet werden. Auch bei der Verwendung von DVB-S, benötigen Sie für jeden einzurichtenden Satelliten eine Liste !" & vbNewLine & vbNewLine & "Die Liste wurde nicht gespeichert !", MsgBoxStyle.Information, "Fehler in Listenzusammenstellung...")
                If My.Settings.language = "English" Then MsgBox("There are different systems (DVB-C, DVB-S, etc.) in your list. For the generation of lists for browsers TV / DMS server, may in each case only one source be used. Even with the use of DVB-S, you need a separate list for each satellite you want set up!" & vbNewLine & vbNewLine & "No List was create!", MsgBoxStyle.Information, "Error in List...")
                Exit Sub
            End If

            ' The comparison moves on to this row. After the loop, source holds the last row's
            ' system, and that value selects both the header and the row format below.
            source = item.SubItems(5).Text
            provider = item.SubItems(2).Text

        Next

        ' Without BetaMode a DVB-T list is refused here, and this message is always in German.
        ' This is why the non-beta header below only ever serves DVB-C or DVB-S.
        If source.Contains("dvbt") And BetaMode = False Then
            MsgBox("Der DVB-T Modus wird derzeit noch nicht für BrowserTV unterstützt ! Sie können jedoch für DVB-T eine M3U PlayList erstellen oder eine XSPF PlayList für VLC.", MsgBoxStyle.Information, "Leider derzeit nicht möglich...")
            Exit Sub
        End If

        '
        ' Create List
        '

        With SaveFileDialog1
            ' Button19_Click uses the same dialog with M3U settings, so all three properties must
            ' be reset on every call.
            .Filter = "CSV Datei (*.csv)|*.csv|Alle Dateien (*.*)|*.*"
            .Title = "BrowserTV / DMS Liste speichern..."
            .FileName = "ChannelList.csv"
        End With


        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The chosen file is created or overwritten as soon as the user confirms. The header
            ' line is written before any source branch runs.
            Dim writer As New StreamWriter(SaveFileDialog1.FileName)
            Dim Line As String
            Dim Line2 As String
            Dim crypt As String

            '
            ' Create Tittle for List
            ' 

            If source = "dvbc" And BetaMode = True Then
                ' Beta headers differ by system. DVB-C names the sixth column MOD and DVB-S names
                ' it POL. DVB-T replaces SR and POL with BW, PLP and LITE, giving eleven columns
                ' instead of ten.
                Line = Chr(34) + "CATEGORY" + Chr(34) + "," + Chr(34) + "TITLE" + Chr(34) + "," + Chr(34) + "SYSTEM" + Chr(34) + "," + Chr(34) + "FREQ" + Chr(34) + "," + Chr(34) + "SR" + Chr(34) + "," + Chr(34) + "MOD" + Chr(34) + "," + Chr(34) + "RADIO" + Chr(34) + "," + Chr(34) + "ENC" + Chr(34) + "," + Chr(34) + "PIDS" + Chr(34) + "," + Chr(34) + "TRACKS" + Chr(34)
            End If
            If source.Contains("dvbs") And BetaMode = True Then
                Line = Chr(34) + "CATEGORY" + Chr(34) + "," + Chr(34) + "TITLE" + Chr(34) + "," + Chr(34) + "SYSTEM" + Chr(34) + "," + Chr(34) + "FREQ" + Chr(34) + "," + Chr(34) + "SR" + Chr(34) + "," + Chr(34) + "POL" + Chr(34) + "," + Chr(34) + "RADIO" + Chr(34) + "," + Chr(34) + "ENC" + Chr(34) + "," + Chr(34) + "PIDS" + Chr(34) + "," + Chr(34) + "TRACKS" + Chr(34)
            End If
            If source.Contains("dvbt") And BetaMode = True Then
                Line = Chr(34) + "CATEGORY" + Chr(34) + "," + Chr(34) + "TITLE" + Chr(34) + "," + Chr(34) + "SYSTEM" + Chr(34) + "," + Chr(34) + "FREQ" + Chr(34) + "," + Chr(34) + "BW" + Chr(34) + "," + Chr(34) + "PLP" + Chr(34) + "," + Chr(34) + "LITE" + Chr(34) + "," + Chr(34) + "RADIO" + Chr(34) + "," + Chr(34) + "ENC" + Chr(34) + "," + Chr(34) + "PIDS" + Chr(34) + "," + Chr(34) + "TRACKS" + Chr(34)
            End If
            If BetaMode = False Then
                ' Outside beta mode a single header with a combined POL/MOD column serves both
                ' DVB-C and DVB-S rows.
                Line = Chr(34) + "CATEGORY" + Chr(34) + "," + Chr(34) + "TITLE" + Chr(34) + "," + Chr(34) + "SYSTEM" + Chr(34) + "," + Chr(34) + "FREQ" + Chr(34) + "," + Chr(34) + "SR" + Chr(34) + "," + Chr(34) + "POL/MOD" + Chr(34) + "," + Chr(34) + "RADIO" + Chr(34) + "," + Chr(34) + "ENC" + Chr(34) + "," + Chr(34) + "PIDS" + Chr(34) + "," + Chr(34) + "TRACKS" + Chr(34)
            End If
            writer.WriteLine(Line)

            '
            ' DVB-S
            '

            If source.Contains("dvbs") Then

                Dim radio As String
                Dim freq2 As String

                Try
                    For Each item As ListViewItem In ListView3.Items

                        ' The RADIO flag comes from subitem 9. "0" there gives 1, and any other
                        ' text, "N/A" included, gives 0.
                        If item.SubItems(9).Text = "0" Then
                            radio = "1"
                        Else
                            radio = "0"
                        End If

                        ' Dots are removed, not read as a decimal point. For example "11.494"
                        ' becomes "11494" and "474.000" becomes "474000".
                        If item.SubItems(3).Text.Contains(".") Then
                            freq2 = item.SubItems(3).Text.Replace(".", "")
                        Else
                            freq2 = item.SubItems(3).Text
                        End If

                        ' The row is: quoted category, title and system, then the bare frequency,
                        ' bare subitem 6 as SR, quoted subitem 4 as POL, the radio flag and a
                        ' fixed 0 for ENC. It ends by opening the quoted PIDS field with "P".
                        Line2 = Chr(34) + item.SubItems(0).Text + Chr(34) + "," & Chr(34) + item.SubItems(1).Text + Chr(34) + "," & Chr(34) + item.SubItems(5).Text + Chr(34) + "," + freq2 + "," + item.SubItems(6).Text + "," & Chr(34) + item.SubItems(4).Text + Chr(34) + "," + radio + ",0" + "," & Chr(34) + "P"
                        ' PIDs are joined with colons in this order: subitem 8, 9, 10, 11, then 22
                        ' with its commas turned into colons. Example: 100, 101, 102, 103 and
                        ' "104,105" give "P100:101:102:103:104:105". Any subitem equal to "N/A"
                        ' adds nothing.
                        If Not item.SubItems(8).Text = "N/A" Then Line2 = Line2 + item.SubItems(8).Text
                        If Not item.SubItems(9).Text = "N/A" Then Line2 = Line2 + ":" + item.SubItems(9).Text
                        If Not item.SubItems(10).Text = "N/A" Then Line2 = Line2 + ":" + item.SubItems(10).Text + ":"
                        If Not item.SubItems(11).Text = "N/A" Then Line2 = Line2 + item.SubItems(11).Text + ":"
                        If Not item.SubItems(22).Text = "N/A" Then Line2 = Line2 + item.SubItems(22).Text.Replace(",", ":")

                        '
                        ' Create SAT > IP encryption data
                        '

                        If item.SubItems(13).Text = "Ja" Then
                            ' This appends the SAT>IP parameters. Subitem 8 goes in as x_pmt, "CI
                            ' 1" to "CI 4" add the matching x_ci number, "Auto CI" adds no slot,
                            ' and any other slot text adds nothing at all. Example: subitem 8
                            ' "100" with "CI 2" appends "&x_pmt=100&x_ci=2".
                            If item.SubItems(17).Text = "Auto CI" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + ""
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 1" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=1"
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 2" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=2"
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 3" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=3"
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 4" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=4"
                                Line2 = Line2 + crypt
                            End If
                        End If

                        ' Closes the PIDS field and opens TRACKS with "A", followed by subitem 11
                        ' with its commas turned into colons. Subitem 11 therefore appears in both
                        ' PIDS and TRACKS.
                        Line2 = Line2 + Chr(34) + "," + Chr(34) + "A"
                        If Not item.SubItems(11).Text = "N/A" Then Line2 = Line2 + item.SubItems(11).Text.Replace(",", ":")
                        Line2 = Line2 + Chr(34)

                        writer.WriteLine(Line2)

                    Next
                Catch ex As Exception
                    ' An exception ends the loop and closes the writer. Closing flushes the rows
                    ' already written, so they remain in the file.
                    writer.Close()
                End Try

                writer.Close()

            End If

            '
            ' DVB-C
            '

            If source = "dvbc" Then

                ' Taken only when the system is exactly "dvbc", the same test the beta header
                ' uses. The row format is the same as in the DVB-S branch, with subitem 4 filling
                ' the MOD or POL/MOD column.
                Dim radio As String
                Dim freq2 As String

                Try
                    For Each item As ListViewItem In ListView3.Items

                        If item.SubItems(9).Text = "0" Then
                            radio = "1"
                        Else
                            radio = "0"
                        End If

                        If item.SubItems(3).Text.Contains(".") Then
                            freq2 = item.SubItems(3).Text.Replace(".", "")
                        Else
                            freq2 = item.SubItems(3).Text
                        End If

                        ' The column mapping is the same as for DVB-S: category, title, system,
                        ' frequency without dots, SR from subitem 6, quoted subitem 4, radio flag,
                        ' fixed ENC of 0, then the PID field.
                        Line2 = Chr(34) + item.SubItems(0).Text + Chr(34) + "," & Chr(34) + item.SubItems(1).Text + Chr(34) + "," & Chr(34) + item.SubItems(5).Text + Chr(34) + "," + freq2 + "," + item.SubItems(6).Text + "," & Chr(34) + item.SubItems(4).Text + Chr(34) + "," + radio + ",0" + "," & Chr(34) + "P"
                        If Not item.SubItems(8).Text = "N/A" Then Line2 = Line2 + item.SubItems(8).Text
                        If Not item.SubItems(9).Text = "N/A" Then Line2 = Line2 + ":" + item.SubItems(9).Text
                        If Not item.SubItems(10).Text = "N/A" Then Line2 = Line2 + ":" + item.SubItems(10).Text + ":"
                        If Not item.SubItems(11).Text = "N/A" Then Line2 = Line2 + item.SubItems(11).Text + ":"
                        If Not item.SubItems(22).Text = "N/A" Then Line2 = Line2 + item.SubItems(22).Text.Replace(",", ":")

                        '
                        ' Create SAT > IP encryption data
                        '

                        If item.SubItems(13).Text = "Ja" Then
                            ' The encryption suffix follows the same CI rules as in the DVB-S
                            ' branch.
                            If item.SubItems(17).Text = "Auto CI" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + ""
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 1" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=1"
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 2" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=2"
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 3" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=3"
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 4" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=4"
                                Line2 = Line2 + crypt
                            End If
                        End If

                        Line2 = Line2 + Chr(34) + "," + Chr(34) + "A"
                        If Not item.SubItems(11).Text = "N/A" Then Line2 = Line2 + item.SubItems(11).Text.Replace(",", ":")
                        Line2 = Line2 + Chr(34)

                        writer.WriteLine(Line2)
                    Next
                Catch ex As Exception
                    writer.Close()
                End Try

                writer.Close()


            End If

            '
            ' DVB-T
            '

            If source.Contains("dvbt") And BetaMode = True Then

                ' Reached only with BetaMode on, because DVB-T lists are refused earlier when it
                ' is off. bw2 is declared outside the loop, so it keeps its value from one row to
                ' the next.
                Dim radio As String
                Dim freq2 As String
                Dim bw2 As String

                Try
                    For Each item As ListViewItem In ListView3.Items

                        If item.SubItems(9).Text = "0" Then
                            radio = "1"
                        Else
                            radio = "0"
                        End If

                        If item.SubItems(3).Text.Contains(".") Then
                            freq2 = item.SubItems(3).Text.Replace(".", "")
                        Else
                            freq2 = item.SubItems(3).Text
                        End If

                        ' Here subitem 4 holds a bandwidth code: 2 becomes 8, 1 becomes 7 and 3
                        ' becomes 5. Any other code leaves bw2 as the previous row's value, or
                        ' empty on the first row.
                        If item.SubItems(4).Text = "2" Then
                            bw2 = "8"
                        End If
                        If item.SubItems(4).Text = "1" Then
                            bw2 = "7"
                        End If
                        If item.SubItems(4).Text = "3" Then
                            bw2 = "5"
                        End If

                        ' DVB-T rows put the bandwidth after the frequency, then subitem 14 as PLP
                        ' and subitem 15 as LITE, both unquoted. This matches the eleven-column
                        ' beta header.
                        Line2 = Chr(34) + item.SubItems(0).Text + Chr(34) + "," & Chr(34) + item.SubItems(1).Text + Chr(34) + "," & Chr(34) + item.SubItems(5).Text + Chr(34) + "," + freq2 + "," + bw2 + "," + item.SubItems(14).Text + "," + item.SubItems(15).Text + "," + radio + ",0" + "," & Chr(34) + "P"
                        If Not item.SubItems(8).Text = "N/A" Then Line2 = Line2 + item.SubItems(8).Text
                        If Not item.SubItems(9).Text = "N/A" Then Line2 = Line2 + ":" + item.SubItems(9).Text
                        If Not item.SubItems(10).Text = "N/A" Then Line2 = Line2 + ":" + item.SubItems(10).Text + ":"
                        If Not item.SubItems(11).Text = "N/A" Then Line2 = Line2 + item.SubItems(11).Text + ":"
                        If Not item.SubItems(22).Text = "N/A" Then Line2 = Line2 + item.SubItems(22).Text.Replace(",", ":")

                        '
                        ' Create SAT > IP encryption data
                        '

                        If item.SubItems(13).Text = "Ja" Then
                            If item.SubItems(17).Text = "Auto CI" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + ""
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 1" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=1"
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 2" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=2"
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 3" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=3"
                                Line2 = Line2 + crypt
                            End If
                            If item.SubItems(17).Text = "CI 4" Then
                                crypt = "&x_pmt=" + item.SubItems(8).Text + "&x_ci=4"
                                Line2 = Line2 + crypt
                            End If
                        End If

                        Line2 = Line2 + Chr(34) + "," + Chr(34) + "A"
                        If Not item.SubItems(11).Text = "N/A" Then Line2 = Line2 + item.SubItems(11).Text.Replace(",", ":")
                        Line2 = Line2 + Chr(34)
                        writer.WriteLine(Line2)
                    Next
                Catch ex As Exception
                    writer.Close()
                End Try

                writer.Close()

            End If

        End If

    End Sub


#End Region

#Region "Buttons and CheckBox"


    ''' <summary>
    ''' Mirrors the checkbox into EPGOn, then sets Selected on ListView1's first selected item. With
    ''' no selection, the index access throws and the empty Catch ignores it.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

        '
        ' Check EPG Status
        '

        If CheckBox2.Checked = True Then EPGOn = True
        If CheckBox2.Checked = False Then EPGOn = False

        Try
            ListView1.SelectedItems.Item(0).Selected = True
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Ctrl+A selects every row. Delete, F12 and F11 are passed to Button9, Button7 and Button6
    ''' through PerformClick, so those buttons' handlers run as if clicked. Several conditions can
    ''' fire for one key event.
    ''' </summary>
    Private Sub ListView3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ListView3.KeyDown

        '
        ' Strg + A = Mark All
        '

        If e.Control And e.KeyCode = Keys.A Then
            For Each item As ListViewItem In ListView3.Items
                item.Selected = True
            Next
        End If

        '
        ' Delete Key = Delete Selected
        '

        If e.KeyCode = Keys.Delete Then Button9.PerformClick()

        '
        ' F12 = Play Starter
        '

        If e.KeyCode = Keys.F12 Then Button7.PerformClick()

        '
        ' F11 = Test Selected (F12 Tested)
        '

        If e.KeyCode = Keys.F11 Then Button6.PerformClick()

    End Sub


    Private Sub TextBox4_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox4.TextChanged

        ' The exact text "onetbeta" only reveals Button18 and Label12; it does not turn on beta
        ' mode. Any other text hides both, clears the label and turns BetaMode off, so editing the
        ' text after activation disables beta mode again.
        If TextBox4.Text = "onetbeta" Then
            Button18.Visible = True
            Label12.Visible = True

        Else
            Button18.Visible = False
            Label12.Visible = False
            Label12.Text = ""
            BetaMode = False
        End If

    End Sub

    ''' <summary>
    ''' Sets the flag that CreateChannellist reads to unlock the per-system headers and the DVB-T
    ''' export.
    ''' </summary>
    Private Sub Button18_Click(sender As System.Object, e As System.EventArgs) Handles Button18.Click

        '
        ' DVB-S & DVB-T Testing
        '

        BetaMode = True
        Label12.Text = "Betatester mode = Enable"

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler. The handler for
    ''' ChangeLogToolStripMenuItem1 below opens the same dialog.
    ''' </summary>
    Private Sub ChangeLogToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Form_ChangeLog.ShowDialog()
    End Sub

    Private Sub AboutToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles AboutToolStripMenuItem1.Click
        ' Shown modally through the form's default instance, so the main form waits until the
        ' dialog closes.
        AboutBox1.ShowDialog()
    End Sub


    Private Sub ChangeLogToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ChangeLogToolStripMenuItem1.Click
        Form_ChangeLog.ShowDialog()
    End Sub


    ''' <summary>
    ''' Writes an M3U playlist. The checks run in this order: test mode (shown by Label21), a
    ''' used-up stream number, the placeholder address, then an empty list. With no rows the stream
    ''' loop does nothing and the empty-list check stops the export.
    ''' </summary>
    Private Sub Button19_Click(sender As System.Object, e As System.EventArgs) Handles Button19.Click

        '
        ' Check if Testmode is enabled
        '

        If Label21.Visible = True Then

            If My.Settings.language = "Deutsch" Then MessageBox.Show("Testmodus ist derzeit aktiv. Um fortzufahren beenden Sie bitte den Testmodus.", "Testmodus aktiv...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If My.Settings.language = "English" Then MessageBox.Show("The Test-Mode is currently enabled. Please disable the test-mode before you continue.", "Test-mode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        Else

            '
            ' Only Create if Streams available
            '

            For Each item As ListViewItem In ListView3.Items
                ' A row whose subitem 0, the stream number used in the URL, is "12" stops the
                ' export with a message that all streams are in use. The answer to the OK/Cancel
                ' box is not read, and the method exits either way.
                If item.SubItems.Item(0).Text = "12" Then
                    If My.Settings.language = "Deutsch" Then MsgBox("Es wurden alle verfügbaren Streams bereits für Multicast Streams verwendet. Die Nutzung für Singlecast Streams erfordert mindestens ein freien Stream auf der Octopus NET !", vbOKCancel, "Alle Streams bereits in Verwendung...")
                    If My.Settings.language = "English" Then MsgBox("All available Streams are already for Multicast Streaming in use. For the possibility for using SingleCast Streams, you need minimum one free Stream on the Octopus NET !", vbOKCancel, "Alle Streams are already used...")
                    Exit Sub

                End If
            Next

            '
            ' Check the IP Value
            '

            If TextBox2.Text.Contains("x") Then
                If My.Settings.language = "Deutsch" Then MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", MsgBoxStyle.Information, "Falsche IP Adresse für Octopus NET")
                If My.Settings.language = "English" Then MsgBox("Please enter a value IP Adress of the Octopus NET !", MsgBoxStyle.Information, "Error in IP Adress of Octopus NET")
                Exit Sub
            End If

            '
            ' Check if any value available
            '

            If ListView3.Items.Count = 0 Then
                If My.Settings.language = "Deutsch" Then MsgBox("Keine Daten zum Speichern vorhanden !", MsgBoxStyle.Information, "Keine Daten...")
                If My.Settings.language = "English" Then MsgBox("No Datas was entered !", MsgBoxStyle.Information, "No Datas...")
                Exit Sub
            End If

            '
            ' Create List
            '

            With SaveFileDialog1
                ' The dialog shared with CreateChannellist is set up again here for M3U and M3U8
                ' names.
                .Filter = "m3u Datei (*.m3u)|*.m3u|m3u8 Datei (*.m3u8)|*.m3u8|Alle Dateien (*.*)|*.*"
                .Title = "M3U PlayList (Wiedergabeliste) speichern..."
                .FileName = "PlayList.m3u"
            End With

            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim wFileName As String
                Dim sLine1 As String

                wFileName = SaveFileDialog1.FileName

                Try

                    '
                    ' Create Channellist
                    '

                    Dim Writer As New StreamWriter(wFileName)
                    ' The #EXTM3U header is written once. Each row then adds an #EXTINF line and a
                    ' URL line.
                    Writer.WriteLine("#EXTM3U")

                    For i = 0 To ListView3.Items.Count - 1

                        Try

                            ' "N/A" marks an absent PID and is left out of the list.
                            TextBox1.Text = ("rtsp://" + TextBox2.Text + ":554/stream=" + ListView3.Items(i).SubItems(0).Text + "?pids=" + ListView3.Items(i).SubItems(7).Text + "," + ListView3.Items(i).SubItems(8).Text + "," + ListView3.Items(i).SubItems(9).Text + "," + ListView3.Items(i).SubItems(10).Text + "," + ListView3.Items(i).SubItems(11).Text).Replace(",N/A", "")
                            ' Subitem 22 is appended with its commas kept, because the URL
                            ' separates PIDs with commas rather than colons.
                            If Not ListView3.Items(i).SubItems(22).Text = "N/A" Then TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(22).Text
                            ' Encrypted rows add only x_pmt from subitem 8. Unlike the CSV export,
                            ' no x_ci slot is added here.
                            If ListView3.Items(i).SubItems(13).Text = "Ja" Then TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text

                            ' Five spaces followed by a dash are removed from the title before it
                            ' becomes the #EXTINF display name. The duration is always written as
                            ' 0.
                            If ListView3.Items(i).SubItems(1).Text.Contains("     -") Then
                                sLine1 = ListView3.Items(i).SubItems(1).Text.Replace("     -", "")
                            Else
                                sLine1 = ListView3.Items(i).SubItems(1).Text
                            End If

                            Writer.WriteLine("#EXTINF:0," & sLine1)
                            Writer.WriteLine(TextBox1.Text)

                        Catch
                            Writer.Close()
                        End Try
                    Next

                    Writer.Close()

                Catch ex As Exception
                    ' Errors that escape the row loop, such as failing to create the file, are
                    ' shown as their message text.
                    MsgBox(ex.Message)
                End Try

            End If

        End If

    End Sub


    ''' <summary>
    ''' Chooses an XSPF writer. Nothing else in this handler checks the address or whether the list
    ''' is empty.
    ''' </summary>
    Private Sub Button20_Click(sender As System.Object, e As System.EventArgs) Handles Button20.Click

        '
        ' Check if Testmode is enabled
        '

        If Label21.Visible = True Then

            If My.Settings.language = "Deutsch" Then MessageBox.Show("Testmodus ist derzeit aktiv. Um fortzufahren beenden Sie bitte den Testmodus.", "Testmodus aktiv...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If My.Settings.language = "English" Then MessageBox.Show("The Test-Mode is currently enabled. Please disable the test-mode before you continue.", "Test-mode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        Else

            '
            ' Check Listview for SingleCast
            '

            Dim bAdvancedWriteMode As Boolean
            bAdvancedWriteMode = False

            For Each listitems As ListViewItem In ListView3.Items
                ' A row with any of subitems 18 to 21 different from "RTP", "Auto", "6670" and "5"
                ' selects the advanced writer, and the scan stops at the first such row. An empty
                ' list keeps the simple writer.
                If Not listitems.SubItems(18).Text = "RTP" Or Not listitems.SubItems(19).Text = "Auto" Or Not listitems.SubItems(20).Text = "6670" Or Not listitems.SubItems(21).Text = "5" Then
                    bAdvancedWriteMode = True
                    Exit For
                End If
            Next

            ' Exactly one of the two XSPF writers runs, chosen by the flag set in the loop above.
            If bAdvancedWriteMode = False Then XSPFMultiCastSimple()
            If bAdvancedWriteMode = True Then XSPFMultiCastAdvanced()

        End If


    End Sub


#End Region

End Class
