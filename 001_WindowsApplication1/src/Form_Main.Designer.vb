Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.ListView1 = New Bitfrickler.Windows.Forms.ListViewEx
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader63 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader69 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader74 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader75 = New System.Windows.Forms.ColumnHeader
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Button3 = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.ListView4 = New System.Windows.Forms.ListView
        Me.ColumnHeader31 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader65 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader32 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader33 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader34 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader35 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader36 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader37 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader38 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader39 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader40 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader41 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader42 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader43 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader44 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader45 = New System.Windows.Forms.ColumnHeader
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button8 = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NeueSortierungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ÖffneTransponderlisteAusDateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZuletztGeladeneTransponderlistenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LastOpenDocument1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LastOpenDocument2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LastOpenDocument3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LastOpenDocument4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ListeSpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListeLadenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SingleCastListeSpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SingleCastListeInAusProjektdateiLadenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeutschToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdvancedModeForMultiCastsetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TunerDirectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OctopusNETMaxS8KonfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VLCProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OctopusNetLiveViewToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DMSPackerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllgemeinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.ChangeLogToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.LastTransponderlistUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Button9 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Button11 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button12 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button13 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button14 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button17 = New System.Windows.Forms.Button
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Button18 = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSVSender = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSAVS = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSTuner = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSKinList = New System.Windows.Forms.ToolStripStatusLabel
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button20 = New System.Windows.Forms.Button
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.ColumnHeader29 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader30 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader47 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader48 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader49 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader50 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader51 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader52 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader53 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader54 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader55 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader56 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader57 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader58 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader59 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader70 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader72 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader73 = New System.Windows.Forms.ColumnHeader
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.Button21 = New System.Windows.Forms.Button
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Button23 = New System.Windows.Forms.Button
        Me.Button24 = New System.Windows.Forms.Button
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button22 = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.Tuner1 = New System.Windows.Forms.RadioButton
        Me.Tuner2 = New System.Windows.Forms.RadioButton
        Me.Tuner3 = New System.Windows.Forms.RadioButton
        Me.Tuner4 = New System.Windows.Forms.RadioButton
        Me.Tuner5 = New System.Windows.Forms.RadioButton
        Me.Tuner6 = New System.Windows.Forms.RadioButton
        Me.Tuner7 = New System.Windows.Forms.RadioButton
        Me.Tuner8 = New System.Windows.Forms.RadioButton
        Me.TunerAuto = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.TestModeNoCI = New System.Windows.Forms.RadioButton
        Me.TestModeAutoCI = New System.Windows.Forms.RadioButton
        Me.TestmodeCI2 = New System.Windows.Forms.RadioButton
        Me.Label22 = New System.Windows.Forms.Label
        Me.TestModeCI1 = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TestmodeCI4 = New System.Windows.Forms.RadioButton
        Me.TestmodeCI3 = New System.Windows.Forms.RadioButton
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Button25 = New System.Windows.Forms.Button
        Me.Button26 = New System.Windows.Forms.Button
        Me.ListView3 = New listview_NoFlicker
        Me.ColumnHeader46 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader62 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader64 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader28 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader60 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader61 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader66 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader67 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader68 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader71 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader76 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader77 = New System.Windows.Forms.ColumnHeader
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader15, Me.ColumnHeader63, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader12, Me.ColumnHeader11, Me.ColumnHeader27, Me.ColumnHeader69, Me.ColumnHeader74, Me.ColumnHeader75})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(16, 114)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(414, 339)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Sender"
        Me.ColumnHeader15.Width = 175
        '
        'ColumnHeader63
        '
        Me.ColumnHeader63.Text = "Verschlüsselt"
        Me.ColumnHeader63.Width = 76
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Satellit / Source"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Freq"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "POL"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "MSys"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "SR"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "PAT"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "PMT-PID"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "VideoPID"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "TelePID"
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "AudioPIDs"
        Me.ColumnHeader10.Width = 80
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.DisplayIndex = 13
        Me.ColumnHeader12.Text = "PLP"
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.DisplayIndex = 14
        Me.ColumnHeader11.Text = "LITE"
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.DisplayIndex = 15
        Me.ColumnHeader27.Text = "SID"
        '
        'ColumnHeader69
        '
        Me.ColumnHeader69.DisplayIndex = 12
        Me.ColumnHeader69.Text = "PCR PID"
        '
        'ColumnHeader74
        '
        Me.ColumnHeader74.Text = "ONID"
        '
        'ColumnHeader75
        '
        Me.ColumnHeader75.Text = "TSID"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(20, 559)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(481, 20)
        Me.TextBox1.TabIndex = 1
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(164, 484)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(115, 20)
        Me.TextBox2.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(14, 487)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "IP Adresse der Octopus.NET"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(20, 628)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(479, 25)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Show in VLC Player"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(688, 602)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(162, 49)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "      VLC Wiedergabeliste" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        exportieren"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 540)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "RTSP Link zum Stream"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(722, 255)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(190, 22)
        Me.Button5.TabIndex = 11
        Me.Button5.Text = "ShowChecklist"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'ListView4
        '
        Me.ListView4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader31, Me.ColumnHeader65, Me.ColumnHeader32, Me.ColumnHeader33, Me.ColumnHeader34, Me.ColumnHeader35, Me.ColumnHeader36, Me.ColumnHeader37, Me.ColumnHeader38, Me.ColumnHeader39, Me.ColumnHeader40, Me.ColumnHeader41, Me.ColumnHeader42, Me.ColumnHeader43, Me.ColumnHeader44, Me.ColumnHeader45})
        Me.ListView4.FullRowSelect = True
        Me.ListView4.Location = New System.Drawing.Point(41, 175)
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(315, 178)
        Me.ListView4.TabIndex = 13
        Me.ListView4.UseCompatibleStateImageBehavior = False
        Me.ListView4.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Sender"
        Me.ColumnHeader31.Width = 219
        '
        'ColumnHeader65
        '
        Me.ColumnHeader65.Text = "Verschlüsselt"
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "Satellit"
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.Text = "Freq"
        '
        'ColumnHeader34
        '
        Me.ColumnHeader34.Text = "POL"
        '
        'ColumnHeader35
        '
        Me.ColumnHeader35.Text = "MSys"
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.Text = "SR"
        '
        'ColumnHeader37
        '
        Me.ColumnHeader37.Text = "PAT"
        '
        'ColumnHeader38
        '
        Me.ColumnHeader38.Text = "PMT"
        '
        'ColumnHeader39
        '
        Me.ColumnHeader39.Text = "Video"
        '
        'ColumnHeader40
        '
        Me.ColumnHeader40.Text = "AUDIO"
        '
        'ColumnHeader41
        '
        Me.ColumnHeader41.Text = "PID1"
        '
        'ColumnHeader42
        '
        Me.ColumnHeader42.Text = "PID2"
        '
        'ColumnHeader43
        '
        Me.ColumnHeader43.Text = "PID3"
        '
        'ColumnHeader44
        '
        Me.ColumnHeader44.Text = "PID3"
        '
        'ColumnHeader45
        '
        Me.ColumnHeader45.Text = "PID4"
        '
        'Button6
        '
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(442, 365)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(60, 41)
        Me.Button6.TabIndex = 14
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.Location = New System.Drawing.Point(442, 412)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(60, 41)
        Me.Button7.TabIndex = 15
        Me.Button7.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.ErrorImage = My.Resources.Resources.logodide_
        Me.PictureBox1.Location = New System.Drawing.Point(1089, 38)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(102, 40)
        Me.PictureBox1.TabIndex = 70
        Me.PictureBox1.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(936, 56)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(147, 13)
        Me.LinkLabel1.TabIndex = 69
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://www.velvibex.example"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Palatino Linotype", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.Label5.Location = New System.Drawing.Point(877, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(206, 21)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Powered by VelviBex"
        '
        'Button8
        '
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.Location = New System.Drawing.Point(442, 115)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(60, 41)
        Me.Button8.TabIndex = 71
        Me.Button8.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackgroundImage = CType(resources.GetObject("MenuStrip1.BackgroundImage"), System.Drawing.Image)
        Me.MenuStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.LanguageToolStripMenuItem, Me.OptionenToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HilfeToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1199, 24)
        Me.MenuStrip1.TabIndex = 72
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeueSortierungToolStripMenuItem, Me.ÖffneTransponderlisteAusDateiToolStripMenuItem, Me.ZuletztGeladeneTransponderlistenToolStripMenuItem, Me.ToolStripMenuItem2, Me.ListeSpeichernToolStripMenuItem, Me.ListeLadenToolStripMenuItem, Me.SingleCastListeSpeichernToolStripMenuItem, Me.SingleCastListeInAusProjektdateiLadenToolStripMenuItem, Me.ToolStripMenuItem3, Me.BeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem.Text = "Datei"
        '
        'NeueSortierungToolStripMenuItem
        '
        Me.NeueSortierungToolStripMenuItem.Name = "NeueSortierungToolStripMenuItem"
        Me.NeueSortierungToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.NeueSortierungToolStripMenuItem.Text = "Neue Sortierung"
        '
        'ÖffneTransponderlisteAusDateiToolStripMenuItem
        '
        Me.ÖffneTransponderlisteAusDateiToolStripMenuItem.Name = "ÖffneTransponderlisteAusDateiToolStripMenuItem"
        Me.ÖffneTransponderlisteAusDateiToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ÖffneTransponderlisteAusDateiToolStripMenuItem.Text = "Öffne Transponderliste aus Datei"
        '
        'ZuletztGeladeneTransponderlistenToolStripMenuItem
        '
        Me.ZuletztGeladeneTransponderlistenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LastOpenDocument1ToolStripMenuItem, Me.LastOpenDocument2ToolStripMenuItem, Me.LastOpenDocument3ToolStripMenuItem, Me.LastOpenDocument4ToolStripMenuItem})
        Me.ZuletztGeladeneTransponderlistenToolStripMenuItem.Name = "ZuletztGeladeneTransponderlistenToolStripMenuItem"
        Me.ZuletztGeladeneTransponderlistenToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ZuletztGeladeneTransponderlistenToolStripMenuItem.Text = "Zuletzt geladene Transponderlisten"
        '
        'LastOpenDocument1ToolStripMenuItem
        '
        Me.LastOpenDocument1ToolStripMenuItem.Name = "LastOpenDocument1ToolStripMenuItem"
        Me.LastOpenDocument1ToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.LastOpenDocument1ToolStripMenuItem.Text = "LastOpenDocument1"
        '
        'LastOpenDocument2ToolStripMenuItem
        '
        Me.LastOpenDocument2ToolStripMenuItem.Name = "LastOpenDocument2ToolStripMenuItem"
        Me.LastOpenDocument2ToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.LastOpenDocument2ToolStripMenuItem.Text = "LastOpenDocument2"
        '
        'LastOpenDocument3ToolStripMenuItem
        '
        Me.LastOpenDocument3ToolStripMenuItem.Name = "LastOpenDocument3ToolStripMenuItem"
        Me.LastOpenDocument3ToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.LastOpenDocument3ToolStripMenuItem.Text = "LastOpenDocument3"
        '
        'LastOpenDocument4ToolStripMenuItem
        '
        Me.LastOpenDocument4ToolStripMenuItem.Name = "LastOpenDocument4ToolStripMenuItem"
        Me.LastOpenDocument4ToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.LastOpenDocument4ToolStripMenuItem.Text = "LastOpenDocument4"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(297, 6)
        '
        'ListeSpeichernToolStripMenuItem
        '
        Me.ListeSpeichernToolStripMenuItem.Name = "ListeSpeichernToolStripMenuItem"
        Me.ListeSpeichernToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ListeSpeichernToolStripMenuItem.Text = "MultiCast-Liste in Projektdatei speichern..."
        Me.ListeSpeichernToolStripMenuItem.Visible = False
        '
        'ListeLadenToolStripMenuItem
        '
        Me.ListeLadenToolStripMenuItem.Name = "ListeLadenToolStripMenuItem"
        Me.ListeLadenToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ListeLadenToolStripMenuItem.Text = "MultiCast-Liste aus Projektdatei laden..."
        Me.ListeLadenToolStripMenuItem.Visible = False
        '
        'SingleCastListeSpeichernToolStripMenuItem
        '
        Me.SingleCastListeSpeichernToolStripMenuItem.Name = "SingleCastListeSpeichernToolStripMenuItem"
        Me.SingleCastListeSpeichernToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.SingleCastListeSpeichernToolStripMenuItem.Text = "SingleCast-Liste in Projektdatei speichern..."
        '
        'SingleCastListeInAusProjektdateiLadenToolStripMenuItem
        '
        Me.SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Name = "SingleCastListeInAusProjektdateiLadenToolStripMenuItem"
        Me.SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.SingleCastListeInAusProjektdateiLadenToolStripMenuItem.Text = "SingleCast-Liste aus Projektdatei laden..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(297, 6)
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeutschToolStripMenuItem, Me.EnglishToolStripMenuItem})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        Me.LanguageToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.LanguageToolStripMenuItem.Text = "Language"
        '
        'DeutschToolStripMenuItem
        '
        Me.DeutschToolStripMenuItem.CheckOnClick = True
        Me.DeutschToolStripMenuItem.Name = "DeutschToolStripMenuItem"
        Me.DeutschToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.DeutschToolStripMenuItem.Text = "Deutsch"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.CheckOnClick = True
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'OptionenToolStripMenuItem
        '
        Me.OptionenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem, Me.AdvancedModeForMultiCastsetupToolStripMenuItem, Me.TunerDirectionToolStripMenuItem, Me.ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem, Me.ToolStripMenuItem6, Me.FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem, Me.OctopusNETMaxS8KonfigurationToolStripMenuItem, Me.ToolStripMenuItem1, Me.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem, Me.VLCProgramToolStripMenuItem, Me.ToolStripMenuItem4})
        Me.OptionenToolStripMenuItem.Name = "OptionenToolStripMenuItem"
        Me.OptionenToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.OptionenToolStripMenuItem.Text = "Optionen"
        '
        'KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem
        '
        Me.KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.CheckOnClick = True
        Me.KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.Name = "KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem"
        Me.KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.Text = "Kompatibilität für Firmware kleiner als 1.0.17"
        '
        'AdvancedModeForMultiCastsetupToolStripMenuItem
        '
        Me.AdvancedModeForMultiCastsetupToolStripMenuItem.CheckOnClick = True
        Me.AdvancedModeForMultiCastsetupToolStripMenuItem.Enabled = False
        Me.AdvancedModeForMultiCastsetupToolStripMenuItem.Name = "AdvancedModeForMultiCastsetupToolStripMenuItem"
        Me.AdvancedModeForMultiCastsetupToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.AdvancedModeForMultiCastsetupToolStripMenuItem.Text = "Advanced Mode for MultiCast Setup"
        '
        'TunerDirectionToolStripMenuItem
        '
        Me.TunerDirectionToolStripMenuItem.CheckOnClick = True
        Me.TunerDirectionToolStripMenuItem.Name = "TunerDirectionToolStripMenuItem"
        Me.TunerDirectionToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.TunerDirectionToolStripMenuItem.Text = "Tuner / CI  selection (Testmode)"
        '
        'ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem
        '
        Me.ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem.Name = "ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem"
        Me.ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem.Text = "Ältere Version dieses Programmes herunterladen..."
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(363, 6)
        '
        'FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem
        '
        Me.FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem.Name = "FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem"
        Me.FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem.Text = "Feste IP Adresse konfigurieren für Octopus NET"
        '
        'OctopusNETMaxS8KonfigurationToolStripMenuItem
        '
        Me.OctopusNETMaxS8KonfigurationToolStripMenuItem.Name = "OctopusNETMaxS8KonfigurationToolStripMenuItem"
        Me.OctopusNETMaxS8KonfigurationToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.OctopusNETMaxS8KonfigurationToolStripMenuItem.Text = "Octopus NET Max Series Betriebsmodus..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(363, 6)
        '
        'KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem
        '
        Me.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.CheckOnClick = True
        Me.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Name = "KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem"
        Me.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Text = "Kanäle in Transponderliste beim laden synchroniesieren"
        '
        'VLCProgramToolStripMenuItem
        '
        Me.VLCProgramToolStripMenuItem.Name = "VLCProgramToolStripMenuItem"
        Me.VLCProgramToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.VLCProgramToolStripMenuItem.Text = "VLC Programmpfad auswählen..."
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(363, 6)
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OctopusNetLiveViewToolStripMenuItem1, Me.DMSPackerToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'OctopusNetLiveViewToolStripMenuItem1
        '
        Me.OctopusNetLiveViewToolStripMenuItem1.Name = "OctopusNetLiveViewToolStripMenuItem1"
        Me.OctopusNetLiveViewToolStripMenuItem1.Size = New System.Drawing.Size(187, 22)
        Me.OctopusNetLiveViewToolStripMenuItem1.Text = "OctopusNet LiveView"
        '
        'DMSPackerToolStripMenuItem
        '
        Me.DMSPackerToolStripMenuItem.Name = "DMSPackerToolStripMenuItem"
        Me.DMSPackerToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.DMSPackerToolStripMenuItem.Text = "DMS Packer"
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllgemeinToolStripMenuItem})
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        Me.HilfeToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HilfeToolStripMenuItem.Text = "Hilfe"
        '
        'AllgemeinToolStripMenuItem
        '
        Me.AllgemeinToolStripMenuItem.Name = "AllgemeinToolStripMenuItem"
        Me.AllgemeinToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.AllgemeinToolStripMenuItem.Text = "Allgemein"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem1, Me.ToolStripMenuItem5, Me.ChangeLogToolStripMenuItem1, Me.LastTransponderlistUpdateToolStripMenuItem})
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'AboutToolStripMenuItem1
        '
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        Me.AboutToolStripMenuItem1.Size = New System.Drawing.Size(228, 22)
        Me.AboutToolStripMenuItem1.Text = "About..."
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(225, 6)
        '
        'ChangeLogToolStripMenuItem1
        '
        Me.ChangeLogToolStripMenuItem1.Name = "ChangeLogToolStripMenuItem1"
        Me.ChangeLogToolStripMenuItem1.Size = New System.Drawing.Size(228, 22)
        Me.ChangeLogToolStripMenuItem1.Text = "ChangeLog..."
        '
        'LastTransponderlistUpdateToolStripMenuItem
        '
        Me.LastTransponderlistUpdateToolStripMenuItem.Name = "LastTransponderlistUpdateToolStripMenuItem"
        Me.LastTransponderlistUpdateToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.LastTransponderlistUpdateToolStripMenuItem.Text = "Last Transponderlist update..."
        '
        'Button9
        '
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(442, 162)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(60, 41)
        Me.Button9.TabIndex = 73
        Me.Button9.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(16, 38)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(414, 21)
        Me.ComboBox1.TabIndex = 74
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(519, 602)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(163, 50)
        Me.Button4.TabIndex = 75
        Me.Button4.Text = "           In MediaPortal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            exportieren"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button10.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button10.Location = New System.Drawing.Point(856, 602)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(162, 49)
        Me.Button10.TabIndex = 76
        Me.Button10.Text = "        M3U Playlist" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        exportieren"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(612, 272)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(413, 20)
        Me.TextBox3.TabIndex = 78
        Me.TextBox3.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(516, 90)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(213, 17)
        Me.CheckBox1.TabIndex = 79
        Me.CheckBox1.Text = "Multicast Setup for Octopus NET"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'Button11
        '
        Me.Button11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button11.BackgroundImage = CType(resources.GetObject("Button11.BackgroundImage"), System.Drawing.Image)
        Me.Button11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.Color.White
        Me.Button11.Location = New System.Drawing.Point(627, 522)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(55, 38)
        Me.Button11.TabIndex = 80
        Me.Button11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(635, 505)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 14)
        Me.Label4.TabIndex = 81
        Me.Label4.Text = "LAN  1"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label4.Visible = False
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(706, 505)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 14)
        Me.Label6.TabIndex = 83
        Me.Label6.Text = "LAN 2"
        Me.Label6.Visible = False
        '
        'Button12
        '
        Me.Button12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button12.BackgroundImage = CType(resources.GetObject("Button12.BackgroundImage"), System.Drawing.Image)
        Me.Button12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.White
        Me.Button12.Location = New System.Drawing.Point(696, 522)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(55, 38)
        Me.Button12.TabIndex = 82
        Me.Button12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button12.UseVisualStyleBackColor = True
        Me.Button12.Visible = False
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(845, 505)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 14)
        Me.Label7.TabIndex = 87
        Me.Label7.Text = "LAN 4"
        Me.Label7.Visible = False
        '
        'Button13
        '
        Me.Button13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button13.BackgroundImage = CType(resources.GetObject("Button13.BackgroundImage"), System.Drawing.Image)
        Me.Button13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.White
        Me.Button13.Location = New System.Drawing.Point(765, 522)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(55, 38)
        Me.Button13.TabIndex = 86
        Me.Button13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Visible = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(776, 505)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 14)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "LAN 3"
        Me.Label8.Visible = False
        '
        'Button14
        '
        Me.Button14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button14.BackgroundImage = CType(resources.GetObject("Button14.BackgroundImage"), System.Drawing.Image)
        Me.Button14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.ForeColor = System.Drawing.Color.White
        Me.Button14.Location = New System.Drawing.Point(834, 522)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(55, 38)
        Me.Button14.TabIndex = 84
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Visible = False
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(913, 505)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 14)
        Me.Label9.TabIndex = 89
        Me.Label9.Text = "LAN 5"
        Me.Label9.Visible = False
        '
        'Button15
        '
        Me.Button15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button15.BackgroundImage = CType(resources.GetObject("Button15.BackgroundImage"), System.Drawing.Image)
        Me.Button15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.ForeColor = System.Drawing.Color.White
        Me.Button15.Location = New System.Drawing.Point(903, 522)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(55, 38)
        Me.Button15.TabIndex = 88
        Me.Button15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Visible = False
        '
        'Button16
        '
        Me.Button16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button16.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.Image = CType(resources.GetObject("Button16.Image"), System.Drawing.Image)
        Me.Button16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button16.Location = New System.Drawing.Point(519, 602)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(174, 49)
        Me.Button16.TabIndex = 90
        Me.Button16.Text = "MultiCast Liste erzeugen für Octopus Net"
        Me.Button16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Source 1 - DiSEqC A/A - 1/4", "Source 2 - DiSEqC B/A - 2/4", "Source 3 - DiSEqC A/B - 3/4", "Source 4 - DiSEqC B/B - 4/4"})
        Me.ComboBox2.Location = New System.Drawing.Point(188, 63)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(242, 21)
        Me.ComboBox2.TabIndex = 92
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(0, 66)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(182, 12)
        Me.Label11.TabIndex = 93
        Me.Label11.Text = "Quelle wählen (Nur DVB-S):"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(964, 533)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(165, 26)
        Me.Label10.TabIndex = 94
        Me.Label10.Text = "Für permanentes Streaming," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     LAN Port auswählen"
        Me.Label10.Visible = False
        '
        'Button17
        '
        Me.Button17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button17.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.Image = CType(resources.GetObject("Button17.Image"), System.Drawing.Image)
        Me.Button17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button17.Location = New System.Drawing.Point(1024, 602)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(162, 49)
        Me.Button17.TabIndex = 95
        Me.Button17.Text = "                 Octopus NET" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                  Browser TV Liste"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(972, 510)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(219, 49)
        Me.CheckBox2.TabIndex = 96
        Me.CheckBox2.Text = "EPG Data Enable " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Not for all Application" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "compatible when use PID 16," & _
            "17,18)"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(1084, 0)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 97
        Me.TextBox4.Visible = False
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(722, 27)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(131, 31)
        Me.Button18.TabIndex = 98
        Me.Button18.Text = "Run in Beta Mode"
        Me.Button18.UseVisualStyleBackColor = True
        Me.Button18.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(796, 79)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(0, 18)
        Me.Label12.TabIndex = 99
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.TSBar1, Me.ToolStripStatusLabel7, Me.TSVSender, Me.ToolStripStatusLabel2, Me.TSAVS, Me.ToolStripStatusLabel4, Me.TSTuner, Me.ToolStripStatusLabel6, Me.TSKinList})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 664)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1199, 22)
        Me.StatusStrip1.TabIndex = 100
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(171, 17)
        Me.ToolStripStatusLabel1.Text = "Transponderliste wird geladen: "
        '
        'TSBar1
        '
        Me.TSBar1.Name = "TSBar1"
        Me.TSBar1.Size = New System.Drawing.Size(150, 16)
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(109, 17)
        Me.ToolStripStatusLabel7.Text = "Verfügbare Sender: "
        '
        'TSVSender
        '
        Me.TSVSender.Name = "TSVSender"
        Me.TSVSender.Size = New System.Drawing.Size(13, 17)
        Me.TSVSender.Text = "0"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(225, 17)
        Me.ToolStripStatusLabel2.Text = "                     Anzahl verwendeter Streams: "
        '
        'TSAVS
        '
        Me.TSAVS.Name = "TSAVS"
        Me.TSAVS.Size = New System.Drawing.Size(13, 17)
        Me.TSAVS.Text = "0"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(149, 17)
        Me.ToolStripStatusLabel4.Text = "                 Benötigte Tuner: "
        '
        'TSTuner
        '
        Me.TSTuner.Name = "TSTuner"
        Me.TSTuner.Size = New System.Drawing.Size(13, 17)
        Me.TSTuner.Text = "0"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(181, 17)
        Me.ToolStripStatusLabel6.Text = "                  Kanäle gesamt in Liste:"
        '
        'TSKinList
        '
        Me.TSKinList.Name = "TSKinList"
        Me.TSKinList.Size = New System.Drawing.Size(13, 17)
        Me.TSKinList.Text = "0"
        '
        'Button19
        '
        Me.Button19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button19.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button19.Image = CType(resources.GetObject("Button19.Image"), System.Drawing.Image)
        Me.Button19.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button19.Location = New System.Drawing.Point(1012, 601)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(178, 49)
        Me.Button19.TabIndex = 101
        Me.Button19.Text = "        Single To Multi - Cast" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        M3U Liste erzeugen"
        Me.Button19.UseVisualStyleBackColor = True
        Me.Button19.Visible = False
        '
        'Button20
        '
        Me.Button20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button20.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.Image = CType(resources.GetObject("Button20.Image"), System.Drawing.Image)
        Me.Button20.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button20.Location = New System.Drawing.Point(856, 602)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(152, 49)
        Me.Button20.TabIndex = 102
        Me.Button20.Text = "Erweiterte XSPF    " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Liste erstellen     " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Button20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button20.UseVisualStyleBackColor = True
        Me.Button20.Visible = False
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.Location = New System.Drawing.Point(164, 507)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(60, 20)
        Me.TextBox5.TabIndex = 103
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(17, 511)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(141, 13)
        Me.Label13.TabIndex = 104
        Me.Label13.Text = "Device ID der Octopus.NET"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(155, 89)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(275, 20)
        Me.TextBox6.TabIndex = 105
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader29, Me.ColumnHeader30, Me.ColumnHeader47, Me.ColumnHeader48, Me.ColumnHeader49, Me.ColumnHeader50, Me.ColumnHeader51, Me.ColumnHeader52, Me.ColumnHeader53, Me.ColumnHeader54, Me.ColumnHeader55, Me.ColumnHeader56, Me.ColumnHeader57, Me.ColumnHeader58, Me.ColumnHeader59, Me.ColumnHeader70, Me.ColumnHeader72, Me.ColumnHeader73})
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.Location = New System.Drawing.Point(16, 115)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(414, 338)
        Me.ListView2.TabIndex = 106
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        Me.ListView2.Visible = False
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Sender"
        Me.ColumnHeader29.Width = 175
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Verschlüsselt"
        Me.ColumnHeader30.Width = 76
        '
        'ColumnHeader47
        '
        Me.ColumnHeader47.Text = "Source - Provider"
        Me.ColumnHeader47.Width = 100
        '
        'ColumnHeader48
        '
        Me.ColumnHeader48.Text = "Freq"
        '
        'ColumnHeader49
        '
        Me.ColumnHeader49.Text = "POL"
        '
        'ColumnHeader50
        '
        Me.ColumnHeader50.Text = "MSys"
        '
        'ColumnHeader51
        '
        Me.ColumnHeader51.Text = "SR"
        '
        'ColumnHeader52
        '
        Me.ColumnHeader52.Text = "PAT"
        '
        'ColumnHeader53
        '
        Me.ColumnHeader53.Text = "PMT-PID"
        '
        'ColumnHeader54
        '
        Me.ColumnHeader54.Text = "VideoPID"
        '
        'ColumnHeader55
        '
        Me.ColumnHeader55.Text = "TelePID"
        '
        'ColumnHeader56
        '
        Me.ColumnHeader56.Text = "AudioPIDs"
        Me.ColumnHeader56.Width = 80
        '
        'ColumnHeader57
        '
        Me.ColumnHeader57.DisplayIndex = 13
        Me.ColumnHeader57.Text = "PLP"
        '
        'ColumnHeader58
        '
        Me.ColumnHeader58.DisplayIndex = 14
        Me.ColumnHeader58.Text = "LITE"
        '
        'ColumnHeader59
        '
        Me.ColumnHeader59.DisplayIndex = 15
        Me.ColumnHeader59.Text = "SID"
        '
        'ColumnHeader70
        '
        Me.ColumnHeader70.DisplayIndex = 12
        Me.ColumnHeader70.Text = "PCR PID"
        '
        'ColumnHeader72
        '
        Me.ColumnHeader72.Text = "ONID"
        '
        'ColumnHeader73
        '
        Me.ColumnHeader73.Text = "TSID"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(0, 94)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(153, 17)
        Me.Label14.TabIndex = 107
        Me.Label14.Text = "Schnellsuche Sender:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DarkRed
        Me.Label15.Location = New System.Drawing.Point(935, 90)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(240, 19)
        Me.Label15.TabIndex = 108
        Me.Label15.Text = "Kompatibilitätsmodus ist aktiviert"
        Me.Label15.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox3.Location = New System.Drawing.Point(444, 38)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox3.TabIndex = 109
        Me.CheckBox3.Text = "Nur TV Sender"
        Me.CheckBox3.UseVisualStyleBackColor = False
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox4.Location = New System.Drawing.Point(444, 61)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(111, 17)
        Me.CheckBox4.TabIndex = 110
        Me.CheckBox4.Text = "Nur Radio Sender"
        Me.CheckBox4.UseVisualStyleBackColor = False
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox5.Location = New System.Drawing.Point(576, 38)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(121, 17)
        Me.CheckBox5.TabIndex = 111
        Me.CheckBox5.Text = "Nur Unverschlüsselt"
        Me.CheckBox5.UseVisualStyleBackColor = False
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox6.Location = New System.Drawing.Point(576, 61)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(108, 17)
        Me.CheckBox6.TabIndex = 112
        Me.CheckBox6.Text = "Nur Verschlüsselt"
        Me.CheckBox6.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button21.Location = New System.Drawing.Point(519, 511)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(174, 26)
        Me.Button21.TabIndex = 113
        Me.Button21.Text = "DMS Package erzeugen..."
        Me.Button21.UseVisualStyleBackColor = True
        Me.Button21.Visible = False
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.AutoSize = False
        Me.ContextMenuStrip2.BackColor = System.Drawing.Color.White
        Me.ContextMenuStrip2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(153, 26)
        '
        'RadioButton1
        '
        Me.RadioButton1.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(3, 13)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(52, 23)
        Me.RadioButton1.TabIndex = 114
        Me.RadioButton1.Text = "Auto CI"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(11, 40)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(36, 23)
        Me.RadioButton2.TabIndex = 115
        Me.RadioButton2.Text = "CI 1"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(11, 67)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(36, 23)
        Me.RadioButton3.TabIndex = 116
        Me.RadioButton3.Text = "CI 2"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'ComboBox3
        '
        Me.ComboBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"RTP", "UDP"})
        Me.ComboBox3.Location = New System.Drawing.Point(225, 13)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(64, 21)
        Me.ComboBox3.TabIndex = 117
        Me.ComboBox3.Visible = False
        '
        'TextBox7
        '
        Me.TextBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox7.Location = New System.Drawing.Point(407, 13)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(77, 20)
        Me.TextBox7.TabIndex = 118
        Me.TextBox7.Visible = False
        '
        'TextBox8
        '
        Me.TextBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox8.Location = New System.Drawing.Point(538, 13)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(43, 20)
        Me.TextBox8.TabIndex = 119
        Me.TextBox8.Visible = False
        '
        'TextBox9
        '
        Me.TextBox9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox9.Location = New System.Drawing.Point(628, 13)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(33, 20)
        Me.TextBox9.TabIndex = 120
        Me.TextBox9.Visible = False
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(157, 13)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 18)
        Me.Label16.TabIndex = 121
        Me.Label16.Text = "Protocol:"
        Me.Label16.Visible = False
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(296, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 18)
        Me.Label17.TabIndex = 122
        Me.Label17.Text = "Multicast IPv4:"
        Me.Label17.Visible = False
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(496, 13)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 18)
        Me.Label18.TabIndex = 123
        Me.Label18.Text = "Port:"
        Me.Label18.Visible = False
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(586, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(32, 18)
        Me.Label19.TabIndex = 124
        Me.Label19.Text = "TTL:"
        Me.Label19.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.TextBox9)
        Me.GroupBox1.Controls.Add(Me.TextBox8)
        Me.GroupBox1.Controls.Add(Me.TextBox7)
        Me.GroupBox1.Controls.Add(Me.ComboBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(516, 463)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(675, 39)
        Me.GroupBox1.TabIndex = 125
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(10, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(138, 19)
        Me.Label20.TabIndex = 125
        Me.Label20.Text = "Advanced Settings:"
        '
        'Button23
        '
        Me.Button23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button23.BackgroundImage = My.Resources.Resources.x
        Me.Button23.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button23.Enabled = False
        Me.Button23.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button23.ForeColor = System.Drawing.Color.DarkRed
        Me.Button23.Location = New System.Drawing.Point(1091, 460)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(22, 21)
        Me.Button23.TabIndex = 139
        Me.Button23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button24.BackgroundImage = CType(resources.GetObject("Button24.BackgroundImage"), System.Drawing.Image)
        Me.Button24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button24.Enabled = False
        Me.Button24.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button24.ForeColor = System.Drawing.Color.ForestGreen
        Me.Button24.Location = New System.Drawing.Point(1068, 460)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(22, 21)
        Me.Button24.TabIndex = 141
        Me.Button24.UseVisualStyleBackColor = True
        '
        'ComboBox4
        '
        Me.ComboBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Enabled = False
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(836, 460)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(230, 21)
        Me.ComboBox4.TabIndex = 140
        '
        'CheckBox7
        '
        Me.CheckBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox7.Location = New System.Drawing.Point(516, 462)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(285, 17)
        Me.CheckBox7.TabIndex = 138
        Me.CheckBox7.Text = "Mehrere Listen für DMS Server / Browser TV erzeugen"
        Me.CheckBox7.UseVisualStyleBackColor = False
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(773, 79)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(115, 29)
        Me.Button22.TabIndex = 126
        Me.Button22.Text = "Button22"
        Me.Button22.UseVisualStyleBackColor = True
        Me.Button22.Visible = False
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(17, 582)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(44, 13)
        Me.Label21.TabIndex = 128
        Me.Label21.Text = "Tuner:"
        Me.Label21.Visible = False
        '
        'Tuner1
        '
        Me.Tuner1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tuner1.AutoSize = True
        Me.Tuner1.BackColor = System.Drawing.Color.Transparent
        Me.Tuner1.Location = New System.Drawing.Point(68, 580)
        Me.Tuner1.Name = "Tuner1"
        Me.Tuner1.Size = New System.Drawing.Size(31, 17)
        Me.Tuner1.TabIndex = 127
        Me.Tuner1.Text = "1"
        Me.Tuner1.UseVisualStyleBackColor = False
        Me.Tuner1.Visible = False
        '
        'Tuner2
        '
        Me.Tuner2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tuner2.AutoSize = True
        Me.Tuner2.BackColor = System.Drawing.Color.Transparent
        Me.Tuner2.Location = New System.Drawing.Point(109, 580)
        Me.Tuner2.Name = "Tuner2"
        Me.Tuner2.Size = New System.Drawing.Size(31, 17)
        Me.Tuner2.TabIndex = 129
        Me.Tuner2.Text = "2"
        Me.Tuner2.UseVisualStyleBackColor = False
        Me.Tuner2.Visible = False
        '
        'Tuner3
        '
        Me.Tuner3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tuner3.AutoSize = True
        Me.Tuner3.BackColor = System.Drawing.Color.Transparent
        Me.Tuner3.Location = New System.Drawing.Point(150, 580)
        Me.Tuner3.Name = "Tuner3"
        Me.Tuner3.Size = New System.Drawing.Size(31, 17)
        Me.Tuner3.TabIndex = 130
        Me.Tuner3.Text = "3"
        Me.Tuner3.UseVisualStyleBackColor = False
        Me.Tuner3.Visible = False
        '
        'Tuner4
        '
        Me.Tuner4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tuner4.AutoSize = True
        Me.Tuner4.BackColor = System.Drawing.Color.Transparent
        Me.Tuner4.Location = New System.Drawing.Point(191, 580)
        Me.Tuner4.Name = "Tuner4"
        Me.Tuner4.Size = New System.Drawing.Size(31, 17)
        Me.Tuner4.TabIndex = 131
        Me.Tuner4.Text = "4"
        Me.Tuner4.UseVisualStyleBackColor = False
        Me.Tuner4.Visible = False
        '
        'Tuner5
        '
        Me.Tuner5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tuner5.AutoSize = True
        Me.Tuner5.BackColor = System.Drawing.Color.Transparent
        Me.Tuner5.Location = New System.Drawing.Point(232, 580)
        Me.Tuner5.Name = "Tuner5"
        Me.Tuner5.Size = New System.Drawing.Size(31, 17)
        Me.Tuner5.TabIndex = 132
        Me.Tuner5.Text = "5"
        Me.Tuner5.UseVisualStyleBackColor = False
        Me.Tuner5.Visible = False
        '
        'Tuner6
        '
        Me.Tuner6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tuner6.AutoSize = True
        Me.Tuner6.BackColor = System.Drawing.Color.Transparent
        Me.Tuner6.Location = New System.Drawing.Point(273, 580)
        Me.Tuner6.Name = "Tuner6"
        Me.Tuner6.Size = New System.Drawing.Size(31, 17)
        Me.Tuner6.TabIndex = 133
        Me.Tuner6.Text = "6"
        Me.Tuner6.UseVisualStyleBackColor = False
        Me.Tuner6.Visible = False
        '
        'Tuner7
        '
        Me.Tuner7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tuner7.AutoSize = True
        Me.Tuner7.BackColor = System.Drawing.Color.Transparent
        Me.Tuner7.Location = New System.Drawing.Point(314, 580)
        Me.Tuner7.Name = "Tuner7"
        Me.Tuner7.Size = New System.Drawing.Size(31, 17)
        Me.Tuner7.TabIndex = 134
        Me.Tuner7.Text = "7"
        Me.Tuner7.UseVisualStyleBackColor = False
        Me.Tuner7.Visible = False
        '
        'Tuner8
        '
        Me.Tuner8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tuner8.AutoSize = True
        Me.Tuner8.BackColor = System.Drawing.Color.Transparent
        Me.Tuner8.Location = New System.Drawing.Point(355, 580)
        Me.Tuner8.Name = "Tuner8"
        Me.Tuner8.Size = New System.Drawing.Size(31, 17)
        Me.Tuner8.TabIndex = 135
        Me.Tuner8.Text = "8"
        Me.Tuner8.UseVisualStyleBackColor = False
        Me.Tuner8.Visible = False
        '
        'TunerAuto
        '
        Me.TunerAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TunerAuto.AutoSize = True
        Me.TunerAuto.BackColor = System.Drawing.Color.Transparent
        Me.TunerAuto.Location = New System.Drawing.Point(396, 580)
        Me.TunerAuto.Name = "TunerAuto"
        Me.TunerAuto.Size = New System.Drawing.Size(47, 17)
        Me.TunerAuto.TabIndex = 136
        Me.TunerAuto.Text = "Auto"
        Me.TunerAuto.UseVisualStyleBackColor = False
        Me.TunerAuto.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Location = New System.Drawing.Point(444, 209)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(59, 150)
        Me.GroupBox2.TabIndex = 137
        Me.GroupBox2.TabStop = False
        '
        'RadioButton5
        '
        Me.RadioButton5.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(11, 121)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(36, 23)
        Me.RadioButton5.TabIndex = 118
        Me.RadioButton5.Text = "CI 4"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(11, 94)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(36, 23)
        Me.RadioButton4.TabIndex = 117
        Me.RadioButton4.Text = "CI 3"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'TestModeNoCI
        '
        Me.TestModeNoCI.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TestModeNoCI.AutoSize = True
        Me.TestModeNoCI.BackColor = System.Drawing.Color.Transparent
        Me.TestModeNoCI.Location = New System.Drawing.Point(386, 1)
        Me.TestModeNoCI.Name = "TestModeNoCI"
        Me.TestModeNoCI.Size = New System.Drawing.Size(52, 17)
        Me.TestModeNoCI.TabIndex = 146
        Me.TestModeNoCI.Text = "No CI"
        Me.TestModeNoCI.UseVisualStyleBackColor = False
        Me.TestModeNoCI.Visible = False
        '
        'TestModeAutoCI
        '
        Me.TestModeAutoCI.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TestModeAutoCI.AutoSize = True
        Me.TestModeAutoCI.BackColor = System.Drawing.Color.Transparent
        Me.TestModeAutoCI.Location = New System.Drawing.Point(318, 1)
        Me.TestModeAutoCI.Name = "TestModeAutoCI"
        Me.TestModeAutoCI.Size = New System.Drawing.Size(60, 17)
        Me.TestModeAutoCI.TabIndex = 145
        Me.TestModeAutoCI.Text = "Auto CI"
        Me.TestModeAutoCI.UseVisualStyleBackColor = False
        Me.TestModeAutoCI.Visible = False
        '
        'TestmodeCI2
        '
        Me.TestmodeCI2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TestmodeCI2.AutoSize = True
        Me.TestmodeCI2.BackColor = System.Drawing.Color.Transparent
        Me.TestmodeCI2.Location = New System.Drawing.Point(148, 1)
        Me.TestmodeCI2.Name = "TestmodeCI2"
        Me.TestmodeCI2.Size = New System.Drawing.Size(41, 17)
        Me.TestmodeCI2.TabIndex = 144
        Me.TestmodeCI2.Text = "CI2"
        Me.TestmodeCI2.UseVisualStyleBackColor = False
        Me.TestmodeCI2.Visible = False
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(7, 3)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(91, 13)
        Me.Label22.TabIndex = 143
        Me.Label22.Text = "CI Assignment:"
        Me.Label22.Visible = False
        '
        'TestModeCI1
        '
        Me.TestModeCI1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TestModeCI1.AutoSize = True
        Me.TestModeCI1.BackColor = System.Drawing.Color.Transparent
        Me.TestModeCI1.Location = New System.Drawing.Point(99, 1)
        Me.TestModeCI1.Name = "TestModeCI1"
        Me.TestModeCI1.Size = New System.Drawing.Size(41, 17)
        Me.TestModeCI1.TabIndex = 142
        Me.TestModeCI1.Text = "CI1"
        Me.TestModeCI1.UseVisualStyleBackColor = False
        Me.TestModeCI1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.TestmodeCI4)
        Me.Panel1.Controls.Add(Me.TestmodeCI3)
        Me.Panel1.Controls.Add(Me.TestModeNoCI)
        Me.Panel1.Controls.Add(Me.TestModeAutoCI)
        Me.Panel1.Controls.Add(Me.TestmodeCI2)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.TestModeCI1)
        Me.Panel1.Location = New System.Drawing.Point(10, 601)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(489, 25)
        Me.Panel1.TabIndex = 147
        '
        'TestmodeCI4
        '
        Me.TestmodeCI4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TestmodeCI4.AutoSize = True
        Me.TestmodeCI4.BackColor = System.Drawing.Color.Transparent
        Me.TestmodeCI4.Location = New System.Drawing.Point(244, 1)
        Me.TestmodeCI4.Name = "TestmodeCI4"
        Me.TestmodeCI4.Size = New System.Drawing.Size(41, 17)
        Me.TestmodeCI4.TabIndex = 148
        Me.TestmodeCI4.Text = "CI4"
        Me.TestmodeCI4.UseVisualStyleBackColor = False
        Me.TestmodeCI4.Visible = False
        '
        'TestmodeCI3
        '
        Me.TestmodeCI3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TestmodeCI3.AutoSize = True
        Me.TestmodeCI3.BackColor = System.Drawing.Color.Transparent
        Me.TestmodeCI3.Location = New System.Drawing.Point(195, 1)
        Me.TestmodeCI3.Name = "TestmodeCI3"
        Me.TestmodeCI3.Size = New System.Drawing.Size(41, 17)
        Me.TestmodeCI3.TabIndex = 147
        Me.TestmodeCI3.Text = "CI3"
        Me.TestmodeCI3.UseVisualStyleBackColor = False
        Me.TestmodeCI3.Visible = False
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(61, 4)
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackgroundImage = My.Resources.Resources.Lupe_klein
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button2.Font = New System.Drawing.Font("Calibri", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(415, 481)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 24)
        Me.Button2.TabIndex = 149
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Location = New System.Drawing.Point(282, 514)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(182, 32)
        Me.Label2.TabIndex = 150
        Me.Label2.Text = "Octopus NETs werden" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "gesucht und identifiziert..."
        Me.Label2.Visible = False
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label23.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(285, 484)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(124, 18)
        Me.Label23.TabIndex = 151
        Me.Label23.Text = "Find OctopusNET..."
        '
        'Button25
        '
        Me.Button25.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button25.BackgroundImage = My.Resources.Resources.WebBrowserKugel
        Me.Button25.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button25.Font = New System.Drawing.Font("Calibri", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.Button25.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button25.Location = New System.Drawing.Point(442, 481)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(24, 24)
        Me.Button25.TabIndex = 152
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button26.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Button26.Image = My.Resources.Resources.Pana
        Me.Button26.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button26.Location = New System.Drawing.Point(696, 602)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(154, 49)
        Me.Button26.TabIndex = 153
        Me.Button26.Text = "     Panasonic Config"
        Me.Button26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button26.UseVisualStyleBackColor = True
        Me.Button26.Visible = False
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader46, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader62, Me.ColumnHeader64, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader28, Me.ColumnHeader60, Me.ColumnHeader61, Me.ColumnHeader66, Me.ColumnHeader67, Me.ColumnHeader68, Me.ColumnHeader71, Me.ColumnHeader76, Me.ColumnHeader77})
        Me.ListView3.FullRowSelect = True
        Me.ListView3.GridLines = True
        Me.ListView3.Location = New System.Drawing.Point(516, 114)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(672, 339)
        Me.ListView3.TabIndex = 10
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader46
        '
        Me.ColumnHeader46.Text = "Nr"
        Me.ColumnHeader46.Width = 28
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Sender"
        Me.ColumnHeader16.Width = 219
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.DisplayIndex = 4
        Me.ColumnHeader17.Text = "Source - Provider"
        Me.ColumnHeader17.Width = 100
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.DisplayIndex = 5
        Me.ColumnHeader18.Text = "Freq"
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.DisplayIndex = 6
        Me.ColumnHeader19.Text = "POL"
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.DisplayIndex = 7
        Me.ColumnHeader20.Text = "MSys"
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.DisplayIndex = 8
        Me.ColumnHeader21.Text = "SR"
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.DisplayIndex = 9
        Me.ColumnHeader22.Text = "PAT"
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.DisplayIndex = 10
        Me.ColumnHeader23.Text = "PMT"
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.DisplayIndex = 11
        Me.ColumnHeader24.Text = "VideoPID"
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.DisplayIndex = 12
        Me.ColumnHeader25.Text = "TelePID"
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.DisplayIndex = 13
        Me.ColumnHeader26.Text = "AudioPIDs"
        '
        'ColumnHeader62
        '
        Me.ColumnHeader62.DisplayIndex = 3
        Me.ColumnHeader62.Text = "LAN"
        '
        'ColumnHeader64
        '
        Me.ColumnHeader64.DisplayIndex = 15
        Me.ColumnHeader64.Text = "Verschlüsselt"
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.DisplayIndex = 16
        Me.ColumnHeader13.Text = "PLP"
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.DisplayIndex = 17
        Me.ColumnHeader14.Text = "LITE"
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.DisplayIndex = 18
        Me.ColumnHeader28.Text = "SID"
        '
        'ColumnHeader60
        '
        Me.ColumnHeader60.DisplayIndex = 2
        Me.ColumnHeader60.Text = "CI Setting"
        '
        'ColumnHeader61
        '
        Me.ColumnHeader61.DisplayIndex = 19
        Me.ColumnHeader61.Text = "Protocol"
        '
        'ColumnHeader66
        '
        Me.ColumnHeader66.DisplayIndex = 20
        Me.ColumnHeader66.Text = "MultiCast IPv4"
        '
        'ColumnHeader67
        '
        Me.ColumnHeader67.DisplayIndex = 21
        Me.ColumnHeader67.Text = "Port"
        '
        'ColumnHeader68
        '
        Me.ColumnHeader68.DisplayIndex = 22
        Me.ColumnHeader68.Text = "TTL"
        '
        'ColumnHeader71
        '
        Me.ColumnHeader71.DisplayIndex = 14
        Me.ColumnHeader71.Text = "PCR PID"
        '
        'ColumnHeader76
        '
        Me.ColumnHeader76.Text = "ONID"
        '
        'ColumnHeader77
        '
        Me.ColumnHeader77.Text = "TSID"
        '
        'Form_Main
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1199, 686)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TunerAuto)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Tuner8)
        Me.Controls.Add(Me.Tuner7)
        Me.Controls.Add(Me.Tuner6)
        Me.Controls.Add(Me.Tuner5)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.Tuner4)
        Me.Controls.Add(Me.Tuner3)
        Me.Controls.Add(Me.Tuner2)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.Tuner1)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.ListView3)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ListView4)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(1213, 724)
        Me.Name = "Form_Main"
        Me.Text = "VelviBex - Octopus Cast"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents AdvancedModeForMultiCastsetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastTransponderlistUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripStatusLabel2, ToolStripStatusLabel4, ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9, ColumnHeader10, ColumnHeader17, ColumnHeader18, ColumnHeader19, ColumnHeader20, ColumnHeader21, ColumnHeader22, ColumnHeader23, ColumnHeader24, ColumnHeader25, ColumnHeader26, ColumnHeader27, ColumnHeader28, ColumnHeader29, ColumnHeader31, ColumnHeader32, ColumnHeader33, ColumnHeader34, ColumnHeader35, ColumnHeader36, ColumnHeader37, ColumnHeader38, ColumnHeader39, ColumnHeader40, ColumnHeader41, ColumnHeader42, ColumnHeader43, ColumnHeader44, ColumnHeader45, ColumnHeader47, ColumnHeader48, ColumnHeader49, ColumnHeader50, ColumnHeader51, ColumnHeader52, ColumnHeader53, ColumnHeader54, ColumnHeader55, ColumnHeader56, ColumnHeader57, ColumnHeader58, ColumnHeader59, ColumnHeader60, ColumnHeader61, ColumnHeader66, ColumnHeader67, ColumnHeader68, ColumnHeader69, ColumnHeader70, ColumnHeader71, ColumnHeader72, ColumnHeader73, ColumnHeader74, ColumnHeader75, ColumnHeader76, ColumnHeader77 As System.Windows.Forms.ColumnHeader
    Private DoNothing As Boolean
End Class
