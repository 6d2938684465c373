''' <summary>
''' Same choices as Dialog6 for the multicast list: OK saves to a file only, Yes saves and
''' uploads, Abort uploads only, Cancel (the close box) does nothing.
''' </summary>
Public Class Dialog4

    Private Sub Dialog4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Closed with its close box, the dialog would otherwise give the last choice again.
        DialogResult = Windows.Forms.DialogResult.None
        If My.Settings.language = "English" Then
            Label1.Text = "For the MultiCast list the following options are available:" + vbCrLf + vbCrLf + _
                            "MultiCast list:  Direct load to (IP-Adress: " + Form_Main.TextBox2.Text + ")" + vbCrLf + _
                            "MultiCast list:  Direct load (IP-Adress: " + Form_Main.TextBox2.Text + ") and save local" + vbCrLf + _
                            "MultiCast list:  Save local for the manual upload"
            Upload.Text = "Load MultiCast list directly"
            Save_and_Upload.Text = "Load and save MultiCast list"
            Save.Text = "Save MultiCast list"
        Else
            Label1.Text = "Für die MultiCast Liste stehen Ihnen folgende Möglichkeiten zur Verfügung:" + vbCrLf + vbCrLf + _
                            "MultiCast Liste:  Direkt laden (IP-Adresse: " + Form_Main.TextBox2.Text + ")" + vbCrLf + _
                            "MultiCast Liste:  Direkt laden (IP-Adresse: " + Form_Main.TextBox2.Text + ") und lokal ablegen" + vbCrLf + _
                            "MultiCast Liste:  Für den manuellen Upload lokal ablegen"
            Upload.Text = "MultiCast Liste direkt laden"
            Save_and_Upload.Text = "MultiCast Liste laden und ablegen"
            Save.Text = "MultiCast Liste ablegen"
        End If
    End Sub

End Class
