''' <summary>
''' DMS Packer: one row per channel list (file name, list name, modulation, source, file path),
''' packed into one ZIP for Browser TV / DMS Server, each list under its source and list name.
''' FillInZipPacker fills the rows before it shows the form; opened without rows (Tools > DMS
''' Packer, CreatePackage) the form asks for previously saved channel lists.
''' </summary>
Public Class Form6

    ' Set when the rows come from the current list, so Dialog5 also offers the single channel list.
    Private FromCurrentList As Boolean

    Private Sub Form6_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.language = "English" Then Button1.Text = "Create package" Else Button1.Text = "Package erzeugen"
        TextBox1.Text = Nothing
        FromCurrentList = ListView1.Items.Count > 0
        ' Asked once the form is up, so the file dialog opens over it.
        If Not FromCurrentList Then BeginInvoke(New MethodInvoker(AddressOf AddSavedLists))
    End Sub

    Private Sub Form6_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The rows name files that the callers delete after the form closes.
        ListView1.Items.Clear()
    End Sub

    ''' <summary>
    ''' Adds the chosen channel lists. The modulation is field 2 of the first row; Dialog2 asks the
    ''' source of a DVB-S/S2 list, and SelectSystem asks the system when the file does not tell it.
    ''' </summary>
    Private Sub AddSavedLists()

        Dim OpenFileDialog1 As New OpenFileDialog
        With OpenFileDialog1
            .Filter = "CSV Datei (*.csv)|*.csv|Alle Dateien (*.*)|*.*"
            .Multiselect = True
            If My.Settings.language = "English" Then .Title = "Open BrowserTV / DMS lists..." Else .Title = "BrowserTV / DMS Listen öffnen..."
        End With

        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Close()
            Exit Sub
        End If

        For Each Datei As String In OpenFileDialog1.FileNames

            Dim sReader As New IO.StreamReader(Datei)
            sReader.ReadLine()
            Dim FirstRow As String = sReader.ReadLine()
            sReader.Close()

            ' Field 2 keeps its quotes, as FillInZipPacker shows it: "dvbs", "dvbs2", "dvbc"...
            Dim Modulation As String = ""
            If FirstRow <> Nothing AndAlso FirstRow.Split(","c).Length > 2 Then Modulation = FirstRow.Split(","c)(2)

            If Not (Modulation.Contains("dvbs") Or Modulation.Contains("dvbc") Or Modulation.Contains("dvbt")) Then
                If SelectSystem.ShowDialog() = Windows.Forms.DialogResult.OK Then Modulation = """dvbs""" Else Modulation = """dvbc"""
            End If

            Dim Source As String = "0"
            If Modulation.Contains("dvbs") Then
                Dialog2.Text = IO.Path.GetFileName(Datei)
                If Dialog2.ComboBox1.SelectedIndex = -1 Then Dialog2.ComboBox1.SelectedIndex = 0
                Dialog2.ShowDialog()
                Source = Dialog2.ComboBox1.Text
            End If

            Dim ItmX As ListViewItem = ListView1.Items.Add(IO.Path.GetFileName(Datei))
            ItmX.SubItems.Add(IO.Path.GetFileNameWithoutExtension(Datei))
            ItmX.SubItems.Add(Modulation)
            ItmX.SubItems.Add(Source)
            ItmX.SubItems.Add(Datei)

        Next

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        TextBox1.Text = ListView1.SelectedItems(0).SubItems(1).Text
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ListView1.SelectedItems(0).SubItems(1).Text = TextBox1.Text
    End Sub

    ''' <summary>
    ''' OK saves the package only, Yes loads it to the receiver and saves it, Abort only loads
    ''' it (from dmspackage.zip beside the program). Retry, offered by Dialog5 alone, saves the
    ''' current list as a single channel list instead.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim result As DialogResult
        If FromCurrentList Then result = Dialog5.ShowDialog() Else result = Dialog6.ShowDialog()

        Select Case result
            Case Windows.Forms.DialogResult.OK
                DMSUpload = False : DMSSave = True
            Case Windows.Forms.DialogResult.Yes
                DMSUpload = True : DMSSave = True
            Case Windows.Forms.DialogResult.Abort
                DMSUpload = True : DMSSave = False
            Case Windows.Forms.DialogResult.Retry
                Form_Main.CreateChannellist()
                Close()
                Exit Sub
            Case Else
                Exit Sub
        End Select

        Dim Path As String = Application.StartupPath & "\dmspackage.zip"

        If DMSSave Then
            Dim SaveFileDialog1 As New SaveFileDialog
            With SaveFileDialog1
                .FileName = Form_Main.TextBox2.Text & " - DMS Package.zip"
                .Filter = "ZIP Datei (*.zip)|*.zip|Alle Dateien (*.*)|*.*"
                If My.Settings.language = "English" Then .Title = "Save DMS / BrowserTV package..." Else .Title = "DMS / BrowserTV Package speichern..."
            End With
            If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Path = SaveFileDialog1.FileName
        End If

        Using Zip As New Ionic.Zip.ZipFile
            For Each itm As ListViewItem In ListView1.Items
                Zip.AddEntry(itm.SubItems(3).Text & "/" & itm.SubItems(1).Text & ".csv", IO.File.ReadAllBytes(itm.SubItems(4).Text))
            Next
            Zip.Save(Path)
        End Using

        If DMSUpload Then OctopusNET.MultiCast.FileUpload(Path, Form_Main.TextBox2.Text)

        Close()

    End Sub

End Class
