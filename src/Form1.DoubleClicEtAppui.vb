Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        Dim k As Object
        Dim l As Object
        Dim j As Boolean
        j = False

        If ToolStripStatusLabel1.Text = Etat0 Or ToolStripStatusLabel1.Text = Etat3 Then
            ' Every hit is processed, so when traces overlap the last matching index wins, which
            ' is the trace drawn highest.
            For k = 1 To compteurPT 'ce 1er pour permet de faire un check pour tous les pts de trace lancés. Le But est de condisérer la trace la plus haute dans le dessin (sélectionner sur la trace la plus haute si elles sont superposées). l est un compteur intermédiaire
                ' Hit box is strict on each side: with Coords.x = 100, only e.X from 97 to 103
                ' matches.
                If e.X < Trace(k).Coords.x + 4 And e.X > Trace(k).Coords.x - 4 And e.Y < Trace(k).Coords.y + 4 And e.Y > Trace(k).Coords.y - 4 Then
                    For l = 1 To compteurPT
                        Trace(l).CheckPT = False
                    Next l

                    Trace(k).CheckPT = True
                    ' Runs again on each further hit, so the details window ends on the last
                    ' matching trace.
                    InitForm2(k)
                    Form2.Show()

                    j = True
                End If
            Next k

            For k = 1 To compteurTC 'ce 2ème pour permet de faire un check pour tous les pts de trace Complexe lancés. Le But est de condisérer la trace la plus haute dans le dessin (sélectionner sur la trace la plus haute si elles sont superposées). l est un compteur intermédiaire
                ' j blocks complex traces whenever a point trace was already hit by this
                ' double-click.
                If e.X < TraceCompl(k).coords.x + 4 And e.X > TraceCompl(k).coords.x - 4 And e.Y < TraceCompl(k).coords.y + 4 And e.Y > TraceCompl(k).coords.y - 4 And j = False Then
                    For l = 1 To compteurTC
                        TraceCompl(l).CheckPT = False
                    Next l
                    TraceCompl(k).CheckPT = True
                    couleur(k)

                End If
            Next k
        End If

        ' Redraws even when nothing was hit, so cleared selections disappear.
        Call majgraph()
    End Sub
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Dim k As Object
        Dim l As Object
        Dim j As Object


        If ToolStripStatusLabel1.Text = Etat0 And e.Button = MouseButtons.Left Then
            j = False
            ' Complex traces are tested before point traces, so they take priority when both are
            ' under the cursor.
            For k = 1 To compteurTC
                If e.X < TraceCompl(k).coords.x + 4 And e.X > TraceCompl(k).coords.x - 4 And e.Y < TraceCompl(k).coords.y + 4 And e.Y > TraceCompl(k).coords.y - 4 Then
                    For l = 1 To compteurTC
                        TraceCompl(l).CheckMove = False
                    Next l
                    TraceCompl(k).CheckMove = True
                    j = True
                    ToolStripStatusLabel1.Text = Etat3
                    ' Starting positions are saved before the move so the displacement can be
                    ' measured from them.
                    TraceCompl(k).Pt2bis.x = TraceCompl(k).Pt2.x
                    TraceCompl(k).Pt2bis.y = TraceCompl(k).Pt2.y
                    TraceCompl(k).Pt1bis.x = TraceCompl(k).coords.x
                    TraceCompl(k).Pt1bis.y = TraceCompl(k).coords.y
                End If
            Next k
            If j = False Then
                For k = 1 To compteurPT
                    If e.X < Trace(k).Coords.x + 4 And e.X > Trace(k).Coords.x - 4 And e.Y < Trace(k).Coords.y + 4 And e.Y > Trace(k).Coords.y - 4 Then
                        For l = 1 To compteurPT
                            Trace(l).CheckMove = False
                        Next l
                        Trace(k).CheckMove = True
                        ToolStripStatusLabel1.Text = Etat3
                        Trace(k).Pt2bis.x = Trace(k).Pt2.x
                        Trace(k).Pt2bis.y = Trace(k).Pt2.y
                        Trace(k).Pt1bis.x = Trace(k).Coords.x
                        Trace(k).Pt1bis.y = Trace(k).Coords.y
                    End If
                Next k
            End If
        End If
        ' Checked after the move block, so a click in state Etat4 only returns to Etat0 and never
        ' starts a move in the same press.
        If ToolStripStatusLabel1.Text = Etat4 Then
            ToolStripStatusLabel1.Text = Etat0
            Form2.Show()
        End If

    End Sub
End Class
