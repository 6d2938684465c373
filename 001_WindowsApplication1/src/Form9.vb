''' <summary>
''' Shows the last transponder-list update: the token in TPLists\latestTPUpdate.txt and the files
''' its filelist.txt brought.
''' </summary>
Public Class Form9

    Private Sub Form9_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tpPath As String = Application.StartupPath & "\TPLists\"
        Label1.Text = "Transponderlisten Update: " & IO.File.ReadAllLines(tpPath & "latestTPUpdate.txt")(0)
        ListBox1.Items.Clear()
        If IO.File.Exists(tpPath & "filelist.txt") Then ListBox1.Items.AddRange(IO.File.ReadAllLines(tpPath & "filelist.txt"))
    End Sub

End Class
