Imports System.Net
Imports System.IO
Imports Ionic.Zip
Imports System.Windows.Forms
Imports System.Diagnostics

Public Class Form_OldVersion


    ''' <summary>
    ''' Fills the list with one row per downloadable release, with the product name in the first
    ''' column and a four-digit version code in the second; Update reads that second column
    ''' (SubItems(1)) to build the download address.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Versionen bestimmen ********************************
        'APPS und ins Listview einfügen
        ListView1.Items.Add("OctopusNET M3U for MediaPortal and VLC").SubItems.Add("0301")
        ListView1.Items.Add("OctopusNET M3U for MediaPortal and VLC").SubItems.Add("0302")
        ListView1.Items.Add("OctopusNET M3U for MediaPortal and VLC").SubItems.Add("0303")

        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0304")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0305")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0306")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0307")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0308")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0309")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0310")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0311")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0312")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0313")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0320")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0321")

        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0340")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0341")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0342")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0343")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0344")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0345")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0346")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0347")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0348")

        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0350")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0351")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0352")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0353")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0354")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0355")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0356")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0357")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0358")

        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0360")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0361")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0362")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0363")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0365")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0367")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0368")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0370")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0371")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0372")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("0403")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("1000")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("1039")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("1040")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("1051")
        ListView1.Items.Add("OctopusCast Tool").SubItems.Add("1201")

    End Sub

    ''' <summary>
    ''' Downloads the selected version's setup.exe into the program folder, asks whether to run it,
    ''' and if so starts it silently and ends the application. It reads SelectedItems(0), so exactly
    ''' one row must be selected; the ListView handler enforces this by enabling Button1 only in
    ''' that case.
    ''' </summary>
    Private Sub Update()
        Dim doInstall As Boolean = False


        Dim Url = "http://" & My.Settings.UpdateServer & "/download/tool/cast/ver" & ListView1.SelectedItems(0).SubItems(1).Text & "/setup.exe"


        Dim filename As String
        ' The local file name is the last "/"-separated part of the URL, which here is always
        ' "setup.exe", matching the fixed path used to launch it further down.
        Dim split = Url.Split("/")
        filename = split(split.GetUpperBound(0))
        Dim zielpfad As String = Application.StartupPath

        ' This call blocks until the download finishes. On any error DownloadItemVersion ends the
        ' program itself, so execution only continues past this line after a completed download.
        DownloadItemVersion(Url, filename, zielpfad)

        Dim strResult As MsgBoxResult
        ' Only "Deutsch" and "English" produce a prompt. With any other language setting strResult
        ' keeps its default value, which is not vbYes, so the Else branch runs without showing any
        ' message.
        If My.Settings.language = "Deutsch" Then
            strResult = MsgBox("Download abgeschlossen !" + vbNewLine + vbNewLine + "Soll das Setup jetzt ausgeführt werden ?", MsgBoxStyle.YesNo)
        End If
        If My.Settings.language = "English" Then
            strResult = MsgBox("Download Done !" + vbNewLine + vbNewLine + "Install the now ?", MsgBoxStyle.YesNo)
        End If

        If strResult = vbYes Then
            doInstall = True
        Else
            If My.Settings.language = "Deutsch" Then
                MsgBox("Das Update kann jederzeit ausgeführt werden. Sie finden die Setup Datei im Programmverzeichnis. Alternativ kann das Update beim nächsten Start von Octopus Cast durchgeführt werden", MsgBoxStyle.Information)
            End If
            If My.Settings.language = "English" Then
                MsgBox("The update you can start anytime. You find the setup file in the program directory. Alternatively, the update can be performed at the next start of Octopus Cast", MsgBoxStyle.Information)
            End If

            Form5.Close()
        End If

        If doInstall = True Then

            If My.Settings.language = "Deutsch" Then
                MsgBox("Das Setup wird jetzt gestartet, bitte starten Sie im Anschluss das Programm neu !", MsgBoxStyle.Information)
            End If
            If My.Settings.language = "English" Then
                MsgBox("The downloaded Version will in the next Step installed, please start after the installation process the program again !", MsgBoxStyle.Information)
            End If


            ' "/SILENT" is passed to the installer. End then stops the whole application at once,
            ' without the normal form-closing sequence, so nothing after it runs.
            With New Process
                .StartInfo.FileName = Application.StartupPath + "\setup.exe"
                .StartInfo.Arguments = "/SILENT"
                .Start()

                End
            End With
        End If
    End Sub

    ''' <summary>
    ''' Streams the HTTP response into strFolder\strFile in chunks of up to 1024 bytes. It shows
    ''' progress on Form5's bar and label, and Form5 is closed on both success and failure.
    ''' </summary>
    Private Sub DownloadItemVersion(ByVal sURL As String, ByVal strFile As String, ByVal strFolder As String)
        Dim wRemote As System.Net.HttpWebRequest
        ' Declaring bySize(1024) gives 1025 elements. Each read only asks for 1024 bytes, so the
        ' last element is never filled.
        Dim bySize(1024) As Byte
        Dim iBytes As Integer
        Dim objBR As System.IO.BinaryReader
        Dim objBW As System.IO.BinaryWriter
        Dim objFS As System.IO.FileStream
        Dim objResp As HttpWebResponse


        Form5.Show()
        Form5.ProgressBar1.Value = 0

        Try
            wRemote = WebRequest.Create(sURL)
            objResp = wRemote.GetResponse
            ' The bar's maximum is the server's reported byte count, and each pass adds the bytes
            ' just read, so the bar reaches full at the end of the stream.
            Form5.ProgressBar1.Maximum = objResp.ContentLength
            ' FileMode.Create replaces any setup.exe left in the folder from an earlier download.
            objFS = New System.IO.FileStream(strFolder & "\" & strFile, System.IO.FileMode.Create)
            objBR = New System.IO.BinaryReader(objResp.GetResponseStream)
            objBW = New System.IO.BinaryWriter(objFS)

            Dim aktDownload As Integer
            Dim ContentLength As Integer
            ' The loop runs its body before checking the condition. At end of stream Read returns
            ' 0, so one last pass writes zero bytes and adds nothing before the loop stops.
            Do
                ' DoEvents is called before and after each chunk so the progress form repaints and
                ' the window stays responsive during this synchronous download.
                Application.DoEvents()
                iBytes = objBR.Read(bySize, 0, 1024)
                objBW.Write(bySize, 0, iBytes)
                Form5.ProgressBar1.Value += iBytes
                Form5.ProgressBar1.Update()


                aktDownload += iBytes
                ' "/" gives a Double, which is rounded into the Integer, e.g. 2,500,400 bytes
                ' shows as 2500 KB. Likewise CInt(1500 / 1000) rounds 1.5 to 2 using banker's
                ' rounding.
                ContentLength = objResp.ContentLength / 1000

                Form5.Label3.Text = CInt(aktDownload / 1000) & " KB von: " & ContentLength & " KB"


                Application.DoEvents()
            Loop While iBytes <> 0
            objBW.Close()
            objBR.Close()
            objFS.Close()

            Form5.Close()

        Catch ex As Exception
            ' The StreamWriter opens without append, so each error replaces the log's contents
            ' with one timestamped exception entry.
            Dim sw As StreamWriter = New StreamWriter(Application.StartupPath & "\DDCGLog.txt")
            sw.WriteLine(Now() & ": " & ex.ToString())
            sw.Close()

            Form5.Close()
            ' After this message End terminates the program, so the caller never resumes after a
            ' failed download.
            MessageBox.Show(vbNewLine & ex.Message & vbNewLine & vbNewLine & "Zum Fortfahren benötigen Sie eine aktive Internetverbindung ! Das Programm wird beendet...", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End


        End Try
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' Button1 is enabled only when exactly one row is selected. This keeps Update from reading
        ' SelectedItems(0) when nothing is selected.
        If (ListView1.SelectedItems.Count = 1) Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This calls the private Update declared in this class, which starts the download and
        ' install sequence for the selected row.
        Update()
    End Sub


End Class
