''' <summary>
''' Shows "Version " followed by VersionsInfo in Label2 when the about box loads.
''' </summary>
Public Class AboutBox1

    Private Sub AboutBox1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label2.Text = "Version " & VersionsInfo
    End Sub

End Class
