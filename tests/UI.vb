' The program's windows live on the one UI thread below: the test classes must not run side by side.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread, as the program does, and answers the modal windows
''' they open: each in turn takes the next queued answer, or No when none is queued. The command
''' line's "Unbekannter Parameter" notices (the test host's own arguments) are answered OK apart.
''' </summary>
Public Class UI
    Private Shared invoker As Control
    Private Shared ReadOnly handled As New HashSet(Of Form)
    Public Shared ReadOnly Answers As New Queue(Of Func(Of Form, DialogResult))
    Public Shared ReadOnly Seen As New List(Of String)
    ''' <summary>Where the stand-ins of stubs/ listen and keep their folders (README).</summary>
    Public Shared ReadOnly StubIP As String = If(Environment.GetEnvironmentVariable("STUB_IP"), "127.0.0.1")
    Public Shared ReadOnly StubFolder As String = If(Environment.GetEnvironmentVariable("STUB_FOLDER"), "/tmp/onet-stubs")

    Private Shared Sub Start()
        ' The program's folder is the test host's; it gets the files the build puts beside the program.
        Dim programFolder As String = Application.StartupPath
        IO.Directory.CreateDirectory(IO.Path.Combine(programFolder, "tmp"))
        CopyBundledLists()
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                invoker = New Control()
                                invoker.CreateControl()
                                Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
                                AddHandler timer.Tick, AddressOf AnswerModal
                                timer.Start()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Puts the bundled transponder lists, as the build ships them, beside the program.</summary>
    Public Shared Sub CopyBundledLists()
        Dim lists As String = IO.Path.Combine(Application.StartupPath, "TPLists")
        If IO.Directory.Exists(lists) Then IO.Directory.Delete(lists, True)
        IO.Directory.CreateDirectory(lists)
        For Each f In IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TPLists"))
            IO.File.Copy(f, IO.Path.Combine(lists, IO.Path.GetFileName(f)))
        Next
    End Sub

    ''' <summary>Runs the action on the UI thread and hands back what it threw.</summary>
    Public Shared Sub [Do](ByVal action As Action)
        If invoker Is Nothing Then Start()
        Dim err As Exception = Nothing
        invoker.Invoke(Sub()
                           Try
                               action()
                           Catch ex As Exception
                               err = ex
                           End Try
                       End Sub)
        If err IsNot Nothing Then Throw New Exception(err.ToString(), err)
    End Sub

    ''' <summary>
    ''' Starts the program afresh as it starts itself. With the update stand-in its ping and
    ''' questions go there; without, the ping fails at once (0.0.0.0 answers nobody) and the
    ''' program says the update server does not answer. The answers given are queued for the
    ''' start's own windows. A restart (keepSettings) starts with the settings the program saved.
    ''' </summary>
    Public Shared Function StartProgram(Optional ByVal withUpdateServer As Boolean = False, Optional ByVal startAnswers As IEnumerable(Of Func(Of Form, DialogResult)) = Nothing, Optional ByVal keepSettings As Boolean = False) As WindowsApplication1.Form_Main
        Dim main As WindowsApplication1.Form_Main = Nothing
        [Do](Sub()
                 Seen.Clear()
                 Answers.Clear()
                 If startAnswers IsNot Nothing Then
                     For Each a In startAnswers
                         Answers.Enqueue(a)
                     Next
                 End If
                 Dim settings = WindowsApplication1.My.MySettings.Default
                 If keepSettings Then
                     settings.Reload()
                 Else
                     settings.FirstRun = False
                     settings.NoCom = True
                     settings.language = "Deutsch"
                     settings.Testmode = False
                     settings.ChannelSync = False
                     settings.ONET_IP = StubIP
                 End If
                 settings.UpdateServerPing = If(withUpdateServer, StubIP, "0.0.0.0")
                 settings.UpdateServer = StubIP & ":8080"
                 ' A fresh process starts with these; the test host keeps the module's state.
                 WindowsApplication1.Counter = 1
                 WindowsApplication1.AskForSaveChanges = False
                 WindowsApplication1.delete = False
                 WindowsApplication1.EPGOn = False
                 WindowsApplication1.My.MyProject.Forms.Form_Main = Nothing
                 main = WindowsApplication1.My.MyProject.Forms.Form_Main
                 main.Show()
             End Sub)
        Return main
    End Function

    ''' <summary>
    ''' Writes a transponder list (JOBS.md layout, Windows-1252, CRLF) from rows
    ''' "name|delivery|frequency|polarisation, QAM or bandwidth code|symbol rate|audio|video|PMT|PCR|
    ''' teletext|service id|TSID|CA flag|ONID|second generation|PLP".
    ''' </summary>
    Public Shared Sub WriteTransponderList(ByVal path As String, ByVal rows As IList(Of String))
        Dim lines As New List(Of String) From {"root" & String.Concat(Enumerable.Repeat(vbTab & "0", 30))}
        For i As Integer = 0 To rows.Count - 1
            Dim c = rows(i).Split("|"c)
            Dim f = Enumerable.Repeat("0", 31).ToArray()
            f(0) = CStr(i + 1) : f(2) = c(0) : f(3) = c(1) : f(7) = c(2) : f(8) = c(3) : f(9) = c(4)
            f(11) = c(5) : f(12) = c(6) : f(13) = c(7) : f(14) = c(8) : f(16) = c(9) : f(17) = c(10)
            f(18) = c(11) : f(19) = c(12) : f(20) = c(13) : f(22) = c(14) : f(29) = CStr(i) : f(30) = c(15)
            lines.Add(String.Join(vbTab, f))
        Next
        IO.File.WriteAllText(path, String.Join(vbCrLf, lines) & vbCrLf, Text.Encoding.GetEncoding(1252))
    End Sub

    ''' <summary>Answers a file dialog (a modal form under Mono) by typing the path and clicking Open or Save.</summary>
    Public Shared Function PickFile(ByVal path As String) As Func(Of Form, DialogResult)
        Return Function(f)
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = path
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                   Return DialogResult.None
               End Function
    End Function

    ''' <summary>Queues the answers for the next modal windows, in order.</summary>
    Public Shared Sub Answer(ByVal ParamArray results() As DialogResult)
        For Each r In results
            Dim result = r
            Answers.Enqueue(Function(f) result)
        Next
    End Sub

    ''' <summary>The caption and text of a message box, or the title of another window.</summary>
    Public Shared Function Describe(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field Is Nothing Then Return f.Text
        Return f.Text & ": " & CStr(field.GetValue(f))
    End Function

    Private Shared Sub AnswerModal(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse handled.Contains(f) Then Continue For
            handled.Add(f)
            ' Mono shows the same file dialog form again for the next ShowDialog.
            AddHandler f.VisibleChanged, Sub(o, ev) If Not f.Visible Then handled.Remove(f)
            Dim text As String = Describe(f)
            If f.Text = "Unbekannt!" Then
                f.DialogResult = DialogResult.OK
                Continue For
            End If
            Seen.Add(text)
            Dim result As DialogResult = DialogResult.No
            If Answers.Count > 0 Then result = Answers.Dequeue()(f)
            If result <> DialogResult.None Then f.DialogResult = result
        Next
    End Sub
End Class
