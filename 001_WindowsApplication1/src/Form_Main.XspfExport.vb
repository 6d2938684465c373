' Exports the rows of ListView3 as an XSPF playlist with VLC extensions, and lets the user load a
' transponder CSV. XMLWriter walks ListView3 once and builds an RTSP URL for each row in TextBox1.
' It uses the row's subitems, the host in TextBox2 and the EPGOn flag, writes that URL as the
' track location, and then makes a second pass to write the VLC item list. OpenFile gets a path
' from OpenFileDialog1 and stores it and a name derived from it in LetzteGeladeneTransponderliste
' and CustomList. It clears ListView1 and ListView4, then hands the path to loadCSV.
Imports System.Xml

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes one track per ListView3 row, in row order, into the file at PathXSPF. TextBox1 is the
    ''' working buffer: each branch overwrites it with a fresh URL and appends parts, and the
    ''' track's location is whatever TextBox1 holds when the track is written.
    ''' </summary>
    Private Sub XMLWriter(ByVal PathXSPF As String)

        Dim enc As New System.Text.UTF8Encoding
        ' The writer creates or overwrites the file at PathXSPF, and the parameterless
        ' UTF8Encoding writes no byte order mark. Indented formatting with Indentation 8 puts
        ' eight spaces per nesting level.
        Dim txtWriter As New XmlTextWriter(PathXSPF, enc)
        txtWriter.Formatting = Formatting.Indented
        txtWriter.Indentation = 8

        txtWriter.WriteStartDocument()
        txtWriter.WriteStartElement("playlist")
        ' The namespaces are written as plain attributes on playlist. The vlc prefix declared here
        ' is the one used later by the vlc:id and vlc:item element names.
        txtWriter.WriteAttributeString("xmlns", "http://xspf.org/ns/0/")
        txtWriter.WriteAttributeString("xmlns:vlc", "http://www.videolan.org/vlc/playlist/ns/0/")
        txtWriter.WriteAttributeString("version", "1")

        txtWriter.WriteStartElement("title")
        txtWriter.WriteString("Wiedergabeliste")
        txtWriter.WriteEndElement()
        txtWriter.WriteStartElement("trackList")


        ' Index i drives both trackNum (i + 1) and vlc:id (i), so both follow the row order of
        ' ListView3.
        For i As Integer = 0 To ListView3.Items.Count - 1
            ' Each row is selected as it is visited, so after an export every row of ListView3 is
            ' left selected.
            ListView3.Items(i).Selected = True

            If ListView3.Items(i).SubItems(5).Text = "dvbc" Then
                ' Any exception inside the block is swallowed, for example from a row with fewer
                ' than 23 subitems. The track is still written with whatever TextBox1 held at that
                ' point.
                Try

                    TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & ListView3.Items(i).SubItems(3).Text & "&msys=dvbc" & "&sr=" & ListView3.Items(i).SubItems(6).Text & "&mtype=" & ListView3.Items(i).SubItems(4).Text & "&pids=" & ListView3.Items(i).SubItems(7).Text
                    ' Columns 8, 9, 10, 11 and 22 are optional PIDs, appended comma-separated
                    ' after column 7 in that order. A column that reads exactly "N/A" is skipped.
                    If Not ListView3.Items(i).SubItems(8).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(8).Text
                    End If
                    If Not ListView3.Items(i).SubItems(9).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(9).Text
                    End If

                    If Not ListView3.Items(i).SubItems(10).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(10).Text
                    End If


                    If Not ListView3.Items(i).SubItems(11).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(11).Text
                    End If

                    If Not ListView3.Items(i).SubItems(22).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(22).Text
                    End If
                    ' When EPGOn is True, the fixed PIDs 18, 17 and 16 are appended after the
                    ' row's own PIDs.
                    If EPGOn = True Then
                        TextBox1.Text = TextBox1.Text & ",18,17,16"
                    End If

                    ' Only when column 13 is "Ja" does column 17 pick the x_pmt suffix, and x_pmt
                    ' always takes column 8 as is. "Auto CI" adds only x_pmt, while "CI n" also
                    ' adds x_ci=n; for example, "CI 2" with column 8 "101" appends
                    ' "&x_pmt=101&x_ci=2". Any other column 17 text adds nothing.
                    If ListView3.Items(i).SubItems(13).Text = "Ja" Then

                        If ListView3.Items(i).SubItems(17).Text = "Auto CI" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 1" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=1"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 2" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=2"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 3" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=3"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 4" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=4"
                        End If

                    End If
                Catch

                End Try
            End If

            ' bandbreite is shared by the dvbt and dvbt2 branches and is set only from the values
            ' "1", "2" and "3" of column 4.
            Dim bandbreite As String
            If ListView3.Items(i).SubItems(5).Text = "dvbt" Then
                ' Column 4 holds a code rather than the bandwidth itself: "2" gives &bw=8, "1"
                ' gives &bw=7 and "3" gives &bw=5.
                If ListView3.Items(i).SubItems(4).Text = "2" Then bandbreite = "8"
                If ListView3.Items(i).SubItems(4).Text = "1" Then bandbreite = "7"
                If ListView3.Items(i).SubItems(4).Text = "3" Then bandbreite = "5"

                Try

                    ' The terrestrial URL carries freq and bw but no sr or mtype. The PID list,
                    ' EPG PIDs and x_pmt handling below are the same as in the cable branch.
                    TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & ListView3.Items(i).SubItems(3).Text & "&bw=" & bandbreite & "&msys=dvbt&pids=" & ListView3.Items(i).SubItems(7).Text
                    If Not ListView3.Items(i).SubItems(8).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(8).Text
                    End If
                    If Not ListView3.Items(i).SubItems(9).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(9).Text
                    End If

                    If Not ListView3.Items(i).SubItems(10).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(10).Text
                    End If

                    If Not ListView3.Items(i).SubItems(11).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(11).Text
                    End If

                    If Not ListView3.Items(i).SubItems(22).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(22).Text
                    End If

                    If EPGOn = True Then
                        TextBox1.Text = TextBox1.Text & ",18,17,16"
                    End If

                    If ListView3.Items(i).SubItems(13).Text = "Ja" Then

                        If ListView3.Items(i).SubItems(17).Text = "Auto CI" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 1" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=1"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 2" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=2"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 3" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=3"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 4" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=4"
                        End If

                    End If
                Catch

                End Try

            End If

            If ListView3.Items(i).SubItems(5).Text = "dvbt2" Then

                If ListView3.Items(i).SubItems(4).Text = "2" Then bandbreite = "8"
                If ListView3.Items(i).SubItems(4).Text = "1" Then bandbreite = "7"
                If ListView3.Items(i).SubItems(4).Text = "3" Then bandbreite = "5"

                Try

                    ' DVB-T2 adds the plp parameter from column 14, placed between msys and pids.
                    TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?freq=" & ListView3.Items(i).SubItems(3).Text & "&bw=" & bandbreite & "&msys=dvbt2" & "&plp=" & ListView3.Items(i).SubItems(14).Text & "&pids=" & ListView3.Items(i).SubItems(7).Text
                    If Not ListView3.Items(i).SubItems(8).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(8).Text
                    End If
                    If Not ListView3.Items(i).SubItems(9).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(9).Text
                    End If

                    If Not ListView3.Items(i).SubItems(10).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(10).Text
                    End If

                    If Not ListView3.Items(i).SubItems(11).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(11).Text
                    End If

                    If Not ListView3.Items(i).SubItems(22).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(22).Text
                    End If
                    If EPGOn = True Then
                        TextBox1.Text = TextBox1.Text & ",18,17,16"
                    End If


                    If ListView3.Items(i).SubItems(13).Text = "Ja" Then

                        If ListView3.Items(i).SubItems(17).Text = "Auto CI" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 1" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=1"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 2" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=2"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 3" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=3"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 4" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=4"
                        End If

                    End If

                Catch

                End Try
            End If

            ' Contains lets any system text holding "dvbs" (for example "dvbs2") take this branch,
            ' and column 5 is then copied verbatim into msys.
            If ListView3.Items(i).SubItems(5).Text.Contains("dvbs") Then

                ' Column 2 is split at the first "-" only, and the first part with its spaces
                ' removed becomes src. For example, "1 - name" gives src=1.
                Dim Transponder() As String = Split(ListView3.Items(i).SubItems(2).Text, "-", 2, CompareMethod.Binary)
                Transponder(0) = Transponder(0).Replace(" ", "")


                Try

                    ' The satellite URL is the only one with src and pol: pol comes from column 4
                    ' and sr from column 6.
                    TextBox1.Text = "rtsp://@" & TextBox2.Text & "/?src=" & Transponder(0) & "&freq=" & ListView3.Items(i).SubItems(3).Text & "&pol=" & ListView3.Items(i).SubItems(4).Text & "&msys=" & ListView3.Items(i).SubItems(5).Text & "&sr=" & ListView3.Items(i).SubItems(6).Text & "&pids=" & ListView3.Items(i).SubItems(7).Text
                    If Not ListView3.Items(i).SubItems(8).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(8).Text
                    End If
                    If Not ListView3.Items(i).SubItems(9).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(9).Text
                    End If

                    If Not ListView3.Items(i).SubItems(10).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(10).Text
                    End If


                    If Not ListView3.Items(i).SubItems(11).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(11).Text
                    End If

                    If Not ListView3.Items(i).SubItems(22).Text = "N/A" Then
                        TextBox1.Text = TextBox1.Text & "," & ListView3.Items(i).SubItems(22).Text
                    End If

                    If EPGOn = True Then
                        TextBox1.Text = TextBox1.Text & ",18,17,16"
                    End If


                    If ListView3.Items(i).SubItems(13).Text = "Ja" Then

                        If ListView3.Items(i).SubItems(17).Text = "Auto CI" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 1" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=1"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 2" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=2"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 3" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=3"

                        End If
                        If ListView3.Items(i).SubItems(17).Text = "CI 4" Then
                            TextBox1.Text = TextBox1.Text & "&x_pmt=" & ListView3.Items(i).SubItems(8).Text & "&x_ci=4"
                        End If

                    End If

                Catch

                End Try

            End If

            ' Each track holds the location URL, column 1 as the title, trackNum and a VLC
            ' extension with vlc:id. The track's elements are closed in reverse order by the three
            ' end calls below.
            txtWriter.WriteStartElement("track")
            txtWriter.WriteStartElement("location")
            txtWriter.WriteString(TextBox1.Text)
            txtWriter.WriteEndElement()
            txtWriter.WriteStartElement("title")
            txtWriter.WriteString(ListView3.Items(i).SubItems(1).Text)
            txtWriter.WriteEndElement()
            txtWriter.WriteStartElement("trackNum")
            ' The integer is converted to text implicitly, so the first row gets trackNum "1" but
            ' vlc:id "0".
            txtWriter.WriteString(i + 1)
            txtWriter.WriteEndElement()
            txtWriter.WriteStartElement("extension")
            txtWriter.WriteAttributeString("application", "http://www.videolan.org/vlc/playlist/0")
            txtWriter.WriteStartElement("vlc:id")
            txtWriter.WriteString(i)
            txtWriter.WriteEndElement()
            txtWriter.WriteEndElement()
            txtWriter.WriteEndElement()
        Next i

        ' This closes trackList, so the extension element below becomes a sibling of trackList
        ' under playlist.
        txtWriter.WriteEndElement()

        ' The playlist-level extension lists one vlc:item per row, so its item count must match
        ' the tracks written above.
        txtWriter.WriteStartElement("extension")
        txtWriter.WriteAttributeString("application", "http://www.videolan.org/vlc/playlist/0")


        For i As Integer = 0 To ListView3.Items.Count - 1
            txtWriter.WriteStartElement("vlc:item")
            ' tid equals the vlc:id given to the track in the first loop, which ties each item to
            ' its track by index.
            txtWriter.WriteAttributeString("tid", i)
            txtWriter.WriteEndElement()
        Next i


        ' Close flushes the buffered XML and releases the file at PathXSPF.
        txtWriter.Close()
        txtWriter = Nothing


    End Sub

    ''' <summary>
    ''' Lets the user pick a transponder CSV and loads it through loadCSV. Errors from any step,
    ''' including loadCSV, are shown with their message.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            With OpenFileDialog1
                .Filter = "CSV TransEdit Datei (*.csv)|*.csv|Alle Dateien (*.*)|*.*"
                .Title = "TransEdit CSV Datei Öffnen"
                ' Clearing FileName makes the dialog open without a name carried over from the
                ' previous pick.
                .FileName = ""
                ' On Cancel the method returns before any list, path or name has been changed.
                If Not OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub
            End With

            Dim myfile As String = OpenFileDialog1.FileName
            ' The full path is stored before the lists are cleared or loadCSV runs, so it is kept
            ' even if loading then fails.
            LetzteGeladeneTransponderliste = myfile

            ' ListView1 and ListView4 are emptied before loadCSV runs, so a failing load leaves
            ' them empty rather than showing the old list.
            ListView1.Items.Clear()
            ListView4.Items.Clear()

            ' The file name is the text after the last "\" or "/", e.g. "C:\lists\cable.csv" gives
            ' "cable.csv".
            Dim result() As String = myfile.Split("\"c, "/"c)
            Dim orgfilename As String = result.GetValue(result.GetUpperBound(0))

            ' Replace removes every ".csv" in the name, and the match is case-sensitive. For
            ' example, "cable.csv" becomes "cable", but "CABLE.CSV" stays unchanged.
            If orgfilename.Contains(".csv") = True Then
                orgfilename = orgfilename.Replace(".csv", "")
            End If

            ' The ComboBox1 selection is cleared and CustomList is set to the bare name before
            ' loadCSV is called with the full path.
            ComboBox1.SelectedItem = Nothing
            CustomList = orgfilename
            loadCSV(myfile)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
