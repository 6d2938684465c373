''' <summary>
''' Form whose load handler does nothing; Download sets its labels and progress bar.
''' </summary>
Public Class DLStatus

    Public Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
