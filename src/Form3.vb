''' <summary>
''' Résultat du point Tag de Form1, rempli par InitForm3 (Form1.Outils.vb). Button1 associe un
''' vecteur tracé : le clic suivant sur un vecteur (Form1_MouseClick en Etat17) le lie au point.
''' </summary>
Public Class Form3

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.ToolStripStatusLabel1.Text = Form1.Etat17
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' AssoVAM waits for this window to be hidden before it goes on to the next point.
        Me.Hide()
    End Sub

    Private Sub Form3_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        If e.Cancel Then Me.Hide()
    End Sub
End Class
