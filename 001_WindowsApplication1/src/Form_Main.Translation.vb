' Switches the form's visible text between English and German and handles the button that builds a
' Browser TV list package. Choosing English from the menu stores the choice in
' My.Settings.language, saves the settings and runs TranslateToEnglish. TranslateToEnglish and
' TranslateToDeutsch assign captions, column headers and tooltips on this form and on the other
' forms it references, so those forms already carry the chosen language when they are shown.
' Button17_Click reads the same stored language string to pick its message texts. After its checks
' it either calls FillInZipPacker directly or writes two temporary files into the tmp folder first
' and deletes them afterwards.
Imports Octopus
Imports System.IO
Imports System.IO.Compression
Imports System.Linq
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports OctopusNET
Imports Import_Transponder_List
Imports System.Net.Sockets
Imports System.Threading.Thread
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring these controls WithEvents lets a Handles clause in this class attach to their
    ''' events. Several of them are also given new captions by the two translation routines below.
    ''' </summary>
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader46 As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeueSortierungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÖffneTransponderlisteAusDateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents OptionenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents VLCProgramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OctopusNETMaxS8KonfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button26 As System.Windows.Forms.Button

    '----------------------------------------------------------------

    '----------------------------------------------------------------

    Private Sub EnglishToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnglishToolStripMenuItem.Click
        ' Unchecking the German item only when English is checked keeps the two language items
        ' from both showing a check. If English is left unchecked after the click, German keeps
        ' its state, but the setting below is still switched to English.
        If EnglishToolStripMenuItem.Checked = True Then
            DeutschToolStripMenuItem.Checked = False
        End If
        ' Button17_Click compares this setting with the exact strings "English" and "Deutsch". Any
        ' other spelling here would make its message branches show nothing.
        My.Settings.language = "English"
        ' Saving right away keeps the choice for the next start, rather than only for this
        ' session.
        My.Settings.Save()
        ' The captions are rewritten only after the setting has been stored.
        TranslateToEnglish()
    End Sub
    ''' <summary>
    ''' Overwrites every translatable text with its English version. It works only by assignment, so
    ''' running it again just sets the same strings once more. Controls on other forms are reached
    ''' by their form names, so those forms get English text before they are opened.
    ''' </summary>
    Sub TranslateToEnglish()
        OctopusNETMaxS8KonfigurationToolStripMenuItem.Text = "OctopusNET - Max Series Operation mode..."
        KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Text = "Synchronize channels in the transponder list when loading"
        ZuletztGeladeneTransponderlistenToolStripMenuItem.Text = "Last loaded transponder files"
        ' Each item assigned here has a German counterpart in TranslateToDeutsch. A caption added
        ' to only one routine keeps the previous language's text after a switch.
        CheckBox7.Text = "Create Multiple lists for DMS Server / Browser TV"

        ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem.Text = "Download older Version of this tool..."

        NeueSortierungToolStripMenuItem.Text = "New Sorting"
        ÖffneTransponderlisteAusDateiToolStripMenuItem.Text = "Open Transponderlist from file..."
        ListeSpeichernToolStripMenuItem.Text = "Save MultiCast list to project file..."
        ListeLadenToolStripMenuItem.Text = "Load MultiCast list from project file..."
        SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Text = "Load SingleCast list from project file..."
        SingleCastListeSpeichernToolStripMenuItem.Text = "Save SingleCast list to project file..."
        BeendenToolStripMenuItem.Text = "Exit"
        KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.Text = "Compatible mode for Firmware lower than 1.0.17"
        VLCProgramToolStripMenuItem.Text = "Select VLC prpgrampath..."

        AllgemeinToolStripMenuItem.Text = "Manual"

        ColumnHeader30.Text = "Encrypted"
        ColumnHeader64.Text = "Encrypted"
        ' vbNewLine splits the caption into three lines, and the control has to be tall enough to
        ' show all of them.
        CheckBox2.Text = "EPG Data Enable" & vbNewLine & "(Not for all clients" & vbNewLine & "compatible when use PID 16,17,18)"
        Label13.Text = "Device ID of Octopus.NET"
        Label11.Text = "Select Source (Only DVB-S):"
        Label10.Text = "For permanent streaming," & vbNewLine & "      Select LAN port"
        Label1.Text = "IP Adress from Octopus NET"
        Label3.Text = "RTSP Link to stream"
        ' The leading spaces and the line break set where the two-line button caption sits.
        ' Trimming them moves the text inside the button, and the German versions use different
        ' padding for their own wording.
        Button4.Text = "         Export to" & vbNewLine & "          MediaPortal"
        Button3.Text = "         Export to" & vbNewLine & "          VLC Playlist"
        Button10.Text = "         Export to" & vbNewLine & "          M3U Playlist"
        ColumnHeader15.Text = "Channel"
        ColumnHeader46.Text = "No"
        ColumnHeader16.Text = "Channel"

        Button26.Text = "Create Panasonic" & vbNewLine & "playlist         "

        Button16.Text = "Create MultiCast" & vbNewLine & "Octopus Net      "

        ' These two Form5 labels are set here, while the form is not on screen, so it opens with
        ' matching text.
        Form5.Label1.Text = "Download is in process..."
        Form5.Label2.Text = "Download from: http://download.vendor.example/download"

        ' The text of TextBox2 is copied into the label twice when this line runs. If TextBox2
        ' changes later, Form6 keeps showing the old value until a translation routine runs again.
        Form6.Label2.Text = "For the creation of a DMS / BrowserTV Packages The following options are available:" & vbNewLine & vbNewLine & "DMS/BrowserTV Package:  Direct load to (IP-Adress: " & TextBox2.Text & ")" & vbNewLine & "DMS/BrowserTV Package:  Direct load (IP-Adress: " & TextBox2.Text & ") and save local" & vbNewLine & "DMS/BrowserTV Package:  Create for the manual upload and save local"
        Button17.Text = "                 Octopus NET" & vbNewLine & "                  Browser TV List"

        Button19.Text = "        Create M3U List for" & vbNewLine & "      Multi to Single Cast"
        Button20.Text = "Create extended    " & vbNewLine & "XSPF List           "

        Label14.Text = "Channel Quicksearch:"

        ' The Dialog3 and CreatePackage captions describe the choices behind their two buttons.
        ' Button1 and Button2 must stay matched to the texts given here.
        Dialog3.Label1.Text = "Do you want your added channels now save as a Channellist " & vbNewLine & "or create a BrowserTV / DMS Package?"
        Dialog3.Button2.Text = "Save now as Channellist..."
        Dialog3.Button1.Text = "Create now Browser TV/DMS Package"
        CreatePackage.Label1.Text = "Do you want to generate a DMS package from the current list" & vbNewLine & "or from previously saved individual files?"
        CreatePackage.Button1.Text = "From previously saved files..."
        CreatePackage.Button2.Text = "Create from current list..."
        ' The DiSEqC-to-source mapping is only help text. Nothing in this routine checks or uses
        ' it.
        Dialog2.Label1.Text = "The file above mentioned is a DVB-S/S2 list!" & vbNewLine & "Please select the source for this list!" & vbNewLine & "Note: Source DiSEqC position is meant, with the following" & vbNewLine & "Position corresponds to the source:" & vbNewLine & vbNewLine & "DiSEqC A / A (POS1) = Source 1" & vbNewLine & "DiSEqC B / A (POS2) = Source 2" & vbNewLine & "DiSEqC A / B (POS3) = Source 3" & vbNewLine & "DiSEqC B / B (POS4) = Source 4"
        Form3.Label7.Text = "The automatic detection has identified the following sources for saving:"
        Form3.Button1.Text = "Accept data and generate ZIP file"
        Form3.Button2.Text = "Cancel"

        Form6.ColumnHeader1.Text = "Filename"
        Form6.ColumnHeader2.Text = "Name of the List in DMS Server"
        Form6.ColumnHeader3.Text = "Modulation"
        Form6.ColumnHeader4.Text = "Source"
        Form6.ColumnHeader5.Text = "Filepath"
        Form6.Label1.Text = "Edit Name of the List:"

        FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem.Text = "Configure static IP Adress for Octopus NET"

        ' Tooltips are attached to the labels beside the input fields, not to the fields
        ' themselves, so the hint appears when the pointer is over the label.
        ToolTip1.SetToolTip(Label16, "Select the protocol which should to be used for multicast for the currently selected channel." & vbNewLine & "You can choose from RTP or UDP. Default is RTP")
        ' The address ranges, the "Auto" behaviour and the device-ID example given here are
        ' explanatory strings only. This routine does not enforce any of them.
        ToolTip1.SetToolTip(Label17, "Enter here the IPv4 multicast address which should to be used for the currently selected stream in the list." & vbNewLine & "The address range for multicast is 239.5.0.0 - 239.126.255.255 - Here should be no conflicts, except possibly with other multicast streams from other systems." & vbNewLine & "If the value ""Auto"" is used, the program creates a contiguous IP address range." & vbNewLine & vbNewLine & "Streams were provided with separate IP address, will not a second time by the automatic generation used" & vbNewLine & "The Automatic Generation uses the IP range 239.5.2.0 - 239.5.2.255. The value 5 in this example is the device ID of the to configured Octopus NET.")
        ToolTip1.SetToolTip(Label18, "Set the to be used Port for currently selected Channel." & vbNewLine & "The standard port is 6670")
        ToolTip1.SetToolTip(Label19, "Set the TTL (Time To Live) which should be used for currently selected Channel." & vbNewLine & "The standard value is 5")

        ' This status text is fixed at translation time. Other code that writes
        ' ToolStripStatusLabel1 replaces it.
        ToolStripStatusLabel1.Text = "Loading Transponderlist"
        ToolStripStatusLabel7.Text = "Available Channels:"

        DateiToolStripMenuItem.Text = "File"
        LanguageToolStripMenuItem.Text = "Language"
        OptionenToolStripMenuItem.Text = "Options"
        HilfeToolStripMenuItem.Text = "Help"

        CheckBox3.Text = "Only TV Channels"
        CheckBox4.Text = "Only Radio Channels"
        CheckBox5.Text = "Only unencrypted"
        CheckBox6.Text = "Only encrypted"

        ' Form11's warning is built from many vbNewLine-joined pieces, so its line breaks are set
        ' here rather than by label word wrap.
        Form11.Label1.Text = "For using Octopus NET with a Max Series Card" & vbNewLine & "another operation mode must enabled." & vbNewLine & vbNewLine & "The operation mode will cheked before flashing." & vbNewLine & vbNewLine & "Attention:" & vbNewLine & "To change the operating mode, the Octopus NET shuts down" & vbNewLine & "and must be restarted after manually. This may take up to " & vbNewLine & "2 minutes. Do not disconnect the Octopus NET from the" & vbNewLine & "current at this time and do not disconnect the network connection!"
        Form11.Label3.Text = "will configured."
        Form11.Button1.Text = "Operating Mode Switch / Reset ..."
        Form11.Button2.Text = "Cancel"
    End Sub
    ''' <summary>
    ''' Mirrors TranslateToEnglish and assigns the same controls with German text. Both routines
    ''' must be kept in step, because switching language only overwrites the captions the routine
    ''' actually lists.
    ''' </summary>
    Sub TranslateToDeutsch()
        OctopusNETMaxS8KonfigurationToolStripMenuItem.Text = "OctopusNET - Max Series Betriebsmodus..."
        KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Text = "Kanäle in Transponderliste beim laden synchronisieren"
        ZuletztGeladeneTransponderlistenToolStripMenuItem.Text = "Zuletzt geladene Transponderlisten"
        CheckBox7.Text = "Mehrere Listen für DMS Server / Browser TV erzeugen"

        ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem.Text = "Ältere Version dieses Programmes herunterladen..."

        NeueSortierungToolStripMenuItem.Text = "Neue Sortierung"
        ÖffneTransponderlisteAusDateiToolStripMenuItem.Text = "Öffne Transponderliste aus Datei..."
        ListeSpeichernToolStripMenuItem.Text = "MultiCast-Liste in Projektdatei speichern..."
        ListeLadenToolStripMenuItem.Text = "MultiCast-Liste aus Projektdatei laden..."
        SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Text = "SingleCast-Liste aus Projektdatei laden..."
        SingleCastListeSpeichernToolStripMenuItem.Text = "SingleCast-Liste in Projektdatei speichern..."
        BeendenToolStripMenuItem.Text = "Beenden"
        KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.Text = "Kompatibilitätsmodus für Firmware kleiner als 1.0.17"
        VLCProgramToolStripMenuItem.Text = "VLC Programmpfad auswählen..."


        AllgemeinToolStripMenuItem.Text = "Handbuch"

        ColumnHeader30.Text = "Verschlüsselt"
        ColumnHeader64.Text = "Verschlüsselt"
        ' The German EPG caption also spans three lines through vbNewLine, matching the height
        ' used for the English text.
        CheckBox2.Text = "EPG Daten aktivieren" & vbNewLine & "(Nicht mit allen Clients" & vbNewLine & "kompatibel bei Nutzung der PIDs 16,17,18)"
        Label13.Text = "Device ID der Octopus.NET"
        Label11.Text = "Quelle wählen (Nur DVB-S):"
        Label10.Text = "Für permanentes Streaming," & vbNewLine & "       LAN Port auswählen"
        Label1.Text = "IP Adresse der Octopus.NET"
        Label3.Text = "RTSP Link zum Stream"
        ' The padding differs from the English button captions because the German lines have
        ' different lengths.
        Button4.Text = "           In MediaPortal" & vbNewLine & "            exportieren"
        Button3.Text = "      VLC Wiedergabeliste" & vbNewLine & "        exportieren"
        Button10.Text = "        M3U Playlist" & vbNewLine & "        exportieren"
        ColumnHeader15.Text = "Sender"
        ColumnHeader46.Text = "Nr"
        ColumnHeader16.Text = "Sender"

        Button26.Text = "Panasonic Playlist" & vbNewLine & "erzeugen         "


        Button16.Text = "MultiCast erzeugen" & vbNewLine & "Octopus Net      "


        Form5.Label1.Text = "Download läuft, bitte warten..."
        Form5.Label2.Text = "Download von: http://download.vendor.example/download"

        Button17.Text = "                 Octopus NET" & vbNewLine & "                  Browser TV Liste"
        Button19.Text = "        Multi To Single - Cast" & vbNewLine & "        M3U Liste erzeugen"

        Button20.Text = "Erweiterte XSPF    " & vbNewLine & "Liste erstellen     "

        Label14.Text = "Sender Schnellsuche:"

        ' Dialog3's question and its two button captions are set together so the button texts
        ' match the choices the question offers.
        Dialog3.Label1.Text = "Möchten Sie Ihre übernommenen Sender jetzt als Channellist" & vbNewLine & "speichern oder ein BrowserTV / DMS Package erstellen ?"

        Dialog3.Button2.Text = "Daten jetzt als Channellist speichern..."
        Dialog3.Button1.Text = "Jetzt Browser TV / DMS Package erstellen"
        CreatePackage.Label1.Text = "Möchten Sie aus der aktuellen Liste ein DMS Package generieren" & vbNewLine & "oder aus zuvor gespeicherten einzelnen Dateien ?"

        CreatePackage.Button1.Text = "Aus zuvor gespeicherten Dateien..."
        CreatePackage.Button2.Text = "Aus aktueller Liste generieren..."

        Dialog2.Label1.Text = "Bei der oben genannten Datei handelt es sich um eine DVB-S/S2 Liste !" & vbNewLine & "Bitte wählen Sie den Source für diese Liste aus !" & vbNewLine & vbNewLine & "Hinweis: Mit Source ist die DiSEqC Position gemeint, wobei folgende" & vbNewLine & "Position dem Source entspricht:" & vbNewLine & vbNewLine & "DiSEqC A / A (POS1) = Source 1" & vbNewLine & "DiSEqC B / A (POS2) = Source 2" & vbNewLine & "DiSEqC A / B (POS3) = Source 3" & vbNewLine & "DiSEqC B / B (POS4) = Source 4"
        Form3.Label7.Text = "Die automatische Erkennung hat folgende Sources zum Speichern identifiziert:"
        Form3.Button1.Text = "Daten übernehmen und ZIP Datei erzeugen"
        Form3.Button2.Text = "Abbrechen"

        Form6.ColumnHeader1.Text = "Dateiname"
        Form6.ColumnHeader2.Text = "Name der Liste im DMS Server"
        Form6.ColumnHeader3.Text = "Modulation"
        Form6.ColumnHeader4.Text = "Source"
        Form6.ColumnHeader5.Text = "Dateipfad"
        Form6.Label1.Text = "Name der Liste bearbeiten:"
        ' As in the English routine, TextBox2's current text is copied in twice at this moment. A
        ' later change of the IP box does not update Form6.Label2 until the routine runs again.
        Form6.Label2.Text = "Für die Erstellung eines DMS / BrowserTV Packages, stehen Ihnen folgende Möglichkeiten zur Verfügung:" & vbNewLine & vbNewLine & "DMS/BrowserTV Package:  Direkt laden (IP-Adresse: " & TextBox2.Text & ")" & vbNewLine & "DMS/BrowserTV Package:  Direkt laden (IP-Adresse: " & TextBox2.Text & ") und lokal ablegen" & vbNewLine & "DMS/BrowserTV Package:  Für den manuellen Upload erzeugen und lokal ablegen"

        FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem.Text = "Statische IP Adresse konfigurieren für Octopus NET"

        ToolTip1.SetToolTip(Label16, "Wählen Sie das Protokoll, welches für den Multicast für den aktuell selektierten Sender verwendet werden soll." & vbNewLine & "Zur Auswahl stehen Ihnen RTP oder UDP. Standardeinstellung ist RTP")
        ' Unlike the English tooltip, this German text has an extra blank line before the "Auto"
        ' sentence. The ranges and default values inside it are again descriptive only.
        ToolTip1.SetToolTip(Label17, "Tragen Sie hier die IPv4 Multicast-Adresse ein, welche für den aktuell selektierten Stream verwendet werden soll." & vbNewLine & "Verwenden Sie einen Adressbereich zwischen 239.5.0.0 - 239.126.255.255. Hier entstehen keine Konflikte ausser mit evtl. anderen Multicast Streams." & vbNewLine & vbNewLine & "Wenn der Wert ""Auto"" verwendet wird, erzeugt das Programm einen fortlaufenden IP Adressbereich." & vbNewLine & "Es können einzelne Streams mit separaten IP Adresse versehen werden, diese werden kein zweites mal von der automatischen Erzeugung verwendet." & vbNewLine & "Die Automatische Erzeugung nutzt den IP Bereich 239.5.2.0 - 239.5.2.255, wobei der Wert 5 in diesem Beispiel, die Device ID der zu konfigurierenden Octopus NET darstellt.")
        ToolTip1.SetToolTip(Label18, "Stellen Sie hier den zu verwendenen Port für den aktuell selektierten Sender ein." & vbNewLine & "Der Standardport ist 6670")
        ToolTip1.SetToolTip(Label19, "Stellen Sie hier den TTL ein (Time To Live), welcher für den momentan selektierten Sender verwendet werden soll." & vbNewLine & "Der Standardwert ist 5")

        ToolStripStatusLabel1.Text = "Transponderliste wird geladen"
        ToolStripStatusLabel7.Text = "Verfügbare Sender:"

        DateiToolStripMenuItem.Text = "Datei"
        LanguageToolStripMenuItem.Text = "Sprache"
        OptionenToolStripMenuItem.Text = "Optionen"
        HilfeToolStripMenuItem.Text = "Hilfe"
        CheckBox3.Text = "Nur TV Sender"
        CheckBox4.Text = "Nur Radio Sender"
        CheckBox5.Text = "Nur Unverschlüsselt"
        CheckBox6.Text = "Nur Verschlüsselt"

        ' The Form11 warning is again joined from vbNewLine pieces, so its line breaks are fixed
        ' here.
        Form11.Label1.Text = "Um Ihre Octopus NET mit einer Max Series Karte nutzen zu können," & vbNewLine & "muss diese in einen anderen Betriebsmodus versetzt werden." & vbNewLine & vbNewLine & "Der Betriebsmodus wird vor dem Flashen überprüft." & vbNewLine & vbNewLine & "Achtung:" & vbNewLine & "Zur Umstellung des Betriebsmodus fährt die Octopus NET herunter" & vbNewLine & "und muss im Anschluss von Hand neu gestartet werden. Dies" & vbNewLine & "kann bis zu 2 Minuten dauern. Trennen Sie die Octopus NET nicht vom" & vbNewLine & "Strom in dieser Zeit und trennen Sie nicht die Netzwerkverbindung !"
        Form11.Label3.Text = "wird konfiguriert."
        Form11.Button1.Text = "Betriebsmodus umstellen / zurücksetzen..."
        Form11.Button2.Text = "Abbrechen"
    End Sub

    ''' <summary>
    ''' Builds the Browser TV list, guarded by checks that are tried in order. If Label21 is
    ''' visible, test mode is taken as active and only a warning is shown. If multiple-list mode is
    ''' on with no lists in ComboBox4, only an error is shown. Otherwise packing starts. Because the
    ''' checks form one If/ElseIf/Else chain, at most one of these paths runs per click.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        ' Label21's visibility serves as the test-mode flag. While it is visible, no files are
        ' touched.
        If Label21.Visible = True Then
            ' The message language comes from My.Settings.language. A stored value other than
            ' "Deutsch" or "English" shows no message at all on this path.
            If My.Settings.language = "Deutsch" Then
                MessageBox.Show("Testmodus ist derzeit aktiv. Um fortzufahren beenden Sie bitte den Testmodus.", "Testmodus aktiv...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If My.Settings.language = "English" Then
                MessageBox.Show("The Test-Mode is currently enabled. Please disable the test-mode before you continue.", "Test-mode enabled...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        ElseIf ComboBox4.Items.Count = 0 And CheckBox7.Checked = True Then
            If My.Settings.language = "Deutsch" Then
                MessageBox.Show("Bitte legen Sie mindestens eine Liste für die zu übertragenen Sender an !", "Keinen Liste angelegt", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If My.Settings.language = "English" Then
                MessageBox.Show("Please create at least one list to move channels !", "No List exist...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            ' In multiple-list mode the packer is called directly. No temporary files are written
            ' and ListView3 is not checked, since the lists in ComboBox4 are what this mode relies
            ' on.
            If CheckBox7.Checked = True Then
                FillInZipPacker()
            Else
                ' In single-list mode an empty ListView3 stops the action after a message. Nothing
                ' is deleted from or written to the tmp folder in that case.
                If ListView3.Items.Count = 0 Then 'abfrage ob liste leer ist
                    If My.Settings.language = "Deutsch" Then
                        MsgBox("Keine Daten zum Speichern vorhanden." & vbNewLine & vbNewLine & "Der Vorgang wurde abgebrochen !", MsgBoxStyle.Information, "Vorgang abgebrochen...")
                    End If
                    If My.Settings.language = "English" Then
                        MsgBox("No data available for saving." & vbNewLine & vbNewLine & "The operation was canceled!", MsgBoxStyle.Information, "No Datas...")
                        Exit Sub
                    End If
                Else
                    ' Every file directly under the startup folder's tmp directory is deleted
                    ' first, so leftovers from earlier runs cannot be picked up. The tmp directory
                    ' must already exist, because Directory.GetFiles throws when the path is
                    ' missing.
                    For Each s In Directory.GetFiles(Application.StartupPath + "\tmp\")
                        IO.File.Delete(s)
                    Next
                    ' SingleList.csv and SingleList.sco are both written before FillInZipPacker is
                    ' called, so both files exist in tmp for the whole of that call.
                    WriteCTmpFile(Application.StartupPath + "\tmp\SingleList.csv")
                    WriteCTmpSaveFile(Application.StartupPath + "\tmp\SingleList.sco")
                    ' The same FillInZipPacker is used as in multiple-list mode. Here it runs with
                    ' the two freshly written single-list files present in tmp.
                    FillInZipPacker()
                    ' Both temporary files are removed only after FillInZipPacker returns.
                    ' Deleting them earlier would leave tmp without them during the call. If
                    ' FillInZipPacker throws, these deletes are skipped, and the files stay until
                    ' the folder is cleared on the next run.
                    File.Delete(Application.StartupPath + "\tmp\SingleList.sco")
                    File.Delete(Application.StartupPath + "\tmp\SingleList.csv")
                End If
            End If
        End If

    End Sub
End Class
