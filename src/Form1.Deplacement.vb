' Handles mouse movement over the form as a drawing editor: the text of ToolStripStatusLabel1
' selects the current mode, and each mode compares the cursor with the points stored in the Trace
' array (entries 1 to compteurPT) and the TraceCompl array (entries 1 to compteurTC). Some modes
' only move one of the two snap markers, TraceAccro or TraceAccro2, onto a nearby point. Other
' modes move or stretch the element being edited and snap it onto that point. The handler reads
' and writes state shared with the rest of the form: both arrays and their counters, both markers,
' Form2.Tag as the index of the edited Trace entry, Form2's visibility and TrackBar1. Every call
' ends with majgraph, so each change made here is handed on on every mouse move.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each mode below is tested with its own If rather than ElseIf. A point counts as hit when the
    ''' cursor lies strictly inside a square that reaches up to 4 pixels from it on each axis. For
    ''' example, with a point at x = 100, e.X values from 97 to 103 pass, while 96 and 104 fail
    ''' because the comparisons are strict.
    ''' </summary>
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' In this mode only TraceCompl entries of type 4 can attract the marker. Exit For keeps
        ' the first match in array order, unlike most of the later modes, where the last match
        ' wins.
        If ToolStripStatusLabel1.Text = Etat17 Then
            Dim i
            Dim trouveA2 As Boolean = False
            ' Both markers are switched off before the search, so a marker left from the previous
            ' mouse move disappears as soon as the cursor leaves every point.
            TraceAccro.trace = False
            TraceAccro2.trace = False
            For i = 1 To compteurTC
                ' The cursor is tested against the entry's own coords only, not its PtExt, and
                ' only type 4 entries are accepted.
                If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                    If TraceCompl(i).type = 4 Then
                        TraceAccro.coords.x = TraceCompl(i).coords.x
                        TraceAccro.coords.y = TraceCompl(i).coords.y
                        trouveA2 = True
                        Exit For
                    End If
                End If
            Next
            ' The visibility flag is raised only after the loop, so the marker appears only when a
            ' match was found. Its coordinates then hold that first match.
            If trouveA2 Then TraceAccro.trace = True
        End If
        ' In this mode, Trace entries whose IntensiteC flag is set are searched first. TraceCompl
        ' entries of type 4 are a fallback, searched only when no Trace entry was found.
        If ToolStripStatusLabel1.Text = Etat11 Then
            Dim i
            Dim trouveA1 As Boolean = False
            TraceAccro.trace = False
            TraceAccro2.trace = False
            For i = 1 To compteurPT
                ' A Trace entry inside the square is still skipped if IntensiteC is false, and the
                ' loop goes on to the next entry.
                If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                    If Trace(i).IntensiteC Then
                        TraceAccro.coords.x = Trace(i).Coords.x
                        TraceAccro.coords.y = Trace(i).Coords.y
                        trouveA1 = True
                        Exit For
                    End If
                End If
            Next
            ' The TraceCompl search runs only on a miss, so a Trace match always beats a
            ' TraceCompl match at the same spot.
            If Not trouveA1 Then
                For i = 1 To compteurTC
                    If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                        If TraceCompl(i).type = 4 Then
                            TraceAccro.coords.x = TraceCompl(i).coords.x
                            TraceAccro.coords.y = TraceCompl(i).coords.y
                            trouveA1 = True
                            Exit For
                        End If
                    End If
                Next
            End If
            If trouveA1 Then TraceAccro.trace = True
        End If
        ' These three modes share one rule: Trace entries with Dir set come first, then TraceCompl
        ' entries of type 2 or type 4. In both loops the first match stops the search.
        If ToolStripStatusLabel1.Text = Etat8 Or ToolStripStatusLabel1.Text = Etat15 Or ToolStripStatusLabel1.Text = Etat16 Then
            Dim i
            Dim trouveA2 As Boolean = False
            TraceAccro.trace = False
            TraceAccro2.trace = False
            For i = 1 To compteurPT
                If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                    If Trace(i).Dir Then
                        TraceAccro.coords.x = Trace(i).Coords.x
                        TraceAccro.coords.y = Trace(i).Coords.y
                        trouveA2 = True
                        Exit For
                    End If
                End If
            Next
            If Not trouveA2 Then
                For i = 1 To compteurTC
                    If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                        ' Type 2 is accepted here in addition to type 4, which the other
                        ' first-match modes do not allow.
                        If TraceCompl(i).type = 2 Or TraceCompl(i).type = 4 Then
                            TraceAccro.coords.x = TraceCompl(i).coords.x
                            TraceAccro.coords.y = TraceCompl(i).coords.y
                            trouveA2 = True
                            Exit For
                        End If
                    End If
                Next
            End If
            If trouveA2 Then TraceAccro.trace = True
        End If
        ' Drag mode. Every Trace or TraceCompl entry whose CheckMove flag is set follows the
        ' cursor, and then snaps to any point of another element within range.
        If ToolStripStatusLabel1.Text = Etat3 Then
            Dim i
            For i = 1 To compteurPT
                If Trace(i).CheckMove Then
                    Dim j
                    ' The entry is first put exactly under the cursor. The snap tests that follow
                    ' overwrite this position when a point is close enough.
                    Trace(i).Coords.x = e.X
                    Trace(i).Coords.y = e.Y
                    If Trace(i).Dir Then
                        ' When Dir is set, Pt2 is rebuilt from the stored pair Pt1bis/Pt2bis, so
                        ' the offset from the anchor to Pt2 stays the same while the anchor moves.
                        ' For example, with Pt1bis = (10,10), Pt2bis = (50,30) and the cursor at
                        ' (100,200), Pt2 becomes (140,220), keeping the offset (40,20).
                        Trace(i).Pt2.x = -Trace(i).Pt1bis.x + Trace(i).Pt2bis.x + e.X
                        Trace(i).Pt2.y = -Trace(i).Pt1bis.y + Trace(i).Pt2bis.y + e.Y
                    End If
                    ' The marker is reset for each dragged entry, so it only shows a snap found
                    ' for the entry being handled.
                    TraceAccro.trace = False
                    For j = 1 To compteurPT
                        ' The i <> j test stops the dragged entry from snapping to itself. Its
                        ' coords were just set to the cursor, so it would always match its own
                        ' square.
                        If (e.X < Trace(j).Coords.x + 4 And e.X > Trace(j).Coords.x - 4 And e.Y < Trace(j).Coords.y + 4 And e.Y > Trace(j).Coords.y - 4) AndAlso i <> j Then
                            TraceAccro.trace = True
                            TraceAccro.coords.x = Trace(j).Coords.x
                            TraceAccro.coords.y = Trace(j).Coords.y
                            ' The snap copies the target point into the dragged entry, and Pt2 is
                            ' moved by the same offset rule. The next line after the drag then
                            ' shows both the point and its direction arm in their snapped place.
                            Trace(i).Coords.x = Trace(j).Coords.x
                            Trace(i).Coords.y = Trace(j).Coords.y
                            If Trace(i).Dir Then
                                Trace(i).Pt2.x = -Trace(i).Pt1bis.x + Trace(i).Pt2bis.x + Trace(j).Coords.x
                                Trace(i).Pt2.y = -Trace(i).Pt1bis.y + Trace(i).Pt2bis.y + Trace(j).Coords.y
                            End If
                        End If
                        ' PtExt is a second snap target, offered only by Trace entries with
                        ' IntensiteC set. There is no Exit For, so when several points are in
                        ' range the last one tested decides where the entry lands.
                        If Trace(j).IntensiteC AndAlso (e.X < Trace(j).PtExt.x + 4 And e.X > Trace(j).PtExt.x - 4 And e.Y < Trace(j).PtExt.y + 4 And e.Y > Trace(j).PtExt.y - 4) AndAlso i <> j Then
                            TraceAccro.trace = True
                            TraceAccro.coords.x = Trace(j).PtExt.x
                            TraceAccro.coords.y = Trace(j).PtExt.y
                            Trace(i).Coords.x = Trace(j).PtExt.x
                            Trace(i).Coords.y = Trace(j).PtExt.y
                            If Trace(i).Dir Then
                                Trace(i).Pt2.x = -Trace(i).Pt1bis.x + Trace(i).Pt2bis.x + Trace(j).PtExt.x
                                Trace(i).Pt2.y = -Trace(i).Pt1bis.y + Trace(i).Pt2bis.y + Trace(j).PtExt.y
                            End If
                        End If
                    Next
                    ' TraceCompl points are tested after all Trace points. A TraceCompl match in
                    ' range therefore overrides any Trace snap made just above. No self-exclusion
                    ' is needed, because the dragged entry belongs to the other array.
                    For j = 1 To compteurTC
                        If e.X < TraceCompl(j).coords.x + 4 And e.X > TraceCompl(j).coords.x - 4 And e.Y < TraceCompl(j).coords.y + 4 And e.Y > TraceCompl(j).coords.y - 4 Then
                            TraceAccro.trace = True
                            TraceAccro.coords.x = TraceCompl(j).coords.x
                            TraceAccro.coords.y = TraceCompl(j).coords.y
                            Trace(i).Coords.x = TraceCompl(j).coords.x
                            Trace(i).Coords.y = TraceCompl(j).coords.y
                            If Trace(i).Dir Then
                                Trace(i).Pt2.x = -Trace(i).Pt1bis.x + Trace(i).Pt2bis.x + TraceCompl(j).coords.x
                                Trace(i).Pt2.y = -Trace(i).Pt1bis.y + Trace(i).Pt2bis.y + TraceCompl(j).coords.y
                            End If
                        End If
                        ' Only type 4 TraceCompl entries offer their PtExt as a snap target, the
                        ' same rule used by every other mode in this handler.
                        If TraceCompl(j).type = 4 AndAlso (e.X < TraceCompl(j).PtExt.x + 4 And e.X > TraceCompl(j).PtExt.x - 4 And e.Y < TraceCompl(j).PtExt.y + 4 And e.Y > TraceCompl(j).PtExt.y - 4) Then
                            TraceAccro.trace = True
                            TraceAccro.coords.x = TraceCompl(j).PtExt.x
                            TraceAccro.coords.y = TraceCompl(j).PtExt.y
                            Trace(i).Coords.x = TraceCompl(j).PtExt.x
                            Trace(i).Coords.y = TraceCompl(j).PtExt.y
                            If Trace(i).Dir Then
                                Trace(i).Pt2.x = -Trace(i).Pt1bis.x + Trace(i).Pt2bis.x + TraceCompl(j).PtExt.x
                                Trace(i).Pt2.y = -Trace(i).Pt1bis.y + Trace(i).Pt2bis.y + TraceCompl(j).PtExt.y
                            End If
                        End If
                    Next
                    ' Form2 is hidden while a Trace entry is being dragged. The TraceCompl drag
                    ' below does not touch Form2.
                    If Form2.Visible Then
                        Form2.Visible = False
                    End If
                End If
            Next
            ' Dragging TraceCompl entries works the same way as dragging Trace entries. One
            ' difference is that Pt2 is always shifted with the offset rule here, with no Dir
            ' test.
            For i = 1 To compteurTC
                If TraceCompl(i).CheckMove Then
                    Dim j
                    TraceCompl(i).coords.x = e.X
                    TraceCompl(i).coords.y = e.Y
                    TraceCompl(i).Pt2.x = -TraceCompl(i).Pt1bis.x + TraceCompl(i).Pt2bis.x + e.X
                    TraceCompl(i).Pt2.y = -TraceCompl(i).Pt1bis.y + TraceCompl(i).Pt2bis.y + e.Y
                    TraceAccro.trace = False
                    ' Trace points are compared with no index exclusion, because the dragged entry
                    ' is in TraceCompl and cannot be one of them.
                    For j = 1 To compteurPT
                        If e.X < Trace(j).Coords.x + 4 And e.X > Trace(j).Coords.x - 4 And e.Y < Trace(j).Coords.y + 4 And e.Y > Trace(j).Coords.y - 4 Then
                            TraceAccro.trace = True
                            TraceAccro.coords.x = Trace(j).Coords.x
                            TraceAccro.coords.y = Trace(j).Coords.y
                            TraceCompl(i).coords.x = Trace(j).Coords.x
                            TraceCompl(i).coords.y = Trace(j).Coords.y
                            TraceCompl(i).Pt2.x = -TraceCompl(i).Pt1bis.x + TraceCompl(i).Pt2bis.x + Trace(j).Coords.x
                            TraceCompl(i).Pt2.y = -TraceCompl(i).Pt1bis.y + TraceCompl(i).Pt2bis.y + Trace(j).Coords.y
                        End If
                        If Trace(j).IntensiteC AndAlso (e.X < Trace(j).PtExt.x + 4 And e.X > Trace(j).PtExt.x - 4 And e.Y < Trace(j).PtExt.y + 4 And e.Y > Trace(j).PtExt.y - 4) Then
                            TraceAccro.trace = True
                            TraceAccro.coords.x = Trace(j).PtExt.x
                            TraceAccro.coords.y = Trace(j).PtExt.y
                            TraceCompl(i).coords.x = Trace(j).PtExt.x
                            TraceCompl(i).coords.y = Trace(j).PtExt.y
                            TraceCompl(i).Pt2.x = -TraceCompl(i).Pt1bis.x + TraceCompl(i).Pt2bis.x + Trace(j).PtExt.x
                            TraceCompl(i).Pt2.y = -TraceCompl(i).Pt1bis.y + TraceCompl(i).Pt2bis.y + Trace(j).PtExt.y
                        End If
                    Next
                    For j = 1 To compteurTC
                        ' Here the dragged entry and the candidates are in the same array, so i <>
                        ' j is needed to keep the entry from snapping to its own square.
                        If (e.X < TraceCompl(j).coords.x + 4 And e.X > TraceCompl(j).coords.x - 4 And e.Y < TraceCompl(j).coords.y + 4 And e.Y > TraceCompl(j).coords.y - 4) AndAlso i <> j Then
                            TraceAccro.trace = True
                            TraceAccro.coords.x = TraceCompl(j).coords.x
                            TraceAccro.coords.y = TraceCompl(j).coords.y
                            TraceCompl(i).coords.x = TraceCompl(j).coords.x
                            TraceCompl(i).coords.y = TraceCompl(j).coords.y
                            TraceCompl(i).Pt2.x = -TraceCompl(i).Pt1bis.x + TraceCompl(i).Pt2bis.x + TraceCompl(j).coords.x
                            TraceCompl(i).Pt2.y = -TraceCompl(i).Pt1bis.y + TraceCompl(i).Pt2bis.y + TraceCompl(j).coords.y
                        End If
                        ' Matches in this loop run last, so a TraceCompl coords or PtExt in range
                        ' takes priority over any Trace snap found above.
                        If TraceCompl(j).type = 4 AndAlso (e.X < TraceCompl(j).PtExt.x + 4 And e.X > TraceCompl(j).PtExt.x - 4 And e.Y < TraceCompl(j).PtExt.y + 4 And e.Y > TraceCompl(j).PtExt.y - 4) Then
                            TraceAccro.trace = True
                            TraceAccro.coords.x = TraceCompl(j).PtExt.x
                            TraceAccro.coords.y = TraceCompl(j).PtExt.y
                            TraceCompl(i).coords.x = TraceCompl(j).PtExt.x
                            TraceCompl(i).coords.y = TraceCompl(j).PtExt.y
                            TraceCompl(i).Pt2.x = -TraceCompl(i).Pt1bis.x + TraceCompl(i).Pt2bis.x + TraceCompl(j).PtExt.x
                            TraceCompl(i).Pt2.y = -TraceCompl(i).Pt1bis.y + TraceCompl(i).Pt2bis.y + TraceCompl(j).PtExt.y
                        End If
                    Next
                End If
            Next
        End If
        ' Stretch mode for one Trace entry. Its Pt2 endpoint follows the cursor, and the entry is
        ' picked by Form2.Tag. Form2.Tag must therefore convert to an integer index between 1 and
        ' compteurPT while this mode is active.
        If ToolStripStatusLabel1.Text = Etat4 Then
            Dim i
            Trace(Form2.Tag).Pt2.x = e.X
            Trace(Form2.Tag).Pt2.y = e.Y
            TraceAccro.trace = False
            For i = 1 To compteurPT
                ' CInt(Form2.Tag) <> i leaves out the edited entry's own anchor, so the endpoint
                ' cannot snap back onto its own start point.
                If (e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4) AndAlso CInt(Form2.Tag) <> i Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = Trace(i).Coords.x
                    TraceAccro.coords.y = Trace(i).Coords.y
                    Trace(Form2.Tag).Pt2.x = Trace(i).Coords.x
                    Trace(Form2.Tag).Pt2.y = Trace(i).Coords.y
                End If
                ' The PtExt test carries the same exclusion, so the edited entry's own PtExt is
                ' never a snap target.
                If Trace(i).IntensiteC AndAlso (e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4) AndAlso CInt(Form2.Tag) <> i Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = Trace(i).PtExt.x
                    TraceAccro.coords.y = Trace(i).PtExt.y
                    Trace(Form2.Tag).Pt2.x = Trace(i).PtExt.x
                    Trace(Form2.Tag).Pt2.y = Trace(i).PtExt.y
                End If
            Next
            ' TraceCompl points are tested last and override any Trace snap. No exclusion is
            ' needed here, because the edited entry is a Trace entry.
            For i = 1 To compteurTC
                If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = TraceCompl(i).coords.x
                    TraceAccro.coords.y = TraceCompl(i).coords.y
                    Trace(Form2.Tag).Pt2.x = TraceCompl(i).coords.x
                    Trace(Form2.Tag).Pt2.y = TraceCompl(i).coords.y
                End If
                If TraceCompl(i).type = 4 AndAlso (e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4) Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = TraceCompl(i).PtExt.x
                    TraceAccro.coords.y = TraceCompl(i).PtExt.y
                    Trace(Form2.Tag).Pt2.x = TraceCompl(i).PtExt.x
                    Trace(Form2.Tag).Pt2.y = TraceCompl(i).PtExt.y
                End If
            Next
        End If
        ' Hover-only mode. The marker jumps to any Trace coords, IntensiteC PtExt, TraceCompl
        ' coords or type 4 PtExt in range, and no element is changed. When several are in range,
        ' the last one tested wins.
        If ToolStripStatusLabel1.Text = Etat6 Then
            Dim i
            TraceAccro.trace = False
            For i = 1 To compteurPT
                If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = Trace(i).Coords.x
                    TraceAccro.coords.y = Trace(i).Coords.y
                End If
                If Trace(i).IntensiteC AndAlso (e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4) Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = Trace(i).PtExt.x
                    TraceAccro.coords.y = Trace(i).PtExt.y
                End If
            Next
            For i = 1 To compteurTC
                If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = TraceCompl(i).coords.x
                    TraceAccro.coords.y = TraceCompl(i).coords.y
                End If
                If TraceCompl(i).type = 4 AndAlso (e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4) Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = TraceCompl(i).PtExt.x
                    TraceAccro.coords.y = TraceCompl(i).PtExt.y
                End If
            Next
        End If

        ' In these modes the last TraceCompl entry, at compteurTC, is being drawn, and its Pt2
        ' follows the cursor. Snaps here move TraceAccro2, and TraceAccro is left as it was, so a
        ' marker shown by an earlier step stays visible.
        If ToolStripStatusLabel1.Text = Etat19 Or ToolStripStatusLabel1.Text = Etat7 Then
            Dim i
            TraceCompl(compteurTC).Pt2.x = e.X
            TraceCompl(compteurTC).Pt2.y = e.Y
            ' In Etat19 the two most recent TraceCompl entries share their Pt2 and are stretched
            ' together. This relies on compteurTC being at least 2, so that compteurTC - 1 names
            ' an existing entry.
            If ToolStripStatusLabel1.Text = Etat19 Then
                TraceCompl(compteurTC - 1).Pt2.x = e.X
                TraceCompl(compteurTC - 1).Pt2.y = e.Y

            End If
            ' Only TraceAccro2 is reset in this mode, which matches the marker it draws.
            TraceAccro2.trace = False
            For i = 1 To compteurPT
                If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                    TraceCompl(compteurTC).Pt2.x = Trace(i).Coords.x
                    TraceCompl(compteurTC).Pt2.y = Trace(i).Coords.y
                    ' Every snap below repeats the Etat19 check, so that both entries drawn
                    ' together land on the same point.
                    If ToolStripStatusLabel1.Text = Etat19 Then
                        TraceCompl(compteurTC - 1).Pt2.x = Trace(i).Coords.x
                        TraceCompl(compteurTC - 1).Pt2.y = Trace(i).Coords.y
                    End If
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = Trace(i).Coords.x
                    TraceAccro2.coords.y = Trace(i).Coords.y
                End If
                If Trace(i).IntensiteC AndAlso (e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4) Then
                    TraceCompl(compteurTC).Pt2.x = Trace(i).PtExt.x
                    TraceCompl(compteurTC).Pt2.y = Trace(i).PtExt.y
                    If ToolStripStatusLabel1.Text = Etat19 Then
                        TraceCompl(compteurTC - 1).Pt2.x = Trace(i).PtExt.x
                        TraceCompl(compteurTC - 1).Pt2.y = Trace(i).PtExt.y
                    End If
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = Trace(i).PtExt.x
                    TraceAccro2.coords.y = Trace(i).PtExt.y
                End If

            Next
            ' This loop runs up to compteurTC itself, so the start point of the entry being drawn
            ' is also a snap target in these modes.
            For i = 1 To compteurTC
                If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                    TraceCompl(compteurTC).Pt2.x = TraceCompl(i).coords.x
                    TraceCompl(compteurTC).Pt2.y = TraceCompl(i).coords.y
                    If ToolStripStatusLabel1.Text = Etat19 Then
                        TraceCompl(compteurTC - 1).Pt2.x = TraceCompl(i).coords.x
                        TraceCompl(compteurTC - 1).Pt2.y = TraceCompl(i).coords.y
                    End If
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = TraceCompl(i).coords.x
                    TraceAccro2.coords.y = TraceCompl(i).coords.y
                End If
                If TraceCompl(i).type = 4 AndAlso (e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4) Then
                    TraceCompl(compteurTC).Pt2.x = TraceCompl(i).PtExt.x
                    TraceCompl(compteurTC).Pt2.y = TraceCompl(i).PtExt.y
                    If ToolStripStatusLabel1.Text = Etat19 Then
                        TraceCompl(compteurTC - 1).Pt2.x = TraceCompl(i).PtExt.x
                        TraceCompl(compteurTC - 1).Pt2.y = TraceCompl(i).PtExt.y
                    End If
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = TraceCompl(i).PtExt.x
                    TraceAccro2.coords.y = TraceCompl(i).PtExt.y
                End If

            Next

        End If


        ' Draw mode for the last TraceCompl entry, using TraceAccro as its marker. Pt2 starts at
        ' the raw cursor position and is then replaced by the last point found in range.
        If ToolStripStatusLabel1.Text = Etat10 Then
            Dim i
            TraceAccro.trace = False
            TraceCompl(compteurTC).Pt2.x = e.X
            TraceCompl(compteurTC).Pt2.y = e.Y

            For i = 1 To compteurPT
                If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = Trace(i).Coords.x
                    TraceAccro.coords.y = Trace(i).Coords.y
                    TraceCompl(compteurTC).Pt2.x = Trace(i).Coords.x
                    TraceCompl(compteurTC).Pt2.y = Trace(i).Coords.y
                End If
                If Trace(i).IntensiteC AndAlso (e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4) Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = Trace(i).PtExt.x
                    TraceAccro.coords.y = Trace(i).PtExt.y
                    TraceCompl(compteurTC).Pt2.x = Trace(i).PtExt.x
                    TraceCompl(compteurTC).Pt2.y = Trace(i).PtExt.y
                End If
            Next
            ' The loop stops at compteurTC - 1, so the entry being drawn is left out, and its own
            ' start point cannot capture its endpoint.
            For i = 1 To compteurTC - 1
                If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = TraceCompl(i).coords.x
                    TraceAccro.coords.y = TraceCompl(i).coords.y
                    TraceCompl(compteurTC).Pt2.x = TraceCompl(i).coords.x
                    TraceCompl(compteurTC).Pt2.y = TraceCompl(i).coords.y
                End If
                ' A type 4 entry's PtExt is a valid endpoint here as well, and it is checked after
                ' the entry's coords, so it wins when both are in range.
                If TraceCompl(i).type = 4 AndAlso (e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4) Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = TraceCompl(i).PtExt.x
                    TraceAccro.coords.y = TraceCompl(i).PtExt.y
                    TraceCompl(compteurTC).Pt2.x = TraceCompl(i).PtExt.x
                    TraceCompl(compteurTC).Pt2.y = TraceCompl(i).PtExt.y
                End If

            Next

        End If

        ' Hover-only modes that move TraceAccro2 instead of TraceAccro. The candidate points and
        ' the last-match rule are the same as in the Etat6 mode.
        If ToolStripStatusLabel1.Text = Etat18 Or ToolStripStatusLabel1.Text = Etat9 Then
            Dim i
            TraceAccro2.trace = False
            For i = 1 To compteurPT
                If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = Trace(i).Coords.x
                    TraceAccro2.coords.y = Trace(i).Coords.y
                End If
                If Trace(i).IntensiteC AndAlso (e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4) Then
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = Trace(i).PtExt.x
                    TraceAccro2.coords.y = Trace(i).PtExt.y
                End If
            Next
            For i = 1 To compteurTC
                If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = TraceCompl(i).coords.x
                    TraceAccro2.coords.y = TraceCompl(i).coords.y
                End If
                If TraceCompl(i).type = 4 AndAlso (e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4) Then
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = TraceCompl(i).PtExt.x
                    TraceAccro2.coords.y = TraceCompl(i).PtExt.y
                End If
            Next
        End If
        ' Draw mode with an intensity. It works like the Etat10 mode, but Intensite is also
        ' recomputed from the current length of the segment.
        If ToolStripStatusLabel1.Text = Etat14 Then
            Dim i
            TraceAccro.trace = False
            TraceCompl(compteurTC).Pt2.x = e.X
            TraceCompl(compteurTC).Pt2.y = e.Y

            ' Intensite is 3000 divided by TrackBar1.Value to the power 1.5, multiplied by the
            ' Euclidean distance from coords to Pt2. For example, TrackBar1.Value = 4 gives 3000 /
            ' 8 = 375, and a segment from (0,0) to (30,40) is 50 long, so Intensite = 18750.
            TraceCompl(compteurTC).Intensite = 3000 / (TrackBar1.Value ^ 1.5) * (((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2 + (TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2) ^ 0.5)
            For i = 1 To compteurPT
                If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = Trace(i).Coords.x
                    TraceAccro.coords.y = Trace(i).Coords.y
                    TraceCompl(compteurTC).Pt2.x = Trace(i).Coords.x
                    TraceCompl(compteurTC).Pt2.y = Trace(i).Coords.y
                    ' Intensite is recomputed after each snap because Pt2 has just changed.
                    ' Without this, the value would stay tied to the cursor position rather than
                    ' the snapped endpoint.
                    TraceCompl(compteurTC).Intensite = 3000 / (TrackBar1.Value ^ 1.5) * (((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2 + (TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2) ^ 0.5)
                End If
                If Trace(i).IntensiteC AndAlso (e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4) Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = Trace(i).PtExt.x
                    TraceAccro.coords.y = Trace(i).PtExt.y
                    TraceCompl(compteurTC).Pt2.x = Trace(i).PtExt.x
                    TraceCompl(compteurTC).Pt2.y = Trace(i).PtExt.y
                    TraceCompl(compteurTC).Intensite = 3000 / (TrackBar1.Value ^ 1.5) * (((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2 + (TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2) ^ 0.5)
                End If
            Next
            ' As in the Etat10 mode, the entry being drawn is left out by stopping at compteurTC -
            ' 1.
            For i = 1 To compteurTC - 1
                If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = TraceCompl(i).coords.x
                    TraceAccro.coords.y = TraceCompl(i).coords.y
                    TraceCompl(compteurTC).Pt2.x = TraceCompl(i).coords.x
                    TraceCompl(compteurTC).Pt2.y = TraceCompl(i).coords.y
                    TraceCompl(compteurTC).Intensite = 3000 / (TrackBar1.Value ^ 1.5) * (((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2 + (TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2) ^ 0.5)
                End If
                If TraceCompl(i).type = 4 AndAlso (e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4) Then
                    TraceAccro.trace = True
                    TraceAccro.coords.x = TraceCompl(i).PtExt.x
                    TraceAccro.coords.y = TraceCompl(i).PtExt.y
                    TraceCompl(compteurTC).Pt2.x = TraceCompl(i).PtExt.x
                    TraceCompl(compteurTC).Pt2.y = TraceCompl(i).PtExt.y
                    TraceCompl(compteurTC).Intensite = 3000 / (TrackBar1.Value ^ 1.5) * (((TraceCompl(compteurTC).Pt2.x - TraceCompl(compteurTC).coords.x) ^ 2 + (TraceCompl(compteurTC).Pt2.y - TraceCompl(compteurTC).coords.y) ^ 2) ^ 0.5)
                End If
            Next

        End If
        ' Hover-only mode with TraceAccro2. The code matches the Etat18/Etat9 block, so each point
        ' in range moves the marker, and the last one tested decides its place.
        If ToolStripStatusLabel1.Text = Etat13 Then
            Dim i
            TraceAccro2.trace = False
            For i = 1 To compteurPT
                If e.X < Trace(i).Coords.x + 4 And e.X > Trace(i).Coords.x - 4 And e.Y < Trace(i).Coords.y + 4 And e.Y > Trace(i).Coords.y - 4 Then
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = Trace(i).Coords.x
                    TraceAccro2.coords.y = Trace(i).Coords.y
                End If
                If Trace(i).IntensiteC AndAlso (e.X < Trace(i).PtExt.x + 4 And e.X > Trace(i).PtExt.x - 4 And e.Y < Trace(i).PtExt.y + 4 And e.Y > Trace(i).PtExt.y - 4) Then
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = Trace(i).PtExt.x
                    TraceAccro2.coords.y = Trace(i).PtExt.y
                End If

            Next
            For i = 1 To compteurTC
                If e.X < TraceCompl(i).coords.x + 4 And e.X > TraceCompl(i).coords.x - 4 And e.Y < TraceCompl(i).coords.y + 4 And e.Y > TraceCompl(i).coords.y - 4 Then
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = TraceCompl(i).coords.x
                    TraceAccro2.coords.y = TraceCompl(i).coords.y
                End If
                If TraceCompl(i).type = 4 AndAlso (e.X < TraceCompl(i).PtExt.x + 4 And e.X > TraceCompl(i).PtExt.x - 4 And e.Y < TraceCompl(i).PtExt.y + 4 And e.Y > TraceCompl(i).PtExt.y - 4) Then
                    TraceAccro2.trace = True
                    TraceAccro2.coords.x = TraceCompl(i).PtExt.x
                    TraceAccro2.coords.y = TraceCompl(i).PtExt.y
                End If

            Next

        End If
        ' majgraph is called on every mouse move, whatever the mode, after all the markers and
        ' points above have been updated.
        majgraph()

    End Sub

End Class
