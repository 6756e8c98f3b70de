<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form8
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(12, 12)
        Me.HScrollBar1.Maximum = 1000
        Me.HScrollBar1.Size = New System.Drawing.Size(200, 17)
        Me.HScrollBar1.Value = 500
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(220, 12)
        Me.VScrollBar1.Maximum = 1000
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 120)
        Me.VScrollBar1.Value = 500
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 40)
        Me.Button2.Size = New System.Drawing.Size(95, 23)
        Me.Button2.Text = "Zoom +"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(117, 40)
        Me.Button3.Size = New System.Drawing.Size(95, 23)
        Me.Button3.Text = "Zoom -"
        '
        'Form8
        '
        Me.ClientSize = New System.Drawing.Size(249, 144)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Text = "Positionner l'image"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
