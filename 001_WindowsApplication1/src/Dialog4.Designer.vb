<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog4
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Upload = New System.Windows.Forms.Button()
        Me.Save_and_Upload = New System.Windows.Forms.Button()
        Me.Save = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Text = "Label1"
        Me.Label1.Name = "Label1"
        '
        'Upload
        '
        Me.Upload.Location = New System.Drawing.Point(12, 130)
        Me.Upload.Size = New System.Drawing.Size(214, 23)
        Me.Upload.Text = "MultiCast Liste direkt laden"
        Me.Upload.UseVisualStyleBackColor = True
        Me.Upload.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Upload.Name = "Upload"
        '
        'Save_and_Upload
        '
        Me.Save_and_Upload.Location = New System.Drawing.Point(236, 130)
        Me.Save_and_Upload.Size = New System.Drawing.Size(214, 23)
        Me.Save_and_Upload.Text = "MultiCast Liste laden und ablegen"
        Me.Save_and_Upload.UseVisualStyleBackColor = True
        Me.Save_and_Upload.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Save_and_Upload.Name = "Save_and_Upload"
        '
        'Save
        '
        Me.Save.Location = New System.Drawing.Point(460, 130)
        Me.Save.Size = New System.Drawing.Size(214, 23)
        Me.Save.Text = "MultiCast Liste ablegen"
        Me.Save.UseVisualStyleBackColor = True
        Me.Save.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Save.Name = "Save"
        '
        'Dialog4
        '
        Me.ClientSize = New System.Drawing.Size(690, 175)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Upload)
        Me.Controls.Add(Me.Save_and_Upload)
        Me.Controls.Add(Me.Save)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "Dialog4"
        Me.Text = "MultiCast Liste speichern / laden..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Upload As System.Windows.Forms.Button
    Friend WithEvents Save_and_Upload As System.Windows.Forms.Button
    Friend WithEvents Save As System.Windows.Forms.Button
End Class
