Imports System.Threading

Imports System.Net
Imports System.Web
Imports System.IO
Imports System.Text
Imports System.Net.Sockets
Imports System.Runtime.InteropServices

''' <summary>
''' Groups Shared routines that drive a device's update mechanism: two send an HTTP GET to a Lua
''' page, and two script a telnet session that rewrites one line of the device's update.lua in vi.
''' No state is kept between calls; each call opens and closes its own connection.
''' </summary>
<ComClass()> Public Class Firmware

    <ComVisible(True)>
    Public Shared Sub EnableSpecifiedDownloadserver(ByVal OctopusNetURL As String)

        Dim myWebClient As New WebClient()
        ' The response body is never used, so only the request's side effect on the device
        ' matters; a failed request throws out of WebClient to the caller.
        Dim myPageHTML As String = myWebClient.DownloadString("http://" & OctopusNetURL & "/beta.lua?set=std")

        ' A fixed pause gives the device time to act before the caller's next step, since nothing
        ' confirms completion.
        Threading.Thread.Sleep(2000)

    End Sub

    <ComVisible(True)>
    Public Shared Sub RunUpdate(ByVal OctopusNetURL As String)

        Dim myWebClient As New WebClient()
        Dim myPageHTML As String = myWebClient.DownloadString("http://" & OctopusNetURL & "/update.lua?update")
        ' The longer five-second wait, again unconfirmed, is the only allowance made for the
        ' device to start the update.
        Threading.Thread.Sleep(5000)
    End Sub

    <ComVisible(True)>
    Public Shared Sub SetSpecifiedDownloadserver(ByVal OctopusNetURL As String, ByVal Version As String)

        ' Stripping ESC, CR, LF and double quote stops the version text from leaving vi insert
        ' mode, sending an extra line or closing the Lua string literal. A Nothing version is
        ' concatenated as an empty string.
        If Version IsNot Nothing Then
            Version = Version.Replace(Chr(27), "").Replace(vbCr, "").Replace(vbLf, "").Replace(Chr(34), "")
        End If

        Dim myTCPConnection As New TcpClient
        ' Port 23 is telnet; Connect throws if the device is unreachable, before anything is sent.
        myTCPConnection.Connect(OctopusNetURL, 23)
        Dim nStream As NetworkStream = myTCPConnection.GetStream()

        Console.WriteLine(myTCPConnection.ToString())
        ' Output from the device is never read. Each step relies only on a 500 ms delay, so a slow
        ' device can receive keystrokes before it is ready.
        Threading.Thread.Sleep(500)

        Console.WriteLine("- Login as root")
        ' Sends "root" as the login name; no password is sent.
        Dim obuffer As Byte() = System.Text.Encoding.ASCII.GetBytes("root" & vbCrLf)
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Console.WriteLine("- Open script file")
        obuffer = System.Text.Encoding.ASCII.GetBytes("vi /var/www/update.lua" & vbCrLf)
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Console.WriteLine("- Change script file")
        ' In vi command mode, "22j" moves the cursor down 22 lines and "dd" deletes that line. "O"
        ' then opens a new line above the cursor, so the inserted text takes the deleted line's
        ' place.
        obuffer = System.Text.Encoding.ASCII.GetBytes("22j")
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)
        obuffer = System.Text.Encoding.ASCII.GetBytes("dd")
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)
        obuffer = System.Text.Encoding.ASCII.GetBytes("O")
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Console.WriteLine("- Set new downloadsource")
        ' The version is appended after "ver", for example "1.0.5" gives a path ending in ver1.0.5
        ' inside the quoted Lua string.
        obuffer = System.Text.Encoding.ASCII.GetBytes("local userver = " & Chr(34) & "download.digital-devices.de/download/onetfirmware/ver" & Version & Chr(34))
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)
        ' ESC leaves insert mode so that the following ":wq" runs as a command instead of being
        ' typed into the file.
        obuffer = System.Text.Encoding.ASCII.GetBytes(Chr(27))
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Console.WriteLine("- Save script and exit editing")
        obuffer = System.Text.Encoding.ASCII.GetBytes(":wq" & vbCrLf)
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Console.WriteLine("- Close Connection from OctopusNet with IP: " & OctopusNetURL)
        myTCPConnection.Close()
        Threading.Thread.Sleep(2000)

    End Sub

    <ComVisible(True)>
    Public Shared Sub SetDefaultDownloadserver(ByVal OctopusNetURL As String)

        Dim myTCPConnection As New TcpClient
        myTCPConnection.Connect(OctopusNetURL, 23)
        Dim nStream As NetworkStream = myTCPConnection.GetStream()

        Console.WriteLine(myTCPConnection.ToString())
        Threading.Thread.Sleep(500)

        ' A new form is created and shown on every call. The progress text is appended to it
        ' before each telnet step.
        Dim Form1 As New Form1
        Form1.Show()

        Form1.RichTextBox1.Text = Form1.RichTextBox1.Text & "- Login as root to OctopusNet with IP Adress: " & OctopusNetURL & vbCrLf
        ' The thread is blocked by Sleep calls, so DoEvents lets the form repaint and show each
        ' appended line as it happens.
        System.Windows.Forms.Application.DoEvents()

        Console.WriteLine("- Login as root to OctopusNet with IP Adress: " & OctopusNetURL & vbCrLf)
        Dim obuffer As Byte() = System.Text.Encoding.ASCII.GetBytes("root" & vbCrLf)
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Form1.RichTextBox1.Text = Form1.RichTextBox1.Text & "- Open script file" & vbCrLf
        System.Windows.Forms.Application.DoEvents()

        Console.WriteLine("- Open script file")
        obuffer = System.Text.Encoding.ASCII.GetBytes("vi /var/www/update.lua" & vbCrLf)
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Form1.RichTextBox1.Text = Form1.RichTextBox1.Text & "- Change script file" & vbCrLf
        System.Windows.Forms.Application.DoEvents()

        Console.WriteLine("- Change script file")
        obuffer = System.Text.Encoding.ASCII.GetBytes("22j")
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)
        obuffer = System.Text.Encoding.ASCII.GetBytes("dd")
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)
        obuffer = System.Text.Encoding.ASCII.GetBytes("O")
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Form1.RichTextBox1.Text = Form1.RichTextBox1.Text & "- Set new downloadsource" & vbCrLf
        System.Windows.Forms.Application.DoEvents()

        Console.WriteLine("- Set new downloadsource")
        ' The same line is rewritten as in SetSpecifiedDownloadserver, but with a fixed path and
        ' no version part.
        obuffer = System.Text.Encoding.ASCII.GetBytes("local userver = " & Chr(34) & "download.digital-devices.de/download/linux" & Chr(34))
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)
        obuffer = System.Text.Encoding.ASCII.GetBytes(Chr(27))
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Form1.RichTextBox1.Text = Form1.RichTextBox1.Text & "- Save script and exit editing" & vbCrLf
        System.Windows.Forms.Application.DoEvents()

        Console.WriteLine("- Save script and exit editing")
        obuffer = System.Text.Encoding.ASCII.GetBytes(":wq" & vbCrLf)
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Form1.RichTextBox1.Text = Form1.RichTextBox1.Text & "- Close Connection from OctopusNet with IP: " & OctopusNetURL & vbCrLf
        System.Windows.Forms.Application.DoEvents()

        Console.WriteLine("- Close Connection from OctopusNet with IP: " & OctopusNetURL)
        myTCPConnection.Close()
        Threading.Thread.Sleep(500)

    End Sub

End Class
