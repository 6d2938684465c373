''' <summary>
''' Stand-in for the receiver: its web pages on port 80 and its telnet shell on port 23.
''' </summary>
Module Receiver

    Sub Start(ByVal ip As String, ByVal folder As String)
    End Sub

End Module
