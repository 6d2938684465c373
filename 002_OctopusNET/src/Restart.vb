Imports System.Net.Sockets

<ComClass()> Public Class Restart

    ''' <summary>
    ''' Logs in on the receiver's telnet port as root and restarts it.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Shared Sub RebootDevice(ByVal OctopusNetURL As String)

        Dim myTCPConnection As New TcpClient
        myTCPConnection.Connect(OctopusNetURL, 23)
        Dim nStream As NetworkStream = myTCPConnection.GetStream()
        ' Nothing the receiver sends back is read; these half-second pauses are the only pacing
        ' between connecting, logging in, sending the command and closing.
        Threading.Thread.Sleep(500)

        Console.WriteLine("- Login as root")
        ' Only the user name is sent as ASCII with CR LF, and no password line follows before the
        ' reboot command.
        Dim obuffer As Byte() = System.Text.Encoding.ASCII.GetBytes("root" & vbCrLf)
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        Console.WriteLine("- Reboot OctopusNet with IP: " & OctopusNetURL)
        obuffer = System.Text.Encoding.ASCII.GetBytes("reboot" & vbCrLf)
        nStream.Write(obuffer, 0, obuffer.Length)
        Threading.Thread.Sleep(500)

        myTCPConnection.Close()

    End Sub

End Class
