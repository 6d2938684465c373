''' <summary>
''' Stand-in for the outside hosts this machine lacks (README, "Stand-ins"). "serve &lt;ip&gt;
''' &lt;folder&gt;" runs the update server on &lt;ip&gt;:8080 over &lt;folder&gt;/update and the receiver on
''' &lt;ip&gt;:80 and :23 over &lt;folder&gt;/receiver; under any other name or arguments it stands in for
''' a program the menus start and records its run.
''' </summary>
Module Program

    Sub Main(ByVal args() As String)
        If args.Length = 3 AndAlso args(0) = "serve" Then
            UpdateServer.Start(args(1), IO.Path.Combine(args(2), "update"))
            Receiver.Start(args(1), IO.Path.Combine(args(2), "receiver"))
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Else
            HostProgram.Record(args)
        End If
    End Sub

End Module
