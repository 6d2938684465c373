''' <summary>
''' Stand-in for the Octopus NET receiver (README, "Stand-ins"): its web pages on &lt;ip&gt;:80 and its
''' telnet shell on &lt;ip&gt;:23, with &lt;folder&gt; standing for the receiver's / (its /config is
''' &lt;folder&gt;/config, its /var/www is &lt;folder&gt;/var/www). The web pages answer the program's
''' checks, record the requests to /beta.lua and /update.lua in &lt;folder&gt;/requests.log and store
''' a file uploaded to /upload.lua as &lt;folder&gt;/upload/&lt;file name&gt;. The shell takes the root
''' login and then runs what is typed, as the receiver's shell and vi would: rm, touch, reboot
''' (recorded in &lt;folder&gt;/reboot.log) and vi with the keys &lt;n&gt;j, dd, O, text up to ESC and :wq.
''' It sends nothing back.
''' </summary>
Module Receiver

    ''' <summary>
    ''' The receiver's /var/www/update.lua, written when the folder has none: its 23rd line names the
    ''' download server, the line Firmware.vb replaces.
    ''' </summary>
    Private ReadOnly DefaultUpdateLua As String = String.Concat(Enumerable.Range(1, 22).Select(Function(n) "-- update.lua of the receiver stand-in, line " & n & vbLf)) &
        "local userver = ""download.example/download/linux""" & vbLf & "-- end" & vbLf

    Private root As String
    Private address As String

    Sub Start(ByVal ip As String, ByVal folder As String)
        root = folder
        address = ip
        Dim lua As String = Local("/var/www/update.lua")
        If Not IO.File.Exists(lua) Then
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(lua))
            IO.File.WriteAllText(lua, DefaultUpdateLua)
        End If
        Dim web As New Net.HttpListener()
        web.Prefixes.Add("http://" & ip & ":80/")
        web.Start()
        Dim telnet As New Net.Sockets.TcpListener(Net.IPAddress.Parse(ip), 23)
        telnet.Start()
        Run(Sub()
                Do
                    Dim context As Net.HttpListenerContext = web.GetContext()
                    Run(Sub() Answer(context))
                Loop
            End Sub)
        Run(Sub()
                Do
                    Dim client As Net.Sockets.TcpClient = telnet.AcceptTcpClient()
                    Run(Sub() Shell(client))
                Loop
            End Sub)
    End Sub

    Private Sub Run(ByVal work As Threading.ThreadStart)
        Dim t As New Threading.Thread(work) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>The stand-in's file for a path on the receiver.</summary>
    Private Function Local(ByVal path As String) As String
        Return IO.Path.Combine(root, path.TrimStart("/"c))
    End Function

    Private Sub Answer(ByVal context As Net.HttpListenerContext)
        Dim request As Net.HttpListenerRequest = context.Request
        Dim body As String = "<html><body>" & request.Url.AbsolutePath & "</body></html>"
        Try
            Select Case request.Url.AbsolutePath
                Case "/tunerstatus.html", "/lnbsettings.html", "/update.html"
                Case "/index.html"
                    body = "<html><body><pre id=""infotable"">" & String.Join(vbCr, InfoRows()) & "</pre></body></html>"
                Case "/beta.lua", "/update.lua"
                    IO.File.AppendAllText(IO.Path.Combine(root, "requests.log"), request.Url.PathAndQuery & vbLf)
                Case "/upload.lua"
                    If request.HttpMethod <> "POST" Then context.Response.StatusCode = 404
                    If request.HttpMethod = "POST" Then Store(request)
                Case Else
                    context.Response.StatusCode = 404
            End Select
        Catch ex As Exception
            context.Response.StatusCode = 500
            body = ex.Message
        End Try
        Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(body)
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    ''' <summary>
    ''' The rows of the start page's info table, each a label of the length the program cuts off
    ''' (Form11.vb, Form_Main.RecentListsAndReceiverSearch.vb) and its value. The FPGA is the
    ''' MaxS8 one (307) when /config/gtl.enabled exists, as Form11 sets it.
    ''' </summary>
    Private Function InfoRows() As String()
        Dim fpga As String = If(IO.File.Exists(Local("/config/gtl.enabled")), "307", "300")
        Return {"MAC:   54-84-7b-00-00-01", "IP: " & address, "Mask: 255.255.255.0", "Firmware Vers:1.0.55", "FPGA:" & fpga, "Unit ID:1", "Device ID:1"}
    End Function

    ''' <summary>Stores the file of a multipart/form-data upload in &lt;folder&gt;/upload.</summary>
    Private Sub Store(ByVal request As Net.HttpListenerRequest)
        Dim bytesAsText As Text.Encoding = Text.Encoding.GetEncoding(28591)
        Dim data As String
        Using reader As New IO.StreamReader(request.InputStream, bytesAsText)
            data = reader.ReadToEnd()
        End Using
        Dim boundary As String = vbCrLf & "--" & request.ContentType.Substring(request.ContentType.IndexOf("boundary=") + 9).Trim(""""c)
        Dim head As Integer = data.IndexOf(vbCrLf & vbCrLf) + 4
        Dim name As String = Text.RegularExpressions.Regex.Match(data.Substring(0, head), "filename=""([^""]+)""").Groups(1).Value
        Dim folder As String = IO.Path.Combine(root, "upload")
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllBytes(IO.Path.Combine(folder, name.Split("\"c, "/"c).Last()), bytesAsText.GetBytes(data.Substring(head, data.IndexOf(boundary, head) - head)))
    End Sub

    ''' <summary>
    ''' One telnet session: the first line "root" logs in, then each line is a shell command until
    ''' vi takes the keys. CR LF is one Enter, as telnet sends it.
    ''' </summary>
    Private Sub Shell(ByVal client As Net.Sockets.TcpClient)
        Using client
            Dim stream As IO.Stream = client.GetStream()
            Dim line As New Text.StringBuilder()
            Dim loggedIn As Boolean = False
            Dim editor As Vi = Nothing
            Dim previous As Char = Nothing
            Dim b As Integer = stream.ReadByte()
            Do While b >= 0
                Dim key As Char = ChrW(b)
                If key = vbLf AndAlso previous = vbCr Then
                ElseIf editor IsNot Nothing Then
                    If editor.Key(key) Then editor = Nothing
                ElseIf key = vbCr OrElse key = vbLf Then
                    If loggedIn AndAlso line.Length > 0 Then editor = Command(line.ToString())
                    If Not loggedIn Then loggedIn = (line.ToString() = "root")
                    line.Clear()
                Else
                    line.Append(key)
                End If
                previous = key
                b = stream.ReadByte()
            Loop
        End Using
    End Sub

    ''' <summary>Runs a shell line; for vi, hands back the editor that takes the next keys.</summary>
    Private Function Command(ByVal line As String) As Vi
        Dim words() As String = line.Split(" "c)
        Dim file As String = If(words.Length > 1, Local(words(1)), "")
        Select Case words(0)
            Case "rm"
                If IO.File.Exists(file) Then IO.File.Delete(file)
            Case "touch"
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
                If Not IO.File.Exists(file) Then IO.File.WriteAllText(file, "")
                IO.File.SetLastWriteTime(file, Now)
            Case "reboot"
                IO.File.AppendAllText(IO.Path.Combine(root, "reboot.log"), Now.ToString("s") & vbLf)
            Case "vi"
                Return New Vi(file)
        End Select
        Return Nothing
    End Function

    ''' <summary>vi on one file, with the keys the program types.</summary>
    Private Class Vi
        Private ReadOnly file As String
        Private ReadOnly lines As New List(Of String)
        Private row As Integer
        Private keys As String = ""
        Private inserting As Boolean

        Sub New(ByVal file As String)
            Me.file = file
            If IO.File.Exists(file) Then lines.AddRange(IO.File.ReadAllLines(file))
        End Sub

        ''' <summary>Takes one key; True once vi has ended.</summary>
        Function Key(ByVal typed As Char) As Boolean
            If inserting Then
                If typed = ChrW(27) Then
                    inserting = False
                ElseIf typed = vbCr OrElse typed = vbLf Then
                    row += 1
                    lines.Insert(row, "")
                Else
                    lines(row) &= typed
                End If
                Return False
            End If
            keys &= typed
            If keys.StartsWith(":") Then
                If typed <> vbCr AndAlso typed <> vbLf Then Return False
                Dim wanted As String = keys
                keys = ""
                If wanted.Contains("w") Then
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
                    IO.File.WriteAllText(file, String.Concat(lines.Select(Function(l) l & vbLf)))
                End If
                Return wanted.Contains("q")
            End If
            Dim m = Text.RegularExpressions.Regex.Match(keys, "^(\d*)(j|dd|O)$")
            If m.Success Then
                Dim count As Integer = If(m.Groups(1).Value = "", 1, CInt(m.Groups(1).Value))
                Select Case m.Groups(2).Value
                    Case "j"
                        row = Math.Max(0, Math.Min(row + count, lines.Count - 1))
                    Case "dd"
                        lines.RemoveRange(row, Math.Min(count, lines.Count - row))
                        row = Math.Max(0, Math.Min(row, lines.Count - 1))
                    Case "O"
                        lines.Insert(row, "")
                        inserting = True
                End Select
                keys = ""
            ElseIf Not Text.RegularExpressions.Regex.IsMatch(keys, "^\d*d?$") Then
                keys = ""
            End If
            Return False
        End Function
    End Class

End Module
