''' <summary>
''' Déblocage du mode prof : seul le mot de passe de My.Settings.mdp met Form1.ModeProf à True.
''' </summary>
Public Class Form5

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = My.Settings.mdp Then
            Form1.ModeProf = True
            Me.Hide()
        Else
            MsgBox("Mot de passe incorrect.", MsgBoxStyle.Critical)
        End If
        TextBox1.Text = ""
    End Sub

    Private Sub Form5_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        If e.Cancel Then Me.Hide()
    End Sub
End Class
