<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog6
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Load = New System.Windows.Forms.Button()
        Me.Create_and_Load = New System.Windows.Forms.Button()
        Me.Create = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(107, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Erzeugung im Source"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.WindowsApplication1.My.Resources.Resources.info
        Me.PictureBox1.Location = New System.Drawing.Point(23, 33)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(62, 56)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'Load
        '
        Me.Load.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Load.Location = New System.Drawing.Point(16, 14)
        Me.Load.Name = "Load"
        Me.Load.Size = New System.Drawing.Size(214, 23)
        Me.Load.TabIndex = 2
        Me.Load.Text = "DMS Package direkt laden"
        Me.Load.UseVisualStyleBackColor = True
        '
        'Create_and_Load
        '
        Me.Create_and_Load.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Create_and_Load.Location = New System.Drawing.Point(236, 14)
        Me.Create_and_Load.Name = "Create_and_Load"
        Me.Create_and_Load.Size = New System.Drawing.Size(214, 23)
        Me.Create_and_Load.TabIndex = 1
        Me.Create_and_Load.Text = "DMS Package laden und ablegen"
        Me.Create_and_Load.UseVisualStyleBackColor = True
        '
        'Create
        '
        Me.Create.Location = New System.Drawing.Point(456, 14)
        Me.Create.Name = "Create"
        Me.Create.Size = New System.Drawing.Size(214, 23)
        Me.Create.TabIndex = 0
        Me.Create.Text = "DMS Package ablegen"
        Me.Create.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel1.Controls.Add(Me.Load)
        Me.Panel1.Controls.Add(Me.Create_and_Load)
        Me.Panel1.Controls.Add(Me.Create)
        Me.Panel1.Location = New System.Drawing.Point(-4, 126)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(917, 52)
        Me.Panel1.TabIndex = 8
        '
        'Dialog6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(742, 175)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog6"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DMS Package laden / erstellen..."
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Load As System.Windows.Forms.Button
    Friend WithEvents Create_and_Load As System.Windows.Forms.Button
    Friend WithEvents Create As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
