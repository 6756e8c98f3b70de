''' <summary>The points of the solid: placing, selecting, dragging and deleting them.</summary>
Public Class Points

    <Fact>
    Public Sub LesClicsGauchesPlacentDixPointsAuPlusEtLeClicDroitTermine()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Noeud(f, "Bilan des vitesses")
                         ' Choosing this node switches the form to placing points, as the status
                         ' text shows.
                         Assert.Equal("Localiser un point particulier", f.ToolStripStatusLabel1.Text)
                         For i = 1 To 11
                             ' Eleven clicks at (40 × i, 100 + 10 × i), but only ten are kept: the
                             ' tenth at (400, 200) is Trace(10), and the eleventh at (440, 210) is
                             ' dropped.
                             Ecran.Clic(f, 40 * i, 100 + 10 * i)
                         Next
                         Assert.Equal(10, f.compteurPT)
                         Assert.Equal(400, f.Trace(10).Coords.x)
                         Assert.Equal(200, f.Trace(10).Coords.y)
                         Assert.Equal(10, f.TreeView1.Nodes(1).Nodes.Count)
                         ' Each point adds one child under node 1 and one entry named PointDonne.n
                         ' under node 2.
                         Assert.Equal("PointDonne.10", f.TreeView1.Nodes(2).LastNode.Text)
                         ' The right click ends point placing; the left click after it must not
                         ' add an eleventh point.
                         Ecran.Clic(f, 700, 600, MouseButtons.Right)
                         Assert.Equal(f.Etat0, f.ToolStripStatusLabel1.Text)
                         Ecran.Clic(f, 700, 500)
                         Assert.Equal(10, f.compteurPT)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SupprimerUnPointDansLArbreGardeLaNumerotationContinue()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100), New Point(200, 100), New Point(300, 100))
                         ' Dir is set on slot 3 so that the point later put back into that slot
                         ' can show whether the flag was reset.
                         f.Trace(3).Dir = True
                         f.TreeView1.SelectedNode = f.TreeView1.Nodes(1).Nodes(1)
                         Ecran.Reponse = DialogResult.No
                         ' With the No answer the Delete key keeps all three points.
                         Ecran.Declencher(f.TreeView1, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                         Assert.Equal(3, f.compteurPT)
                         Ecran.Reponse = DialogResult.Yes
                         Ecran.Declencher(f.TreeView1, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                         Assert.Equal(2, f.compteurPT)
                         ' After point 2 is removed, the third point moves down into Trace(2), and
                         ' both lists of nodes are renamed to keep 1, 2 with no gap.
                         Assert.Equal(300, f.Trace(2).Coords.x)
                         Assert.Equal({"1", "2"}, f.TreeView1.Nodes(1).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                         Assert.Equal({"PointDonne.1", "PointDonne.2"}, f.TreeView1.Nodes(2).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                         ' A point placed in the freed slot starts blank.
                         Ecran.Placer(f, New Point(400, 100))
                         Assert.False(f.Trace(3).Dir)
                     End Sub)
    End Sub

    <Fact>
    Public Sub LeClicDroitSupprimeUnPointOuUnTraceApresConfirmation()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100), New Point(200, 100))
                         For Each x In {100, 300, 400}
                             f.Button2.PerformClick()
                             Ecran.Clic(f, x, 300)
                         Next
                         Ecran.Reponse = DialogResult.Yes
                         ' One pixel off point 1 at (100, 100) still hits it; with the Yes answer
                         ' it is removed and the point at x 200 moves into Trace(1).
                         Ecran.Clic(f, 101, 101, MouseButtons.Right)
                         Assert.Equal(1, f.compteurPT)
                         Assert.Equal(200, f.Trace(1).Coords.x)
                         Ecran.Clic(f, 300, 300, MouseButtons.Right)
                         Assert.Equal(2, f.compteurTC)
                         ' Removing the construction at x 300 moves the one at x 400 into
                         ' TraceCompl(2), and the node names are renumbered P.1, P.2.
                         Assert.Equal(400, f.TraceCompl(2).coords.x)
                         Assert.Equal({"P.1", "P.2"}, f.TreeView1.Nodes(3).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                     End Sub)
    End Sub

    <Fact>
    Public Sub UnTraceGlisseSAccrocheAuPointVoisin()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(200, 200))
                         f.Button2.PerformClick()
                         Ecran.Clic(f, 100, 100)
                         Ecran.Souris(f, "OnMouseDown", 100, 100)
                         Assert.Equal("Glisser, puis relacher le bouton pour déposer ce point", f.ToolStripStatusLabel1.Text)
                         Ecran.Souris(f, "OnMouseMove", 150, 160)
                         ' While the button is held, each move updates the dragged construction's
                         ' coordinates at once.
                         Assert.Equal(150, f.TraceCompl(1).coords.x)
                         Ecran.Souris(f, "OnMouseMove", 202, 198)
                         Ecran.Souris(f, "OnMouseUp", 202, 198)
                         ' Dropped at (202, 198), two pixels from the point at (200, 200), the
                         ' construction snaps exactly onto it.
                         Assert.Equal(200, f.TraceCompl(1).coords.x)
                         Assert.Equal(200, f.TraceCompl(1).coords.y)
                         Assert.Equal(f.Etat0, f.ToolStripStatusLabel1.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub LArbreSelectionneLePointOuLeTraceDeSonNoeud()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100), New Point(200, 100))
                         For i = 1 To 12
                             f.Button2.PerformClick()
                             Ecran.Clic(f, 20 * i, 300)
                         Next
                         f.TreeView1.SelectedNode = f.TreeView1.Nodes(1).Nodes(1)
                         Assert.True(f.Trace(2).CheckPT)
                         ' Tree indices start at 0 and the arrays at 1, so node index 11 under
                         ' node 3 is TraceCompl(12).
                         f.TreeView1.SelectedNode = f.TreeView1.Nodes(3).Nodes(11)
                         Assert.False(f.Trace(2).CheckPT)
                         Assert.True(f.TraceCompl(12).CheckPT)
                         ' Selecting a node flags only its own point or construction and clears
                         ' the flag of the one selected before.
                         Assert.False(f.TraceCompl(2).CheckPT)
                     End Sub)
    End Sub
End Class
