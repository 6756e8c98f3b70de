' Compares a drawn kinematic diagram (Trace) with a reference one (TraceC) and works out the
' speeds the drawn data imply. comparaison pairs each reference point with a drawn point within 6
' units on both axes. It then counts misplaced points, points whose known-speed or direction flags
' differ, and speeds within 10 % and 20 %. CorrectionAuto finds the instantaneous centre of
' rotation from the drawn points, scales the unknown speeds from the single known speed, and
' appends the results to texteReso. Callers clear texteReso and set rapporteleve before calling
' CorrectionAuto. The last two members pick a pen colour and print.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Code comparateur"
    ''' <summary>
    ''' Builds rapport. A detailed comparison needs equal point counts; otherwise only the number of
    ''' missing or surplus points is reported. table(j) holds the index of the drawn point matched
    ''' to reference point j, or 0 when there is none. Its bounds of 0 to 10 limit compteurPTC to
    ''' 10.
    ''' </summary>
    Public Sub comparaison()
        Dim j, i, l, k As Object
        Dim table(10) As String
        rapport = "Rapport :" + vbNewLine
        k = 0
        If compteurPTC > compteurPT Then
            rapport = "Il y a " & compteurPTC - compteurPT & " point(s) manquant(s)."
            k = compteurPTC - compteurPT
        ElseIf compteurPTC < compteurPT Then
            rapport = "Il y a " & compteurPT - compteurPTC & " point(s) en trop."
        Else
            l = 0
            For j = 1 To compteurPTC
                table(j) = 0
            Next
            For j = 1 To compteurPTC
                For i = 1 To compteurPT
                    ' The window is strict on both axes: a drawn point at (105, 98) matches a
                    ' reference at (100, 100), but one at (106, 100) does not. If several drawn
                    ' points fall inside, table(j) keeps the last one, while l counts each of
                    ' them.
                    If Trace(i).Coords.x < TraceC(j).Coords.x + 6 And Trace(i).Coords.x > TraceC(j).Coords.x - 6 And Trace(i).Coords.y < TraceC(j).Coords.y + 6 And Trace(i).Coords.y > TraceC(j).Coords.y - 6 Then
                        table(j) = i
                        l += 1
                    End If
                Next
            Next
            ' k is still 0 here, so this is compteurPTC − l. With 5 reference points and 4
            ' matches, it reports 1.
            If compteurPTC - k > l Then
                rapport = rapport & vbNewLine & compteurPTC - k - l & " point(s) mal(s) placé(s)."
            End If
            k = 0
            ' A reference point with no drawn point near it (table(j) = 0) is already counted as
            ' badly placed, so its definition and speed are not compared.
            For j = 1 To compteurPTC
                If table(j) = 0 Then Continue For
                ' A matched point counts as badly defined when its known-speed flag differs or,
                ' with equal flags, when its direction flag differs. Each point counts at most
                ' once.
                If TraceC(j).IntensiteC <> Trace(table(j)).IntensiteC Then
                    k += 1
                Else
                    If TraceC(j).Dir <> Trace(table(j)).Dir Then
                        k += 1
                    End If
                End If
            Next
            If k > 0 Then
                rapport = rapport & vbNewLine & k & " point(s) mal(s) défini(s)."
            End If
            k = 0
            ' Takes the reference/drawn speed ratio from the complementary traces when the
            ' reference result is not marked known, and from the traces themselves otherwise. A
            ' ratio strictly between 0.9 and 1.1 counts.
            For j = 1 To compteurPTC
                If table(j) = 0 Then Continue For
                If ListeResultC(j).connu = False Then
                    If TraceComplC(ListeResultC(j).index).Intensite / TraceCompl(ListeResult(table(j)).index).Intensite > 0.9 And TraceComplC(ListeResultC(j).index).Intensite / TraceCompl(ListeResult(table(j)).index).Intensite < 1.1 Then
                        k += 1
                    End If
                ElseIf TraceC(ListeResultC(j).index).Intensite / Trace(ListeResult(table(j)).index).Intensite > 0.9 And TraceC(ListeResultC(j).index).Intensite / Trace(ListeResult(table(j)).index).Intensite < 1.1 Then
                    k += 1
                End If
            Next
            rapport = rapport & vbNewLine & k & " vitesse(s) bonne(s) à 10% d'erreur."
            ' Same test with the wider 0.8–1.2 band, which also contains every speed counted in
            ' the 10 % pass.
            l = 0
            For j = 1 To compteurPTC
                If table(j) = 0 Then Continue For
                If ListeResultC(j).connu = False Then
                    If TraceComplC(ListeResultC(j).index).Intensite / TraceCompl(ListeResult(table(j)).index).Intensite > 0.8 And TraceComplC(ListeResultC(j).index).Intensite / TraceCompl(ListeResult(table(j)).index).Intensite < 1.2 Then
                        l += 1
                    End If
                ElseIf TraceC(ListeResultC(j).index).Intensite / Trace(ListeResult(table(j)).index).Intensite > 0.8 And TraceC(ListeResultC(j).index).Intensite / Trace(ListeResult(table(j)).index).Intensite < 1.2 Then
                    l += 1
                End If
            Next
            ' Subtracting the 10 % count leaves the speeds within 20 % but not within 10 %.
            ' Example: with 5 points, 3 within 10 % and 4 within 20 %, this gives 1.
            l -= k
            rapport = rapport & vbNewLine & l & " vitesse(s) bonne(s) à 20% d'erreur."
            ' Every other point counts as totally wrong, unmatched ones included: 5 − 1 − 3 = 1 in
            ' the example above.
            l = compteurPTC - l - k
            rapport = rapport & vbNewLine & l & " vitesse(s) totalement erronnée(s)."
            'Code de la correction du bilan cinématique!
            texteReso = ""
            ' CorrectionAuto appends to texteReso, which is why it is cleared just before.
            ' rapporteleve, set by the caller, chooses between a summed error and a per-point
            ' list.
            CorrectionAuto()
            rapport &= vbNewLine & "Le bilan cinématique du document analysé devait donner comme résultats :" & vbNewLine & texteReso
        End If
    End Sub
    ''' <summary>
    ''' Without teacher mode, the unlock form opens and nothing is compared. Setting rapporteleve to
    ''' False makes the appended resolution list each speed.
    ''' </summary>
    Private Sub ComparerLeCorrToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComparerLeCorrToolStripMenuItem.Click
        If ModeProf = False Then
            MsgBox("Attention pour effectuer cette action il faut débloquer le mode prof.", MsgBoxStyle.Critical)
            Form5.Show()
            Exit Sub
        End If
        rapporteleve = False
        comparaison()
        MsgBox(rapport)
    End Sub

