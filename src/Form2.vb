''' <summary>
''' Détail du point Tag de Form1 : direction, vitesse connue et son sens, centre de rotation,
''' commentaire. InitForm2 (Form1.Outils.vb) remplit la fenêtre, Valider écrit les choix dans
''' Form1.Trace(Tag) et Form1.ListeResult(Tag).
''' </summary>
Public Class Form2

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim n As Integer = CInt(Me.Tag)
        With Form1.Trace(n)
            ' A direction newly put on an axis gets its Pt2 100 px to the right of, or above, the
            ' point; one already on that axis keeps its side, which gives the arrow's sense.
            ' "Autre" keeps the Pt2 given by the click (Form1.Etat4).
            If RadioButton1.Checked AndAlso Not (.Dir AndAlso .Pt2.y = .Coords.y AndAlso .Pt2.x <> .Coords.x) Then
                .Pt2.x = .Coords.x + 100
                .Pt2.y = .Coords.y
            ElseIf RadioButton2.Checked AndAlso Not (.Dir AndAlso .Pt2.x = .Coords.x AndAlso .Pt2.y <> .Coords.y) Then
                .Pt2.x = .Coords.x
                .Pt2.y = .Coords.y - 100
            End If
            .Dir = Not RadioButton4.Checked
            .IntensiteC = RadioButton7.Checked
            .Intensite = If(RadioButton7.Checked AndAlso TextBox1.Text <> "", CSng(TextBox1.Text), 0)
            .Sens = CheckBox1.Checked
            .centrerota = RadioButton5.Checked
            .Commentaire = TextBox2.Text
        End With
        ' A known speed is its own result (InitForm3, comparaison and CorrectionAuto read
        ' Trace(index)); an unknown one waits for a vector given through Form3.
        With Form1.ListeResult(n)
            If RadioButton7.Checked Then
                .connu = True
                .index = n
            ElseIf .connu Then
                .connu = False
                .index = 0
            End If
        End With
        Form1.majgraph()
        Me.Hide()
    End Sub

    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        ' The window gives way to the drawing: Pt2 follows the mouse until the next click
        ' (Form1_MouseMove and Form1_MouseDown in Etat4), which shows this window again.
        Form1.Trace(CInt(Me.Tag)).Dir = True
        Form1.ToolStripStatusLabel1.Text = Form1.Etat4
        Me.Hide()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Same rule as Form1.TextBox1: the last character is dropped until the text is a number.
        If Len(Me.TextBox1.Text) > 0 AndAlso IsNumeric(Me.TextBox1.Text) = False Then Me.TextBox1.Text = Microsoft.VisualBasic.Left(Me.TextBox1.Text, Len(Me.TextBox1.Text) - 1)
    End Sub

    Private Sub Form2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then CheckBox1.Checked = Form1.Trace(CInt(Me.Tag)).Sens
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing only hides the window, so Form1 keeps using the same default instance.
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        If e.Cancel Then Me.Hide()
    End Sub
End Class
