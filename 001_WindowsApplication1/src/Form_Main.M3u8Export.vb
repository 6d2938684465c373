' Writes an M3U playlist that holds one RTSP stream URL for each row of ListView3, and saves it to
' the given path. The text in column 5 of each row picks the URL layout for cable, satellite,
' terrestrial or second-generation terrestrial rows. Tuning values come from fixed sub-item
' columns, and the server address comes from TextBox2. Every URL is built in TextBox1 before it is
' written, so TextBox1 is left holding the last URL. DVBIPPathFound is set to True on entry and
' set to False if any exception reaches the outer handler, so callers can check the result
' afterwards.
Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Sockets

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form


#Region "Special Export M3U8 Writer"
    ''' <summary>
    ''' Path is overwritten, not appended to. Each row gives two lines, an #EXTINF line and a URL,
    ''' and rows whose column 5 matches none of the four system checks are skipped.
    ''' </summary>
    Private Sub m3u8Writer(ByVal Path As String)

        ' Set before anything can fail. Only the outer Catch sets it back to False.
        DVBIPPathFound = True

        Try

            ' The False argument truncates an existing file. Encoding.UTF8 makes the writer put a
            ' UTF-8 byte order mark before the header.
            Dim objWriter As New System.IO.StreamWriter(Path, False, System.Text.Encoding.UTF8)

            ' Holds the bandwidth value for terrestrial rows. It is declared outside the loop, so
            ' a row whose column 4 is not "1", "2" or "3" reuses the last value set. If no value
            ' has been set yet, it concatenates as an empty string.
            Dim dvbt2bws As String


            ' The #EXTM3U header must come first, before any entry.
            objWriter.WriteLine("#EXTM3U")

            Dim i As Integer

            For i = 0 To ListView3.Items.Count - 1

                ' Each row is selected in turn. Nothing in this method clears that selection.
                ListView3.Items(i).Selected = True

                If ListView3.Items.Item(i).SubItems(5).Text = "dvbc" Then
                    Try
                        TextBox1.Text = "rtsp://" & "@" & TextBox2.Text & "/?" & "freq=" & ListView3.Items.Item(i).SubItems(3).Text & "&msys=dvbc&sr=" & ListView3.Items.Item(i).SubItems(6).Text & "&mtype=" & ListView3.Items.Item(i).SubItems(4).Text & "&pids=" & ListView3.Items.Item(i).SubItems(7).Text

                        ' Columns 8, 9, 10, 11 and 22 are added to the comma-separated pids list
                        ' in that order. Any column reading "N/A" is left out. The same sequence
                        ' is repeated in every branch.
                        If ListView3.Items.Item(i).SubItems(8).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(8).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(9).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(9).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(10).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(10).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(11).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(11).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(22).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(22).Text
                        End If

                        ' When EPGOn is set, the fixed PIDs 18, 17 and 16 are added after the
                        ' row's own PIDs. In the DVB standard these carry the event, service and
                        ' network information tables.
                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & "," & "18,17,16"
                        End If

                        ' Only the text "Ja" in column 13 turns on the CI parameters. Column 17
                        ' then picks between "Auto CI", which adds only x_pmt, and "CI 1" to "CI
                        ' 4", which also add x_ci. In each case x_pmt reuses the column 8 value.
                        ' Any other text in column 17 adds nothing.
                        If ListView3.Items.Item(i).SubItems(13).Text = "Ja" Then

                            If ListView3.Items.Item(i).SubItems(17).Text = "Auto CI" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 1" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=1"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 2" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=2"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 3" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=3"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 4" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=4"
                            End If

                        End If

                    Catch
                    End Try
                    ' The Catch above throws away any error, so this pair is still written with
                    ' whatever TextBox1 holds at this point. That may be a partly built URL, or
                    ' the previous row's URL if the first assignment failed. The duration is 0 and
                    ' the title is the text of column 1.
                    objWriter.WriteLine("#EXTINF:0," & ListView3.Items.Item(i).SubItems(1).Text)
                    objWriter.WriteLine(TextBox1.Text)
                End If

                ' This uses Contains rather than equality, so both "dvbs" and "dvbs2" rows come
                ' here. The column text is passed through as msys.
                If ListView3.Items.Item(i).SubItems(5).Text.Contains("dvbs") Then
                    Dim TheSrc As String()
                    ' Column 2 is split at the first "-" into at most two parts, and the first
                    ' part with its spaces removed becomes src. For example, "1 - 19.2E" gives
                    ' src=1. This step sits outside the inner Try, so an error here goes to the
                    ' outer handler.
                    TheSrc = Split(ListView3.Items.Item(i).SubItems(2).Text, "-", 2)
                    TheSrc(0) = TheSrc(0).Replace(" ", "")

                    Try
                        ' Unlike cable rows, satellite rows send column 4 as pol instead of mtype,
                        ' and they put src first.
                        TextBox1.Text = "rtsp://" & "@" & TextBox2.Text & "/?" & "src=" & TheSrc(0) & "&freq=" & ListView3.Items.Item(i).SubItems(3).Text & "&pol=" & ListView3.Items.Item(i).SubItems(4).Text & "&msys=" & ListView3.Items.Item(i).SubItems(5).Text & "&sr=" & ListView3.Items.Item(i).SubItems(6).Text & "&pids=" & ListView3.Items.Item(i).SubItems(7).Text


                        If ListView3.Items.Item(i).SubItems(8).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(8).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(9).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(9).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(10).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(10).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(11).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(11).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(22).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(22).Text
                        End If

                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & "," & "18,17,16"
                        End If

                        If ListView3.Items.Item(i).SubItems(13).Text = "Ja" Then

                            If ListView3.Items.Item(i).SubItems(17).Text = "Auto CI" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 1" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=1"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 2" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=2"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 3" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=3"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 4" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=4"
                            End If

                        End If

                    Catch
                    End Try
                    objWriter.WriteLine("#EXTINF:0," & ListView3.Items.Item(i).SubItems(1).Text)
                    objWriter.WriteLine(TextBox1.Text)
                End If

                ' Exact match, so "dvbt2" rows do not come here. They are handled by their own
                ' branch below.
                If ListView3.Items.Item(i).SubItems(5).Text = "dvbt" Then

                    ' Maps the code in column 4 to a bw value: "2" gives 8, "1" gives 7 and "3"
                    ' gives 5.
                    If ListView3.Items.Item(i).SubItems(4).Text = "2" Then
                        dvbt2bws = "8"
                    End If

                    If ListView3.Items.Item(i).SubItems(4).Text = "1" Then
                        dvbt2bws = "7"
                    End If

                    If ListView3.Items.Item(i).SubItems(4).Text = "3" Then
                        dvbt2bws = "5"
                    End If

                    Try
                        ' Terrestrial URLs have no sr, mtype or pol. Only freq, bw, msys and pids
                        ' are sent before the added PIDs.
                        TextBox1.Text = "rtsp://" & "@" & TextBox2.Text & "/?" & "freq=" & ListView3.Items.Item(i).SubItems(3).Text & "&bw=" & dvbt2bws & "&msys=dvbt&pids=" & ListView3.Items.Item(i).SubItems(7).Text

                        If ListView3.Items.Item(i).SubItems(8).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(8).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(9).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(9).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(10).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(10).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(11).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(11).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(22).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(22).Text
                        End If

                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & "," & "18,17,16"
                        End If

                        If ListView3.Items.Item(i).SubItems(13).Text = "Ja" Then

                            If ListView3.Items.Item(i).SubItems(17).Text = "Auto CI" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 1" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=1"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 2" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=2"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 3" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=3"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 4" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=4"
                            End If

                        End If

                    Catch
                    End Try
                    ' Written even if the inner Try failed, the same as in the other branches.
                    objWriter.WriteLine("#EXTINF:0," & ListView3.Items.Item(i).SubItems(1).Text)
                    objWriter.WriteLine(TextBox1.Text)

                End If

                ' A row matches at most one of the four branches, because "dvbc", "dvbt" and
                ' "dvbt2" are tested by equality and none of them contains "dvbs".
                If ListView3.Items.Item(i).SubItems(5).Text = "dvbt2" Then

                    ' Same column 4 to bw mapping as the dvbt branch. If column 4 has no match,
                    ' dvbt2bws still holds whatever value was set last.
                    If ListView3.Items.Item(i).SubItems(4).Text = "2" Then
                        dvbt2bws = "8"
                    End If

                    If ListView3.Items.Item(i).SubItems(4).Text = "1" Then
                        dvbt2bws = "7"
                    End If

                    If ListView3.Items.Item(i).SubItems(4).Text = "3" Then
                        dvbt2bws = "5"
                    End If


                    Try
                        ' Adds plp from column 14 and uses the same layout as dvbt.
                        TextBox1.Text = "rtsp://" & "@" & TextBox2.Text & "/?" & "freq=" & ListView3.Items.Item(i).SubItems(3).Text & "&bw=" & dvbt2bws & "&msys=dvbt2&plp=" & ListView3.Items.Item(i).SubItems(14).Text & "&pids=" & ListView3.Items.Item(i).SubItems(7).Text

                        If ListView3.Items.Item(i).SubItems(8).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(8).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(9).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(9).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(10).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(10).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(11).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(11).Text
                        End If

                        If ListView3.Items.Item(i).SubItems(22).Text <> "N/A" Then
                            TextBox1.Text = TextBox1.Text & "," & ListView3.Items.Item(i).SubItems(22).Text
                        End If

                        If EPGOn = True Then
                            TextBox1.Text = TextBox1.Text & "," & "18,17,16"
                        End If

                        If ListView3.Items.Item(i).SubItems(13).Text = "Ja" Then

                            If ListView3.Items.Item(i).SubItems(17).Text = "Auto CI" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 1" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=1"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 2" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=2"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 3" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=3"
                            End If

                            If ListView3.Items.Item(i).SubItems(17).Text = "CI 4" Then
                                TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items.Item(i).SubItems(8).Text & "&x_ci=4"
                            End If

                        End If

                    Catch
                    End Try
                    objWriter.WriteLine("#EXTINF:0," & ListView3.Items.Item(i).SubItems(1).Text)
                    ' The URL line follows its #EXTINF line, so the two stay paired in the file.
                    objWriter.WriteLine(TextBox1.Text)
                End If

            Next

            ' Close flushes the buffered text to disk. This line is reached only if the whole loop
            ' finishes without an exception escaping.
            objWriter.Close()

        Catch

            ' The message depends on the language setting. Only "Deutsch" and "English" show
            ' anything, so any other value fails silently. Both messages treat every failure as a
            ' missing directory.
            If My.Settings.language = "Deutsch" Then
                MsgBox("Das MediaPortal DVBIP Verzeichnis konnte nicht gefunden werden ! Wenn Sie dieses an einen anderen Ort verlegt haben, nutzen Sie bitte die Funktion ""M3U PlayList exportieren"" und speichern Sie die Datei in dem DVBIP Verzeichnis Ihrers MediaPortal Konfigurationsordners ab !", MsgBoxStyle.Critical, "Pfad nicht gefunden...")
            End If
            If My.Settings.language = "English" Then
                MsgBox("The MediaPortal DVBIP directory could not be found! If you have this moved to another location, please use the function "" Export to M3U playlist "" and save the file to the directory of your DVBIP MediaPortal Configuration folder !", MsgBoxStyle.Critical, "Path not found...")
            End If

            ' Tells callers the export did not finish, even if part of the file may already have
            ' been written.
            DVBIPPathFound = False

        End Try


    End Sub
#End Region


End Class
