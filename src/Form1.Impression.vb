' Prints the analysis sheet for one page event: it can lay down the background frame, the crosses,
' direction lines and speed arrows of the Trace points and the extra symbols of TraceCompl, then a
' title with the date and, if asked, the comparison report. Form8's scroll bars shift the
' background and the title, Form6's check boxes switch the figure and the report on, TrackBar1
' sets pixels per unit of speed and ValZoom scales the image. Trace(0) supplies the image path,
' and both loops start at index 1. Each arrow tip drawn is written back into PtExt of its record,
' so printing changes these shared arrays.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything is drawn straight onto e.Graphics in page coordinates. The Trace and TraceCompl
    ''' symbols use their stored coordinates unshifted, while the background image and the title
    ''' take the scroll offsets.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage


        Dim Pen As Drawing.Pen
        ' Declared without As, these are Object and the arithmetic on them is late bound. The same
        ' holds for the other untyped locals below.
        Dim decaly, decalx

        ' A scroll value of 500 means no shift. A value of 620 moves the image and the title 120
        ' px down, and a value of 380 moves them 120 px up.
        decaly = Form8.VScrollBar1.Value - 500
        decalx = Form8.HScrollBar1.Value - 500
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' This brown 3 px pen is used only for the speed arrows of Trace and is disposed at the
        ' end of the handler.
        Pen = New Drawing.Pen(Color.Brown, 3)

        Dim z, V
        Dim Texte

        ' When this box is unchecked, only the title and the optional report are printed.
        If Form6.CheckBox1.Checked = True Then    'Supprim fond lié à la vidéo si la  case Affiche image cochée

            Try
                ' The image is scaled by 1 + ValZoom / 20. With ValZoom 10 an 800 px wide frame
                ' prints 1200 px wide. If the file cannot be loaded the sheet prints without a
                ' background. The file is read once and released after drawing.
                Using fond As Image = Image.FromFile(Trace(0).ImageFond)
                    ' The image's top-left corner sits at decalx and 30 + decaly, leaving a 30 px
                    ' top margin before any scroll.
                    e.Graphics.DrawImage(fond, decalx, 30 + decaly, _
                            CInt(fond.Width + fond.Width * ValZoom / 20), _
                            CInt(fond.Height + fond.Height * ValZoom / 20))
                End Using
            Catch ex As Exception

            End Try

            ' pour Centre de Rota
            For V = 1 To compteurPT

                ' Each point gets a blue cross with 10 px arms, drawn here and on the next line.
                e.Graphics.DrawLine(Drawing.Pens.Blue, Trace(V).Coords.x - 10, Trace(V).Coords.y, Trace(V).Coords.x + 10, Trace(V).Coords.y)

                e.Graphics.DrawLine(Drawing.Pens.Blue, Trace(V).Coords.x, Trace(V).Coords.y + 10, Trace(V).Coords.x, Trace(V).Coords.y - 10)

                If Trace(V).centrerota = True Then
                    ' A centre of rotation also gets a 12 px circle around its cross.
                    e.Graphics.DrawArc(Drawing.Pens.Blue, Trace(V).Coords.x - 6, Trace(V).Coords.y - 6, 12, 12, 0, 360)
                End If

                ' direction de la vitesse
                If Trace(V).Dir = True Then
                    Dim a, b, teta
                    Dim longueur As Single
                    Dim PtOrigine, Pt2 As Coord
                    ' Slope of the line from the point to Pt2. When the two x values are nearly
                    ' equal, the slope becomes ±1e16, with the sign of the y difference, so that
                    ' Atan returns about ±π/2 and no division by zero occurs.
                    If Math.Abs(Trace(V).Pt2.x - Trace(V).Coords.x) < 0.00000000001 Then  ' lorsque x2 = xnext
                        a = ((Trace(V).Pt2.y - Trace(V).Coords.y) / (Math.Abs(Trace(V).Pt2.y - Trace(V).Coords.y))) * 10000000000000000.0
                    Else
                        a = (Trace(V).Pt2.y - Trace(V).Coords.y) / (Trace(V).Pt2.x - Trace(V).Coords.x)
                    End If

                    b = Trace(V).Pt2.y - a * Trace(V).Pt2.x

                    ' Atan gives an angle in (-π/2, π/2). The two ends are set 10000 px on each
                    ' side of the point so that the line crosses the whole page. With Coords
                    ' (100,200) and Pt2 (200,300), a is 1 and teta is π/4, so the ends lie about
                    ' 7071 px away on the diagonal.
                    teta = Math.Atan(a)
                    longueur = 10000.0#
                    Try
                        PtOrigine.x = Trace(V).Coords.x - Math.Cos(teta) * longueur
                        PtOrigine.y = Trace(V).Coords.y - Math.Sin(teta) * longueur
                        Pt2.x = Trace(V).Coords.x + Math.Cos(teta) * longueur
                        Pt2.y = Trace(V).Coords.y + Math.Sin(teta) * longueur
                    Catch ex As Exception
                    End Try

                    ' The full direction line is drawn only for plain direction points. Points
                    ' that carry a speed get the arrow below instead, and centres get no line.
                    If Trace(V).IntensiteC = False And Trace(V).centrerota = False Then
                        e.Graphics.DrawLine(Drawing.Pens.Blue, PtOrigine.x, PtOrigine.y, Pt2.x, Pt2.y)
                    End If
                End If
                ' ici on teste si l'utilisateur veut insérer un commentaire lié
                If Trace(V).centrerota = True Then
                    ' A centre's label begins with a line break, so its text starts one line below
                    ' the point.
                    Texte = vbCrLf & "Centre." & V & " " & Trace(V).Commentaire
                Else
                    Texte = "Vitesse." & V & " " & Trace(V).Commentaire
                    If Trace(V).IntensiteC = True And Trace(V).Dir = True And Trace(V).Intensite <> 0 Then
                        Texte = Texte & vbCrLf & Trace(V).Intensite & " m.s-1"
                    End If
                End If
                ' The label's top-left corner is placed on the point, in the form's font.
                e.Graphics.DrawString(Texte, Me.Font, Brushes.Brown, Trace(V).Coords.x, Trace(V).Coords.y)
                ' An arrow is drawn only for a non-centre point that has a direction, a speed
                ' display flag and a non-zero speed.
                If Trace(V).IntensiteC = True And Trace(V).centrerota = False Then
                    If Trace(V).Dir = True Then
                        If Trace(V).Intensite <> 0 Then
                            Dim a, teta, b, longueur
                            Dim sens, diffx, diffy
                            Dim PtExtr, PtMem, PtMem2 As Coord

                            If Math.Abs(Trace(V).Pt2.x - Trace(V).Coords.x) < 0.00000000001 Then  ' lorsque x2 = xnext
                                a = ((Trace(V).Pt2.y - Trace(V).Coords.y) / (Math.Abs(Trace(V).Pt2.y - Trace(V).Coords.y))) * 10000000000000000.0
                            Else
                                a = (Trace(V).Pt2.y - Trace(V).Coords.y) / (Trace(V).Pt2.x - Trace(V).Coords.x)
                            End If

                            b = Trace(V).Pt2.y - a * Trace(V).Pt2.x

                            ' The absolute angle lies in [0, π/2]. The signs of diffx and diffy
                            ' then put the arrow back into the right quadrant.
                            teta = Math.Abs(Math.Atan(a))



                            diffx = Trace(V).Pt2.x - Trace(V).Coords.x
                            diffy = Trace(V).Pt2.y - Trace(V).Coords.y
                            ' With sens = 1 the arrow points from the point toward Pt2, and with
                            ' sens = -1 it points away from Pt2.
                            If Trace(V).Sens = True Then
                                sens = -1   ' voiture vers droite
                            Else
                                sens = 1
                            End If
                            ' Pixels per unit of speed. A TrackBar1 value of 900 gives 900^1.5 /
                            ' 3000 = 9, so a speed of 5 draws a 45 px arrow, since cos² + sin² =
                            ' 1.
                            longueur = (TrackBar1.Value ^ 1.5) / 3000.0

                            ' With a zero difference the sign counts as +1. Example: Coords
                            ' (100,100), Pt2 (50,150), speed 5, scale 9 and sens 1 give teta = π/4
                            ' and a tip at about (68.2, 131.8), toward Pt2. With Sens set, the tip
                            ' falls at (131.8, 68.2).
                            If diffx <> 0 Then
                                PtExtr.x = Trace(V).Coords.x + sens * (Math.Abs(diffx) / diffx) * Math.Cos(teta) * Trace(V).Intensite * longueur
                            Else
                                PtExtr.x = Trace(V).Coords.x + sens * Math.Cos(teta) * Trace(V).Intensite * longueur
                            End If
                            If diffy <> 0 Then
                                PtExtr.y = Trace(V).Coords.y + sens * (Math.Abs(diffy) / diffy) * Math.Sin(teta) * Trace(V).Intensite * longueur
                            Else
                                PtExtr.y = Trace(V).Coords.y + sens * Math.Sin(teta) * Trace(V).Intensite * longueur
                            End If
                            ' tracé vecteur
                            PtMem = PtExtr
                            PtMem2 = PtExtr
                            ' The differences are taken again from the tip, so the barbs point
                            ' back along the shaft actually drawn, whichever way sens turned it.
                            diffx = PtExtr.x - Trace(V).Coords.x
                            diffy = PtExtr.y - Trace(V).Coords.y
                            If diffx <> 0 Then
                                ' The two barbs are 10 px long and set at teta ± 45°, signed like
                                ' the shaft, so they open symmetrically behind the tip.
                                PtMem.x = PtExtr.x - (Math.Abs(diffx) / diffx) * Math.Cos(teta + (Math.PI / 4)) * 10
                                PtMem2.x = PtExtr.x - (Math.Abs(diffx) / diffx) * Math.Cos(teta - (Math.PI / 4)) * 10
                            Else
                                PtMem.x = PtExtr.x - Math.Cos(teta + (Math.PI / 4)) * 10
                                PtMem2.x = PtExtr.x - Math.Cos(teta - (Math.PI / 4)) * 10
                            End If
                            If diffy <> 0 Then
                                PtMem.y = PtExtr.y - (Math.Abs(diffy) / diffy) * Math.Sin(teta + (Math.PI / 4)) * 10
                                PtMem2.y = PtExtr.y - (Math.Abs(diffy) / diffy) * Math.Sin(teta - (Math.PI / 4)) * 10
                            Else
                                PtMem.y = PtExtr.y - Math.Sin(teta + (Math.PI / 4)) * 10
                                PtMem2.y = PtExtr.y - Math.Sin(teta - (Math.PI / 4)) * 10
                            End If
                            ' tracé symbole
                            e.Graphics.DrawLine(Pen, PtExtr.x, PtExtr.y, Trace(V).Coords.x, Trace(V).Coords.y)
                            e.Graphics.DrawLine(Pen, PtExtr.x, PtExtr.y, PtMem.x, PtMem.y)
                            e.Graphics.DrawLine(Pen, PtExtr.x, PtExtr.y, PtMem2.x, PtMem2.y)

                            ' The tip is kept in the record, so each print updates Trace(V).PtExt.
                            Trace(V).PtExt.x = PtExtr.x
                            Trace(V).PtExt.y = PtExtr.y

                        End If  ' vitesse differente de 0
                    End If
                End If
            Next
            ' fin trace de la couche vecteur

            For V = 1 To compteurTC

                ' type picks the symbol: 1 is a plain cross, 2 a dashed line through two points, 3
                ' a dashed circle and 4 a speed arrow. Each is drawn with the record's own pen,
                ' coul.
                If TraceCompl(V).type = 1 Then

                    e.Graphics.DrawLine(TraceCompl(V).coul, TraceCompl(V).coords.x - 10, TraceCompl(V).coords.y, TraceCompl(V).coords.x + 10, TraceCompl(V).coords.y)

                    e.Graphics.DrawLine(TraceCompl(V).coul, TraceCompl(V).coords.x, TraceCompl(V).coords.y + 10, TraceCompl(V).coords.x, TraceCompl(V).coords.y - 10)
                End If


                If TraceCompl(V).type = 2 Then
                    Dim A1, B1, Teta1
                    Dim longueur As Single
                    Dim PtOriginavit, Pt2vit As Coord
                    Dim PenVit As Drawing.Pen

                    If Math.Abs(TraceCompl(V).Pt2.x - TraceCompl(V).coords.x) < 0.00000000001 Then  ' lorsque x2 = xnext
                        A1 = ((TraceCompl(V).Pt2.y - TraceCompl(V).coords.y) / (Math.Abs(TraceCompl(V).Pt2.y - TraceCompl(V).coords.y))) * 10000000000000000.0
                    Else
                        A1 = (TraceCompl(V).Pt2.y - TraceCompl(V).coords.y) / (TraceCompl(V).Pt2.x - TraceCompl(V).coords.x)
                    End If

                    B1 = TraceCompl(V).Pt2.y - A1 * TraceCompl(V).Pt2.x

                    Teta1 = Math.Atan(A1)
                    longueur = 10000.0#
                    Try
                        PtOriginavit.x = TraceCompl(V).coords.x - Math.Cos(Teta1) * longueur
                        PtOriginavit.y = TraceCompl(V).coords.y - Math.Sin(Teta1) * longueur
                        Pt2vit.x = TraceCompl(V).coords.x + Math.Cos(Teta1) * longueur
                        Pt2vit.y = TraceCompl(V).coords.y + Math.Sin(Teta1) * longueur


                        ' A temporary 1 px dashed pen copies the record's colour and is disposed
                        ' right after the line is drawn. If anything in this Try fails, the record
                        ' is skipped silently.
                        PenVit = New Drawing.Pen(TraceCompl(V).coul.Color, 1)
                        PenVit.DashStyle = Drawing2D.DashStyle.Dash
                        e.Graphics.DrawLine(PenVit, PtOriginavit.x, PtOriginavit.y, Pt2vit.x, Pt2vit.y)
                        PenVit.Dispose()


                        ' A smaller cross, with 5 px arms, marks the point that the dashed line
                        ' passes through.
                        e.Graphics.DrawLine(TraceCompl(V).coul, TraceCompl(V).coords.x - 5, TraceCompl(V).coords.y, TraceCompl(V).coords.x + 5, TraceCompl(V).coords.y)

                        e.Graphics.DrawLine(TraceCompl(V).coul, TraceCompl(V).coords.x, TraceCompl(V).coords.y + 5, TraceCompl(V).coords.x, TraceCompl(V).coords.y - 5)
                        ' When CheckPT is set, four short red lines form a small grid, 4 px wide,
                        ' on the point.
                        If TraceCompl(V).CheckPT = True Then
                            e.Graphics.DrawLine(Pens.Red, TraceCompl(V).coords.x - 2, TraceCompl(V).coords.y + 1, TraceCompl(V).coords.x + 2, TraceCompl(V).coords.y + 1)
                            e.Graphics.DrawLine(Pens.Red, TraceCompl(V).coords.x + 1, TraceCompl(V).coords.y + 2, TraceCompl(V).coords.x + 1, TraceCompl(V).coords.y - 2)
                            e.Graphics.DrawLine(Pens.Red, TraceCompl(V).coords.x - 2, TraceCompl(V).coords.y - 1, TraceCompl(V).coords.x + 2, TraceCompl(V).coords.y - 1)
                            e.Graphics.DrawLine(Pens.Red, TraceCompl(V).coords.x - 1, TraceCompl(V).coords.y + 2, TraceCompl(V).coords.x - 1, TraceCompl(V).coords.y - 2)
                        End If

                    Catch ex As Exception
                    End Try
                End If

                ' tracé de la limite de déplacemen
                If TraceCompl(V).type = 3 Then
                    Dim Rayonlimit, xpgref, ypgref, hLimit As Single
                    Dim PenLimite As Drawing.Pen

                    ' The radius is the distance from the centre to Pt2. A centre at (100,100) and
                    ' a Pt2 at (103,104) give a radius of 5, so the arc is drawn in the box (95,
                    ' 95, 10, 10).
                    Rayonlimit = (((TraceCompl(V).coords.x - TraceCompl(V).Pt2.x) ^ 2 + (TraceCompl(V).coords.y - TraceCompl(V).Pt2.y) ^ 2) ^ 0.5)
                    xpgref = TraceCompl(V).coords.x - Rayonlimit
                    ypgref = TraceCompl(V).coords.y - Rayonlimit
                    hLimit = 2 * Rayonlimit
                    Try
                        PenLimite = New Drawing.Pen(TraceCompl(V).coul.Color, 1)
                        PenLimite.DashStyle = Drawing2D.DashStyle.Dash
                        ' A start of 0° and a sweep of 360° give a full circle.
                        e.Graphics.DrawArc(PenLimite, xpgref, ypgref, hLimit, hLimit, 0, 360)
                        PenLimite.Dispose()
                    Catch ex As Exception
                    End Try

                    ' The centre cross is drawn where the circle is, like every trace: the scroll
                    ' only moves the photo.
                    e.Graphics.DrawLine(TraceCompl(V).coul, TraceCompl(V).coords.x - 5, TraceCompl(V).coords.y, TraceCompl(V).coords.x + 5, TraceCompl(V).coords.y)

                    e.Graphics.DrawLine(TraceCompl(V).coul, TraceCompl(V).coords.x, TraceCompl(V).coords.y + 5, TraceCompl(V).coords.x, TraceCompl(V).coords.y - 5)


                End If

                ' tracé de la normale de déplacemen
                ' pour tous les plans
                If TraceCompl(V).type = 4 Then  ' memocomple
                    ' A record with zero speed draws nothing at all, not even its cross.
                    If TraceCompl(V).Intensite = 0 Then
                    Else
                        Dim a, teta, b, longueur
                        Dim sens, diffx, diffy
                        Dim PtExtrcompl, PtMemcompl, PtMem2compl As Coord
                        Dim AffichText, D

                        If Math.Abs(TraceCompl(V).Pt2.x - TraceCompl(V).coords.x) < 0.00000000001 Then  ' lorsque x2 = xnext
                            a = ((TraceCompl(V).Pt2.y - TraceCompl(V).coords.y) / (Math.Abs(TraceCompl(V).Pt2.y - TraceCompl(V).coords.y))) * 10000000000000000.0
                        Else
                            a = (TraceCompl(V).Pt2.y - TraceCompl(V).coords.y) / (TraceCompl(V).Pt2.x - TraceCompl(V).coords.x)
                        End If

                        b = TraceCompl(V).Pt2.y - a * TraceCompl(V).Pt2.x

                        teta = Math.Abs(Math.Atan(a))
                        diffx = TraceCompl(V).Pt2.x - TraceCompl(V).coords.x
                        diffy = TraceCompl(V).Pt2.y - TraceCompl(V).coords.y
                        ' Here sens is fixed at 1, so a positive speed always points from coords
                        ' toward Pt2. The length and quadrant are found as for the Trace arrows
                        ' above.
                        sens = 1
                        longueur = (TrackBar1.Value ^ 1.5) / 3000.0
                        ' Any exception in this block skips the rest of the record, including the
                        ' update of PtExt.
                        Try
                            If diffx <> 0 Then
                                PtExtrcompl.x = TraceCompl(V).coords.x + sens * (Math.Abs(diffx) / diffx) * Math.Cos(teta) * TraceCompl(V).Intensite * longueur
                            Else
                                PtExtrcompl.x = TraceCompl(V).coords.x + sens * Math.Cos(teta) * TraceCompl(V).Intensite * longueur
                            End If
                            If diffy <> 0 Then
                                PtExtrcompl.y = TraceCompl(V).coords.y + sens * (Math.Abs(diffy) / diffy) * Math.Sin(teta) * TraceCompl(V).Intensite * longueur
                            Else
                                PtExtrcompl.y = TraceCompl(V).coords.y + sens * Math.Sin(teta) * TraceCompl(V).Intensite * longueur
                            End If

                            PtMemcompl = PtExtrcompl
                            PtMem2compl = PtExtrcompl
                            diffx = PtExtrcompl.x - TraceCompl(V).coords.x
                            diffy = PtExtrcompl.y - TraceCompl(V).coords.y
                            If diffx <> 0 Then
                                PtMemcompl.x = PtExtrcompl.x - (Math.Abs(diffx) / diffx) * Math.Cos(teta + (Math.PI / 4)) * 10
                                PtMem2compl.x = PtExtrcompl.x - (Math.Abs(diffx) / diffx) * Math.Cos(teta - (Math.PI / 4)) * 10
                            Else
                                PtMemcompl.x = PtExtrcompl.x - Math.Cos(teta + (Math.PI / 4)) * 10
                                PtMem2compl.x = PtExtrcompl.x - Math.Cos(teta - (Math.PI / 4)) * 10
                            End If
                            If diffy <> 0 Then
                                PtMemcompl.y = PtExtrcompl.y - (Math.Abs(diffy) / diffy) * Math.Sin(teta + (Math.PI / 4)) * 10
                                PtMem2compl.y = PtExtrcompl.y - (Math.Abs(diffy) / diffy) * Math.Sin(teta - (Math.PI / 4)) * 10
                            Else
                                PtMemcompl.y = PtExtrcompl.y - Math.Sin(teta + (Math.PI / 4)) * 10
                                PtMem2compl.y = PtExtrcompl.y - Math.Sin(teta - (Math.PI / 4)) * 10
                            End If
                            ' tracé symbole

                            e.Graphics.DrawLine(TraceCompl(V).coul, TraceCompl(V).coords.x - 5, TraceCompl(V).coords.y, TraceCompl(V).coords.x + 5, TraceCompl(V).coords.y)

                            e.Graphics.DrawLine(TraceCompl(V).coul, TraceCompl(V).coords.x, TraceCompl(V).coords.y + 5, TraceCompl(V).coords.x, TraceCompl(V).coords.y - 5)

                            e.Graphics.DrawLine(TraceCompl(V).coul, PtExtrcompl.x, PtExtrcompl.y, TraceCompl(V).coords.x, TraceCompl(V).coords.y)
                            e.Graphics.DrawLine(TraceCompl(V).coul, PtExtrcompl.x, PtExtrcompl.y, PtMemcompl.x, PtMemcompl.y)
                            e.Graphics.DrawLine(TraceCompl(V).coul, PtExtrcompl.x, PtExtrcompl.y, PtMem2compl.x, PtMem2compl.y)

                            AffichText = False
                            ' Looks through entries 0 to 10 of ListeResult for an unknown result
                            ' whose index is this record. On a match, D holds that entry's
                            ' position.
                            For D = 0 To 10    ' on teste si cet index correspond à un complémentaire
                                If ListeResult(D).connu = False And ListeResult(D).index = V Then
                                    AffichText = True
                                    Exit For
                                End If
                            Next

                            If AffichText = True Then
                                ' The label number is the ListeResult position D, not the record
                                ' number V.
                                e.Graphics.DrawString("Vitesse." & D & vbCrLf & TraceCompl(V).Intensite & " m.s-1", Me.Font, Brushes.Brown, TraceCompl(V).coords.x, TraceCompl(V).coords.y)
                            Else
                                ' The leading line break puts the speed on the second line, in the
                                ' same place as in the numbered label.
                                e.Graphics.DrawString(vbCrLf & TraceCompl(V).Intensite & " m.s-1", Me.Font, Brushes.Brown, TraceCompl(V).coords.x, TraceCompl(V).coords.y)
                            End If
                            TraceCompl(V).PtExt.x = PtExtrcompl.x
                            TraceCompl(V).PtExt.y = PtExtrcompl.y
                        Catch ex As Exception

                        End Try
                    End If

                End If

            Next

        End If

        ' The title goes just below the scaled background image, which starts at y = 30. If no
        ' image can be read, it goes near the top at y = 10.
        Try
            ' The image is read again only to measure its scaled height. This happens whether or
            ' not CheckBox1 drew it, so the title still moves below it when the box is unchecked.
            Using fond As Image = Image.FromFile(Trace(0).ImageFond)
                z = 30 + CInt(fond.Height + fond.Height * ValZoom / 20)
            End Using
        Catch ex As Exception
            z = 10
        End Try
        ' The title carries the short local date. It is placed at x = 10 and shifted vertically by
        ' decaly only.
        e.Graphics.DrawString("CINEGRAPH                le " & My.Computer.Clock.LocalTime.Date.ToShortDateString, Form7.Font, Brushes.Black, 10, z + decaly)


        ' The comparison runs inside the same print event, after the title has been drawn, and
        ' its report is written below the title.
        If Form6.CheckBox3.Checked = True Then
            comparaison()
            ' The report starts 30 px below the title line, at the same left margin.
            e.Graphics.DrawString(rapport, Me.Font, Brushes.Black, 10, z + decaly + 30)
        End If
        ' Only the arrow pen created here is disposed. The stock Pens and the record pens are not
        ' touched.
        Pen.Dispose()

    End Sub

End Class
