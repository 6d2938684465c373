''' <summary>
''' Checks a device at the address entered on the main form and switches its GTL mode over telnet.
''' When the form loads, the address is copied into Label2, and every later step reads it from
''' there. Button1 first confirms through CheckURL that two status pages answer. It then loads
''' index.html into WebInfo, splits the "infotable" element into seven fields, and uses the firmware
''' version and the TestFirm prefix to choose between an update prompt, an offer to restore normal
''' mode and an offer to switch. Answering Yes opens a telnet session on port 23, rewrites marker
''' files under /config and reboots the device; every path ends by closing the form.
''' </summary>
Public Class Form11

    Private Sub Form11_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The address is copied once when the form opens, so later edits on the main form do not
        ' reach this form.
        Me.Label2.Text = Form_Main.TextBox2.Text
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Label2 is read here and again for the update page and for the telnet connection, so all
        ' three target the same device.
        Dim ip = Me.Label2.Text
        Log("GTL started")
        Log("IPAdresse: " & ip)
        Dim MsgRslt As DialogResult
        ' url1 and url2 serve only as probes; index.html, not either probe page, is the page that
        ' gets parsed.
        Dim url1 As String = "http://" & ip & "/tunerstatus.html"
        Dim url2 As String = "http://" & ip & "/lnbsettings.html"
        Log("URL1: " & url1)
        Log("URL2: " & url2)
        ' Both pages must answer before anything else happens; because the non-short-circuit And
        ' is used, CheckURL runs for both URLs even when the first one fails.
        If CheckURL(url1) = True And CheckURL(url2) = True Then
            Log("URL Test Bestenanden")
            WebInfo.Navigate("http://" & ip & "/index.html")
            Log("Navigiere in WEBInfo")
            ' Navigate returns at once, so this loop keeps the UI thread pumping messages until
            ' the page reports Complete; there is no timeout.
            Do Until WebInfo.ReadyState = WebBrowserReadyState.Complete
                Application.DoEvents()
            Loop
            Log("Laden abgeschlossen")
            Try
                Log("Dimensioniere INFOTable")
                ' InnerText is split on carriage returns only, and the first seven pieces are
                ' expected in a fixed order. A missing "infotable" element, fewer than seven
                ' pieces, or a piece shorter than its Remove count throws, which lands in the
                ' outer Catch.
                Dim splitInfoTable() As String = WebInfo.Document.GetElementById("infotable").InnerText.Split(CChar(vbCr))
                Log("Lade Daten in Strings")
                ' Each Remove strips a fixed-length prefix from its piece, so the counts must
                ' match the page layout exactly; FirmwareString and TestFirm drive the decisions
                ' below.
                Dim MacString As String = splitInfoTable(0).Remove(0, 7)
                Dim IPAdrString As String = splitInfoTable(1).Remove(0, 4)
                Dim NetzMask As String = splitInfoTable(2).Remove(0, 6)
                Dim FirmwareString As String = splitInfoTable(3).Remove(0, 14)
                Dim TestFirm As String = splitInfoTable(4).Remove(0, 5)
                Dim HardWareString As String = splitInfoTable(5).Remove(0, 8)
                Dim LuxusPaketString As String = splitInfoTable(6).Remove(0, 10)
                ' TestFirm is logged before the version check, so it reaches the log even when the
                ' firmware is too old. It also reaches the log when New Version throws on a
                ' FirmwareString that is not a dotted number, which sends control to the outer
                ' Catch.
                Log("FPGA_" & TestFirm)
                ' The firmware is compared as a version, part by part. For example, "1.0.54" is
                ' below "1.0.55", so the update prompt appears, and "1.0.100" is above it.
                If New Version(FirmwareString) < New Version("1.0.55") Then
                    ' If the language setting matches neither value, no prompt appears and MsgRslt
                    ' keeps its default None, so the Else branch below closes the form.
                    If My.Settings.language = "Deutsch" Then
                        MsgRslt = MessageBox.Show("Um die Octopus NET in Verbindung mit der MaxS8 Version nutzen zu können, ist mind. die Firmware Version 1.0.55 oder höher erforderlich !" & vbNewLine & vbNewLine & "Möchten Sie jetzt die Octopus NET Updateseite öffnen ?", "Update erforderlich...", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                    If My.Settings.language = "English" Then
                        MsgRslt = MessageBox.Show("For using the Octopus NET in combination with a MaxS8 minimum the firmware 1.0.55 is required !" & vbNewLine & vbNewLine & "Do you want open now the update site of the Octopus NET ?", "Update required...", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                    ' Both answers end with Exit Sub, so old firmware never reaches the mode
                    ' prompts below.
                    If MsgRslt = DialogResult.Yes Then
                        Dim webad As New Process
                        webad.StartInfo.FileName = "http://" & Me.Label2.Text & "/update.html"
                        webad.Start()
                        Me.Close()
                        Exit Sub
                    Else
                        Me.Close()
                        Exit Sub
                    End If
                ElseIf TestFirm.StartsWith("307") Then
                    If My.Settings.language = "Deutsch" Then
                        MsgRslt = MessageBox.Show("Überprüfung abgeschlossen" & vbNewLine & vbNewLine & "Ihre Octopus NET läuft bereits im Betirebsmodus für die MaxS8, es sind keine Änderungen notwendig ! Soll der normale Betriebs modus jetzt wieder hergestellt werden ?", "Aktueller Modus bereits gesetzt...", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                    If My.Settings.language = "English" Then
                        MsgRslt = MessageBox.Show("Verification completed" & vbNewLine & vbNewLine & "Your Octopus NET works already in the operation mode for MaxS8. No changes are required ! Should the normal operating mode now re-established?", "Latest mode already set...", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                    ' Answering No leaves the device untouched and falls through to the final
                    ' Close.
                    If MsgRslt = DialogResult.Yes Then
                        Try
                            Dim tcpc As New Net.Sockets.TcpClient
                            ' If the connection cannot be made, Connect throws, and any exception
                            ' in this block shows the connection error instead of the success
                            ' message.
                            tcpc.Connect(Me.Label2.Text, 23)

                            Dim stream As Net.Sockets.NetworkStream = tcpc.GetStream
                            ' The stream is never read, so these fixed 500 ms pauses are the only
                            ' pacing between the commands sent to the remote shell.
                            System.Threading.Thread.Sleep(500)
                            ' The first line sent answers the login prompt with the user name
                            ' root.
                            Dim data() As Byte = System.Text.Encoding.ASCII.GetBytes("root" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            ' Both marker files are removed before one is recreated, so afterwards
                            ' only gtl.disabled remains, whichever file was present before.
                            data = System.Text.Encoding.ASCII.GetBytes("rm /config/gtl.enabled" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            data = System.Text.Encoding.ASCII.GetBytes("rm /config/gtl.disabled" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            data = System.Text.Encoding.ASCII.GetBytes("touch /config/gtl.disabled" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            Application.DoEvents()
                            ' The reboot is sent after the marker change so that the device
                            ' restarts with the new file in place.
                            data = System.Text.Encoding.ASCII.GetBytes("reboot" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            Application.DoEvents()
                            tcpc.Close()
                            ' The success message appears after a further 2000 ms pause. It only
                            ' reports that the writes did not throw, not that the device applied
                            ' them.
                            System.Threading.Thread.Sleep(2000)
                            Application.DoEvents()
                            If My.Settings.language = "Deutsch" Then
                                MessageBox.Show("Die Änderungen wurden erfolgreich übernommen. Die Octopus NET startet jetzt neu und schaltet sich im Anschluss ab. Starten Sie anschließend die Octopus NET normal neu.", "Einstellungen wurden übernommen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            If My.Settings.language = "English" Then
                                MessageBox.Show("The changes have been successfully transferred. The Octopus NET makes now a reboot und shutdown after that. You must power up the Octopus NET again after this procedure.", "Changes was transfered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                        Catch
                            ' This runs for any exception in the telnet block, including a failed
                            ' connect or a failed write.
                            If My.Settings.language = "Deutsch" Then
                                MessageBox.Show("Es konnte keine Verbindung zur Octopus NET hergestellt werden. Bitte überprüfen Sie die IP Adresse und ob im WebInterface der Telnet Zugang unter ""System Settings"" aktiviert ist und starten Sie das Programm erneut !", "Verbindung konnte nicht hergestellt werden", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            If My.Settings.language = "English" Then
                                MessageBox.Show("It was not possible to connect the Octopus NET. Please check the IP address and whether in the web interface the telnet access was enabled under ""System Settings"" and try to set the new settings agian.", "No connection to Octopus NET", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End Try
                    End If
                ElseIf TestFirm.StartsWith("300") Then
                    ' The telnet sequence below matches the "307" branch except that it touches
                    ' gtl.enabled instead of gtl.disabled, so any change to one block should be
                    ' made to both.
                    If My.Settings.language = "Deutsch" Then
                        MsgRslt = MessageBox.Show("Überprüfung abgeschlossen" & vbNewLine & vbNewLine & "Der Betriebsmodus Ihrer Octopus NET kann jetzt umgestellt werden !", "Betriebsmodus umstellen...", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                    If My.Settings.language = "English" Then
                        MsgRslt = MessageBox.Show("Verification completed" & vbNewLine & vbNewLine & "The operation mode of your octopus NET can now be changed !", "Set new operation mode...", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                    If MsgRslt = DialogResult.Yes Then
                        Try
                            Dim tcpc As New Net.Sockets.TcpClient
                            tcpc.Connect(Me.Label2.Text, 23)

                            Dim stream As Net.Sockets.NetworkStream = tcpc.GetStream
                            System.Threading.Thread.Sleep(500)
                            Dim data() As Byte = System.Text.Encoding.ASCII.GetBytes("root" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            data = System.Text.Encoding.ASCII.GetBytes("rm /config/gtl.enabled" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            data = System.Text.Encoding.ASCII.GetBytes("rm /config/gtl.disabled" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            ' After both removals, gtl.enabled is left as the only marker file.
                            data = System.Text.Encoding.ASCII.GetBytes("touch /config/gtl.enabled" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            Application.DoEvents()
                            data = System.Text.Encoding.ASCII.GetBytes("reboot" & vbCrLf)
                            stream.Write(data, 0, data.Length)
                            System.Threading.Thread.Sleep(500)
                            Application.DoEvents()
                            tcpc.Close()
                            System.Threading.Thread.Sleep(2000)
                            Application.DoEvents()
                            If My.Settings.language = "Deutsch" Then
                                MessageBox.Show("Die Änderungen wurden erfolgreich übernommen. Die Octopus NET startet jetzt neu und schaltet sich im Anschluss ab. Starten Sie anschließend die Octopus NET normal neu.", "Einstellungen wurden übernommen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            If My.Settings.language = "English" Then
                                MessageBox.Show("The changes have been successfully transferred. The Octopus NET makes now a reboot und shutdown after that. You must power up the Octopus NET again after this procedure.", "Changes was transfered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Catch
                            If My.Settings.language = "Deutsch" Then
                                MessageBox.Show("Es konnte keine Verbindung zur Octopus NET hergestellt werden. Bitte überprüfen Sie die IP Adresse und ob im WebInterface der Telnet Zugang unter ""System Settings"" aktiviert ist und starten Sie das Programm erneut !", "Verbindung konnte nicht hergestellt werden", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            If My.Settings.language = "English" Then
                                MessageBox.Show("It was not possible to connect the Octopus NET. Please check the IP address and whether in the web interface the telnet access was enabled under ""System Settings"" and try to set the new settings agian.", "No connection to Octopus NET", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End Try

                    End If
                End If

            Catch
                ' An unexpected page layout, a missing element or an invalid version string all
                ' end here with only a log entry; the user sees no message before the form closes.
                Log("Catch")
            End Try
        Else
            ' This message appears when either status page fails CheckURL, and in that case
            ' index.html is never loaded.
            If My.Settings.language = "Deutsch" Then
                MessageBox.Show("Es konnte keine Octopus NET an der angegebenen IP Adresse gefunden werden.", "Keine Octopus NET gefunden", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            If My.Settings.language = "English" Then
                MessageBox.Show("It was no Octopus NET detected at this IP address.", "No Octopus NET found", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        ' Reached after every branch that did not exit early, including the caught-error and
        ' no-prompt cases.
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes the form without contacting the device.
        Me.Close()
    End Sub
End Class
