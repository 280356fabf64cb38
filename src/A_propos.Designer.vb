<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class A_propos
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(12)
        Me.Label1.TabIndex = 0
        '
        'A_propos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 120)
        Me.Controls.Add(Me.Label1)
        Me.Name = "A_propos"
        Me.Text = "A propos de TPStoSHP"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
End Class
