Imports System.Net

<ComClass()> Public Class MultiCast

    ''' <summary>
    ''' The receiver's lua page that takes an uploaded list.
    ''' </summary>
    Private Const UploadPage As String = "/upload.lua"

    ''' <summary>
    ''' Sends the file to the receiver as a file upload and tells the user whether it was taken.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Shared Sub FileUpload(ByVal path As String, ByVal ip As String)

        Dim myWebClient As New WebClient()
        Try
            myWebClient.UploadFile("http://" & ip & UploadPage, "POST", path)
            MessageBox.Show("Die Datei wurde zur Octopus NET übertragen." & vbCrLf & "The file was transferred to the Octopus NET." & vbCrLf & vbCrLf & path, "Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Die Datei konnte nicht zur Octopus NET übertragen werden." & vbCrLf & "The file could not be transferred to the Octopus NET." & vbCrLf & vbCrLf & ex.Message, "Upload", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
