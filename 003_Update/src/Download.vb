Imports System.IO
Imports System.Net


''' <summary>
''' Shared, COM-visible helpers check connectivity, read a version string from a server or a local
''' file, and download files over HTTP into a folder. DownloadFile and DownloadItem stream a
''' response to disk in 1024-byte chunks, updating one shared DLStatus form as they go.
''' DownloadFromFileList first downloads filelist.ddc from the base URL, then reads it line by line
''' and downloads each named file from that URL into the same folder. Every download resets the
''' shared progress bar and labels, so the form only ever shows the current file.
''' </summary>
<ComClass()> _
Public Class Download
    ''' <summary>
    ''' Single status form shared by every method; DownloadInfoClose hides it.
    ''' </summary>
    Private Shared DownloadStatus As New DLStatus
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Shared Function InternetConnectionCheck(ByVal url As String) As Boolean
        Dim bln As Boolean
        Try
            ' Catch turns any exception from Ping into False, so True means only that a reply
            ' arrived.
            bln = My.Computer.Network.Ping(url)
        Catch
            bln = False
        End Try
        If bln = False Then
            Return False
        Else
            Return True
        End If
    End Function
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Shared Function CheckServer(ByVal url As String) As String
        Dim strVersion As String
        Dim objWC As New System.Net.WebClient
        ' The whole body comes back unparsed; network errors reach the caller.
        strVersion = objWC.DownloadString(url)
        Return strVersion
    End Function
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Shared Function CheckLocal(ByVal File As String) As String
        Dim srReader As System.IO.StreamReader = New System.IO.StreamReader(File)
        Dim intVersionNumber As Integer
        ' The line is converted to Integer and back to String on return, so "012" comes back as
        ' "12".
        intVersionNumber = srReader.ReadLine
        srReader.Close()
        Return intVersionNumber
    End Function
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Shared Sub DownloadInfoClose()
        DownloadStatus.Hide()
    End Sub
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Shared Sub DownloadFile(ByVal url As String, ByVal Destination As String, ByVal DownloadInfo As String, ByVal ShowDownloadInfo As Boolean, ByVal KeepDownloadInfoAlive As Boolean)
        Dim strURL As String = url
        Dim strFile As String
        Dim aryTemp() As String
        aryTemp = strURL.Split("/")
        strFile = aryTemp(aryTemp.GetUpperBound(0))

        Dim reader As BinaryReader
        Dim outFile As FileStream
        Dim strFolder As String
        Dim writer As BinaryWriter
        Dim oResponse As HttpWebResponse
        strFolder = Destination & "\"

        ' New Byte(1024) gives 1025 elements; reads only ever fill the first 1024.
        Dim bufByte() As Byte = New Byte(1024) {}
        Dim intLenght, intOffset As Integer
        Dim intDownloadet As Integer

        ' The label is set and the bar reset even when the form stays hidden.
        DownloadStatus.Label2.Text = DownloadInfo
        If ShowDownloadInfo = True Then
            DownloadStatus.Show()
        End If
        DownloadStatus.ProgressBar1.Value = 0

        Try
            Dim oRequest As HttpWebRequest
            oRequest = WebRequest.Create(url)
            oResponse = oRequest.GetResponse()
            ' Maximum comes from Content-Length, so Value should reach Maximum exactly when the
            ' body is complete.
            DownloadStatus.ProgressBar1.Maximum = oResponse.ContentLength

            outFile = New System.IO.FileStream(strFolder & "\" & strFile, FileMode.Create)
            reader = New BinaryReader(oResponse.GetResponseStream)
            writer = New BinaryWriter(outFile)
            Do
                ' DoEvents keeps the form repainting, since the download runs on the calling
                ' thread.
                Application.DoEvents()
                ' Read returns 0 only at end of stream; that zero-length write is harmless and
                ' then the loop exits.
                intOffset = reader.Read(bufByte, 0, 1024)
                writer.Write(bufByte, 0, intOffset)
                DownloadStatus.ProgressBar1.Value += intOffset
                DownloadStatus.ProgressBar1.Update()
                intDownloadet = intDownloadet + intOffset
                intLenght = oResponse.ContentLength / 1000
                ' Sizes use 1000 per KB and CInt rounds: 1500 bytes of 2,500,000 shows "2 KB von:
                ' 2500 KB".
                DownloadStatus.Label3.Text = CInt(intDownloadet / 1000) & " KB von: " & intLenght & " KB"
                Application.DoEvents()
            Loop Until intOffset = 0
            writer.Close()
            reader.Close()
            outFile.Close()
            ' Keeping the form visible lets the caller close it later through DownloadInfoClose.
            If KeepDownloadInfoAlive = False Then
                DownloadStatus.Hide()
            End If
        Catch
            ' Open handles are closed and the original exception rethrown; a partly written file
            ' stays on disk.
            If outFile IsNot Nothing Then outFile.Close()
            If oResponse IsNot Nothing Then oResponse.Close()
            If KeepDownloadInfoAlive = False Then
                DownloadStatus.Hide()
            End If
            Throw
        End Try

    End Sub
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Shared Sub DownloadFromFileList(ByVal url As String, ByVal Destination As String, ByVal DownloadInfo As String, ByVal ShowDownloadInfo As Boolean, ByVal KillFileList As Boolean)
        ' The list always lives at url/filelist.ddc, so strFile is always "filelist.ddc".
        Dim strURLFileList As String = url & "/filelist.ddc"
        Dim strURL As String = url
        Dim strFile As String
        Dim aryTemp() As String
        aryTemp = strURLFileList.Split("/")
        strFile = aryTemp(aryTemp.GetUpperBound(0))
        Dim strFolder As String
        strFolder = Destination

        Dim readerFileList As System.IO.StreamReader
        Dim DownloadElement As String

        DownloadStatus.Label2.Text = DownloadInfo
        DownloadStatus.Label4.Text = strFile
        If ShowDownloadInfo = True Then
            DownloadStatus.Show()
        End If
        DownloadStatus.ProgressBar1.Value = 0
        ' The list is saved into Destination and then read back from that same path.
        DownloadItem(strURLFileList, strFile, strFolder)
        readerFileList = New System.IO.StreamReader(Destination & "\filelist.ddc")

        Try
            Do
                DownloadElement = readerFileList.ReadLine()
                ' ReadLine gives Nothing at end of file, but an empty line also equals
                ' vbNullString, so a blank line ends the list early.
                If DownloadElement = vbNullString Then
                    Exit Do
                End If
                DownloadStatus.Label4.Text = DownloadElement
                ' Each line is both a path relative to the base URL and the local file name under
                ' Destination.
                DownloadItem(strURL & "/" & DownloadElement, DownloadElement, Destination)
            Loop
        Finally
            ' The form is hidden whether or not ShowDownloadInfo showed it; on an exception the
            ' list file is not deleted.
            DownloadStatus.Hide()
            readerFileList.Close()
        End Try
        If KillFileList = True Then
            IO.File.Delete(Destination & "\filelist.ddc")
        End If
    End Sub

    ''' <summary>
    ''' Downloads one file to strFolder\strFile with the same loop as DownloadFile, but never shows
    ''' or hides the form.
    ''' </summary>
    Private Shared Sub DownloadItem(ByVal sURL As String, ByVal strFile As String, _
                     ByVal strFolder As String)
        Dim reader As BinaryReader
        Dim outFile As FileStream
        Dim writer As BinaryWriter
        Dim oResponse As HttpWebResponse
        Dim bufByte() As Byte = New Byte(1024) {}
        Dim intOffset, intLenght As Integer
        Dim intDownloadet As Integer

        DownloadStatus.ProgressBar1.Value = 0
        Try
            ' GetFullPath resolves "..": folder "C:\Up" with file "..\x.dll" gives "C:\x.dll",
            ' which fails the prefix test, so the item is skipped silently before any request.
            Dim strBase As String = Path.GetFullPath(strFolder & "\")
            Dim strTarget As String = Path.GetFullPath(strFolder & "\" & strFile)
            If Not strTarget.StartsWith(strBase, StringComparison.OrdinalIgnoreCase) Then
                Exit Sub
            End If
            Dim oRequest As HttpWebRequest
            oRequest = WebRequest.Create(sURL)
            oResponse = oRequest.GetResponse()
            DownloadStatus.ProgressBar1.Maximum = oResponse.ContentLength
            outFile = New System.IO.FileStream(strFolder & "\" & strFile, FileMode.Create)
            reader = New BinaryReader(oResponse.GetResponseStream)
            writer = New BinaryWriter(outFile)
            Do
                Application.DoEvents()
                intOffset = reader.Read(bufByte, 0, 1024)
                writer.Write(bufByte, 0, intOffset)
                DownloadStatus.ProgressBar1.Value += intOffset
                DownloadStatus.ProgressBar1.Update()
                intDownloadet = intDownloadet + intOffset
                intLenght = oResponse.ContentLength / 1000
                DownloadStatus.Label3.Text = CInt(intDownloadet / 1000) & " KB von: " & intLenght & " KB"
                Application.DoEvents()
            Loop Until intOffset = 0
            writer.Close()
            reader.Close()
            outFile.Close()
        Catch
            If outFile IsNot Nothing Then outFile.Close()
            If oResponse IsNot Nothing Then oResponse.Close()
            Throw
        End Try
    End Sub
End Class
