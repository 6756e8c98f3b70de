''' <summary>
''' Starts the program the way it runs in use, through My.Application, and checks what its main
''' window shows first. An Application.Idle handler reads the tree's root texts and the status text
''' once the window is up, then closes it. Closing it ends Run, so the asserts can run back on the
''' test thread.
''' </summary>
Public Class Demarrage

    <Fact>
    Public Sub LeDemarrageOuvreLaFenetrePrincipale()
        ' The start as the program runs it: My.Application creates Form1 as its main form.
        Dim racines As String() = Nothing, etat As String = Nothing
        Ecran.Lancer(Sub()
                         Dim programme = Global.CineGraph.My.MyProject.Application
                         Dim inactif As EventHandler = Sub()
                                                           Dim f = CType(Application.OpenForms(0), Global.CineGraph.Form1)
                                                           ' Idle comes again and again, so this guard makes
                                                           ' the reading and the Close happen on the first idle
                                                           ' only.
                                                           If racines Is Nothing Then
                                                               racines = f.TreeView1.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
                                                               etat = f.ToolStripStatusLabel1.Text
                                                               f.Close()
                                                           End If
                                                       End Sub
                         AddHandler Application.Idle, inactif
                         programme.Run({})
                         RemoveHandler Application.Idle, inactif
                     End Sub)
        Assert.Equal({"Image du système", "Bilan des vitesses", "Résolution", "Tracés complémentaires"}, racines)
        Assert.Equal("En attente de commande", etat)
    End Sub
End Class
