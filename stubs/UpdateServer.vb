''' <summary>
''' Stand-in for the update server: serves a folder over HTTP.
''' </summary>
Module UpdateServer

    Sub Start(ByVal ip As String, ByVal folder As String)
    End Sub

End Module
