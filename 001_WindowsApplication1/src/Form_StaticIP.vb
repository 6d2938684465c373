' Configures a static IP address on an Octopus NET device by driving its telnet shell from a
' Windows form. TextBox1 holds the device's current address and is prefilled from the main form on
' load. TextBox2, TextBox3 and TextBox4 hold the new address, gateway and netmask, and each one
' rejects a part above 255 once four dot-separated parts exist. Button2 logs in as root, deletes
' /config/static.ip and recreates it in vi with IP, GATEWAY and NETMASK lines, while Button1 only
' deletes that file. Both run on the UI thread, pace the device with fixed sleeps without reading
' its replies, then offer a reboot and close the form. All user-facing text is chosen by
' My.Settings.language, either Deutsch or English.
Imports System.Net.Sockets
Imports System.IO
Imports OctopusNET


''' <summary>
''' The class declares no fields of its own. The only state shared between handlers is the text of
''' the four boxes and the language setting, and both are read fresh on every event.
''' </summary>
Public Class Form_StaticIP


    ''' <summary>
    ''' Range check for the device address box, run on every keystroke. It splits the text at dots
    ''' and, once a non-empty fourth part exists, compares parts 0 to 3 with 255 in order. The first
    ''' part above 255 shows a message and empties the box. Any exception is swallowed, so text with
    ''' fewer than four parts, or with a part that is not a number, passes through here unchecked.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

        ' The empty Catch absorbs two errors. One is the index error from reading part 3 of a
        ' shorter array, for example while only 192.168 is typed. The other is the conversion
        ' error from a part such as abc. In both cases nothing is shown and the text stays.
        Try


            Dim strAddress As String = TextBox1.Text

            ' Splitting at a dot always returns at least one element. An empty box gives one empty
            ' part, and text with n dots gives n+1 parts.
            Dim strArrInput() As String


            'Use String.Split method.

            strArrInput = strAddress.Split(".")

    
            ' In VB, a string compared with Nothing is compared with the empty string. A trailing
            ' dot such as 192.168.1. therefore skips the checks until a digit follows it.
            If strArrInput(3) = Nothing Then
            Else

                If strArrInput(0) > 255 Then
                    ' Only the values Deutsch and English produce a message. With any other
                    ' setting the box is still cleared, but silently.
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    ' Clearing raises TextChanged again with empty text. That nested call fails
                    ' when it reads part 3, the error is swallowed, and so the nested call does
                    ' nothing.
                    TextBox1.Clear()
                    Exit Sub

                ElseIf strArrInput(1) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox1.Clear()
                    Exit Sub

                ElseIf strArrInput(2) > 255 Then

                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox1.Clear()
                    Exit Sub

                ElseIf strArrInput(3) > 255 Then

                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox1.Clear()
                    Exit Sub

                End If

            End If

        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Fills the form before it is shown. It clears the status line, copies the device address from
    ''' the main form, and sets label and button texts for the configured language. With a language
    ''' other than Deutsch or English, every text keeps its designer value.
    ''' </summary>
    Private Sub Form_StaticIP_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Label7 is the status line that both button handlers update step by step.
        Label7.Text = ""


        ' Form_Main is read through its default instance, so TextBox1 gets whatever that box holds
        ' when this form loads. Setting the text also raises TextBox1_TextChanged and runs its
        ' range check.
        TextBox1.Text = Form_Main.TextBox2.Text
        ' Each text is set by two separate If blocks on My.Settings.language, matched by exact
        ' string.
        If My.Settings.language = "Deutsch" Then
            Label1.Text = "Sie können Ihre Octopus NET mit einer statischen IP Adresse versehen." + vbCrLf + "Geben Sie bitte in den folgenden Eingabefeldern die Konfiguration ein." + vbCrLf + _
                          vbCrLf + "Mit der Schaltfläche ""Statische IP deaktivieren"" wird eine gesetzte statische" + vbCrLf + "IP Adresse deaktiviert."
        End If
        If My.Settings.language = "English" Then
            Label1.Text = "You can use your Octopus NET with a static IP address." + vbCrLf + "Please enter in the following input fields the configuration." + vbCrLf + _
                          vbCrLf + "With the ""Static IP Disable"" button a set static IP address will disabled."
        End If

        If My.Settings.language = "Deutsch" Then
            Label2.Text = "Derzeitige IP Adresse der Octopus NET:"
        End If
        If My.Settings.language = "English" Then
            Label2.Text = "Current IP Adress of the Octopus NET:"
        End If

        'Label3
        If My.Settings.language = "Deutsch" Then
            Label3.Text = "Statische IP Adresse:"
        End If
        If My.Settings.language = "English" Then
            Label3.Text = "Static IP Adress:"
        End If

        'Button2
        If My.Settings.language = "Deutsch" Then
            Button2.Text = "Statische IP setzen..."
        End If
        If My.Settings.language = "English" Then
            Button2.Text = "Set static IP..."
        End If

        'Button1
        If My.Settings.language = "Deutsch" Then
            Button1.Text = "Statische IP deaktivieren..."
        End If
        If My.Settings.language = "English" Then
            Button1.Text = "Static IP disable..."
        End If

    End Sub

    ''' <summary>
    ''' Same per-keystroke range check as TextBox1_TextChanged, applied to the box whose text
    ''' Button2 writes as the IP= line of the static file.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged

        Try

            Dim strAddress As String = TextBox2.Text

            Dim strArrInput() As String


            'Use String.Split method.

            strArrInput = strAddress.Split(".")


            ' An empty fourth part, as after typing 10.0.0., skips the checks until that part has
            ' a value.
            If strArrInput(3) = Nothing Then
            Else

                ' The parts are tested in order, and the first one above 255 ends the handler, so
                ' at most one message appears per keystroke.
                If strArrInput(0) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    ' The emptied box makes Button2's required-field check fail until a new
                    ' address is typed.
                    TextBox2.Clear()
                    Exit Sub
                ElseIf strArrInput(1) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox2.Clear()
                    Exit Sub
                ElseIf strArrInput(2) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox2.Clear()
                    Exit Sub
                ElseIf strArrInput(3) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox2.Clear()
                    Exit Sub
                End If
            End If

        Catch
        End Try



    End Sub

    ''' <summary>
    ''' Same range check, applied to the netmask box whose text Button2 writes into the NETMASK
    ''' line. It only checks that no part exceeds 255.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox4.TextChanged

        Try

            Dim strAddress As String = TextBox4.Text

            Dim strArrInput() As String


            'Use String.Split method.

            strArrInput = strAddress.Split(".")


            ' Reading part 3 of a shorter split throws, and the Catch below ignores that error. A
            ' mask is therefore only checked once all four parts are typed.
            If strArrInput(3) = Nothing Then
            Else

                If strArrInput(0) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox4.Clear()
                    Exit Sub
                ElseIf strArrInput(1) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox4.Clear()
                    Exit Sub
                ElseIf strArrInput(2) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox4.Clear()
                    Exit Sub
                ElseIf strArrInput(3) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox4.Clear()
                    Exit Sub
                End If
            End If

        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Same range check, applied to the gateway box whose text becomes the GATEWAY= line written by
    ''' Button2.
    ''' </summary>
    Private Sub TextBox3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox3.TextChanged
        Try

            Dim strAddress As String = TextBox3.Text

            Dim strArrInput() As String


            'Use String.Split method.

            strArrInput = strAddress.Split(".")


            ' A fourth part that is still empty, such as in 192.168.1., leaves the gateway
            ' unchecked for this keystroke.
            If strArrInput(3) = Nothing Then
            Else


                ' Parts are tested from 0 to 3, and Exit Sub after the first failure stops the
                ' rest of the checks.
                If strArrInput(0) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox3.Clear()
                    Exit Sub
                ElseIf strArrInput(1) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox3.Clear()
                    Exit Sub
                ElseIf strArrInput(2) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox3.Clear()
                    Exit Sub
                ElseIf strArrInput(3) > 255 Then
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Ungültige IP Adresse. Bitte benutzen Sie lediglich einen IP Adressbereich von 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("Invalid IP Adress. Please use only a IP adress range between 0.0.0.0 bis 255.255.255.255", MsgBoxStyle.Information, "IP Adress out of range...")
                    End If
                    TextBox3.Clear()
                    Exit Sub
                End If
            End If

        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Writes the static configuration. After checking the four boxes, it opens a telnet session to
    ''' the address in TextBox1 and sends each shell or vi input as a separate write followed by a
    ''' pause. It then offers a reboot and closes the form. Every step runs on the UI thread, so the
    ''' form is frozen during each sleep except for repaints forced by Application.DoEvents.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click


        ' Nine equals the number of PerformStep calls below, so the bar is full only once the
        ' session has been closed.
        ProgressBar1.Maximum = 9
        ProgressBar1.Value = 0
        ProgressBar1.Step = 1

        'Sprachunabhängiger Button
        If TextBox1.Text = Nothing Or TextBox2.Text = Nothing Or TextBox3.Text = Nothing Or TextBox4.Text = Nothing Or Not Net.IPAddress.TryParse(TextBox2.Text, Nothing) Or Not Net.IPAddress.TryParse(TextBox3.Text, Nothing) Or Not Net.IPAddress.TryParse(TextBox4.Text, Nothing) Then
            ' Reached when any of the four boxes is empty, including a box just cleared by the
            ' range check, or when the address, gateway or netmask is no IP address, such as one
            ' with a part that is not a number.
            If My.Settings.language = "Deutsch" Then
                MsgBox("Bitte füllen Sie alle Felder mit einer gültigen IP Adresse aus.", MsgBoxStyle.Critical, "Missing IP Adress...")
            End If
            ' Exit Sub sits only in the English branch. For either language, control still ends
            ' here, because the session and Me.Close live in the Else branch, and the form stays
            ' open for correction.
            If My.Settings.language = "English" Then
                MsgBox("Please fill in every field a valid IP Adress", MsgBoxStyle.Critical, "Missing IP Adress...")
                Exit Sub
            End If

        Else

            ' The device address is only checked for being non-empty, not parsed. An unusable
            ' value surfaces as a Connect exception and the connection-failure message.
            Dim ip As String = TextBox1.Text

            Try




                ' The status texts on Label7 are in English whatever the language setting is.
                Label7.Text = "Try connecting Octopus Net... Please Wait"
                ' DoEvents lets the new label text paint before the blocking Connect call holds
                ' the UI thread.
                Application.DoEvents()
                Dim client As TcpClient = New TcpClient()
                ' Port 23 is the telnet port. Connect blocks until the device answers or the
                ' attempt fails, and a failure throws and jumps to the Catch.
                client.Connect(ip, 23)

                Dim stream As NetworkStream = client.GetStream()

                Label7.Text = "Connected to Octopus NET"
                ProgressBar1.PerformStep()
                Application.DoEvents()

                ' The device's replies are never read. These fixed 500 ms pauses are the only
                ' pacing between one line and the next, giving the shell time to handle each input
                ' before more arrives.
                System.Threading.Thread.Sleep(500)

                Label7.Text = "- Login as root"
                Application.DoEvents()
                ' Each command line ends in CR LF, as a telnet client sends it. This first line
                ' answers the login prompt with the user name root, and no further login input
                ' follows.
                Dim write As Byte() = System.Text.Encoding.ASCII.GetBytes("root" & vbCr & vbLf)
                stream.Write(write, 0, write.Length)


                ProgressBar1.PerformStep()
                System.Threading.Thread.Sleep(500)

                'Delete old Static.IP File if exist
                Label7.Text = "- Delete old Static IP File if exist"
                Application.DoEvents()
                ' Removing the old file first makes vi start on a new, empty file, so the lines
                ' written below form its content. If no file exists, the shell's error reply goes
                ' unread.
                write = System.Text.Encoding.ASCII.GetBytes("rm /config/static.ip" & vbCr & vbLf)
                stream.Write(write, 0, write.Length)

                ProgressBar1.PerformStep()
                System.Threading.Thread.Sleep(500)
                'Make new Static.IP file 

                Label7.Text = "- Create new Static IP File"
                Application.DoEvents()
                ' vi takes over the terminal. From here on, the bytes sent are editor keystrokes
                ' rather than shell commands, until :wq.
                write = System.Text.Encoding.ASCII.GetBytes("vi /config/static.ip" & vbCr & vbLf)
                stream.Write(write, 0, write.Length)

                ProgressBar1.PerformStep()
                System.Threading.Thread.Sleep(500)
                ' O is vi's open-line-above command and switches to insert mode. It is sent alone
                ' with no line end, because vi acts on the key itself.
                write = System.Text.Encoding.ASCII.GetBytes("O")
                stream.Write(write, 0, write.Length)
                System.Threading.Thread.Sleep(500)

                'Write IP to static.ip file
                Label7.Text = "- Setup Static IP Adress: " & vbCrLf & TextBox2.Text
                Application.DoEvents()
                write = System.Text.Encoding.ASCII.GetBytes("IP=" + TextBox2.Text & vbCr & vbLf)
                stream.Write(write, 0, write.Length)
                ProgressBar1.PerformStep()
                System.Threading.Thread.Sleep(500)

                'Write GATEWAY to static.ip file
                Label7.Text = "- Setup Gateway: " & vbCrLf & TextBox3.Text
                Application.DoEvents()
                write = System.Text.Encoding.ASCII.GetBytes("GATEWAY=" + TextBox3.Text & vbCr & vbLf)
                stream.Write(write, 0, write.Length)
                ProgressBar1.PerformStep()
                System.Threading.Thread.Sleep(500)

                'Write NETMASK to static.ip file
                Label7.Text = "- Setup Netmask: " & vbCrLf & TextBox4.Text
                Application.DoEvents()
                write = System.Text.Encoding.ASCII.GetBytes("NETMASK=" + Chr(34) + "netmask " + TextBox4.Text + Chr(34) & vbCr & vbLf)
                stream.Write(write, 0, write.Length)
                ProgressBar1.PerformStep()

                System.Threading.Thread.Sleep(500)
                Label7.Text = "- Save Settings"
                Application.DoEvents()
                Const Esc As Char = Chr(27) ' VI Escape Zeichen
                ' Escape leaves insert mode, so the next keys are taken as a vi command rather
                ' than as file text.
                write = System.Text.Encoding.ASCII.GetBytes(Esc)
                stream.Write(write, 0, write.Length)
                ProgressBar1.PerformStep()

                System.Threading.Thread.Sleep(500)
                ' :wq writes the file and quits vi, returning control to the shell.
                write = System.Text.Encoding.ASCII.GetBytes(":wq" & vbCr & vbLf)
                stream.Write(write, 0, write.Length)

                System.Threading.Thread.Sleep(500)
                Label7.Text = "- Close Connection from OctopusNet with IP: " & vbCrLf & ip
                Application.DoEvents()
                ' Closing the client ends the telnet session. A 2 s pause follows before the final
                ' step and the result dialog.
                client.Close()
                System.Threading.Thread.Sleep(2000)
                ProgressBar1.PerformStep()
                Application.DoEvents()
                Label7.Text = "Done."
                ' result keeps its default, DialogResult.None, when the language is neither
                ' Deutsch nor English, so in that case no reboot is offered or done.
                Dim result As DialogResult
                If My.Settings.language = "Deutsch" Then
                    result = MessageBox.Show("Die Änderungen wurden erfolgreich übernommen und werden nach einem Neustart der Octopus Net wirksam." + vbCrLf + vbCrLf + "Möchten Sie die Octopus NET jetzt neu starten ?", "Einstellungen wurden übernommen", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                End If

                If My.Settings.language = "English" Then
                    result = MessageBox.Show("The changes have been successfully transferred and become effective after a restart of the Octopus Net." + vbCrLf + vbCrLf + "Do you want restart the Octopus NET now ?", "Changes was transfered", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                End If

                If result = DialogResult.Yes Then

                    ' The reboot is handed to Restart.RebootDevice with the same address. An
                    ' exception from it is also caught below and reported as a connection failure.
                    Restart.RebootDevice(ip)
                End If

            Catch
                ' The bare Catch covers every step of the Try, not just Connect. A failed write,
                ' close or reboot call shows this same connection message.
                If My.Settings.language = "Deutsch" Then
                    MessageBox.Show("Es konnte keine Verbindung zur Octopus NET hergestellt werden. Bitte überprüfen Sie die IP Adresse und ob im WebInterface der Telnet Zugang unter ""System Settings"" aktiviert ist und starten Sie das Programm erneut !", "Verbindung konnte nicht hergestellt werden", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                If My.Settings.language = "English" Then
                    MessageBox.Show("It was not possible to connect the Octopus NET. Please check the IP address and whether in the web interface the telnet access was enabled under ""System Settings"" and try to set the new settings agian.", "No connection to Octopus NET", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try
            ' Reached after both success and failure, so the form closes once any session has been
            ' attempted.
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Disables the static address by deleting /config/static.ip, using the same telnet login steps
    ''' as Button2 but without opening vi. It then offers a reboot and closes the form. Only
    ''' TextBox1 is needed, and the other three boxes are ignored.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click


        ' Five PerformStep calls follow against a maximum of 4. PerformStep stops at Maximum, so
        ' the bar is already full after the fourth call.
        ProgressBar1.Maximum = 4
        ProgressBar1.Value = 0
        ProgressBar1.Step = 1
        'Sprachunabhängiger Button
        If TextBox1.Text = Nothing Then
            If My.Settings.language = "Deutsch" Then
                MsgBox("Bitte füllen Sie das IP Adressfeld der Octopus NET aus welche Sie konfigurieren möchten.", MsgBoxStyle.Critical, "Missing IP Adress...")
            End If
            If My.Settings.language = "English" Then
                MsgBox("Please fill out the Octopus NET IP Adress field with a valid IP Adress.", MsgBoxStyle.Critical, "Missing IP Adress...")
                ' As in Button2, both languages end the handler here with the form still open.
                Exit Sub
            End If

        Else


            ' The address is checked only for being non-empty, so a bad address fails later at
            ' Connect.
            Dim ip As String = TextBox1.Text

            Try


                Label7.Text = "Try connecting Octopus Net... Please Wait"
                Application.DoEvents()
                Dim client As TcpClient = New TcpClient()
                ' Same telnet connection on port 23. A refusal or timeout throws into the Catch.
                client.Connect(ip, 23)

                Dim stream As NetworkStream = client.GetStream()

                Label7.Text = "Connected to Octopus NET"
                Application.DoEvents()
                ProgressBar1.PerformStep()

                System.Threading.Thread.Sleep(500)

                Label7.Text = "- Login as root"
                Application.DoEvents()
                Dim write As Byte() = System.Text.Encoding.ASCII.GetBytes("root" & vbCr & vbLf)
                stream.Write(write, 0, write.Length)


                ProgressBar1.PerformStep()
                System.Threading.Thread.Sleep(500)

                'Delete old Static IP File if exist
                Label7.Text = "- Delete old Static IP File if exist"
                Application.DoEvents()
                ' This rm is the only change made to the device in this session.
                write = System.Text.Encoding.ASCII.GetBytes("rm /config/static.ip" & vbCr & vbLf)
                stream.Write(write, 0, write.Length)

                ProgressBar1.PerformStep()
                System.Threading.Thread.Sleep(500)
                Label7.Text = "- Close Connection from OctopusNet with IP: " & vbCrLf & ip
                Application.DoEvents()
                ' The session is closed after a single 500 ms pause following the rm command, so
                ' the shell has that long to receive and run it.
                client.Close()
                ProgressBar1.PerformStep()
                System.Threading.Thread.Sleep(2000)
                Label7.Text = "Done."
                Application.DoEvents()
                Console.WriteLine(vbCrLf)
                ' This fifth step leaves the bar at its maximum of 4.
                ProgressBar1.PerformStep()
                Dim result As DialogResult
                If My.Settings.language = "Deutsch" Then
                    result = MessageBox.Show("Die Änderungen wurden erfolgreich übernommen und werden nach einem Neustart der Octopus Net wirksam." + vbCrLf + vbCrLf + "Möchten Sie die Octopus NET jetzt neu starten ?", "Einstellungen wurden übernommen", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                End If

                If My.Settings.language = "English" Then
                    result = MessageBox.Show("The changes have been successfully transferred and become effective after a restart of the Octopus Net." + vbCrLf + vbCrLf + "Do you want restart the Octopus NET now ?", "Changes was transfered", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                End If

                ' result stays DialogResult.None under any other language setting, so no reboot
                ' happens then.
                If result = DialogResult.Yes Then

                    Restart.RebootDevice(ip)
                End If

            Catch
                If My.Settings.language = "Deutsch" Then
                    MessageBox.Show("Es konnte keine Verbindung zur Octopus NET hergestellt werden. Bitte überprüfen Sie die IP Adresse und ob im WebInterface der Telnet Zugang unter ""System Settings"" aktiviert ist und starten Sie das Programm erneut !", "Verbindung konnte nicht hergestellt werden", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                If My.Settings.language = "English" Then
                    MessageBox.Show("It was not possible to connect the Octopus NET. Please check the IP address and whether in the web interface the telnet access was enabled under ""System Settings"" and try to set the new settings agian.", "No connection to Octopus NET", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try

            ' As in Button2, the form closes after both success and failure.
            Me.Close()

        End If

    End Sub
End Class
