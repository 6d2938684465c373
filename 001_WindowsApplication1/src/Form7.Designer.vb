<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form7
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Text = "Label1"
        Me.Label1.Name = "Label1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(313, 75)
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Name = "Button1"
        '
        'Form7
        '
        Me.ClientSize = New System.Drawing.Size(400, 110)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "Form7"
        Me.Text = "Octopus Cast"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
