''' <summary>Teacher mode: unlocking, the password, the comparison and the correction.</summary>
Public Class Prof

    Public Shared Sub Debloquer(ByVal f As Global.CineGraph.Form1, ByVal mdp As String)
        ' Opens Form5 through the menu, types mdp and validates; the other test classes use this
        ' to enter teacher mode.
        f.DébloquerToolStripMenuItem.PerformClick()
        Dim d = Global.CineGraph.My.MyProject.Forms.Form5
        d.TextBox1.Text = mdp
        d.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub SeulLeBonMotDePasseOuvreLesActionsDuProf()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Analyse.Solide(f)
                         f.CorrigerLeBAMEToolStripMenuItem.PerformClick()
                         ' Without teacher mode the correction shows only this warning and opens
                         ' Form5, checked next.
                         Assert.Equal({"Attention pour effectuer cette action il faut débloquer le mode prof."}, Ecran.Messages)
                         Dim d = Global.CineGraph.My.MyProject.Forms.Form5
                         Assert.True(d.Visible)
                         Debloquer(f, Global.CineGraph.My.MySettings.Default.mdp & "x")
                         Assert.False(f.ModeProf)
                         ' The correct password with an extra "x" leaves ModeProf off, and the
                         ' rejection message is the last one shown.
                         Assert.Equal("Mot de passe incorrect.", Ecran.Messages.Last())
                         Debloquer(f, Global.CineGraph.My.MySettings.Default.mdp)
                         Assert.True(f.ModeProf)
                         Assert.False(d.Visible)
                         ' The correction: each unknown point's theoretical speed and its error.
                         f.CorrigerLeBAMEToolStripMenuItem.PerformClick()
                         ' Only the final line, for point 3, is checked, so the lines for other
                         ' points can change without failing this test.
                         Assert.EndsWith(vbNewLine & "Vitesse 3 = 5 m.s-1 soit 10 % d'erreur", Ecran.Messages.Last())
                     End Sub)
    End Sub

    <Fact>
    Public Sub LeNouveauMotDePasseDebloqueEtLAncienPlus()
        ' The saved password is global, and other tests unlock with it, so it is kept here and
        ' restored in Finally even if an assertion fails.
        Dim ancien = Global.CineGraph.My.MySettings.Default.mdp
        Try
            Ecran.Lancer(Sub()
                             Dim f = Ecran.Principal()
                             Debloquer(f, ancien)
                             Dim saisie = "annule"
                             ' The handler reads saisie each time the dialog opens, so changing
                             ' saisie later decides between Cancel and OK for the next menu click.
                             Ecran.Quand(Function(x) x Is Global.CineGraph.My.MyProject.Forms.Dialog1,
                                         Sub(x)
                                             Dim d = CType(x, Global.CineGraph.Dialog1)
                                             d.TextBox1.Text = saisie
                                             If saisie = "annule" Then d.Cancel_Button.PerformClick() Else d.OK_Button.PerformClick()
                                         End Sub)
                             f.ChangerLeMotDePasseToolStripMenuItem.PerformClick()
                             ' Cancelling the dialog must leave the saved password as it was.
                             Assert.Equal(ancien, Global.CineGraph.My.MySettings.Default.mdp)
                             saisie = "nouveau"
                             f.ChangerLeMotDePasseToolStripMenuItem.PerformClick()
                             Assert.Equal("nouveau", Global.CineGraph.My.MySettings.Default.mdp)
                         End Sub)
            ' A second session shows that the changed setting still applies: the old password no
            ' longer unlocks and the new one does.
            Ecran.Lancer(Sub()
                             Dim f = Ecran.Principal()
                             Debloquer(f, ancien)
                             Assert.False(f.ModeProf)
                             Debloquer(f, "nouveau")
                             Assert.True(f.ModeProf)
                         End Sub)
        Finally
            Global.CineGraph.My.MySettings.Default.mdp = ancien
        End Try
    End Sub

    <Fact>
    Public Sub LaComparaisonAvecUnFichierDeReferenceDonneSonRapport()
        Dim reference = Ecran.Temporaire()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Analyse.Solide(f)
                         f.TraceCompl(1).Intensite = 5
                         f.Trace(2).Coords.x = 160
                         ' The reference holds point 2 at x 160 and an intensity of 5; the view is
                         ' then changed to 140 and 4.7 to give differences.
                         f.SaveXML(reference)
                         f.Trace(2).Coords.x = 140
                         f.TraceCompl(1).Intensite = 4.7
                         f.ComparerToolStripMenuItem.PerformClick()
                         ' Before teacher mode is unlocked, Comparer shows exactly one message and
                         ' no report.
                         Assert.Equal(1, Ecran.Messages.Count)
                         Debloquer(f, Global.CineGraph.My.MySettings.Default.mdp)
                         Ecran.Fichier(reference)
                         f.ComparerToolStripMenuItem.PerformClick()
                         f.ComparerLeCorrToolStripMenuItem.PerformClick()
                         Dim rapport = Ecran.Messages.Last()
                         Assert.StartsWith("Rapport :", rapport)
                         ' Point 2, 20 px away from its reference position, is counted as one
                         ' misplaced point.
                         Assert.Contains("1 point(s) mal(s) placé(s).", rapport)
                         ' The misplaced point is not compared with another one.
                         Assert.DoesNotContain("mal(s) défini(s)", rapport)
                         Assert.Contains("Le bilan cinématique du document analysé devait donner comme résultats :", rapport)
                     End Sub)
        IO.File.Delete(reference)
    End Sub

    <Fact>
    Public Sub LaReferenceSuitLaVueMemeAvecUnPointDePlusEtUnFichierIllisibleEstSignale()
        Dim reference = Ecran.Temporaire()
        Dim abime = Ecran.Temporaire()
        ' The XML is cut off after its opening tags, so Comparer cannot read it.
        IO.File.WriteAllText(abime, "<CineGraph><BAME>")
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100), New Point(140, 100), New Point(200, 100))
                         ' The reference is saved with the horizontal scroll at 530, while the
                         ' second session keeps its default scroll.
                         Global.CineGraph.My.MyProject.Forms.Form8.HScrollBar1.Value = 530
                         f.SaveXML(reference)
                     End Sub)
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(70, 100), New Point(110, 100))
                         Debloquer(f, Global.CineGraph.My.MySettings.Default.mdp)
                         Ecran.Fichier(reference)
                         f.ComparerToolStripMenuItem.PerformClick()
                         ' Saved with the photo 30 px further right: all three of its points follow.
                         Assert.Equal({70, 110, 170}, {f.TraceC(1).Coords.x, f.TraceC(2).Coords.x, f.TraceC(3).Coords.x})
                         Ecran.Fichier(abime)
                         f.ComparerToolStripMenuItem.PerformClick()
                         ' An unreadable reference file ends with this single message as the last
                         ' one shown.
                         Assert.Equal("Problème d'ouverture du script.", Ecran.Messages.Last())
                     End Sub)
        ' Both temporary files are deleted only after both sessions have returned.
        IO.File.Delete(reference)
        IO.File.Delete(abime)
    End Sub
End Class
