' Repaints the whole drawing of Form1 through an off-screen buffer. It draws a white page, then an
' optional zoomed background photo, then every trajectory point in Trace, every complementary
' trace in TraceCompl, the two green markers and the vector being dragged. majgraph reads state
' held elsewhere on the form and in Form8: compteurPT, compteurTC, ValZoom, TrackBar1, the scroll
' bars and ListeResult. The only values it writes back are the computed arrow tips, stored in the
' PtExt of Trace and TraceCompl entries. Everything goes into the buffer first and is shown by a
' single Render at the end, so the form never shows a half-drawn frame.
Partial Public Class Form1
    Inherits Form


    ''' <summary>
    ''' Each call rebuilds the complete picture from the current data. It allocates its own buffer
    ''' and Graphics and disposes them before returning.
    ''' </summary>
    Public Sub majgraph()


        Dim CurrentContext As BufferedGraphicsContext
        Dim Backbuffer As BufferedGraphics

        ' recuperation de la memoire graphique
        Dim g As Graphics = Me.CreateGraphics()

        ' These untyped locals are Object and late-bound, so their arithmetic follows the runtime
        ' types of the values put in them. k ends up holding the label string of each point.
        Dim i, j, k, l, m
        Dim n As Single, ptcentreR As New Coord, ptext As New Coord
        Dim VitessePt, VitessePt2, VitessePt3 As Coord

        ' programme prinsipal de dessin du graphique

        ' on annule le cadre de dessin
        CurrentContext = BufferedGraphicsManager.Current
        ' The buffer covers DisplayRectangle and is tied to g, which is the surface that Render
        ' later copies the finished frame onto.
        Backbuffer = CurrentContext.Allocate(g, Me.DisplayRectangle)


        Backbuffer.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        'redessine le document
        Backbuffer.Graphics.Clear(Color.White)

        ' on dessine les image de fond du document

        Dim VS, HS ' scroll virtuels
        ' The scroll values are centred on 500. A bar at 500 leaves the photo at x 0 and y 30, and
        ' a horizontal bar at 620 gives HS 120, which moves the photo to x 120.
        VS = Form8.VScrollBar1.Value - 500
        HS = Form8.HScrollBar1.Value - 500

        Try
            ' The zoomed size is the native size times (1 + ValZoom / 20). For example, an 800 px
            ' wide photo at ValZoom 10 is drawn 1200 px wide, and at 0 it keeps its native size.
            ' Any failure to load or draw leaves the plain white background. The file is read once
            ' and released after drawing.
            Using fond As Image = Image.FromFile(Trace(0).ImageFond)
                Backbuffer.Graphics.DrawImage(fond, HS, 30 + VS, CInt(fond.Width + (fond.Width * ValZoom / 20)), CInt(fond.Height + (fond.Height * ValZoom / 20)))
            End Using

        Catch ex As Exception

        End Try


        'affichage des traceds de voie

        VS = 0 ' le scrolling viruel est retirer
        ' VS is now 0 and HS is not used again, so everything below is drawn in plain form
        ' coordinates and only the photo follows Form8's scroll bars. This 3 px brown pen is
        ' shared by every Trace arrow and disposed at the very end.
        Dim penTrajectoire As New Pen(Color.Brown, 3)
        ' Slot 0 of Trace only supplies the background image path, so points are read from 1 to
        ' compteurPT. With compteurPT at 0 no point is drawn.
        For j = 1 To compteurPT

            ' dessin des pt de controle et des croix

            If Trace(j).CheckPT Then
                ' tracé de la croix
                Backbuffer.Graphics.DrawLine(Pens.Red, Trace(j).Coords.x - 7, Trace(j).Coords.y + 1 + VS, Trace(j).Coords.x + 7, Trace(j).Coords.y + 1 + VS)
                ' Two crosses, each offset by one pixel, make a red mark three pixels thick and 15
                ' px wide. It is drawn before the blue cross, so the thin blue lines stay on top.
                Backbuffer.Graphics.DrawLine(Pens.Red, Trace(j).Coords.x + 1, Trace(j).Coords.y + 7 + VS, Trace(j).Coords.x + 1, Trace(j).Coords.y - 7 + VS)

                Backbuffer.Graphics.DrawLine(Pens.Red, Trace(j).Coords.x - 7, Trace(j).Coords.y - 1 + VS, Trace(j).Coords.x + 7, Trace(j).Coords.y - 1 + VS)
                Backbuffer.Graphics.DrawLine(Pens.Red, Trace(j).Coords.x - 1, Trace(j).Coords.y + 7 + VS, Trace(j).Coords.x - 1, Trace(j).Coords.y - 7 + VS)
            End If

            ' dessin du pt de haut
            Backbuffer.Graphics.DrawLine(Pens.Blue, Trace(j).Coords.x - 10, Trace(j).Coords.y + VS, Trace(j).Coords.x + 10, Trace(j).Coords.y + VS)
            Backbuffer.Graphics.DrawLine(Pens.Blue, Trace(j).Coords.x, Trace(j).Coords.y + 10 + VS, Trace(j).Coords.x, Trace(j).Coords.y - 10 + VS)

            ' tracé de la trajectoire
            ' si le point est  de type centre de rotation
            If Trace(j).centrerota Then
                ' A centre of rotation gets a full circle of radius 6 centred on the point.
                Backbuffer.Graphics.DrawArc(Pens.Blue, Trace(j).Coords.x - 6, Trace(j).Coords.y - 6, 12, 12, 0, 360)

            End If


            ' calcul la droite qui passe par les point central et le point 2 
            ' permet ensuite de deduire les angles des fleches de direction
            If Trace(j).Dir Then
                ' This is the slope from the point to Pt2. When both x values are equal, a slope
                ' of ±1e16 carrying the sign of dy stands in for a vertical line, so Atan below
                ' gives about ±π/2. If Pt2 equals the point, 0/0 gives NaN, and the NaN carries
                ' through to the CInt calls.
                If Math.Abs(Trace(j).Pt2.x - Trace(j).Coords.x) < 0.00000000001 Then
                    i = (Trace(j).Pt2.y - Trace(j).Coords.y) / Math.Abs(Trace(j).Pt2.y - Trace(j).Coords.y) * 10000000000000000.0
                Else
                    i = (Trace(j).Pt2.y - Trace(j).Coords.y) / (Trace(j).Pt2.x - Trace(j).Coords.x)
                End If
                l = Trace(j).Pt2.y - (i * Trace(j).Pt2.x)

                ' Atan maps the slope into (-π/2, π/2), which drops the sense of the direction.
                ' That loss does not matter here, because the line is extended equally both ways.
                m = Math.Atan(i)
                ' Both ends are placed 10000 px from the point along the line, so the segment
                ' reads as an unbounded line across the form.
                n = 10000
                ' A failed CInt conversion (Pt2 on the point itself gives no direction) is caught
                ' here, and both ends are put on the point, so no line is drawn.
                Try

                    ptcentreR.x = CInt(Trace(j).Coords.x - Math.Cos(m) * n)
                    ptcentreR.y = CInt(Trace(j).Coords.y - Math.Sin(m) * n)

                    ptext.X = CInt(Trace(j).Coords.x + Math.Cos(m) * n)
                    ptext.Y = CInt(Trace(j).Coords.y + Math.Sin(m) * n)
                Catch ex As Exception
                    ptcentreR = Trace(j).Coords
                    ptext = Trace(j).Coords
                End Try

                ' The direction line is shown only for plain direction points. Points with an
                ' intensity get an arrow instead, and centres of rotation show only their circle.
                If Not Trace(j).IntensiteC And Not Trace(j).centrerota Then
                    Backbuffer.Graphics.DrawLine(Pens.Blue, ptcentreR.x, ptcentreR.y + VS, ptext.X, ptext.Y + VS)
                End If
            End If

            ' ecriture des valeurs de la trajectoire

            If Trace(j).centrerota Then
                ' The leading line break pushes a centre's label down by one text line.
                k = vbCrLf & "Centre." & j & " " & Trace(j).Commentaire
            Else
                k = "Vitesse." & j & " " & Trace(j).Commentaire

                ' These are the same conditions under which the arrow below is drawn, so a zero
                ' intensity shows neither a speed value nor an arrow.
                If Trace(j).IntensiteC And Trace(j).Dir And Trace(j).Intensite <> 0 Then
                    k = k & vbCrLf & Trace(j).Intensite & " m.s-1"
                End If

            End If
            ' The label's top-left corner sits on the point itself.
            Backbuffer.Graphics.DrawString(k, Me.Font, Brushes.Brown, Trace(j).Coords.x, (Trace(j).Coords.y + VS))


            ' dessin de la fleche sur la vitesse
            If Trace(j).IntensiteC And Not Trace(j).centrerota Then
                If Trace(j).Dir Then
                    If Trace(j).Intensite <> 0 Then
                        Dim pente, ordonnee, a

                        If Math.Abs(Trace(j).Pt2.x - Trace(j).Coords.x) < 0.00000000001 Then
                            pente = (Trace(j).Pt2.y - Trace(j).Coords.y) / Math.Abs(Trace(j).Pt2.y - Trace(j).Coords.y) * 10000000000000000.0
                        Else
                            pente = (Trace(j).Pt2.y - Trace(j).Coords.y) / (Trace(j).Pt2.x - Trace(j).Coords.x)
                        End If
                        ordonnee = Trace(j).Pt2.y - (pente * Trace(j).Pt2.x)

                        ' a is the absolute angle, in [0, π/2]. The signs of dx and dy toward Pt2
                        ' are applied separately below, which rebuilds a unit vector pointing at
                        ' Pt2. For example, point (100,100) and Pt2 (103,104) give cos a = 0.6 and
                        ' sin a = 0.8, so the direction is (+0.6, +0.8).
                        a = Math.Abs(Math.Atan(pente))


                        Dim diffX3, diffY3
                        diffX3 = (Trace(j).Pt2.x - Trace(j).Coords.x)
                        diffY3 = (Trace(j).Pt2.y - Trace(j).Coords.y)


                        Dim sens
                        ' When Sens is set, the arrow is flipped to point away from Pt2.
                        If Trace(j).Sens Then
                            sens = -1
                        Else
                            sens = 1
                        End If


                        Dim t
                        ' The arrow length in pixels is Intensite × TrackBar1.Value^1.5 / 3000.
                        ' With the bar at 100, t is 1000/3000 ≈ 0.333, so an intensity of 30 gives
                        ' a 10 px arrow, and the example's tip lands at (106, 108).
                        t = ((TrackBar1.Value) ^ 1.5) / 3000
                        If diffX3 <> 0 Then
                            VitessePt.X = Trace(j).Coords.x + sens * (Math.Abs(diffX3) / diffX3) * Math.Cos(a) * Trace(j).Intensite * t
                        Else
                            VitessePt.X = Trace(j).Coords.x + sens * Math.Cos(a) * Trace(j).Intensite * t
                        End If


                        If diffY3 <> 0 Then
                            VitessePt.Y = Trace(j).Coords.y + sens * (Math.Abs(diffY3) / diffY3) * Math.Sin(a) * Trace(j).Intensite * t
                        Else
                            ' An exact dy of 0 means a slope of 0, so a is 0 and sin a is 0, and y
                            ' stays on the point.
                            VitessePt.Y = Trace(j).Coords.y + sens * Math.Sin(a) * Trace(j).Intensite * t
                        End If


                        VitessePt2 = VitessePt
                        VitessePt3 = VitessePt

                        ' calcul les annexes de la fleche
                        diffX3 = VitessePt.X - Trace(j).Coords.x
                        ' The barbs take their signs from the tip's offset rather than from Pt2,
                        ' so they also follow a reversed arrow.
                        diffY3 = VitessePt.Y - Trace(j).Coords.y
                        If diffX3 <> 0 Then
                            ' Each barb is 10 px long, at a ± 45°. Continuing the example, the tip
                            ' (106,108) gives barbs at about (107.4, 98.1) and (96.1, 106.6).
                            ' These sit symmetrically on either side of the shaft that points back
                            ' toward the point.
                            VitessePt2.X = (VitessePt.X - (Math.Abs(diffX3) / diffX3) * Math.Cos(a + (Math.PI / 4)) * 10)
                            VitessePt3.X = (VitessePt.X - (Math.Abs(diffX3) / diffX3) * Math.Cos(a - (Math.PI / 4)) * 10)
                        Else
                            VitessePt2.X = (VitessePt.X - Math.Cos(a + (Math.PI / 4)) * 10)
                            VitessePt3.X = (VitessePt.X - Math.Cos(a - (Math.PI / 4)) * 10)

                        End If

                        If diffY3 <> 0 Then
                            VitessePt2.Y = (VitessePt.Y - (Math.Abs(diffY3) / diffY3) * Math.Sin(a + (Math.PI / 4)) * 10)
                            VitessePt3.Y = (VitessePt.Y - (Math.Abs(diffY3) / diffY3) * Math.Sin(a - (Math.PI / 4)) * 10)
                        Else
                            VitessePt2.Y = (VitessePt.Y - Math.Sin(a + (Math.PI / 4)) * 10)
                            VitessePt3.Y = (VitessePt.Y - Math.Sin(a - (Math.PI / 4)) * 10)

                        End If

                        ' The shaft runs from the tip back to the point, and the two barbs start
                        ' at the tip.
                        Backbuffer.Graphics.DrawLine(penTrajectoire, VitessePt.X, VitessePt.Y + VS, Trace(j).Coords.x, Trace(j).Coords.y + VS)
                        Backbuffer.Graphics.DrawLine(penTrajectoire, VitessePt.X, VitessePt.Y + VS, VitessePt2.X, VitessePt2.Y + VS)
                        Backbuffer.Graphics.DrawLine(penTrajectoire, VitessePt.X, VitessePt.Y + VS, VitessePt3.X, VitessePt3.Y + VS)

                        ' PtExt is updated only when the arrow is actually drawn. Otherwise it
                        ' keeps its earlier value. After a repaint it holds the tip for the
                        ' current TrackBar1 scale.
                        Trace(j).PtExt.x = VitessePt.X
                        Trace(j).PtExt.y = VitessePt.Y

                    End If
                End If
            End If

        Next

        ' Each complementary trace is handled by four independent tests on type. A type outside 1
        ' to 4 draws nothing, and a type 4 with zero intensity also draws nothing.
        For j = 1 To compteurTC
            ' dessin des traces complémentaires
            If TraceCompl(j).type = 1 Then
                ' Type 1 is a plain point, drawn like a Trace point except that its cross uses the
                ' entry's own coul pen.
                If TraceCompl(j).CheckPT Then
                    ' tracé de la croix
                    Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 7, TraceCompl(j).coords.y + 1 + VS, TraceCompl(j).coords.x + 7, TraceCompl(j).coords.y + 1 + VS)
                    Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x + 1, TraceCompl(j).coords.y + 7 + VS, TraceCompl(j).coords.x + 1, TraceCompl(j).coords.y - 7 + VS)

                    Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 7, TraceCompl(j).coords.y - 1 + VS, TraceCompl(j).coords.x + 7, TraceCompl(j).coords.y - 1 + VS)
                    Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 1, TraceCompl(j).coords.y + 7 + VS, TraceCompl(j).coords.x - 1, TraceCompl(j).coords.y - 7 + VS)
                End If

                ' dessin du pt de haut
                Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, TraceCompl(j).coords.x - 10, TraceCompl(j).coords.y + VS, TraceCompl(j).coords.x + 10, TraceCompl(j).coords.y + VS)
                Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, TraceCompl(j).coords.x, TraceCompl(j).coords.y + 10 + VS, TraceCompl(j).coords.x, TraceCompl(j).coords.y - 10 + VS)
            End If

            If TraceCompl(j).type = 2 Then
                Dim pente, o, p
                Dim r As Single
                Dim ecoul, ecoul2 As Coord

                ' calcul la droite qui passe par les points
                If Math.Abs(TraceCompl(j).Pt2.x - TraceCompl(j).coords.x) < 0.00000000001 Then
                    pente = (TraceCompl(j).Pt2.y - TraceCompl(j).coords.y) / Math.Abs(TraceCompl(j).Pt2.y - TraceCompl(j).coords.y) * 10000000000000000.0
                Else
                    pente = (TraceCompl(j).Pt2.y - TraceCompl(j).coords.y) / (TraceCompl(j).Pt2.x - TraceCompl(j).coords.x)
                End If
                o = TraceCompl(j).Pt2.y - (pente * TraceCompl(j).Pt2.x)

                p = Math.Atan(pente)
                r = 10000
                ' The Try covers both the line and the point marks. When the angle is NaN, CInt
                ' throws before anything is drawn, so nothing of this trace appears, not even its
                ' cross.
                Try

                    ecoul.x = CInt(TraceCompl(j).coords.x - Math.Cos(p) * r)
                    ecoul.y = CInt(TraceCompl(j).coords.y - Math.Sin(p) * r)

                    ecoul2.x = CInt(TraceCompl(j).coords.x + Math.Cos(p) * r)
                    ecoul2.y = CInt(TraceCompl(j).coords.y + Math.Sin(p) * r)

                    ' A thin dashed pen in the trace's colour is created just for this line and
                    ' disposed right after it.
                    Dim PenPT As New Pen(TraceCompl(j).coul.Color, 1)
                    PenPT.DashStyle = Drawing2D.DashStyle.Dash

                    Backbuffer.Graphics.DrawLine(PenPT, ecoul.x, ecoul.y + VS, ecoul2.x, ecoul2.y + VS)
                    PenPT.Dispose()


                    ' dessin du pt de haut de la ligne

                    Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, TraceCompl(j).coords.x - 5, TraceCompl(j).coords.y + VS, TraceCompl(j).coords.x + 5, TraceCompl(j).coords.y + VS)
                    Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, TraceCompl(j).coords.x, TraceCompl(j).coords.y + 5 + VS, TraceCompl(j).coords.x, TraceCompl(j).coords.y - 5 + VS)
                    If TraceCompl(j).CheckPT Then
                        Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 2, TraceCompl(j).coords.y + 1 + VS, TraceCompl(j).coords.x + 2, TraceCompl(j).coords.y + 1 + VS)
                        Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x + 1, TraceCompl(j).coords.y + 2 + VS, TraceCompl(j).coords.x + 1, TraceCompl(j).coords.y - 2 + VS)

                        Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 2, TraceCompl(j).coords.y - 1 + VS, TraceCompl(j).coords.x + 2, TraceCompl(j).coords.y - 1 + VS)
                        Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 1, TraceCompl(j).coords.y + 2 + VS, TraceCompl(j).coords.x - 1, TraceCompl(j).coords.y - 2 + VS)
                    End If
                Catch ex As Exception

                End Try

            End If

            ' dessin de cercle
            If TraceCompl(j).type = 3 Then
                ' Type 3 is a circle through Pt2. Its radius is the distance from coords to Pt2.
                ' For example, coords (50,50) and Pt2 (53,54) give radius 5, and a 10 × 10
                ' bounding box whose corner is at (45,45).
                Dim diametre, ecoulX, ecoulY, rayon As Single

                ' determination du rayon
                rayon = ((TraceCompl(j).coords.x - TraceCompl(j).Pt2.x) ^ 2 + (TraceCompl(j).coords.y - TraceCompl(j).Pt2.y) ^ 2) ^ 0.5
                ecoulX = TraceCompl(j).coords.x - rayon
                ecoulY = TraceCompl(j).coords.y - rayon
                diametre = 2 * rayon

                Dim PenPT As New Pen(TraceCompl(j).coul.Color, 1)
                PenPT.DashStyle = Drawing2D.DashStyle.Dash

                ' Any error while drawing the circle is swallowed. The pen is still disposed, and
                ' the centre marks below are drawn regardless.
                Try
                    Backbuffer.Graphics.DrawArc(PenPT, ecoulX, ecoulY, diametre, diametre, 0, 360)
                Catch ex As Exception

                End Try
                PenPT.Dispose()

                ' dessin du pt de haut de la ligne

                Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, TraceCompl(j).coords.x - 5, TraceCompl(j).coords.y + VS, TraceCompl(j).coords.x + 5, TraceCompl(j).coords.y + VS)
                Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, TraceCompl(j).coords.x, TraceCompl(j).coords.y + 5 + VS, TraceCompl(j).coords.x, TraceCompl(j).coords.y - 5 + VS)

                If TraceCompl(j).CheckPT Then
                    Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 2, TraceCompl(j).coords.y + 1 + VS, TraceCompl(j).coords.x + 2, TraceCompl(j).coords.y + 1 + VS)
                    Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x + 1, TraceCompl(j).coords.y + 2 + VS, TraceCompl(j).coords.x + 1, TraceCompl(j).coords.y - 2 + VS)

                    Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 2, TraceCompl(j).coords.y - 1 + VS, TraceCompl(j).coords.x + 2, TraceCompl(j).coords.y - 1 + VS)
                    Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 1, TraceCompl(j).coords.y + 2 + VS, TraceCompl(j).coords.x - 1, TraceCompl(j).coords.y - 2 + VS)
                End If
            End If

            ' dessin des vitesses complémentaire
            If TraceCompl(j).type = 4 AndAlso TraceCompl(j).Intensite <> 0 Then
                ' Type 4 uses the same arrow construction as the Trace arrows above. Here v is
                ' fixed at 1, so these arrows always point toward Pt2.
                Dim p, q, r, v, a1, a2

                ' calcul la droite qui passe par les vitesse
                If Math.Abs(TraceCompl(j).Pt2.x - TraceCompl(j).coords.x) < 0.00000000001 Then
                    p = (TraceCompl(j).Pt2.y - TraceCompl(j).coords.y) / Math.Abs(TraceCompl(j).Pt2.y - TraceCompl(j).coords.y) * 10000000000000000.0
                Else
                    p = (TraceCompl(j).Pt2.y - TraceCompl(j).coords.y) / (TraceCompl(j).Pt2.x - TraceCompl(j).coords.x)
                End If
                q = TraceCompl(j).Pt2.y - (p * TraceCompl(j).Pt2.x)

                r = Math.Abs(Math.Atan(p))
                a1 = TraceCompl(j).Pt2.x - TraceCompl(j).coords.x
                a2 = TraceCompl(j).Pt2.y - TraceCompl(j).coords.y

                v = 1
                Dim t
                ' The same TrackBar1 scale as for Trace arrows keeps both kinds of velocity at one
                ' common pixel-per-unit ratio.
                t = ((TrackBar1.Value) ^ 1.5) / 3000
                ' Any exception here leaves the rest of this trace undrawn and its PtExt
                ' unchanged.
                Try
                    If a1 <> 0 Then
                        VitessePt.X = TraceCompl(j).coords.x + v * (Math.Abs(a1) / a1) * Math.Cos(r) * TraceCompl(j).Intensite * t
                    Else
                        VitessePt.X = TraceCompl(j).coords.x + v * Math.Cos(r) * TraceCompl(j).Intensite * t
                    End If
                    If a2 <> 0 Then
                        VitessePt.Y = TraceCompl(j).coords.y + v * (Math.Abs(a2) / a2) * Math.Sin(r) * TraceCompl(j).Intensite * t
                    Else
                        VitessePt.Y = TraceCompl(j).coords.y + v * Math.Sin(r) * TraceCompl(j).Intensite * t
                    End If

                    VitessePt2 = VitessePt
                    VitessePt3 = VitessePt

                    ' calcul les annexes de la fleche
                    a1 = VitessePt.X - TraceCompl(j).coords.x
                    a2 = VitessePt.Y - TraceCompl(j).coords.y

                    If a1 <> 0 Then
                        VitessePt2.X = (VitessePt.X - (Math.Abs(a1) / a1) * Math.Cos(r + (Math.PI / 4)) * 10)
                        VitessePt3.X = (VitessePt.X - (Math.Abs(a1) / a1) * Math.Cos(r - (Math.PI / 4)) * 10)
                    Else
                        VitessePt2.X = (VitessePt.X - Math.Cos(r + (Math.PI / 4)) * 10)
                        VitessePt3.X = (VitessePt.X - Math.Cos(r - (Math.PI / 4)) * 10)
                    End If

                    If a2 <> 0 Then
                        VitessePt2.Y = (VitessePt.Y - (Math.Abs(a2) / a2) * Math.Sin(r + (Math.PI / 4)) * 10)
                        VitessePt3.Y = (VitessePt.Y - (Math.Abs(a2) / a2) * Math.Sin(r - (Math.PI / 4)) * 10)
                    Else
                        VitessePt2.Y = (VitessePt.Y - Math.Sin(r + (Math.PI / 4)) * 10)
                        VitessePt3.Y = (VitessePt.Y - Math.Sin(r - (Math.PI / 4)) * 10)
                    End If

                    ' dessin du pt de haut de la ligne

                    Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, TraceCompl(j).coords.x - 5, TraceCompl(j).coords.y + VS, TraceCompl(j).coords.x + 5, TraceCompl(j).coords.y + VS)
                    Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, TraceCompl(j).coords.x, TraceCompl(j).coords.y + 5 + VS, TraceCompl(j).coords.x, TraceCompl(j).coords.y - 5 + VS)
                    If TraceCompl(j).CheckPT Then
                        Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 2, TraceCompl(j).coords.y + 1 + VS, TraceCompl(j).coords.x + 2, TraceCompl(j).coords.y + 1 + VS)
                        Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x + 1, TraceCompl(j).coords.y + 2 + VS, TraceCompl(j).coords.x + 1, TraceCompl(j).coords.y - 2 + VS)

                        Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 2, TraceCompl(j).coords.y - 1 + VS, TraceCompl(j).coords.x + 2, TraceCompl(j).coords.y - 1 + VS)
                        Backbuffer.Graphics.DrawLine(Pens.Red, TraceCompl(j).coords.x - 1, TraceCompl(j).coords.y + 2 + VS, TraceCompl(j).coords.x - 1, TraceCompl(j).coords.y - 2 + VS)
                    End If


                    ' dessin de la fleche sur la vitesse

                    Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, VitessePt.X, VitessePt.Y + VS, TraceCompl(j).coords.x, TraceCompl(j).coords.y + VS)
                    Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, VitessePt.X, VitessePt.Y + VS, VitessePt2.X, VitessePt2.Y + VS)
                    Backbuffer.Graphics.DrawLine(TraceCompl(j).coul, VitessePt.X, VitessePt.Y + VS, VitessePt3.X, VitessePt3.Y + VS)


                    ' dessin de la valeur de la vitesse
                    Dim trouve
                    Dim s

                    trouve = False
                    ' ListeResult is scanned over slots 0 to 10, so it needs at least 11 entries.
                    ' The first slot that is not connu and whose index equals j gives the label
                    ' number. After Exit For, s still holds that slot. For example, a match in
                    ' slot 3 labels the arrow "Vitesse.3".
                    For s = 0 To 10
                        If (Not ListeResult(s).connu) And (ListeResult(s).index = j) Then
                            trouve = True
                            Exit For
                        End If
                    Next

                    If trouve = True Then
                        Backbuffer.Graphics.DrawString("Vitesse." & s & vbCrLf & TraceCompl(j).Intensite & " m.s-1", Me.Font, Brushes.Brown, TraceCompl(j).coords.x, (TraceCompl(j).coords.y + VS))
                    Else
                        ' With no matching result, the label starts with an empty line, so the
                        ' speed value sits at the same height as in a numbered label.
                        Backbuffer.Graphics.DrawString(vbCrLf & TraceCompl(j).Intensite & " m.s-1", Me.Font, Brushes.Brown, TraceCompl(j).coords.x, (TraceCompl(j).coords.y + VS))
                    End If

                    ' The tip is stored back on the entry, as is done for Trace points.
                    TraceCompl(j).PtExt.x = VitessePt.X
                    TraceCompl(j).PtExt.y = VitessePt.Y
                Catch ex As Exception
                End Try
            End If


        Next

        ' trace de la trajectoire accro 1
        If TraceAccro.trace Then
            ' The TraceAccro marker is a small green cross 5 px wide, doubled with one-pixel
            ' offsets to make it thicker. It is drawn only while trace is set.
            Backbuffer.Graphics.DrawLine(Pens.Green, TraceAccro.coords.x - 2, TraceAccro.coords.y + 1 + VS, TraceAccro.coords.x + 2, TraceAccro.coords.y + 1 + VS)
            Backbuffer.Graphics.DrawLine(Pens.Green, TraceAccro.coords.x + 1, TraceAccro.coords.y + 2 + VS, TraceAccro.coords.x + 1, TraceAccro.coords.y - 2 + VS)

            Backbuffer.Graphics.DrawLine(Pens.Green, TraceAccro.coords.x - 2, TraceAccro.coords.y - 1 + VS, TraceAccro.coords.x + 2, TraceAccro.coords.y - 1 + VS)
            Backbuffer.Graphics.DrawLine(Pens.Green, TraceAccro.coords.x - 1, TraceAccro.coords.y + 2 + VS, TraceAccro.coords.x - 1, TraceAccro.coords.y - 2 + VS)


        End If

        If TraceAccro2.trace Then

            ' The second marker is drawn with exactly the same shape and colour as the first.
            Backbuffer.Graphics.DrawLine(Pens.Green, TraceAccro2.coords.x - 2, TraceAccro2.coords.y + 1 + VS, TraceAccro2.coords.x + 2, TraceAccro2.coords.y + 1 + VS)
            Backbuffer.Graphics.DrawLine(Pens.Green, TraceAccro2.coords.x + 1, TraceAccro2.coords.y + 2 + VS, TraceAccro2.coords.x + 1, TraceAccro2.coords.y - 2 + VS)

            Backbuffer.Graphics.DrawLine(Pens.Green, TraceAccro2.coords.x - 2, TraceAccro2.coords.y - 1 + VS, TraceAccro2.coords.x + 2, TraceAccro2.coords.y - 1 + VS)
            Backbuffer.Graphics.DrawLine(Pens.Green, TraceAccro2.coords.x - 1, TraceAccro2.coords.y + 2 + VS, TraceAccro2.coords.x - 1, TraceAccro2.coords.y - 2 + VS)

        End If

        ' un dernier qui est draguer-depose

        ' trace du 4eme vecteur
        ' verif que le vecteur dragué n'est pas nul
        If vecteurTMP.Trace Then
            ' The vector being dragged is drawn last, as a plain green line from Pt1 to Pt2, so it
            ' lies above everything else.
            Backbuffer.Graphics.DrawLine(Pens.Green, vecteurTMP.Pt1.x, vecteurTMP.Pt1.y + VS, vecteurTMP.Pt2.x, vecteurTMP.Pt2.y + VS)
        End If


        ' Render copies the finished buffer onto g in one step, so it must come before Dispose.
        ' The buffer is released before g, since it was allocated on g.
        Backbuffer.Render()
        Backbuffer.Dispose()
        g.Dispose()
        penTrajectoire.Dispose()

    End Sub


End Class
