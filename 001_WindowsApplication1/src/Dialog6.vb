''' <summary>
''' Same choices as Dialog5 without the single channel file: OK, Yes or Abort, or Cancel when closed.
''' </summary>
Public Class Dialog6

    Private Sub Dialog5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Closed with its close box, the dialog would otherwise give the last choice again.
        DialogResult = Windows.Forms.DialogResult.None
        ' The address comes from Form_Main.TextBox2 as it stands when the dialog loads.
        Label1.Text = "Für die Erstellung eines DMS / BrowserTV Packages, stehen Ihnen folgende Möglichkeiten zur Verfügung:" + vbCrLf + vbCrLf + _
                        "DMS/BrowserTV Package:  Direkt laden (IP-Adresse: " + Form_Main.TextBox2.Text + ")" + vbCrLf + _
                        "DMS/BrowserTV Package:  Direkt laden (IP-Adresse: " + Form_Main.TextBox2.Text + ") und lokal ablegen" + vbCrLf + _
                        "DMS/BrowserTV Package:  Für den manuellen Upload erzeugen und lokal ablegen"
    End Sub

    Private Sub Create_Click(sender As Object, e As EventArgs) Handles Create.Click
        ' OK means save locally only.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Create_and_Load_Click(sender As Object, e As EventArgs) Handles Create_and_Load.Click
        ' Yes means load directly and save; Cancel is left to the close box.
        DialogResult = Windows.Forms.DialogResult.Yes
        Close()
    End Sub

    Private Sub Load_Click(sender As Object, e As EventArgs) Handles Load.Click
        ' Abort means load directly only.
        DialogResult = Windows.Forms.DialogResult.Abort
        Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        DialogResult = Windows.Forms.DialogResult.Retry
        Close()
    End Sub

    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
