' Treats each mouse click on the form as one step of a drawing state machine whose state is the
' text of ToolStripStatusLabel1, compared against the Etat constants. Clicks add or delete given
' points in Trace and ListeResult, at most 10, and build complementary entries in TraceCompl, at
' most 100: free points, lines, perpendicular lines, vectors, offset copies and paired lines. Each
' of these also gets a node in one branch of TreeView1. Two-click shapes reserve their slot on the
' first click and complete it on the second, and each second-click block is tested earlier in the
' handler than its first-click block, so the state set by a first click is not consumed by that
' same click. Clicks that place a line or vector end snap onto nearby points, extremities and
' entries; in every mode but Etat0, a non-left click leaves the mode and releases any half-built
' entry, and majgraph is called at the end of every click.
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each state block below reads ToolStripStatusLabel1.Text afresh, in source order, so a block
    ''' that changes the state can hand the same click to a later block. This happens once: a
    ''' non-left click in Etat2 sets Etat0, and the Etat0 block that follows then selects, and on a
    ''' right click offers to delete, whatever lies under the cursor. Blocks further down that set
    ''' Etat0 do not re-enter selection, because that block has already been passed for this click.
    ''' </summary>
    Private Sub Form1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

        ' Add-point mode: each left click stores a new given point at the raw click position,
        ' unselected and without comment, with no snapping, and adds one node to each of two tree
        ' branches.
        If ToolStripStatusLabel1.Text = Etat2 Then
            'gestion du bouton gauche
            If e.Button.ToString = "Left" Then

                ' Points use slots 1 to 10; once 10 exist, further left clicks do nothing and the
                ' mode stays Etat2 until another button is used.
                If compteurPT < 10 Then

                    compteurPT += 1
                    ' The slot may still hold a deleted point: the new point starts blank.
                    Trace(compteurPT) = New MemoTrace
                    ' ListeResult runs parallel to Trace by index, so its slot is reset together
                    ' with the point's; deletion below shifts both arrays in step for the same
                    ' reason.
                    ListeResult(compteurPT) = New MemoResult
                    Trace(compteurPT).Coords.x = e.X
                    Trace(compteurPT).Coords.y = e.Y
                    Trace(compteurPT).CheckPT = False
                    Trace(compteurPT).Commentaire = ""
                    Dim nvnoeud As New TreeNode
                    ' The count becomes the node text, so child k of the point branch reads k,
                    ' matching the point's slot.
                    nvnoeud.Text = compteurPT
                    nvnoeud.ImageIndex = 2
                    nvnoeud.SelectedImageIndex = 2

                    ' Nodes(1) and Nodes(2) each gain one child here for every point added, in
                    ' step with compteurPT; deletion relies on this when it drops their last
                    ' nodes.
                    TreeView1.Nodes(1).Nodes.Add(nvnoeud)


                    Dim nvnoeud1 As New TreeNode
                    nvnoeud1.Text = "PointDonne." & compteurPT
                    nvnoeud1.ImageIndex = 2
                    nvnoeud1.SelectedImageIndex = 2
                    TreeView1.Nodes(2).Nodes.Add(nvnoeud1)

                End If

            Else
                ' Any other button leaves add mode; the Etat0 block just below then treats this
                ' same click as a selection.
                ToolStripStatusLabel1.Text = Etat0
            End If
        End If


        'selection et suppresion de point
        If ToolStripStatusLabel1.Text = Etat0 Then

            ' Selection pass over the given points. Every point whose box holds the click is
            ' selected in turn, the others cleared first, so when boxes overlap the
            ' highest-numbered hit stays selected unless a deletion ends the loop earlier.
            For i As Object = 1 To compteurPT

                ' Hit test: the click must be strictly less than 4 pixels from the point on each
                ' axis, a square box rather than a distance check. The same test recurs throughout
                ' the handler.
                If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                    ' Clearing every flag first keeps at most one given point selected.
                    For j As Object = 1 To compteurPT
                        Trace(j).CheckPT = False

                    Next
                    Trace(i).CheckPT = True
                    'gestion du bouton droit
                    If e.Button.ToString = "Right" Then
                        ' The answer is held as Object and compared to vbYes by late binding; any
                        ' other answer leaves the point selected and the loop goes on to further
                        ' hits.
                        Dim a As Object = MsgBox("Voulez vous supprimer cette donnée ?", MsgBoxStyle.YesNo)
                        If a = vbYes Then
                            ' Every case moves the points above i down one slot, starting at i,
                            ' then lowers the count; the cases differ only in the start index.
                            ' Example: with compteurPT = 4 and point 2 deleted, Trace(2) takes
                            ' Trace(3), Trace(3) takes Trace(4), compteurPT becomes 3, and the
                            ' nodes 4 and PointDonne.4 go, leaving labels 1 to 3 aligned with the
                            ' slots.
                            Select Case i
                                Case "1"
                                    For k As Object = 1 To compteurPT - 1
                                        Trace(k) = Trace(k + 1)
                                        ListeResult(k) = ListeResult(k + 1)
                                    Next
                                    compteurPT = compteurPT - 1
                                    ' Point nodes are labelled 1 to compteurPT and velocity nodes
                                    ' PointDonne.1 onward. After the shift, dropping the last node of
                                    ' each branch keeps both lists numbered in order without
                                    ' renaming.
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                                Case "2"
                                    For k As Object = 2 To compteurPT - 1
                                        Trace(k) = Trace(k + 1)
                                        ListeResult(k) = ListeResult(k + 1)
                                    Next
                                    compteurPT = compteurPT - 1
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                                Case "3"
                                    For k As Object = 3 To compteurPT - 1
                                        Trace(k) = Trace(k + 1)
                                        ListeResult(k) = ListeResult(k + 1)
                                    Next
                                    compteurPT = compteurPT - 1
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                                Case "4"
                                    For k As Object = 4 To compteurPT - 1
                                        Trace(k) = Trace(k + 1)
                                        ListeResult(k) = ListeResult(k + 1)
                                    Next
                                    compteurPT = compteurPT - 1
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                                Case "5"
                                    For k As Object = 5 To compteurPT - 1
                                        Trace(k) = Trace(k + 1)
                                        ListeResult(k) = ListeResult(k + 1)
                                    Next
                                    compteurPT = compteurPT - 1
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                                Case "6"
                                    For k As Object = 6 To compteurPT - 1
                                        Trace(k) = Trace(k + 1)
                                        ListeResult(k) = ListeResult(k + 1)
                                    Next
                                    compteurPT = compteurPT - 1
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                                Case "7"
                                    For k As Object = 7 To compteurPT - 1
                                        Trace(k) = Trace(k + 1)
                                        ListeResult(k) = ListeResult(k + 1)
                                    Next
                                    compteurPT = compteurPT - 1
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                                Case "8"
                                    For k As Object = 8 To compteurPT - 1
                                        Trace(k) = Trace(k + 1)
                                        ListeResult(k) = ListeResult(k + 1)
                                    Next
                                    compteurPT = compteurPT - 1
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                                Case "9"
                                    For k As Object = 9 To compteurPT - 1
                                        Trace(k) = Trace(k + 1)
                                        ListeResult(k) = ListeResult(k + 1)
                                    Next
                                    compteurPT = compteurPT - 1
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                                ' Index 10 can only be hit when compteurPT is 10, so the deleted
                                ' point is the last one and nothing needs shifting.
                                Case "10"
                                    compteurPT = compteurPT - 1
                                    TreeView1.Nodes(1).LastNode.Remove()
                                    TreeView1.Nodes(2).LastNode.Remove()
                            End Select
                            ' The points have moved down: the loop's old bound no longer holds.
                            Exit For
                        End If
                    End If
                End If
            Next

            ' Selection pass over TraceCompl, tested against each entry's coords only. It runs
            ' even when the pass above has just deleted a point, so a right click where a point
            ' and an entry overlap can ask about both.
            For i As Object = 1 To compteurTC

                If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                    For j As Object = 1 To compteurTC
                        TraceCompl(j).CheckPT = False
                    Next
                    TraceCompl(i).CheckPT = True
                    'gestion du bouton droit
                    If e.Button.ToString = "Right" Then
                        Dim a As Object = MsgBox("Voulez vous supprimer ce tracé complémentaire ?", MsgBoxStyle.YesNo)
                        If a = vbYes Then
                            ' Each entry from i onward takes the one after it, closing the gap
                            ' before the count drops.
                            For k As Object = i To compteurTC
                                TraceCompl(k) = TraceCompl(k + 1)
                            Next
                            compteurTC = compteurTC - 1
                            For k As Object = i To compteurTC
                                ' Tree labels are a two-character prefix such as P., L., V. or C.
                                ' followed by the entry number, one node per entry in slot order.
                                ' Each node from i onward takes the prefix of the node after it
                                ' and its own new number. Example: P.1, L.2, V.3 with entry 1
                                ' deleted becomes L.1, V.2, and the leftover third node is removed
                                ' below.
                                TreeView1.Nodes(3).Nodes.Item(k - 1).Text = Strings.Left(TreeView1.Nodes(3).Nodes.Item(k).Text, 2) & k
                            Next
                            TreeView1.Nodes(3).LastNode.Remove()
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        ' Free-point mode: one left click stores a type 1 entry at the raw click, with no
        ' snapping, adds a P. node and returns to Etat0.
        If ToolStripStatusLabel1.Text = Etat5 Then
            If e.Button.ToString = "Left" Then
                ' Like the other modes that add entries, free points stop at TraceCompl's last
                ' slot, 100.
                If compteurTC < 100 Then

                    compteurTC = compteurTC + 1
                    TraceCompl(compteurTC).coords.x = e.X
                    TraceCompl(compteurTC).coords.y = e.Y
                    TraceCompl(compteurTC).CheckPT = False
                    ' Type 1 marks entries made in this mode; the other modes in this handler use
                    ' types 2, 3 and 4.
                    TraceCompl(compteurTC).type = 1
                    Dim nvnoeud As New TreeNode
                    nvnoeud.Text = "P." & compteurTC
                    nvnoeud.ImageIndex = 2
                    nvnoeud.SelectedImageIndex = 2

                    ' Nodes(3) gets one node per TraceCompl entry added, in slot order, which the
                    ' relabelling on deletion depends on.
                    TreeView1.Nodes(3).Nodes.Add(nvnoeud)


                    ToolStripStatusLabel1.Text = Etat0


                End If

            Else
                ToolStripStatusLabel1.Text = Etat0
            End If
        End If

        ' Perpendicular mode: a left click on the start of an existing line or vector (type 2 or
        ' 4), or on a given point whose Dir flag is set, adds a type 2 line from the same start,
        ' turned a quarter turn from the original direction.
        If ToolStripStatusLabel1.Text = Etat8 Then
            Dim debutLigneAuto As Boolean = False
            If e.Button.ToString = "Left" Then
                If compteurTC < 100 Then
                    For i As Object = 1 To compteurTC 'recherche d'un bipoint existant
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 And (TraceCompl(i).type = 2 Or TraceCompl(i).type = 4) Then
                            compteurTC = compteurTC + 1
                            TraceCompl(compteurTC).coords.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC).coords.y = TraceCompl(i).coords.y
                            ' With d = Pt2 - coords, the new end is coords + (d.y, -d.x): same
                            ' length, perpendicular. Example: coords (100,100) and Pt2 (130,100)
                            ' give d = (30,0) and a new Pt2 of (100,70).
                            TraceCompl(compteurTC).Pt2.x = TraceCompl(i).Pt2.y - TraceCompl(i).coords.y + TraceCompl(i).coords.x
                            TraceCompl(compteurTC).Pt2.y = TraceCompl(i).coords.x + TraceCompl(i).coords.y - TraceCompl(i).Pt2.x
                            TraceCompl(compteurTC).type = 2
                            debutLigneAuto = True
                            ' Jumping to 4000 ends both searches at the first match, so one click
                            ' adds at most one line, and entries are tried before given points.
                            GoTo 4000
                        End If
                    Next

                    For i As Object = 1 To compteurPT 'recherche d'une normale existante
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 And Trace(i).Dir Then
                            compteurTC = compteurTC + 1
                            TraceCompl(compteurTC).coords.x = Trace(i).Coords.x
                            TraceCompl(compteurTC).coords.y = Trace(i).Coords.y
                            TraceCompl(compteurTC).Pt2.x = Trace(i).Pt2.y - Trace(i).Coords.y + Trace(i).Coords.x
                            ' The same quarter turn as above, applied to the point's own Coords
                            ' and Pt2.
                            TraceCompl(compteurTC).Pt2.y = Trace(i).Coords.x - Trace(i).Pt2.x + Trace(i).Coords.y
                            TraceCompl(compteurTC).type = 2
                            debutLigneAuto = True
                            GoTo 4000
                        End If
                    Next
                End If

4000:
                ' With no match the mode stays Etat8, so the next left click searches again.
                If debutLigneAuto Then
                    Dim nvnoeud As New TreeNode
                    nvnoeud.Text = "L." & compteurTC
                    nvnoeud.ImageIndex = 2
                    nvnoeud.SelectedImageIndex = 2
                    TreeView1.Nodes(3).Nodes.Add(nvnoeud)
                    ToolStripStatusLabel1.Text = Etat0
                    ' The trace flags of TraceAccro and TraceAccro2 are cleared whenever this mode
                    ' ends, whether by a new line or by another button.
                    TraceAccro.trace = False
                    TraceAccro2.trace = False
                End If

            Else
                ToolStripStatusLabel1.Text = Etat0
                TraceAccro.trace = False
                TraceAccro2.trace = False

            End If
        End If

        ' Offset-copy mode: a left click on a given point with IntensiteC set, or on the start of
        ' a type 4 vector, adds a type 4 copy moved 10 pixels right and down, carrying the same
        ' Intensite.
        If ToolStripStatusLabel1.Text = Etat11 Then
            Dim debutLigneAuto As Boolean = False
            If e.Button.ToString = "Left" Then
                If compteurTC < 100 Then
                    'marge couche limite
                    For i As Object = 1 To compteurPT 'recherche d'une normale existante
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 And Trace(i).IntensiteC Then
                            compteurTC = compteurTC + 1
                            TraceCompl(compteurTC).coords.x = Trace(i).Coords.x + 10
                            TraceCompl(compteurTC).coords.y = Trace(i).Coords.y + 10
                            Dim a As Object
                            Dim b As Object
                            ' Sens picks the direction: when False, a and b equal coords - Pt2 and
                            ' the copy keeps the original direction; when True they are negated
                            ' and the copy points the other way. Example: coords (50,50) and Pt2
                            ' (80,50) give a copy from (60,60) to (90,60), or to (30,60) when Sens
                            ' is True.
                            If Trace(i).Sens = False Then
                                a = Trace(i).Coords.x - Trace(i).Pt2.x
                                b = Trace(i).Coords.y - Trace(i).Pt2.y
                            Else
                                a = 0 - Trace(i).Coords.x + Trace(i).Pt2.x
                                b = 0 - Trace(i).Coords.y + Trace(i).Pt2.y
                            End If
                            TraceCompl(compteurTC).Pt2.x = Trace(i).Coords.x - a + 10
                            TraceCompl(compteurTC).Pt2.y = Trace(i).Coords.y - b + 10
                            TraceCompl(compteurTC).Intensite = Trace(i).Intensite
                            TraceCompl(compteurTC).type = 4
                            debutLigneAuto = True
                            ' The jump skips the vector search, so a hit on a given point wins
                            ' over a vector; label 4001 sits inside the same compteurTC < 100
                            ' block.
                            GoTo 4001
                        End If
                    Next

                    ' A vector is copied with both ends moved by 10. The copy's start lies 10
                    ' pixels off on each axis, outside the 4-pixel box, so clicking the copy again
                    ' makes a further copy another 10 pixels on.
                    For i As Object = 1 To compteurTC 'recherche d'une ligne existante
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 And TraceCompl(i).type = 4 Then
                            compteurTC = compteurTC + 1
                            TraceCompl(compteurTC).coords.x = TraceCompl(i).coords.x + 10
                            TraceCompl(compteurTC).coords.y = TraceCompl(i).coords.y + 10
                            TraceCompl(compteurTC).Pt2.x = TraceCompl(i).Pt2.x + 10
                            TraceCompl(compteurTC).Pt2.y = TraceCompl(i).Pt2.y + 10
                            TraceCompl(compteurTC).Intensite = TraceCompl(i).Intensite
                            TraceCompl(compteurTC).type = 4
                            debutLigneAuto = True
                            Exit For


                        End If
                    Next
4001:
                End If

                ' Without a hit the mode stays Etat11 for another try.
                If debutLigneAuto Then
                    Dim nvnoeud As New TreeNode
                    nvnoeud.Text = "V." & compteurTC
                    nvnoeud.ImageIndex = 2
                    nvnoeud.SelectedImageIndex = 2
                    TreeView1.Nodes(3).Nodes.Add(nvnoeud)
                    ToolStripStatusLabel1.Text = Etat0
                    TraceAccro.trace = False
                    TraceAccro2.trace = False

                End If

            Else
                ToolStripStatusLabel1.Text = Etat0
                TraceAccro.trace = False
                TraceAccro2.trace = False

            End If
        End If

        ' Association mode: a left click on the start of a type 4 vector links it to the result
        ' whose index Form3.Tag holds, then shows the vector's label and Intensite on Form3 and
        ' enables its Button1.
        If ToolStripStatusLabel1.Text = Etat17 Then
            Dim debutLigneAuto As Boolean = False
            Dim i As Object
            If e.Button.ToString = "Left" Then
                If compteurTC < 100 Then
                    ' i is declared outside the loop so that, after Exit For, it still holds
                    ' the matched vector's index for the lines below.
                    For i = 1 To compteurTC
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 And TraceCompl(i).type = 4 Then
                            debutLigneAuto = True
                            Exit For


                        End If
                    Next
                End If
                ' Without a hit the mode stays Etat17 and Form3 is left as it was.
                If debutLigneAuto = True Then
                    ' Form3.Tag is converted with CInt, so it must hold a number within
                    ' ListeResult's range; the stored value is the vector's TraceCompl slot.
                    ListeResult(CInt(Form3.Tag)).index = i
                    Form3.Label1.Text = "Vecteur associé :"
                    Form3.Label2.Text = "V." & i
                    Form3.Button1.Enabled = True
                    Form3.Label3.Text = TraceCompl(i).Intensite & " m.s-1"
                    ToolStripStatusLabel1.Text = Etat0
                    TraceAccro.trace = False
                    TraceAccro2.trace = False
                End If
            Else
                ToolStripStatusLabel1.Text = Etat0
                TraceAccro.trace = False
                TraceAccro2.trace = False
            End If
        End If

        ' Second click of a two-click line. It completes the entry started in Etat6 without
        ' raising compteurTC, which may then be 100, the last slot.
        If ToolStripStatusLabel1.Text = Etat7 Then
            If e.Button.ToString = "Left" Then
                If compteurTC <= 100 Then


                    ' Pt2 starts at the raw click; the scans below overwrite it with any snap
                    ' target whose box holds the click.
                    TraceCompl(compteurTC).Pt2.x = e.X
                    TraceCompl(compteurTC).Pt2.y = e.Y
                    ' Snap targets are each given point's Coords and, for points with IntensiteC
                    ' set, their PtExt. No loop exits early, so the last match in scan order wins,
                    ' and matches in TraceCompl, scanned next, override matches on given points.
                    For i As Object = 1 To compteurPT 'recherche d'un point existant
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                            TraceCompl(compteurTC).Pt2.x = Trace(i).Coords.x
                            TraceCompl(compteurTC).Pt2.y = Trace(i).Coords.y
                        End If
                        If Trace(i).IntensiteC Then
                            If e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).Pt2.x = Trace(i).PtExt.x
                                TraceCompl(compteurTC).Pt2.y = Trace(i).PtExt.y
                            End If
                        End If
                    Next
                    ' This scan includes the entry being built, whose coords hold its first click,
                    ' so a second click near the start snaps Pt2 onto it. Type 4 entries also
                    ' offer their PtExt.
                    For i As Object = 1 To compteurTC 'recherche d'une point existant
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                            TraceCompl(compteurTC).Pt2.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC).Pt2.y = TraceCompl(i).coords.y
                        End If
                        If TraceCompl(i).type = 4 Then
                            If e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).Pt2.x = TraceCompl(i).PtExt.x
                                TraceCompl(compteurTC).Pt2.y = TraceCompl(i).PtExt.y
                            End If

                        End If
                    Next

                    ' The L. node is added only once the line is complete, so cancelling below has
                    ' no node to remove.
                    Dim nvnoeud As New TreeNode
                    nvnoeud.Text = "L." & compteurTC
                    nvnoeud.ImageIndex = 2
                    nvnoeud.SelectedImageIndex = 2
                    TreeView1.Nodes(3).Nodes.Add(nvnoeud)


                    ToolStripStatusLabel1.Text = Etat0
                    TraceAccro.trace = False
                    TraceAccro2.trace = False

                End If
            Else
                ToolStripStatusLabel1.Text = Etat0
                ' Other buttons cancel: lowering the count discards the slot reserved by the Etat6
                ' click.
                compteurTC = compteurTC - 1

                TraceAccro.trace = False
                TraceAccro2.trace = False

            End If
        End If
        ' First click of a two-click line: reserves the next slot, places its start at the click
        ' or at a snap target, and moves to Etat7. The Etat7 block has already run for this click,
        ' so the end waits for the next one.
        If ToolStripStatusLabel1.Text = Etat6 Then
            If e.Button.ToString = "Left" Then
                If compteurTC < 100 Then

                    compteurTC = compteurTC + 1
                    TraceCompl(compteurTC).coords.x = e.X
                    TraceCompl(compteurTC).coords.y = e.Y
                    ' Same snap targets and precedence as the second click, applied here to
                    ' coords.
                    For i As Object = 1 To compteurPT 'recherche d'un point existant
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                            TraceCompl(compteurTC).coords.x = Trace(i).Coords.x
                            TraceCompl(compteurTC).coords.y = Trace(i).Coords.y
                        End If
                        If Trace(i).IntensiteC Then
                            If e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).coords.x = Trace(i).PtExt.x
                                TraceCompl(compteurTC).coords.y = Trace(i).PtExt.y
                            End If
                        End If
                    Next

                    ' The scan reaches the new entry itself; its coords already lie inside the
                    ' box, so that match leaves them unchanged.
                    For i As Object = 1 To compteurTC 'recherche d'une ligne
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                            TraceCompl(compteurTC).coords.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC).coords.y = TraceCompl(i).coords.y
                        End If
                        If TraceCompl(i).type = 4 Then
                            If e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).coords.x = TraceCompl(i).PtExt.x
                                TraceCompl(compteurTC).coords.y = TraceCompl(i).PtExt.y
                            End If

                        End If
                    Next

                    TraceCompl(compteurTC).CheckPT = False
                    TraceCompl(compteurTC).type = 2
                    ToolStripStatusLabel1.Text = Etat7

                End If

            Else
                ' Other buttons leave the mode; nothing has been reserved yet.
                ToolStripStatusLabel1.Text = Etat0

            End If
        End If

        ' Second click of a two-click vector, following the same snapping as Etat7 but adding a V.
        ' node and clearing vecteurTMP.Trace, which Etat9 raised.
        If ToolStripStatusLabel1.Text = Etat10 Then
            If e.Button.ToString = "Left" Then


                If compteurTC <= 100 Then
                    TraceCompl(compteurTC).Pt2.x = e.X
                    TraceCompl(compteurTC).Pt2.y = e.Y
                    For i As Object = 1 To compteurPT 'recherche d'un point existant
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                            TraceCompl(compteurTC).Pt2.x = Trace(i).Coords.x
                            TraceCompl(compteurTC).Pt2.y = Trace(i).Coords.y
                        End If
                        If Trace(i).IntensiteC Then
                            If e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).Pt2.x = Trace(i).PtExt.x
                                TraceCompl(compteurTC).Pt2.y = Trace(i).PtExt.y
                            End If
                        End If
                    Next
                    For i As Object = 1 To compteurTC 'recherche d'une ligne
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                            TraceCompl(compteurTC).Pt2.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC).Pt2.y = TraceCompl(i).coords.y
                        End If
                        If TraceCompl(i).type = 4 Then
                            If e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).Pt2.x = TraceCompl(i).PtExt.x
                                TraceCompl(compteurTC).Pt2.y = TraceCompl(i).PtExt.y
                            End If

                        End If
                    Next


                    Dim nvnoeud As New TreeNode
                    nvnoeud.Text = "V." & compteurTC
                    nvnoeud.ImageIndex = 2
                    nvnoeud.SelectedImageIndex = 2
                    TreeView1.Nodes(3).Nodes.Add(nvnoeud)
                    ToolStripStatusLabel1.Text = Etat0
                    TraceAccro.trace = False
                    TraceAccro2.trace = False

                    vecteurTMP.Trace = False

                End If
            Else

                ToolStripStatusLabel1.Text = Etat0
                ' Cancel discards the slot reserved in Etat9 and lowers vecteurTMP.Trace as well.
                compteurTC = compteurTC - 1

                TraceAccro.trace = False
                TraceAccro2.trace = False

                vecteurTMP.Trace = False


            End If
        End If

        ' First click of a two-click vector: like Etat6, but the entry is type 4, the type the
        ' Etat11 and Etat17 searches and the PtExt snapping look for, and vecteurTMP.Trace stays
        ' raised until the vector is finished or cancelled.
        If ToolStripStatusLabel1.Text = Etat9 Then
            If e.Button.ToString = "Left" Then
                If compteurTC < 100 Then

                    compteurTC = compteurTC + 1
                    TraceCompl(compteurTC).coords.x = e.X
                    TraceCompl(compteurTC).coords.y = e.Y
                    For i As Object = 1 To compteurPT 'recherche d'une ligne
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                            TraceCompl(compteurTC).coords.x = Trace(i).Coords.x
                            TraceCompl(compteurTC).coords.y = Trace(i).Coords.y
                        End If
                        If Trace(i).IntensiteC Then
                            If e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).coords.x = Trace(i).PtExt.x
                                TraceCompl(compteurTC).coords.y = Trace(i).PtExt.y
                            End If
                        End If

                    Next
                    For i As Object = 1 To compteurTC 'recherche d'une ligne
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                            TraceCompl(compteurTC).coords.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC).coords.y = TraceCompl(i).coords.y
                        End If
                        If TraceCompl(i).type = 4 Then
                            If e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).coords.x = TraceCompl(i).PtExt.x
                                TraceCompl(compteurTC).coords.y = TraceCompl(i).PtExt.y
                            End If

                        End If

                    Next


                    TraceCompl(compteurTC).CheckPT = False
                    TraceCompl(compteurTC).type = 4
                    ToolStripStatusLabel1.Text = Etat10

                    vecteurTMP.Trace = True
                End If
            Else
                ToolStripStatusLabel1.Text = Etat0
            End If
        End If

        ' Second click of a vector whose Intensite comes from its drawn length. Whenever Pt2 is
        ' snapped the Intensite is recomputed, so it always matches the final end.
        If ToolStripStatusLabel1.Text = Etat14 Then
            If e.Button.ToString = "Left" Then


                If compteurTC <= 100 Then
                    TraceCompl(compteurTC).Pt2.x = e.X
                    TraceCompl(compteurTC).Pt2.y = e.Y
                    ' Intensite is 3000 / TrackBar1.Value^1.5 times the pixel length. Example: a
                    ' TrackBar value of 100 gives 3000 / 1000 = 3, and a vector from (0,0) to
                    ' (30,40) is 50 pixels long, so Intensite is 150. A higher TrackBar value
                    ' gives a smaller Intensite for the same length; at 0 the floating division
                    ' yields infinity.
                    TraceCompl(compteurTC).Intensite = (3000 / (TrackBar1.Value ^ 1.5)) * ((((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2) + ((TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2)) ^ 0.5)

                    For i As Object = 1 To compteurPT 'recherche d'un point existant
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                            TraceCompl(compteurTC).Pt2.x = Trace(i).Coords.x
                            TraceCompl(compteurTC).Pt2.y = Trace(i).Coords.y
                            TraceCompl(compteurTC).Intensite = (3000 / (TrackBar1.Value ^ 1.5)) * ((((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2) + ((TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2)) ^ 0.5)
                        End If
                        If Trace(i).IntensiteC Then
                            If e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).Pt2.x = Trace(i).PtExt.x
                                TraceCompl(compteurTC).Pt2.y = Trace(i).PtExt.y
                                TraceCompl(compteurTC).Intensite = (3000 / (TrackBar1.Value ^ 1.5)) * ((((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2) + ((TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2)) ^ 0.5)
                            End If
                        End If
                    Next
                    For i As Object = 1 To compteurTC 'recherche d'une ligne
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                            TraceCompl(compteurTC).Pt2.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC).Pt2.y = TraceCompl(i).coords.y
                            TraceCompl(compteurTC).Intensite = (3000 / (TrackBar1.Value ^ 1.5)) * ((((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2) + ((TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2)) ^ 0.5)
                        End If
                        If TraceCompl(i).type = 4 Then
                            If e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).Pt2.x = TraceCompl(i).PtExt.x
                                TraceCompl(compteurTC).Pt2.y = TraceCompl(i).PtExt.y
                                TraceCompl(compteurTC).Intensite = (3000 / (TrackBar1.Value ^ 1.5)) * ((((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2) + ((TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2)) ^ 0.5)
                            End If
                        End If
                    Next

                    Dim nvnoeud As New TreeNode
                    nvnoeud.Text = "V." & compteurTC
                    nvnoeud.ImageIndex = 2
                    nvnoeud.SelectedImageIndex = 2
                    TreeView1.Nodes(3).Nodes.Add(nvnoeud)
                    ToolStripStatusLabel1.Text = Etat0
                    TraceAccro.trace = False
                    TraceAccro2.trace = False

                    vecteurTMP.Trace = False

                End If

            Else

                ToolStripStatusLabel1.Text = Etat0
                ' Cancel discards the slot reserved in Etat13.
                compteurTC = compteurTC - 1

                TraceAccro.trace = False
                TraceAccro2.trace = False

                vecteurTMP.Trace = False


            End If
        End If

        ' First click of a length-scaled vector: identical to Etat9 except that it hands over to
        ' Etat14.
        If ToolStripStatusLabel1.Text = Etat13 Then

            If e.Button.ToString = "Left" Then
                If compteurTC < 100 Then

                    compteurTC = compteurTC + 1
                    TraceCompl(compteurTC).coords.x = e.X
                    TraceCompl(compteurTC).coords.y = e.Y
                    For i As Object = 1 To compteurPT 'recherche d'une ligne
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                            TraceCompl(compteurTC).coords.x = Trace(i).Coords.x
                            TraceCompl(compteurTC).coords.y = Trace(i).Coords.y
                        End If
                        If Trace(i).IntensiteC Then
                            If e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).coords.x = Trace(i).PtExt.x
                                TraceCompl(compteurTC).coords.y = Trace(i).PtExt.y
                            End If
                        End If
                    Next
                    For i As Object = 1 To compteurTC 'recherche d'une point existant
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                            TraceCompl(compteurTC).coords.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC).coords.y = TraceCompl(i).coords.y
                        End If
                        If TraceCompl(i).type = 4 Then
                            If e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).coords.x = TraceCompl(i).PtExt.x
                                TraceCompl(compteurTC).coords.y = TraceCompl(i).PtExt.y
                            End If

                        End If
                    Next
                    TraceCompl(compteurTC).CheckPT = False
                    TraceCompl(compteurTC).type = 4
                    ToolStripStatusLabel1.Text = Etat14

                    vecteurTMP.Trace = True

                End If
            Else
                ToolStripStatusLabel1.Text = Etat0
            End If
        End If

        ' Second click of the paired shape begun in Etat18, whose two reserved entries both start
        ' at the first click. Pt2 of entry compteurTC is set and snapped as in Etat7.
        If ToolStripStatusLabel1.Text = Etat19 Then
            If e.Button.ToString = "Left" Then


                If compteurTC <= 100 Then
                    TraceCompl(compteurTC).Pt2.x = e.X
                    TraceCompl(compteurTC).Pt2.y = e.Y
                    For i As Object = 1 To compteurPT 'recherche d'une ligne
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                            TraceCompl(compteurTC).Pt2.x = Trace(i).Coords.x
                            TraceCompl(compteurTC).Pt2.y = Trace(i).Coords.y
                        End If
                        If Trace(i).IntensiteC Then
                            If e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).Pt2.x = Trace(i).PtExt.x
                                TraceCompl(compteurTC).Pt2.y = Trace(i).PtExt.y
                            End If
                        End If
                    Next
                    ' The scan covers both reserved entries, whose coords still hold the first
                    ' click, so clicking back there snaps onto it.
                    For i As Object = 1 To compteurTC 'recherche d'une ligne existante
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                            TraceCompl(compteurTC).Pt2.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC).Pt2.y = TraceCompl(i).coords.y
                        End If
                        If TraceCompl(i).type = 4 Then
                            If e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).Pt2.x = TraceCompl(i).PtExt.x
                                TraceCompl(compteurTC).Pt2.y = TraceCompl(i).PtExt.y
                            End If

                        End If
                    Next


                    ' Entry compteurTC - 1 is turned around: its old start becomes its end and the
                    ' snapped second click becomes its start. Example: a first click at (10,10)
                    ' and a second at (50,10) give the type 3 entry from (10,10) to (50,10) and
                    ' the type 2 line from (50,10) to (10,10).
                    TraceCompl(compteurTC - 1).Pt2.x = TraceCompl(compteurTC - 1).coords.x
                    TraceCompl(compteurTC - 1).Pt2.y = TraceCompl(compteurTC - 1).coords.y
                    TraceCompl(compteurTC - 1).coords.x = TraceCompl(compteurTC).Pt2.x
                    TraceCompl(compteurTC - 1).coords.y = TraceCompl(compteurTC).Pt2.y
                    Dim nvnoeud As New TreeNode
                    ' & binds looser than -, so the label number is compteurTC - 1, the line's
                    ' slot; the two nodes are added in slot order, one per entry, as the
                    ' relabelling on deletion expects.
                    nvnoeud.Text = "L." & compteurTC - 1
                    nvnoeud.ImageIndex = 2
                    nvnoeud.SelectedImageIndex = 2
                    TreeView1.Nodes(3).Nodes.Add(nvnoeud)


                    Dim nvnoeud1 As New TreeNode
                    nvnoeud1.Text = "C." & compteurTC
                    nvnoeud1.ImageIndex = 2
                    nvnoeud1.SelectedImageIndex = 2
                    TreeView1.Nodes(3).Nodes.Add(nvnoeud1)

                    ToolStripStatusLabel1.Text = Etat0
                    TraceAccro.trace = False
                    TraceAccro2.trace = False

                End If
            Else

                ToolStripStatusLabel1.Text = Etat0
                ' Cancel releases both slots reserved in Etat18.
                compteurTC = compteurTC - 2

                TraceAccro.trace = False
                TraceAccro2.trace = False

            End If
        End If

        ' First click of the paired shape: reserves two slots, sets both starts to the click or a
        ' snap target, types them 2 and 3, and moves to Etat19.
        If ToolStripStatusLabel1.Text = Etat18 Then
            If e.Button.ToString = "Left" Then
                ' Two entries are taken, so at most 98 may already be used.
                If compteurTC < 99 Then

                    compteurTC = compteurTC + 2
                    TraceCompl(compteurTC).coords.x = e.X
                    TraceCompl(compteurTC).coords.y = e.Y
                    TraceCompl(compteurTC - 1).coords.x = e.X
                    TraceCompl(compteurTC - 1).coords.y = e.Y
                    For i As Object = 1 To compteurPT 'recherche d'une ligne
                        If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                            TraceCompl(compteurTC).coords.x = Trace(i).Coords.x
                            TraceCompl(compteurTC).coords.y = Trace(i).Coords.y
                            TraceCompl(compteurTC - 1).coords.x = Trace(i).Coords.x
                            TraceCompl(compteurTC - 1).coords.y = Trace(i).Coords.y
                        End If
                        If Trace(i).IntensiteC Then
                            If e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).coords.x = Trace(i).PtExt.x
                                TraceCompl(compteurTC).coords.y = Trace(i).PtExt.y
                                TraceCompl(compteurTC - 1).coords.x = Trace(i).PtExt.x
                                TraceCompl(compteurTC - 1).coords.y = Trace(i).PtExt.y
                            End If
                        End If
                    Next
                    ' Both reserved entries fall inside this scan; their coords are always equal
                    ' and lie within the box, so matching them changes nothing.
                    For i As Object = 1 To compteurTC 'recherche d'une ligne
                        If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                            TraceCompl(compteurTC).coords.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC).coords.y = TraceCompl(i).coords.y
                            TraceCompl(compteurTC - 1).coords.x = TraceCompl(i).coords.x
                            TraceCompl(compteurTC - 1).coords.y = TraceCompl(i).coords.y
                        End If
                        If TraceCompl(i).type = 4 Then
                            If e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4 Then
                                TraceCompl(compteurTC).coords.x = TraceCompl(i).PtExt.x
                                TraceCompl(compteurTC).coords.y = TraceCompl(i).PtExt.y
                                TraceCompl(compteurTC - 1).coords.x = TraceCompl(i).PtExt.x
                                TraceCompl(compteurTC - 1).coords.y = TraceCompl(i).PtExt.y
                            End If

                        End If
                    Next
                    TraceCompl(compteurTC).CheckPT = False
                    ' The higher slot gets type 3 and the lower one type 2; Etat19 later reverses
                    ' only the lower one.
                    TraceCompl(compteurTC).type = 3
                    TraceCompl(compteurTC - 1).CheckPT = False
                    TraceCompl(compteurTC - 1).type = 2
                    ToolStripStatusLabel1.Text = Etat19
                End If
            Else
                ToolStripStatusLabel1.Text = Etat0

            End If
        End If
        ' majgraph runs once per click, after whichever state blocks ran or changed the mode.
        majgraph()

    End Sub

End Class
