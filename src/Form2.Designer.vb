<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Size = New System.Drawing.Size(300, 70)
        Me.GroupBox1.Text = "Direction"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton1.Size = New System.Drawing.Size(140, 20)
        Me.RadioButton1.Text = "Horizontale"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(150, 19)
        Me.RadioButton2.Size = New System.Drawing.Size(140, 20)
        Me.RadioButton2.Text = "Verticale"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(6, 43)
        Me.RadioButton3.Size = New System.Drawing.Size(140, 20)
        Me.RadioButton3.Text = "Autre (cliquer)"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(150, 43)
        Me.RadioButton4.Size = New System.Drawing.Size(140, 20)
        Me.RadioButton4.Text = "Inconnue"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton6)
        Me.GroupBox2.Controls.Add(Me.RadioButton7)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 88)
        Me.GroupBox2.Size = New System.Drawing.Size(300, 70)
        Me.GroupBox2.Text = "Vitesse"
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton6.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton6.Text = "Inconnue"
        '
        'RadioButton7
        '
        Me.RadioButton7.Location = New System.Drawing.Point(6, 43)
        Me.RadioButton7.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton7.Text = "Connue (m.s-1)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(112, 42)
        Me.TextBox1.Size = New System.Drawing.Size(80, 20)
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(200, 43)
        Me.CheckBox1.Size = New System.Drawing.Size(95, 20)
        Me.CheckBox1.Text = "Sens inverse"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton5)
        Me.GroupBox3.Controls.Add(Me.RadioButton8)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 164)
        Me.GroupBox3.Size = New System.Drawing.Size(300, 46)
        Me.GroupBox3.Text = "Centre de rotation"
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton5.Size = New System.Drawing.Size(140, 20)
        Me.RadioButton5.Text = "Oui"
        '
        'RadioButton8
        '
        Me.RadioButton8.Location = New System.Drawing.Point(150, 19)
        Me.RadioButton8.Size = New System.Drawing.Size(140, 20)
        Me.RadioButton8.Text = "Non"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(12, 216)
        Me.TextBox2.Size = New System.Drawing.Size(300, 20)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(237, 242)
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.Text = "Valider"
        '
        'Form2
        '
        Me.AcceptButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(324, 277)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
