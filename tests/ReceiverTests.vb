''' <summary>
''' J19 (multicast list to the receiver), J28 (static IP) and J34 (receiver library calls), run
''' against the receiver stand-in at UI.StubIP with its files under UI.StubFolder/receiver.
''' </summary>
Public Class ReceiverTests
    ''' <summary>
    ''' Root of the receiver files the tests inspect: upload, config/static.ip, reboot.log,
    ''' requests.log and var/www/update.lua.
    ''' </summary>
    Private Shared ReadOnly Receiver As String = IO.Path.Combine(UI.StubFolder, "receiver")

    ''' <summary>The program started in multicast mode with the satellite list loaded.</summary>
    Private Shared Function StartMulticast() As WindowsApplication1.Form_Main
        Dim main = UI.StartProgram()
        UI.Do(Sub()
                  ' Multicast is switched on before the source is chosen, so the satellite list
                  ' loads with the form already in that mode.
                  main.CheckBox1.Checked = True
                  main.ComboBox1.SelectedItem = "Satellit 19.2E"
              End Sub)
        Return main
    End Function

    ''' <summary>Adds the named channels of ListView1 as the user does: select the row, Button8.</summary>
    Private Shared Sub Add(ByVal main As WindowsApplication1.Form_Main, ByVal ParamArray names() As String)
        ' Same steps as ProjectSteps.Add, but wrapped in UI.Do so the tests can call it from
        ' outside the UI thread.
        UI.Do(Sub()
                  For Each name In names
                      main.ListView1.SelectedItems.Clear()
                      main.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = name).Selected = True
                      main.Button8.PerformClick()
                  Next
              End Sub)
    End Sub

    ''' <summary>Button16, then the Dialog4 button the user clicks; a save dialog gets the given file name.</summary>
    Private Shared Sub Export(ByVal main As WindowsApplication1.Form_Main, ByVal choice As Func(Of WindowsApplication1.Dialog4, Button), ByVal file As String)
        ' The Dialog4 answer is queued before the file answer, because the choice comes up before
        ' any save dialog; it returns None so the clicked button decides the result.
        UI.Answers.Enqueue(Function(f)
                               choice(DirectCast(f, WindowsApplication1.Dialog4)).PerformClick()
                               Return DialogResult.None
                           End Function)
        ' Nothing is passed for Upload, which opens no save dialog and writes mclist.csv beside
        ' the program instead.
        If file IsNot Nothing Then UI.Answers.Enqueue(UI.PickFile(file))
        UI.Do(Sub() main.Button16.PerformClick())
    End Sub

    <Fact>
    Public Sub J19_each_choice_of_Dialog4_saves_or_uploads_the_multicast_list()
        Dim main = StartMulticast()
        Add(main, "Das Erste", "ZDF")
        Dim folder = IO.Path.Combine(UI.StubFolder, "j19")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        IO.Directory.CreateDirectory(folder)
        Dim uploads = IO.Path.Combine(Receiver, "upload")
        ' Removed first so the Save-only export can be shown to create no upload folder.
        If IO.Directory.Exists(uploads) Then IO.Directory.Delete(uploads, True)

        Export(main, Function(d) d.Save, IO.Path.Combine(folder, "save.csv"))
        Assert.Equal({"TITLE,REQUEST,PIDS,LANPORTS",
                      """Das Erste"",""?src=1&freq=11494&msys=dvbs2&sr=22000&pol=h"",""P0:5100:5101:5104:5101:5102"",""""",
                      """ZDF"",""?src=1&freq=11953&msys=dvbs&sr=27500&pol=h"",""P0:100:110:130:110:110"","""""},
                     IO.File.ReadAllLines(IO.Path.Combine(folder, "save.csv")))
        Assert.False(IO.Directory.Exists(uploads))

        Export(main, Function(d) d.Save_and_Upload, IO.Path.Combine(folder, "both.csv"))
        ' Save_and_Upload uploads the file under the chosen name and with the same content it
        ' saved.
        Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(folder, "both.csv")), IO.File.ReadAllText(IO.Path.Combine(uploads, "both.csv")))

        Export(main, Function(d) d.Upload, Nothing)
        Dim beside = IO.Path.Combine(Application.StartupPath, "mclist.csv")
        Assert.Equal(IO.File.ReadAllText(beside), IO.File.ReadAllText(IO.Path.Combine(uploads, "mclist.csv")))
        ' All three choices write the same list: the upload-only file matches the one saved first.
        Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(folder, "save.csv")), IO.File.ReadAllText(beside))
        ' Two upload messages, from Save_and_Upload and from Upload; the Save choice gives none.
        Assert.Equal(2, UI.Seen.Where(Function(s) s.StartsWith("Upload: Die Datei wurde")).Count())

        ' Closed with its close box, Dialog4 neither saves nor uploads.
        UI.Seen.Clear()
        UI.Answers.Enqueue(Function(f)
                               f.Close()
                               Return DialogResult.None
                           End Function)
        UI.Do(Sub() main.Button16.PerformClick())
        ' After clearing, the single entry comes from Dialog4 itself: no save dialog and no upload
        ' message follow it.
        Assert.Single(UI.Seen)
    End Sub

    <Fact>
    Public Sub Advanced_list_gives_each_stream_its_address_and_the_CI_only_to_its_own_transponder()
        Dim main = StartMulticast()
        UI.Do(Sub()
                  main.TextBox5.Text = "5"
                  main.RadioButton2.Checked = True
              End Sub)
        Add(main, "Sport Extra", "Das Erste")
        UI.Do(Sub()
                  main.ListView3.Items(1).Selected = True
                  main.TextBox9.Text = "7"
              End Sub)
        Dim file = IO.Path.Combine(UI.StubFolder, "advanced.csv")
        IO.File.Delete(file)
        Export(main, Function(d) d.Save, file)
        Assert.Equal({"TITLE,REQUEST,PIDS,PROTO,IP,PORT,TTL,LANPORTS",
                      """Sport Extra"",""?src=1&freq=12070&msys=dvbs&sr=27500&pol=h&x_pmt=3650&x_ci=1"",""P0:3650:3651:0:3651:3652"",""RTP"",""239.5.2.1"",6670,5,""""",
                      """Das Erste"",""?src=1&freq=11494&msys=dvbs2&sr=22000&pol=h"",""P0:5100:5101:5104:5101:5102"",""RTP"",""239.5.2.2"",6670,7,"""""},
                     IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub Both_writers_keep_the_PIDs_apart_around_an_empty_teletext_PID()
        Dim main = UI.StartProgram()
        Dim list = IO.Path.Combine(Application.StartupPath, "TPLists", "Leer.csv")
        ' The field between PID 101 and 10301 is empty; the test name calls it the teletext PID.
        UI.WriteTransponderList(list, {"Omega|1|11494|h|22000|102|101|100|101||10301|1019|0|1|0|0"})
        UI.Do(Sub()
                  main.CheckBox1.Checked = True
                  main.TextBox5.Text = "5"
                  ' Giving the recent-file item the path and clicking it opens that list without a
                  ' file dialog.
                  main.LastOpenDocument1ToolStripMenuItem.Text = list
                  main.LastOpenDocument1ToolStripMenuItem.PerformClick()
              End Sub)
        Add(main, "Omega")
        Dim simple = IO.Path.Combine(UI.StubFolder, "pids-simple.csv"), advanced = IO.Path.Combine(UI.StubFolder, "pids-advanced.csv")
        IO.File.Delete(simple)
        IO.File.Delete(advanced)
        Export(main, Function(d) d.Save, simple)
        ' A TTL other than 5 takes the advanced writer.
        UI.Do(Sub()
                  main.ListView3.Items(0).Selected = True
                  main.TextBox9.Text = "7"
              End Sub)
        Export(main, Function(d) d.Save, advanced)
        ' Both writers drop the empty PID, leaving four values after P0 with no empty field
        ' between the colons.
        Assert.Equal("""Omega"",""?src=1&freq=11494&msys=dvbs&sr=22000&pol=h"",""P0:100:101:101:102"",""""", IO.File.ReadAllLines(simple)(1))
        Assert.Equal("""Omega"",""?src=1&freq=11494&msys=dvbs&sr=22000&pol=h"",""P0:100:101:101:102"",""RTP"",""239.5.2.1"",6670,7,""""", IO.File.ReadAllLines(advanced)(1))
    End Sub

    <Fact>
    Public Sub More_than_12_streams_are_refused_by_both_writers()
        Dim main = StartMulticast()
        For round = 1 To 5
            UI.Do(Sub()
                      ' Setting -1 first makes choosing the same source a real change, so
                      ' ListView1 is filled again each round after Add has taken channels out of
                      ' it.
                      main.ComboBox1.SelectedIndex = -1
                      main.ComboBox1.SelectedItem = "Satellit 19.2E"
                  End Sub)
            ' 5 rounds × 3 channels = 15 streams, more than the 12 the test name allows.
            Add(main, "Bayern 3", "Das Erste", "ZDF")
        Next
        Dim beside = IO.Path.Combine(Application.StartupPath, "mclist.csv")
        ' Deleted so that its absence at the end shows neither writer left a file behind.
        IO.File.Delete(beside)
        UI.Seen.Clear()
        Export(main, Function(d) d.Upload, Nothing)
        UI.Do(Sub()
                  main.TextBox5.Text = "5"
                  main.ListView3.Items(0).Selected = True
                  main.TextBox9.Text = "7"
              End Sub)
        Export(main, Function(d) d.Upload, Nothing)
        ' One refusal from the simple writer and one from the advanced writer, which the TTL of 7
        ' selects.
        Assert.Equal(2, UI.Seen.Where(Function(s) s.StartsWith("Die Anzahl an verfügbaren Streams wurde überschritten")).Count())
        Assert.False(IO.File.Exists(beside))
    End Sub

    ''' <summary>
    ''' Optionen > Feste IP Adresse …: types the static IP, gateway and netmask, clicks Button2 (set)
    ''' or Button1 (remove), closes the form (a refused field leaves it open) and answers the windows
    ''' that follow.
    ''' </summary>
    Private Shared Sub StaticIP(ByVal main As WindowsApplication1.Form_Main, ByVal fields() As String, ByVal setIt As Boolean, ByVal ParamArray answers() As DialogResult)
        UI.Answers.Enqueue(Function(f)
                               Dim form = DirectCast(f, WindowsApplication1.Form_StaticIP)
                               ' BeginInvoke posts the typing and clicks to the form's message
                               ' queue, so they run after this answer returns and the form is up.
                               form.BeginInvoke(Sub()
                                                    form.TextBox2.Text = fields(0)
                                                    form.TextBox3.Text = fields(1)
                                                    form.TextBox4.Text = fields(2)
                                                    If setIt Then form.Button2.PerformClick() Else form.Button1.PerformClick()
                                                    form.Close()
                                                End Sub)
                               Return DialogResult.None
                           End Function)
        ' Answers for the windows that follow the form are queued after the form's own answer.
        UI.Answer(answers)
        UI.Do(Sub() main.FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem.PerformClick())
    End Sub

    <Fact>
    Public Sub J28_static_IP_is_written_to_the_receiver_restarted_and_removed()
        Dim main = UI.StartProgram()
        Dim file = IO.Path.Combine(Receiver, "config", "static.ip")
        Dim reboots = IO.Path.Combine(Receiver, "reboot.log")
        ' Cleared so a single line in reboot.log counts only this test's restart.
        IO.File.Delete(reboots)
        ' Yes answers the restart question, which adds one line to reboot.log.
        StaticIP(main, {"192.168.1.50", "192.168.1.1", "255.255.255.0"}, True, DialogResult.Yes)
        Assert.Equal({"IP=192.168.1.50", "GATEWAY=192.168.1.1", "NETMASK=""netmask 255.255.255.0"""}, IO.File.ReadAllLines(file).Take(3))
        Assert.Single(IO.File.ReadAllLines(reboots))
        ' Removing with No deletes static.ip, and the single reboot line shows that no further
        ' restart was made.
        StaticIP(main, {"", "", ""}, False, DialogResult.No)
        Assert.False(IO.File.Exists(file))
        Assert.Single(IO.File.ReadAllLines(reboots))
    End Sub

    <Fact>
    Public Sub Static_IP_refuses_an_empty_out_of_range_or_non_numeric_field()
        Dim main = UI.StartProgram()
        Dim file = IO.Path.Combine(Receiver, "config", "static.ip")
        IO.File.Delete(file)
        StaticIP(main, {"192.168.1.50", "", "255.255.255.0"}, True)
        StaticIP(main, {"192.168.1.300", "192.168.1.1", "255.255.255.0"}, True)
        StaticIP(main, {"192.168.l.50", "192.168.1.1", "255.255.255.0"}, True)
        ' Only entries shaped "title: text" that mention IP Adress are kept, and their titles are
        ' compared; the three refused attempts give four such entries, in this order.
        Assert.Equal({"Missing IP Adress...", "IP Adress out of range...", "Missing IP Adress...", "Missing IP Adress..."}, UI.Seen.Where(Function(s) s.Contains("IP Adress") AndAlso s.Contains(": ")).Select(Function(s) s.Split(":"c)(0)))
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub J27_LAN_search_reads_an_ARP_table_longer_than_the_pipe_buffer()
        ' An "arp" put first on the PATH prints a Windows ARP table of 1200 entries (over 64 KB,
        ' the pipe's buffer). It gives up after 10 s, so a reader that waits for its exit first
        ' gets the first 64 KB only, never the last entry that the search logs.
        Dim folder = IO.Path.Combine(UI.StubFolder, "arp")
        IO.Directory.CreateDirectory(folder)
        ' The header lines of a Windows ARP table, followed by the 1200 generated rows.
        Dim table As New Text.StringBuilder("Interface: 10.0.0.5 --- 0x5" & vbCrLf & "  Internet Address      Physical Address      Type" & vbCrLf)
        For i = 1 To 1200
            table.Append("  " & ("10.0." & (i \ 256) & "." & (i Mod 256)).PadRight(22) & ("00-15-5d-00-" & (i \ 256).ToString("x2") & "-" & (i Mod 256).ToString("x2")).PadRight(22) & "dynamic" & vbCrLf)
        Next
        ' The last entry, beyond the first 64 KB; it is the one the log must name.
        table.Append("  192.168.178.99        00-11-22-33-44-99     dynamic" & vbCrLf)
        IO.File.WriteAllText(IO.Path.Combine(folder, "arp.txt"), table.ToString())
        ' A shell script that prints the table and is killed by timeout after 10 seconds; chmod
        ' then makes it executable.
        IO.File.WriteAllText(IO.Path.Combine(folder, "arp"), "#!/bin/sh" & vbLf & "exec timeout 10 cat """ & IO.Path.Combine(folder, "arp.txt") & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & IO.Path.Combine(folder, "arp")).WaitForExit()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Dim log = IO.Path.Combine(Application.StartupPath, "Log.txt")
        ' The log's current length, so only the text this search appends is checked.
        Dim logged = If(IO.File.Exists(log), IO.File.ReadAllText(log).Length, 0)
        Dim main = UI.StartProgram()
        Try
            ' PATH is changed only around the click and restored in Finally, so other tests and
            ' commands find the real arp.
            Environment.SetEnvironmentVariable("PATH", folder & ":" & path)
            UI.Do(Sub()
                      main.Button2.PerformClick()
                      main.ContextMenuStrip3.Close()
                  End Sub)
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
        Assert.Contains("MAC Adresse: 00-11-22-33-44-99", IO.File.ReadAllText(log).Substring(logged))
    End Sub

    <Fact>
    Public Sub J34_firmware_calls_reach_the_receiver_and_Form1_shows_the_steps()
        UI.StartProgram()
        Dim requests = IO.Path.Combine(Receiver, "requests.log")
        Dim script = IO.Path.Combine(Receiver, "var", "www", "update.lua")
        IO.File.Delete(requests)
        ' Each call must reach the receiver as one request, in call order.
        OctopusNET.Firmware.EnableSpecifiedDownloadserver(UI.StubIP)
        OctopusNET.Firmware.RunUpdate(UI.StubIP)
        Assert.Equal({"/beta.lua?set=std", "/update.lua?update"}, IO.File.ReadAllLines(requests))
        ' The line count before editing, so the later check can show the download line was
        ' replaced rather than added.
        Dim lines = IO.File.ReadAllLines(script).Length
        OctopusNET.Firmware.SetSpecifiedDownloadserver(UI.StubIP, "1.0.60")
        ' Index 22 is the script's 23rd line, the one holding the download server.
        Assert.Equal("local userver = ""download.digital-devices.de/download/onetfirmware/ver1.0.60""", IO.File.ReadAllLines(script)(22))
        Dim log As String = Nothing
        UI.Do(Sub()
                  ' Run inside UI.Do because this call opens a Form1 window; Last picks the newest
                  ' Form1, which is then closed.
                  OctopusNET.Firmware.SetDefaultDownloadserver(UI.StubIP)
                  Dim window = Application.OpenForms.Cast(Of Form).Last(Function(f) f.GetType().Name = "Form1")
                  log = window.Controls.OfType(Of RichTextBox).Single().Text
                  window.Close()
              End Sub)
        Assert.Equal("local userver = ""download.digital-devices.de/download/linux""", IO.File.ReadAllLines(script)(22))
        Assert.Equal(lines, IO.File.ReadAllLines(script).Length)
        ' Split on LF with CR trimmed; the final empty element comes from the line break ending
        ' the text.
        Assert.Equal({"- Login as root to OctopusNet with IP Adress: " & UI.StubIP, "- Open script file", "- Change script file", "- Set new downloadsource", "- Save script and exit editing", "- Close Connection from OctopusNet with IP: " & UI.StubIP, ""}, log.Split(CChar(vbLf)).Select(Function(l) l.TrimEnd(CChar(vbCr))))
    End Sub

End Class
