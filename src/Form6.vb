''' <summary>
''' Options d'impression lues par Form1.PrintDocument1_PrintPage : CheckBox1 imprime l'image et
''' le tracé, CheckBox3 (mode prof) joint la comparaison.
''' </summary>
Public Class Form6

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.impression()
    End Sub
End Class
