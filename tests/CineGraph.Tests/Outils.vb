''' <summary>The construction traces of Form1's tool buttons, and the scale.</summary>
Public Class Outils

    <Fact>
    Public Sub PointLibreDroiteEtPerpendiculaire()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         f.Button2.PerformClick()
                         ' Button2 followed by one click makes a free point, TraceCompl(1) of type
                         ' 1, named P.1.
                         Ecran.Clic(f, 50, 300)
                         f.Button5.PerformClick()
                         Ecran.Clic(f, 100, 300)
                         ' Button5 takes two clicks, start and end, to make line L.2 of type 2
                         ' from (100, 300) to (200, 300).
                         Ecran.Clic(f, 200, 300)
                         f.Button3.PerformClick()
                         ' The click lands one pixel off L.2's start, yet the perpendicular L.3
                         ' starts exactly at (100, 300).
                         Ecran.Clic(f, 101, 301)
                         Assert.Equal({1, 2, 2}, {f.TraceCompl(1).type, f.TraceCompl(2).type, f.TraceCompl(3).type})
                         Assert.Equal(New Point(200, 300), New Point(f.TraceCompl(2).Pt2.x, f.TraceCompl(2).Pt2.y))
                         ' A quarter turn of L.2 about its start.
                         Assert.Equal(New Point(100, 300), New Point(f.TraceCompl(3).coords.x, f.TraceCompl(3).coords.y))
                         ' L.2 runs 100 px to the right; turned a quarter about (100, 300) it runs
                         ' 100 px up, because screen y grows downward, ending at (100, 200).
                         Assert.Equal(New Point(100, 200), New Point(f.TraceCompl(3).Pt2.x, f.TraceCompl(3).Pt2.y))
                         ' The construction nodes under node 3 keep the order in which the
                         ' constructions were made.
                         Assert.Equal({"P.1", "L.2", "L.3"}, f.TreeView1.Nodes(3).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                         Assert.Equal(f.Etat0, f.ToolStripStatusLabel1.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub VecteurDeModuleSaisiEtModuleNonNumeriqueRefuse()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         f.Button4.PerformClick()
                         Assert.True(f.GroupBox3.Visible)
                         f.TextBox1.Text = "x"
                         ' Non-numeric text is cleared as soon as it is typed, so the box is empty
                         ' before Button6 is pressed.
                         Assert.Equal("", f.TextBox1.Text)
                         f.Button6.PerformClick()
                         Assert.True(f.GroupBox3.Visible)
                         ' Validating the empty box leaves GroupBox3 open, writes "0" into it and
                         ' puts the status back to Etat0, so a second Button4 is needed.
                         Assert.Equal("0", f.TextBox1.Text)
                         Assert.Equal(f.Etat0, f.ToolStripStatusLabel1.Text)
                         f.Button4.PerformClick()
                         f.TextBox1.Text = "2.5"
                         ' With a numeric value GroupBox3 closes, and the next two clicks draw the
                         ' vector with that intensity, 2.5.
                         f.Button6.PerformClick()
                         Assert.False(f.GroupBox3.Visible)
                         Ecran.Clic(f, 100, 300)
                         Ecran.Clic(f, 200, 300)
                         ' The two clicks make one construction, a vector of type 4 named V.1.
                         Assert.Equal(1, f.compteurTC)
                         Assert.Equal(4, f.TraceCompl(1).type)
                         Assert.Equal(2.5F, f.TraceCompl(1).Intensite)
                         Assert.Equal("V.1", f.TreeView1.Nodes(3).Nodes(0).Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub VecteurParSaLongueurEtSaCopie()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         f.Button8.PerformClick()
                         Ecran.Clic(f, 100, 300)
                         ' 30 px across and 40 px down give a 50 px vector: 50 × 3000 / 1000^1.5 ≈
                         ' 4.743.
                         Ecran.Clic(f, 130, 340)
                         ' 50 px long, at 3000 / 1000^1.5 each.
                         Assert.Equal(50 * 3000 / 1000 ^ 1.5, f.TraceCompl(1).Intensite, 4)
                         f.Button7.PerformClick()
                         ' A single click with Button7 copies V.1 moved by (10, 10): start (110,
                         ' 310), end (140, 350), and the same intensity.
                         Ecran.Clic(f, 100, 300)
                         With f.TraceCompl(2)
                             Assert.Equal(4, .type)
                             Assert.Equal(New Point(110, 310), New Point(.coords.x, .coords.y))
                             Assert.Equal(New Point(140, 350), New Point(.Pt2.x, .Pt2.y))
                             Assert.Equal(f.TraceCompl(1).Intensite, .Intensite)
                         End With
                         Assert.Equal({"V.1", "V.2"}, f.TreeView1.Nodes(3).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                     End Sub)
    End Sub

    <Fact>
    Public Sub CercleEtSonRayon()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         f.Button11.PerformClick()
                         Ecran.Clic(f, 100, 300)
                         ' The two clicks give the centre (100, 300) and a point on the circle
                         ' (130, 340), a radius of 50 px, and make two constructions, checked
                         ' below.
                         Ecran.Clic(f, 130, 340)
                         Assert.Equal({2, 3}, {f.TraceCompl(1).type, f.TraceCompl(2).type})
                         Assert.Equal(New Point(100, 300), New Point(f.TraceCompl(2).coords.x, f.TraceCompl(2).coords.y))
                         Assert.Equal(New Point(130, 340), New Point(f.TraceCompl(2).Pt2.x, f.TraceCompl(2).Pt2.y))
                         Assert.Equal(New Point(130, 340), New Point(f.TraceCompl(1).coords.x, f.TraceCompl(1).coords.y))
                         ' The radius line L.1 runs the other way, from the point on the circle
                         ' back to the centre.
                         Assert.Equal(New Point(100, 300), New Point(f.TraceCompl(1).Pt2.x, f.TraceCompl(1).Pt2.y))
                         Assert.Equal({"L.1", "C.2"}, f.TreeView1.Nodes(3).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                     End Sub)
    End Sub

    <Fact>
    Public Sub LeDoubleClicSurUnTraceChangeSaCouleur()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         f.Button2.PerformClick()
                         Ecran.Clic(f, 50, 300)
                         f.ColorDialog1.Color = Color.Red
                         ' The colour is preset to red and OK is pressed automatically, so the
                         ' double-click on P.1 at (50, 300) takes red without a blocking dialog.
                         Ecran.Quand(Function(x) x.Text = "Color", Sub(x) Ecran.Bouton(x, "OK").PerformClick())
                         Ecran.Souris(f, "OnMouseDoubleClick", 50, 300)
                         Assert.Equal(Color.Red.ToArgb(), f.TraceCompl(1).coul.Color.ToArgb())
                     End Sub)
    End Sub

    <Fact>
    Public Sub TrackBar2DonneLEchelleLogarithmiqueDesFleches()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100))
                         f.Trace(1).Dir = True
                         f.Trace(1).Pt2 = New Global.CineGraph.Form1.Coord With {.x = 200, .y = 100}
                         f.Trace(1).IntensiteC = True
                         ' Point 1 at (100, 100) gets a direction toward (200, 100) and an
                         ' intensity of 30, so its arrow tip depends only on the scale.
                         f.Trace(1).Intensite = 30
                         f.TrackBar2.Value = 20
                         Ecran.Declencher(f.TrackBar2, "OnScroll", EventArgs.Empty)
                         ' Moving TrackBar2 to 20 sets TrackBar1 to 100, and with 100^1.5 = 1000
                         ' the arrow is 30 × 1000 / 3000 = 10 px long, so the tip goes from 100 to
                         ' 110.
                         Assert.Equal(100, f.TrackBar1.Value)
                         ' 30 m.s-1 at 100^1.5 / 3000 px each: 10 px.
                         Assert.Equal(110, f.Trace(1).PtExt.x)
                     End Sub)
    End Sub
End Class
