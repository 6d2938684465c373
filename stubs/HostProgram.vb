''' <summary>
''' Stand-in for a program the menus start (VLC, ONetInfo.exe, setup.exe): appends its command
''' line, one run a line, to "&lt;its own file&gt;.log" beside it.
''' </summary>
Module HostProgram

    Sub Record(ByVal args() As String)
        Dim exe As String = Reflection.Assembly.GetEntryAssembly().Location
        IO.File.AppendAllText(exe & ".log", String.Join(" ", args) & vbLf)
    End Sub

End Module
