''' <summary>Analysing the data set and the result.</summary>
Public Class Analyse

    ''' <summary>
    ''' Builds a Form1.Coord straight from two integers, so a test can set a point's Pt2 without
    ''' drawing it with the mouse.
    ''' </summary>
    Private Shared Function Point(ByVal x As Integer, ByVal y As Integer) As Global.CineGraph.Form1.Coord
        Return New Global.CineGraph.Form1.Coord With {.x = x, .y = y}
    End Function

    <Fact>
    Public Sub UnCentreOuUneVitesseEtUneDirectionSontResolublesDeuxVitessesNon()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100), New Point(300, 100))
                         ' First case: point 1 alone, marked as the centre of rotation, which the
                         ' first expected message reports as resolvable.
                         f.Trace(1).centrerota = True
                         f.AnalyserLeBilanToolStripMenuItem.PerformClick()
                         ' Second case: the centre is removed, point 1 gets a direction and a
                         ' known speed, and point 2 only a direction.
                         f.Trace(1).centrerota = False
                         f.Trace(1).Dir = True
                         f.Trace(1).Pt2 = Point(200, 150)
                         f.Trace(1).IntensiteC = True
                         f.Trace(2).Dir = True
                         f.Trace(2).Pt2 = Point(350, 200)
                         f.AnalyserLeBilanToolStripMenuItem.PerformClick()
                         ' Third case: the same set with point 2's speed known as well, which the
                         ' third message reports as not resolvable.
                         f.Trace(2).IntensiteC = True
                         f.AnalyserLeBilanToolStripMenuItem.PerformClick()
                         ' Placer cleared Messages, so the list holds exactly the three results,
                         ' in the order of the three clicks, each with its leading space.
                         Assert.Equal({" Système résoluble.", " Système résoluble.", " Système non résoluble."}, Ecran.Messages)
                     End Sub)
    End Sub

    ''' <summary>
    ''' A solid turning about point 1 (100, 100): point 2 at 40 px has a known speed of 2 m.s-1,
    ''' point 3 at 100 px is associated with a drawn vector of 4.5 m.s-1.
    ''' </summary>
    Public Shared Sub Solide(ByVal f As Global.CineGraph.Form1)
        Ecran.Placer(f, New Point(100, 100), New Point(140, 100), New Point(200, 100))
        f.Trace(1).centrerota = True
        With f.Trace(2)
            .Dir = True
            ' Pt2 straight above point 2 makes its direction vertical, square to its radius from
            ' point 1.
            .Pt2 = Point(140, 50)
            .IntensiteC = True
            .Intensite = 2
        End With
        f.ListeResult(2).connu = True
        f.ListeResult(2).index = 2
        f.Button4.PerformClick()
        f.TextBox1.Text = "4.5"
        f.Button6.PerformClick()
        ' After Button4, the value 4.5 typed and Button6, these two clicks lay the drawn vector
        ' from (200, 100), point 3's place, straight up to (200, 40).
        Ecran.Clic(f, 200, 100)
        Ecran.Clic(f, 200, 40)
        ' Index 1 ties point 3 to that first drawn vector by hand.
        f.ListeResult(3).index = 1
    End Sub

    <Fact>
    Public Sub UneVitesseConnueHorizontaleDonneAussiLeCentre()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         ' Turning about (100, 100), not drawn: point 1 above it moves horizontally at
                         ' 2 m.s-1, point 2 at 100 px on its right moves vertically.
                         Ecran.Placer(f, New Point(100, 60), New Point(200, 100))
                         With f.Trace(1)
                             .Dir = True
                             ' Pt2 at the same height makes point 1's direction horizontal; point
                             ' 2's Pt2 is straight above it, so its direction is vertical.
                             .Pt2 = Point(150, 60)
                             .IntensiteC = True
                             .Intensite = 2
                         End With
                         f.ListeResult(1).connu = True
                         f.ListeResult(1).index = 1
                         f.Trace(2).Dir = True
                         f.Trace(2).Pt2 = Point(200, 40)
                         f.AnalyserLeRésultatToolStripMenuItem.PerformClick()
                         ' The lines square to the two directions, x = 100 through point 1 and y =
                         ' 100 through point 2, cross at (100, 100); at 40 px and 100 px from it,
                         ' 2 × 100 / 40 gives the expected 5.
                         Assert.Equal("5", f.ModuleTheo(2))
                     End Sub)
    End Sub

    <Fact>
    Public Sub LeResultatDonneLaVitesseTheoriqueEtLErreur()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Solide(f)
                         f.AnalyserLeRésultatToolStripMenuItem.PerformClick()
                         ' 2 m.s-1 at 40 px from the centre gives 5 m.s-1 at 100 px; 4.5 is 10 % off.
                         Assert.Equal("5", f.ModuleTheo(3))
                         ' Single also requires that the analysis showed exactly one message box
                         ' after Placer cleared the list.
                         Assert.Equal("     Erreur relative : 10 %", Ecran.Messages.Single())
                     End Sub)
    End Sub
End Class