#End Region

#Region "Correction automatique du bilan des données cinématiques"
    ''' <summary>
    ''' Same teacher-mode gate as the comparison menu, but this runs only the resolution on the
    ''' drawn data.
    ''' </summary>
    Private Sub CorrigerLeBAMEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CorrigerLeBAMEToolStripMenuItem.Click
        If ModeProf = True Then
            texteReso = ""
            rapporteleve = False
            CorrectionAuto()
            MsgBox("La résolution avec ce bilan des données cinématiques donne les résultats suivants : " & vbNewLine & texteReso)
        Else
            MsgBox("Attention pour effectuer cette action il faut débloquer le mode prof.", MsgBoxStyle.Critical)
            Form5.Show()
        End If
    End Sub
    ''' <summary>
    ''' Treats the drawn diagram as a body rotating about an instantaneous centre. From one known
    ''' speed v at distance r from the centre, ω = v / r, and each unknown speed is ω times its
    ''' distance to the centre. The centre is either a point flagged centrerota or the intersection
    ''' of the normals to two velocity directions. Only a single centre source is accepted.
    ''' </summary>
    Public Sub CorrectionAuto()
        Dim x, y, nbcentrerota, nbIntensiteC, coordsctresx, coordsctresy, rayonctres, intctres, i, j, nbcoordsC, cocoxferm, cocoyferm, cointersectxferm, cointersectyferm, cocoxouv, cocoyouv, cointersectxouv, cointersectyouv As Object
        nbcentrerota = 0
        coordsctresx = 0
        coordsctresy = 0
        nbIntensiteC = 0
        ' With several flagged centres, the coordinates of the last one are kept, but the count
        ' rejects the system further down.
        For x = 1 To compteurPT
            If Trace(x).centrerota = True Then
                nbcentrerota += 1
                coordsctresx = Trace(x).Coords.x
                coordsctresy = Trace(x).Coords.y
            End If
            If Trace(x).IntensiteC = True Then
                nbIntensiteC += 1
            End If
        Next

        ' Exactly one point of known speed is needed: with none there is no speed to scale, with
        ' more the system is reported unsolvable.
        If nbIntensiteC <> 1 Then
            texteReso = " Système non résoluble."
            Exit Sub
        End If
        cocoxouv = 0
        cocoyouv = 0
        cointersectxouv = 0
        cointersectyouv = 0
        cocoxferm = 0
        cocoyferm = 0
        cointersectxferm = 0
        cointersectyferm = 0
        nbcoordsC = 0
        For x = 1 To compteurPT
            If Trace(x).IntensiteC = True Then
                cocoxouv = Trace(x).Coords.x
                cocoyouv = Trace(x).Coords.y
                ' Turning the direction vector (Pt2 − Coords) = (dx, dy) by a right angle gives
                ' (dy, −dx). Adding it to Coords gives a second point on the normal. Example:
                ' Coords (0, 0) and Pt2 (3, 1) give (1, −3).
                cointersectxouv = Trace(x).Pt2.y - Trace(x).Coords.y + Trace(x).Coords.x
                cointersectyouv = Trace(x).Coords.x - Trace(x).Pt2.x + Trace(x).Coords.y
                nbcoordsC += 1
            End If
            ' The second normal comes from a point with a known direction but unknown speed. If
            ' several such points exist, the last one's values are kept, and nbcoordsC then
            ' exceeds 2, so no centre is computed from them.
            If Trace(x).IntensiteC = False And Trace(x).Dir = True Then
                cocoxferm = Trace(x).Coords.x
                cocoyferm = Trace(x).Coords.y
                cointersectxferm = Trace(x).Pt2.y - Trace(x).Coords.y + Trace(x).Coords.x
                cointersectyferm = Trace(x).Coords.x - Trace(x).Pt2.x + Trace(x).Coords.y
                nbcoordsC += 1
            End If
        Next
        ' Two normals count as one more centre source, so if a flagged centre also exists,
        ' nbcentrerota becomes 2 and the system is rejected.
        If nbcoordsC = 2 Then
            nbcentrerota += 1
            Dim pente1 As Object = (cointersectyouv - cocoyouv) / (cointersectxouv - cocoxouv)
            Dim pente2 As Object = (cointersectyferm - cocoyferm) / (cointersectxferm - cocoxferm)
            Dim intercepte1 As Object = cocoyouv - pente1 * cocoxouv
            Dim intercepte2 As Object = cocoyferm - pente2 * cocoxferm
            ' Intersects y = pente1·x + intercepte1 with y = pente2·x + intercepte2. Example:
            ' slopes 1 and −1 with intercepts 0 and 4 give x = 2, y = 2.
            coordsctresx = (intercepte2 - intercepte1) / (pente1 - pente2)
            coordsctresy = coordsctresx * pente1 + intercepte1
            ' A horizontal speed has a vertical normal, of infinite slope: the centre is then on
            ' that normal's x, on the other one.
            If cointersectxouv = cocoxouv Then coordsctresx = cocoxouv : coordsctresy = coordsctresx * pente2 + intercepte2
            If cointersectxferm = cocoxferm Then coordsctresx = cocoxferm : coordsctresy = coordsctresx * pente1 + intercepte1
            ' Parallel normals, two vertical ones among them, give no finite centre, so every
            ' unknown point takes the known speed; rayonctres = −1 flags this case for Resolution.
            If pente1 = pente2 Or (Double.IsInfinity(pente1) And Double.IsInfinity(pente2)) Then
                rayonctres = -1
                intctres = 0
                For y = 1 To compteurPT
                    If Trace(y).Dir = True And Trace(y).IntensiteC = True Then
                        intctres = Trace(y).Intensite
                    End If
                Next
                GoTo Resolution
            End If
        End If

        ' Stops here when there is either no centre source or two of them.
        If nbcentrerota <> 1 Then
            texteReso = " Système non résoluble."
            Exit Sub
        Else
            rayonctres = 0
            intctres = 0
            For y = 1 To compteurPT
                If Trace(y).Dir = True And Trace(y).IntensiteC = True Then
                    Try
                        ' The distance from the point of known speed to the centre; −1 on failure
                        ' sends Resolution to the uniform-speed case.
                        rayonctres = (Math.Pow(Trace(y).Coords.x - coordsctresx, 2) + Math.Pow(Trace(y).Coords.y - coordsctresy, 2)) ^ 0.5
                    Catch ex As Exception
                        rayonctres = -1
                    End Try
                    intctres = Trace(y).Intensite
                End If
            Next
        End If
