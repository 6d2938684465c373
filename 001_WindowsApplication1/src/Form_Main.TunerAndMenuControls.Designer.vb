Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ÄltereVersionDiesesProgrammesInstallierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents HilfeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllgemeinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OctopusNetLiveViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DMSPackerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TunerDirectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Tuner1 As System.Windows.Forms.RadioButton
    Friend WithEvents Tuner2 As System.Windows.Forms.RadioButton
    Friend WithEvents Tuner3 As System.Windows.Forms.RadioButton
    Friend WithEvents Tuner4 As System.Windows.Forms.RadioButton
    Friend WithEvents Tuner5 As System.Windows.Forms.RadioButton
    Friend WithEvents Tuner6 As System.Windows.Forms.RadioButton
    Friend WithEvents Tuner7 As System.Windows.Forms.RadioButton
    Friend WithEvents Tuner8 As System.Windows.Forms.RadioButton
    Friend WithEvents TunerAuto As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents ZuletztGeladeneTransponderlistenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastOpenDocument1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastOpenDocument2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastOpenDocument3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastOpenDocument4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FesteIPAdresseKonfigurierenFürOctopusNETToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestModeNoCI As System.Windows.Forms.RadioButton
    Friend WithEvents TestModeAutoCI As System.Windows.Forms.RadioButton
    Friend WithEvents TestmodeCI2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TestModeCI1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
