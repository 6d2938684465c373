''' <summary>
''' Starts the program with no update server, then checks on the UI thread for the two bundled
''' providers and the notice that the update server does not answer.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_without_update_server_fills_the_providers_and_says_so()
        Dim main = UI.StartProgram()
        Dim providers As New List(Of String)
        UI.Do(Sub() providers = main.ComboBox1.Items.Cast(Of String).ToList())
        Assert.Equal({"Satellit 19.2E", "Kabel"}, providers)
        Assert.Contains(UI.Seen, Function(s) s.Contains("Updateserver antwortet nicht"))
    End Sub

End Class
