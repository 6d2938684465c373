''' <summary>
''' Stand-in for the update server: serves the files below a folder over HTTP on &lt;ip&gt;:8080, the
''' URL path naming the file, with Content-Length; 404 for a missing file.
''' </summary>
Module UpdateServer

    Sub Start(ByVal ip As String, ByVal folder As String)
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add("http://" & ip & ":8080/")
        listener.Start()
        Dim serve As New Threading.Thread(
            Sub()
                Do
                    Dim context As Net.HttpListenerContext = listener.GetContext()
                    Dim file As String = IO.Path.Combine(folder, Uri.UnescapeDataString(context.Request.Url.AbsolutePath).TrimStart("/"c))
                    If IO.File.Exists(file) Then
                        Dim data() As Byte = IO.File.ReadAllBytes(file)
                        context.Response.ContentLength64 = data.Length
                        context.Response.OutputStream.Write(data, 0, data.Length)
                    Else
                        context.Response.StatusCode = 404
                    End If
                    context.Response.Close()
                Loop
            End Sub)
        serve.IsBackground = True
        serve.Start()
    End Sub

End Module
