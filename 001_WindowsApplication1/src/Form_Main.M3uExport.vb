' Exports the rows of ListView3 as a playlist file chosen through a save dialog. It refuses to run
' while Label21 is visible, while TextBox2 contains an "x", or while the list is empty. The click
' handler picks a writer from the chosen file's extension. The M3U writer walks every row, builds
' an RTSP URL from the row's sub-items and the address in TextBox2, and writes an #EXTINF line
' followed by that URL. TextBox1 holds each URL while it is built, and the shared DVBIPPathFound
' flag reports whether the write got through. Messages appear only for the "Deutsch" and "English"
' language settings.
Imports System.IO
Imports OctopusNET
Imports System.Net.NetworkInformation
Imports System.Security.AccessControl
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices


Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Public IP As String

    ''' <summary>
    ''' Button3_Click resets only its filter, title and suggested file name on every click, so those
    ''' three settings never carry over from an earlier use.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    ''' <summary>
    ''' Three guards run in order, and each one ends the handler: test mode, no usable address in
    ''' TextBox2, and an empty ListView3. If the language setting is neither "Deutsch" nor
    ''' "English", no message appears but the handler still stops. The dialog is shown only after
    ''' all three guards pass, and cancelling it writes nothing.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' The visibility of Label21 is the only test-mode check; after either message the Exit Sub
        ' below leaves the handler.
        If Label21.Visible = True Then
            If My.Settings.language = "Deutsch" Then
                MessageBox.Show("Testmodus ist derzeit aktiv. Um fortzufahren beenden Sie bitte den Testmodus.", "Testmodus aktiv...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If My.Settings.language = "English" Then
                MessageBox.Show("The Test-Mode is currently enabled. Please disable the test-mode before you continue.", "Test-mode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End If

        'Speichert als M3U Datei ab
        If TextBox2.Text.Contains("x") Then
            If My.Settings.language = "Deutsch" Then
                MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", MsgBoxStyle.Information, "Falsche IP Adresse für Octopus NET")
            End If

            If My.Settings.language = "English" Then
                MsgBox("Please enter the IP Adress of the Octopus NET !", MsgBoxStyle.Information, "Error in IP Adress of Octopus NET")
            End If
            Exit Sub
        End If

        ' With zero rows there is nothing to write, so the handler stops before the dialog opens.
        If ListView3.Items.Count = 0 Then

            If My.Settings.language = "Deutsch" Then
                MsgBox("Keine Daten zum Speichern vorhanden !", MsgBoxStyle.Information, "Keine Daten...")
            End If

            If My.Settings.language = "English" Then
                MsgBox("It was no datas entered !", MsgBoxStyle.Information, "No Datas...")
            End If
            Exit Sub
        Else
            ' The filter offers only XSPF and all files, and the suggested name ends in .xspf, so
            ' an M3U or M3U8 export needs the user to type that extension under "all files".
            With SaveFileDialog1
                .Filter = "xspf Datei (*.xspf)|*.xspf|Alle Dateien (*.*)|*.*"
                .Title = "VLC XSPF (Wiedergabeliste) speichern..."
                .FileName = "WiedergabelisteVLC.xspf"
            End With

            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim Path As String = SaveFileDialog1.FileName

                ' Each extension is tested on its own, in lower case. ".m3u8" does not end with
                ' ".m3u", so one name triggers at most one writer. A name with any other ending
                ' writes no file.
                If SaveFileDialog1.FileName.ToLower.EndsWith(".m3u") Then
                    m3uWriter(Path)
                End If

                If SaveFileDialog1.FileName.ToLower.EndsWith(".m3u8") Then
                    m3u8Writer(Path)
                End If

                If SaveFileDialog1.FileName.ToLower.EndsWith(".xspf") Then
                    XMLWriter(Path)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Replaces the file at Path with an extended M3U playlist: one #EXTM3U header, then two lines
    ''' for each row whose mode in sub-item 5 matches a branch. Rows with any other mode produce no
    ''' lines. DVBIPPathFound is set to True first and reset only by the outer Catch, so after the
    ''' call it tells whether the file was written through.
    ''' </summary>
    Private Sub m3uWriter(ByVal Path As String)

        DVBIPPathFound = True

        ' This variable is declared once for the whole loop and never reset. A DVB-T or DVB-T2 row
        ' whose sub-item 4 is not "1", "2" or "3" reuses the bandwidth from the last row that set
        ' it, or concatenates as an empty string if no row did.
        Dim bw As String

        Try

            ' A StreamWriter built from a path alone creates the file or replaces its contents,
            ' and writes UTF-8.
            Dim writer As New System.IO.StreamWriter(Path)

            writer.WriteLine("#EXTM3U")

            For k As Integer = 0 To ListView3.Items.Count - 1

                ' Each row is selected as it is processed and earlier selections are not cleared,
                ' so every processed row ends up selected when the ListView allows multiple
                ' selection.
                ListView3.Items.Item(k).Selected = True

                'DVB-C
                If ListView3.Items(k).SubItems(5).Text = "dvbc" Then

                    ' Any exception in this block is discarded, for example from a row with fewer
                    ' than 23 sub-items when sub-item 22 is read. TextBox1 keeps whatever it held
                    ' at that moment, and the two WriteLine calls after the block still emit it.
                    Try

                        TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & ListView3.Items(k).SubItems(3).Text & "&msys=dvbc&sr=" & ListView3.Items(k).SubItems(6).Text & "&mtype=" & ListView3.Items(k).SubItems(4).Text & "&pids=" & ListView3.Items(k).SubItems(7).Text

                        ' Sub-items 8 to 11 and 22 hold optional PIDs, and the text "N/A" marks an
                        ' absent one. Each present PID is appended after a comma in this fixed
                        ' order.
                        If Not ListView3.Items(k).SubItems(8).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(8).Text
                        End If

                        If Not ListView3.Items(k).SubItems(9).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(9).Text
                        End If

                        If Not ListView3.Items(k).SubItems(10).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(10).Text
                        End If

                        If Not ListView3.Items(k).SubItems(11).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(11).Text
                        End If

                        If Not ListView3.Items(k).SubItems(22).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(22).Text
                        End If

                        ' When EPGOn is True, the fixed PIDs 18, 17 and 16 are added to every
                        ' row's PID list.
                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & ",18,17,16"
                        End If

                        ' Only the exact text "Ja" in sub-item 13 adds CI parameters. x_pmt always
                        ' takes sub-item 8, the same value already appended as a PID. Sub-item 17
                        ' picks x_ci 1 to 4, "Auto CI" sends x_pmt without x_ci, and any other
                        ' text adds nothing.
                        If ListView3.Items(k).SubItems(13).Text = "Ja" Then

                            If ListView3.Items(k).SubItems(17).Text = "Auto CI" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 1" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=1"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 2" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=2"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 3" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=3"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 4" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=4"
                            End If

                        End If


                    Catch
                    End Try

                    ' Each URL is preceded by an #EXTINF line with duration 0 and the channel name
                    ' from sub-item 1.
                    writer.WriteLine("#EXTINF:0," & ListView3.Items(k).SubItems(1).Text)
                    writer.WriteLine(TextBox1.Text)

                End If

                'DVB-S
                If ListView3.Items(k).SubItems(5).Text.Contains("dvbs") Then

                    ' Sub-item 2 is split at its first hyphen only, and spaces are stripped from
                    ' the part before it: "2 - East" gives src=2. Text without a hyphen is used
                    ' whole, minus its spaces. This runs outside the inner Try, so a failure here
                    ' ends the whole export through the outer Catch.
                    Dim Source As String() = Split(ListView3.Items(k).SubItems(2).Text, "-", 2)
                    Source(0) = Source(0).Replace(" ", "")

                    Try

                        ' Polarisation comes from sub-item 4. In the DVB-C branch that column
                        ' holds the modulation, and in the terrestrial branches it holds a
                        ' bandwidth code.
                        TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?src=" & Source(0) & "&freq=" & ListView3.Items(k).SubItems(3).Text & "&pol=" & ListView3.Items(k).SubItems(4).Text & "&msys=" & ListView3.Items(k).SubItems(5).Text & "&sr=" & ListView3.Items(k).SubItems(6).Text & "&pids=" & ListView3.Items(k).SubItems(7).Text

                        ' The optional PID, EPG and CI steps below are the same as in the DVB-C
                        ' branch.
                        If Not ListView3.Items(k).SubItems(8).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(8).Text
                        End If

                        If Not ListView3.Items(k).SubItems(9).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(9).Text
                        End If

                        If Not ListView3.Items(k).SubItems(10).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(10).Text
                        End If

                        If Not ListView3.Items(k).SubItems(11).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(11).Text
                        End If

                        If Not ListView3.Items(k).SubItems(22).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(22).Text
                        End If

                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & ",18,17,16"
                        End If

                        If ListView3.Items(k).SubItems(13).Text = "Ja" Then

                            If ListView3.Items(k).SubItems(17).Text = "Auto CI" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 1" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=1"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 2" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=2"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 3" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=3"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 4" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=4"
                            End If

                        End If


                    Catch
                    End Try

                    writer.WriteLine("#EXTINF:0," & ListView3.Items(k).SubItems(1).Text)
                    writer.WriteLine(TextBox1.Text)

                End If

                'DVB-T
                If ListView3.Items(k).SubItems(5).Text = "dvbt" Then

                    ' Sub-item 4 holds a bandwidth code: "2" becomes bw 8, "1" becomes 7 and "3"
                    ' becomes 5. For example, a row with "1" gets &bw=7.
                    If ListView3.Items(k).SubItems(4).Text = "2" Then
                        bw = "8"
                    End If

                    If ListView3.Items(k).SubItems(4).Text = "1" Then
                        bw = "7"
                    End If

                    If ListView3.Items(k).SubItems(4).Text = "3" Then
                        bw = "5"
                    End If

                    Try

                        ' Terrestrial URLs carry no source or symbol rate, only frequency, the
                        ' mapped bandwidth, the delivery system and the PIDs.
                        TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & ListView3.Items(k).SubItems(3).Text & "&bw=" & bw & "&msys=dvbt&pids=" & ListView3.Items(k).SubItems(7).Text

                        If Not ListView3.Items(k).SubItems(8).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(8).Text
                        End If

                        If Not ListView3.Items(k).SubItems(9).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(9).Text
                        End If

                        If Not ListView3.Items(k).SubItems(10).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(10).Text
                        End If

                        If Not ListView3.Items(k).SubItems(11).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(11).Text
                        End If

                        If Not ListView3.Items(k).SubItems(22).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(22).Text
                        End If

                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & ",18,17,16"
                        End If

                        If ListView3.Items(k).SubItems(13).Text = "Ja" Then

                            If ListView3.Items(k).SubItems(17).Text = "Auto CI" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 1" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=1"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 2" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=2"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 3" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=3"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 4" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=4"
                            End If

                        End If


                    Catch
                    End Try

                    writer.WriteLine("#EXTINF:0," & ListView3.Items(k).SubItems(1).Text)
                    writer.WriteLine(TextBox1.Text)

                End If

                'DVB-T2
                If ListView3.Items(k).SubItems(5).Text = "dvbt2" Then

                    ' The bandwidth mapping is the same as for DVB-T; the URL below adds the PLP
                    ' id from sub-item 14.
                    If ListView3.Items(k).SubItems(4).Text = "2" Then
                        bw = "8"
                    End If

                    If ListView3.Items(k).SubItems(4).Text = "1" Then
                        bw = "7"
                    End If

                    If ListView3.Items(k).SubItems(4).Text = "3" Then
                        bw = "5"
                    End If

                    Try

                        ' Example: freq "538", code "2", PLP "0" and PID "0" give
                        ' ?freq=538&bw=8&msys=dvbt2&plp=0&pids=0 before the optional PIDs and CI
                        ' parameters.
                        TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & ListView3.Items(k).SubItems(3).Text & "&bw=" & bw & "&msys=dvbt2&plp=" & ListView3.Items(k).SubItems(14).Text & "&pids=" & ListView3.Items(k).SubItems(7).Text

                        If Not ListView3.Items(k).SubItems(8).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(8).Text
                        End If

                        If Not ListView3.Items(k).SubItems(9).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(9).Text
                        End If

                        If Not ListView3.Items(k).SubItems(10).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(10).Text
                        End If

                        If Not ListView3.Items(k).SubItems(11).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(11).Text
                        End If

                        If Not ListView3.Items(k).SubItems(22).Text = "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items(k).SubItems(22).Text
                        End If

                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & ",18,17,16"
                        End If

                        If ListView3.Items(k).SubItems(13).Text = "Ja" Then

                            If ListView3.Items(k).SubItems(17).Text = "Auto CI" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 1" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=1"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 2" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=2"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 3" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=3"
                            End If

                            If ListView3.Items(k).SubItems(17).Text = "CI 4" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(k).SubItems(8).Text & "&x_ci=4"
                            End If

                        End If


                    Catch
                    End Try

                    writer.WriteLine("#EXTINF:0," & ListView3.Items(k).SubItems(1).Text)
                    writer.WriteLine(TextBox1.Text)

                End If

            Next

            ' Close flushes the buffered lines to disk. It is reached only if no exception escapes
            ' the inner Try blocks during the loop.
            writer.Close()

        Catch
            ' Control lands here on any failure to open or write the file, or on an error outside
            ' the inner Try blocks. The message names a missing MediaPortal DVBIP directory
            ' whatever the actual cause.
            If My.Settings.language = "Deutsch" Then
                MsgBox("Das MediaPortal DVBIP Verzeichnis konnte nicht gefunden werden ! Wenn Sie dieses an einen anderen Ort verlegt haben, nutzen Sie bitte die Funktion ""M3U PlayList exportieren"" und speichern Sie die Datei in dem DVBIP Verzeichnis Ihrers MediaPortal Konfigurationsordners ab !", MsgBoxStyle.Critical, "Pfad nicht gefunden...")
            End If

            If My.Settings.language = "English" Then
                MsgBox("The MediaPortal DVBIP directory could not be found! If you have this moved to another location, please use the function "" Export to M3U playlist "" and save the file to the directory of your DVBIP MediaPortal Configuration folder !", MsgBoxStyle.Critical, "Path not found...")
            End If

            ' Clearing the flag tells callers the write failed; the True set on entry remains only
            ' when the export completed.
            DVBIPPathFound = False

        End Try

    End Sub

End Class
