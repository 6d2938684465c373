''' <summary>
''' Stand-in for a program the menus start (VLC, ONetInfo.exe, setup.exe): records its run.
''' </summary>
Module HostProgram

    Sub Record(ByVal args() As String)
    End Sub

End Module
