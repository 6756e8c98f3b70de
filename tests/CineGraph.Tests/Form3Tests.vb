''' <summary>Form3: the result of a point and its association with a drawn vector.</summary>
Public Class Form3Tests

    <Fact>
    Public Sub LeNoeudDeResolutionOuvreForm3QuiAssocieLeVecteurClique()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100))
                         ' Button8 and two clicks lay drawing V.1 from (300, 300) to (330, 340)
                         ' before the result node is opened.
                         f.Button8.PerformClick()
                         Ecran.Clic(f, 300, 300)
                         Ecran.Clic(f, 330, 340)
                         Ecran.Noeud(f, "PointDonne.1")
                         Dim r = Global.CineGraph.My.MyProject.Forms.Form3
                         Assert.True(r.Visible)
                         ' The window's Tag holds the number of the point it shows.
                         Assert.Equal(1, CInt(r.Tag))
                         Assert.Equal("Vecteur associé non défini", r.Label1.Text)
                         ' Button1 puts Etat17 in the status bar, whose text is checked next; the
                         ' click that follows picks the vector.
                         r.Button1.PerformClick()
                         Assert.Equal("Choisir un vecteur à associer", f.ToolStripStatusLabel1.Text)
                         ' A click one pixel off the vector's start still picks it, tying point 1
                         ' to drawing 1.
                         Ecran.Clic(f, 301, 299)
                         Assert.Equal(1, f.ListeResult(1).index)
                         Assert.Equal("V.1", r.Label2.Text)
                         Assert.Equal(f.TraceCompl(1).Intensite & " m.s-1", r.Label3.Text)
                         r.Button2.PerformClick()
                         Assert.False(r.Visible)
                     End Sub)
    End Sub

    <Fact>
    Public Sub AssocierParcourtChaquePointInconnuSaufLesConnusEtLesCentres()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100), New Point(200, 100), New Point(300, 100), New Point(400, 100))
                         ' Point 2 as a centre and point 3 as known are the two that Associer must
                         ' skip.
                         f.Trace(2).centrerota = True
                         f.ListeResult(3).connu = True
                         ' Two drawings from x = 100 to 150, V.1 at y = 300 and V.2 at y = 400.
                         For Each y In {300, 400}
                             f.Button8.PerformClick()
                             Ecran.Clic(f, 100, y)
                             Ecran.Clic(f, 150, y)
                         Next
                         Dim vus As New List(Of Integer)
                         ' Answers each Form3 as Associer shows it: notes its point, picks a
                         ' vector and hides it so that Associer goes on.
                         Ecran.Quand(Function(x) x Is Global.CineGraph.My.MyProject.Forms.Form3,
                                     Sub(x)
                                         Dim r = CType(x, Global.CineGraph.Form3)
                                         vus.Add(CInt(r.Tag))
                                         r.Button1.PerformClick()
                                         ' The first point shown gets V.1, the second V.2.
                                         Ecran.Clic(f, 100, If(vus.Count = 1, 300, 400))
                                         r.Button2.PerformClick()
                                     End Sub)
                         f.AssocierToolStripMenuItem.PerformClick()
                         ' Only points 1 and 4 were offered, in that order.
                         Assert.Equal({1, 4}, vus)
                         Assert.Equal(1, f.ListeResult(1).index)
                         Assert.Equal(2, f.ListeResult(4).index)
                     End Sub)
    End Sub
End Class
