' Checks a channel list view and writes its entries to an M3U playlist of RTP stream URLs, and
' also disposes the form's components. The click handler refuses to export if any entry uses UDP,
' if test mode is showing, if the device IP box still holds an "x" placeholder, or if the list is
' empty. It then numbers entries across all groups. For entries set to "Auto", it assigns
' multicast addresses from a running counter that is shared with group handling through the Typ
' and tog variables.
Imports Bitfrickler.Windows.Forms
Imports System.Net.NetworkInformation
Imports System.IO
Imports OctopusNET

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose (disposing True), and the
            ' Finally block makes sure the base class cleanup still runs if that release throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each check shows a message only when the language setting is "Deutsch" or "English", but it
    ''' returns or skips the export whatever the setting is.
    ''' </summary>
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        ' Typ is the last octet of automatically assigned addresses and starts at 1; tog marks
        ' that a "Complete" group used an address, so Typ must advance before the next group.
        Dim Typ As Integer = 1
        Dim tog As Boolean = False
        For Each LVG As ListViewGroup In ListView3.Groups
            For Each LVI As ListViewItem In LVG.Items
                ' Column 18 holds the transport; one UDP row anywhere cancels the whole export
                ' before any file is touched.
                If LVI.SubItems.Item(18).Text = "UDP" Then
                    If My.Settings.language = "Deutsch" Then MessageBox.Show("Konfiguration für UDP Streams nicht möglich. Panasonic TVs benötigen RTP Streams, bitte stellen Sie alle UDP Streams auf RTP um.", "UDP Nicht erlaubt", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    If My.Settings.language = "English" Then MessageBox.Show("A configuration of UDP streams is not possible. Panasonic TVs need RTP streams, please change all UDP streams to RTP.", "UDP Not allowed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Next
        Next
        If Label21.Visible = True Then
            If My.Settings.language = "Deutsch" Then
                MessageBox.Show("Testmodus ist derzeit aktiv. Um fortzufahren beenden Sie bitte den Testmodus.", "Testmodus aktiv...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If My.Settings.language = "English" Then
                MessageBox.Show("The Test-Mode is currently enabled. Please disable the test-mode before you continue.", "Test-mode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            Dim counter As Integer = 0
            If TextBox2.Text.Contains("x") Then
                If My.Settings.language = "Deutsch" Then
                    MsgBox("Bitte geben Sie die IP Adresse der Octopus Net in dem dafür vorgesehendem Feld an !", MsgBoxStyle.Information, "Falsche IP Adresse für Octopus NET")
                End If
                If My.Settings.language = "English" Then
                    MsgBox("Please enter a value IP Adress of the Octopus NET !", MsgBoxStyle.Information, "Error in IP Adress of Octopus NET")
                End If
            Else
                If ListView3.Items.Count = 0 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Keine Daten zum Speichern vorhanden !", MsgBoxStyle.Information, "Keine Daten...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("No Datas was entered !", MsgBoxStyle.Information, "No Datas...")
                    End If
                Else
                    With SaveFileDialog1
                        .Filter = "m3u Datei (*.m3u)|*.m3u|m3u8 Datei (*.m3u8)|*.m3u8|Alle Dateien (*.*)|*.*"
                        .Title = "M3U PlayList (Wiedergabeliste) speichern..."
                        .FileName = "satip.m3u"
                    End With
                    If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Dim filename As String = SaveFileDialog1.FileName
                        Try
                            Dim SW As New StreamWriter(filename)
                            Dim Typ_value As String = ""
                            SW.WriteLine("#EXTM3U")
                            For Each LVG As ListViewGroup In ListView3.Groups
                                ' The advance is deferred to here, so every automatic item inside
                                ' a "Complete" group shares one address. Example: a "Complete"
                                ' group of three Auto items gets 239.X.2.1 for all three, and the
                                ' next group starts at 2.
                                If tog = True Then
                                    Typ = Typ + 1
                                    tog = False
                                End If
                                For Each LVI As ListViewItem In LVG.Items
                                    ' Column 9 picks the stype value: "0" gives 2, anything else
                                    ' gives 1.
                                    If LVI.SubItems.Item(9).Text = "0" Then
                                        Typ_value = "2"
                                    Else
                                        Typ_value = "1"
                                    End If

                                    Try
                                        If LVI.SubItems.Item(19).Text = "Auto" Then
                                            Dim found As Boolean = False
                                            ' Typ is raised until no row's column 19 holds the
                                            ' candidate address, so a manually entered address is
                                            ' never handed out again. Example: if some row already
                                            ' holds 239.X.2.1, the search moves on to 2.
                                            Do While found = False
                                                found = True
                                                For Each LVI2 As ListViewItem In ListView3.Items
                                                    If LVI2.SubItems.Item(19).Text = "239." & TextBox5.Text & ".2." & Typ Then
                                                        Typ = Typ + 1
                                                        found = False
                                                        Exit For
                                                    End If
                                                Next
                                            Loop
                                            IP = "239." & TextBox5.Text & ".2." & Typ
                                            ' In ordinary groups each automatic item consumes its
                                            ' own address.
                                            If LVG.Name.Contains("Complete") = False Then
                                                Typ = Typ + 1
                                            Else
                                                tog = True
                                            End If
                                        Else
                                            IP = LVI.SubItems.Item(19).Text
                                        End If
                                        ' TextBox1 holds each URL while it is built: port 6670,
                                        ' with onid, tsid and svcid taken from columns 23, 24 and
                                        ' 16. It is cleared after the export.
                                        TextBox1.Text = "rtp://" & IP & ":6670?stype=" & Typ_value & "&onid=" & LVI.SubItems.Item(23).Text & "&tsid=" & LVI.SubItems.Item(24).Text & "&svcid=" & LVI.SubItems.Item(16).Text
                                        Dim channel_name As String
                                        ' Replace removes every occurrence of the indent marker,
                                        ' not only a leading one.
                                        If LVI.SubItems.Item(1).Text.Contains("     - ") Then
                                            channel_name = LVI.SubItems.Item(1).Text.Replace("     - ", "")
                                        Else
                                            channel_name = LVI.SubItems.Item(1).Text
                                        End If

                                        ' The counter runs across all groups, so the entries are
                                        ' numbered 1, 2, 3… in file order.
                                        counter = counter + 1
                                        SW.WriteLine("#EXTINF:0," & counter.ToString & ". " & channel_name)
                                        SW.WriteLine(TextBox1.Text)
                                    Catch Ex As Exception
                                        SW.Close()
                                    End Try
                                Next
                            Next
                            SW.Close()
                        Catch ex As Exception
                            ' Errors from opening or writing the file are shown as a plain message
                            ' box, and then the handler continues on to clear TextBox1.
                            MsgBox(ex.Message)
                        End Try
                        TextBox1.Text = ""
                    End If
                End If
            End If
        End If
    End Sub
End Class
