''' <summary>
''' Declares a form whose load and text-change handlers are both empty and do nothing.
''' </summary>
Public Class Form_ChangeLog

    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
