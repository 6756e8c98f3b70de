''' <summary>New, save as XML and open XML.</summary>
Public Class Fichiers

    ''' <summary>
    ''' Builds a small study: two points, point 1 with every property set, and one complementary
    ''' drawing from (300, 300) to (330, 340) that point 2 is tied to.
    ''' </summary>
    Private Shared Sub Etude(ByVal f As Global.CineGraph.Form1)
        Ecran.Placer(f, New Point(100, 100), New Point(200, 150))
        With f.Trace(1)
            .Dir = True
            .Pt2 = New Global.CineGraph.Form1.Coord With {.x = 100, .y = 40}
            .IntensiteC = True
            .Intensite = 2.5
            .Sens = True
            .Commentaire = "manivelle"
        End With
        f.ListeResult(1).connu = True
        f.ListeResult(1).index = 1
        ' Button8 followed by two clicks lays the drawing; the reopened file later gives its type
        ' as 4 and its Pt2 as the second click.
        f.Button8.PerformClick()
        Ecran.Clic(f, 300, 300)
        Ecran.Clic(f, 330, 340)
        f.ListeResult(2).index = 1
    End Sub

    <Fact>
    Public Sub EnregistrerNouveauPuisOuvrirRendLaMemeEtude()
        Dim chemin = Ecran.Temporaire()
        Dim photo = Image.Photo()
        Dim rose = Color.FromArgb(255, 128, 128)    ' a colour with no name
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         ' Each Fichier call queues the answer to the next file dialog; this first
                         ' one is for the image loaded by the next line.
                         Ecran.Fichier(photo)
                         f.ChargerUneImageToolStripMenuItem.PerformClick()
                         Etude(f)
                         f.TraceCompl(1).coul = New Pen(rose, 1)
                         f.TrackBar1.Value = 500
                         Ecran.Fichier(chemin)
                         f.EnregistrerToolStripMenuItem.PerformClick()
                         ' Yes answers the message box that New shows, and the study is dropped,
                         ' as compteurPT falling to 0 shows.
                         Ecran.Reponse = DialogResult.Yes
                         f.NouveuToolStripMenuItem.PerformClick()
                         Assert.Equal(0, f.compteurPT)
                         Ecran.Fichier(Nothing)    ' a cancelled save leaves the saved study as it is
                         f.EnregistrerToolStripMenuItem.PerformClick()
                         ' The empty study stays after the cancelled save: no complementary
                         ' drawing and no node under "Bilan des vitesses".
                         Assert.Equal(0, f.compteurTC)
                         Assert.Equal(0, f.TreeView1.Nodes(1).Nodes.Count)
                         ' Open takes the study path first; the Nothing queued next would only be
                         ' used if Open showed an image dialog.
                         Ecran.Fichier(chemin)
                         Ecran.Fichier(Nothing)    ' cancels the image dialog, which must not come
                         f.OuvrirToolStripMenuItem.PerformClick()
                         ' The background image comes back as the same path, and the first node
                         ' under "Image du système" reads "image récupérée".
                         Assert.Equal(photo, f.Trace(0).ImageFond)
                         Assert.Equal("image récupérée", f.TreeView1.Nodes(0).FirstNode.Text)
                         ' Compared by ARGB value, so a colour without a name must still come
                         ' back.
                         Assert.Equal(rose.ToArgb(), f.TraceCompl(1).coul.Color.ToArgb())
                         Assert.Equal(2, f.compteurPT)
                         Assert.Equal(1, f.compteurTC)
                         With f.Trace(1)
                             ' Coordinates come back as whole pixels, and the flags, the speed 2.5
                             ' and the comment as set in Etude.
                             Assert.Equal({100, 100, 100, 40}, {.Coords.x, .Coords.y, .Pt2.x, .Pt2.y})
                             Assert.True(.Dir And .IntensiteC And .Sens)
                             Assert.Equal(2.5F, .Intensite)
                             Assert.Equal("manivelle", .Commentaire)
                         End With
                         Assert.Equal(New Point(200, 150), New Point(f.Trace(2).Coords.x, f.Trace(2).Coords.y))
                         ' Only point 1 was marked known, yet both results keep index 1, point 2's
                         ' from its tie to the drawing.
                         Assert.Equal({True, False}, {f.ListeResult(1).connu, f.ListeResult(2).connu})
                         Assert.Equal({1, 1}, {f.ListeResult(1).index, f.ListeResult(2).index})
                         Assert.Equal(4, f.TraceCompl(1).type)
                         Assert.Equal(New Point(330, 340), New Point(f.TraceCompl(1).Pt2.x, f.TraceCompl(1).Pt2.y))
                         Assert.Equal(500, f.TrackBar1.Value)
                         ' The rebuilt tree lists the points under "Bilan des vitesses", the
                         ' results under "Résolution" and the drawing under "Tracés
                         ' complémentaires".
                         Assert.Equal({"1", "2"}, f.TreeView1.Nodes(1).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                         Assert.Equal({"PointDonne.1", "PointDonne.2"}, f.TreeView1.Nodes(2).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                         Assert.Equal("V.1", f.TreeView1.Nodes(3).Nodes(0).Text)
                     End Sub)
        ' The temporary files are removed on the test thread, after Lancer has disposed every
        ' window.
        IO.File.Delete(chemin)
        IO.File.Delete(photo)
    End Sub

    <Fact>
    Public Sub UnFichierDontLaRacineNEstPasCineGraphOuIllisibleEstRefuse()
        Dim chemin = Ecran.Temporaire()
        ' First a well-formed file whose root is not CineGraph, then one cut off mid-element that
        ' cannot be parsed.
        IO.File.WriteAllText(chemin, "<Autre><BAME/></Autre>")
        Dim abime = Ecran.Temporaire()
        IO.File.WriteAllText(abime, "<CineGraph><BAME>")
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Etude(f)
                         ' Yes answers any question Open asks before replacing the current study.
                         Ecran.Reponse = DialogResult.Yes
                         Ecran.Fichier(chemin)
                         f.OuvrirToolStripMenuItem.PerformClick()
                         ' Contains, because other messages of the same run may come before the
                         ' refusal.
                         Assert.Contains("Fichier xml non compatible.", Ecran.Messages)
                         Ecran.Fichier(abime)
                         f.OuvrirToolStripMenuItem.PerformClick()
                         Assert.Equal("Problème d'ouverture du script.", Ecran.Messages.Last())
                         ' After both refusals, the study built by Etude is still there unchanged.
                         Assert.Equal(2, f.compteurPT)
                         Assert.Equal(1, f.compteurTC)
                         Assert.Equal("manivelle", f.Trace(1).Commentaire)
                     End Sub)
        IO.File.Delete(chemin)
        IO.File.Delete(abime)
    End Sub
End Class
