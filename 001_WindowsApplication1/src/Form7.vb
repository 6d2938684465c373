''' <summary>
''' The notice shown at exit unless NoCom is set; Form_Main is only hidden then, so closing this
''' window ends the program.
''' </summary>
Public Class Form7

    Private Sub Form7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.language = "English" Then
            Label1.Text = "Thank you for using Octopus Cast."
        Else
            Label1.Text = "Vielen Dank, dass Sie Octopus Cast verwenden."
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub Form7_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

End Class