Resolution:
        ' Uniform case: every unknown, non-centre point gets the known speed.
        If rayonctres = -1 Then
            For i = 1 To compteurPT
                If ListeResult(i).connu = False And Trace(i).centrerota = False Then
                    ModuleTheo(i) = intctres
                End If
            Next
        Else
            ' Example: v = 2 at r = 4 gives ω = 0.5, so a point 6 from the centre gets 3.
            Dim vitesseAngulaire As Double
            vitesseAngulaire = intctres / rayonctres
            For i = 1 To compteurPT
                If ListeResult(i).connu = False And Trace(i).centrerota = False Then
                    ModuleTheo(i) = vitesseAngulaire * (Math.Pow(Trace(i).Coords.x - coordsctresx, 2) + Math.Pow(Trace(i).Coords.y - coordsctresy, 2)) ^ 0.5
                End If
            Next
        End If
        ' Relative error, in percent, of each drawn speed (TraceCompl) against the theoretical
        ' one, divided by the theoretical value. The summary adds these over all unknown points.
        Dim erreurRelative As Object = 0
        For j = 1 To compteurPT
            If ListeResult(j).connu = False And Trace(j).centrerota = False Then
                erreurRelative = erreurRelative + Math.Abs((CDbl(ModuleTheo(j)) - TraceCompl(ListeResult(j).index).Intensite) / CDbl(ModuleTheo(j))) * 100
            End If
        Next
        ' The summed error is truncated to two decimals: 12.3456 becomes 1234.56, which truncates
        ' to 1234 and divides back to 12.34.
        If rapporteleve = True Then
            texteReso &= "     Erreur relative : " & Math.Truncate(erreurRelative * 100) / 100 & " %"
        Else
            ' Otherwise each unknown speed is listed with its own error, reusing the variable for
            ' each point.
            For j = 1 To compteurPT
                If ListeResult(j).connu = False And Trace(j).centrerota = False Then
                    erreurRelative = Math.Abs((CDbl(ModuleTheo(j)) - TraceCompl(ListeResult(j).index).Intensite) / CDbl(ModuleTheo(j))) * 100
                    texteReso &= vbNewLine & "Vitesse " & j & " = " & ModuleTheo(j) & " m.s-1 soit " & erreurRelative & " % d'erreur"
                End If
            Next
        End If
    End Sub
#End Region

#Region "Impression"
    ''' <summary>
    ''' Replaces the pen of complementary trace e with a width-1 pen of the chosen colour.
    ''' Cancelling leaves the pen unchanged.
    ''' </summary>
    Public Sub couleur(ByVal e As Integer)
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TraceCompl(e).coul = New Pen(ColorDialog1.Color, 1)
        End If
    End Sub
    ''' <summary>
    ''' PrintDocument1 is printed with the printer and settings chosen in the dialog, and only when
    ''' the dialog returns OK.
    ''' </summary>
    Public Sub impression()
        Dim pd As New PrintDialog
        pd.Document = PrintDocument1
        Dim dr As DialogResult = pd.ShowDialog
        If dr = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub
#End Region
End Class
