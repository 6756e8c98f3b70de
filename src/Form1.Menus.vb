' Menu and button handlers for the main form. They load and place a background image, open, save
' or clear the study, print, change the password and start an external magnifier. AnalyserLeBilan
' checks whether the recorded actions pin down a single centre. Drawn elements sit in the shared
' Trace array at indexes 1 to compteurPT, and Trace(0).ImageFond holds the background image path.
' MEPImage snapshots Trace and TraceCompl into mirror arrays and then opens Form8 on them. The
' possec flag, the old counters and valzoominit carry state from one MEPImage call to the next.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Integer pixel point. Assigning a Double product to x or y converts it with VB rounding, so
    ''' scaled coordinates lose their fractions.
    ''' </summary>
    Structure Coord
        Dim x As Integer
        Dim y As Integer
    End Structure
    Structure vect
        Dim Pt1 As Coord
        Dim Pt2 As Coord
        Dim Trace As Boolean
    End Structure
    Structure MemoAccroche
        Dim coords As Coord
        Dim trace As Boolean
    End Structure
    Structure MemoComple
        Dim type As Integer
        Dim coords As Coord
        Dim Pt2 As Coord
        Dim Pt2bis As Coord
        Dim Pt1bis As Coord
        Dim Sens As Boolean
        Dim Intensite As Single
        Dim CheckPT As Boolean
        Dim CheckMove As Boolean
        Dim PtExt As Coord
        Dim coul As Pen
    End Structure
    Structure MemoResult
        Dim connu As Boolean
        Dim index As Integer
    End Structure
    ''' <summary>
    ''' One drawn element of the Trace array. In the code shown, Trace(0) is read only for
    ''' ImageFond.
    ''' </summary>
    Structure MemoTrace
        Dim ImageFond As String
        Dim Coords As Coord
        Dim CheckPT As Boolean
        Dim CheckMove As Boolean
        Dim Pt2 As Coord
        Dim Pt2bis As Coord
        Dim Pt1bis As Coord
        Dim PtExt As Coord
        Dim Dir As Boolean
        Dim Sens As Boolean
        Dim IntensiteC As Boolean
        Dim Intensite As Single
        Dim centrerota As Boolean
        Dim Commentaire As String
    End Structure

    Private Sub ChargerUneImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChargerUneImageToolStripMenuItem.Click
        ' An empty ImageFond means no background is loaded, so the image loads at once; otherwise
        ' replacing it needs a Yes.
        If Trace(0).ImageFond = "" Then

            ChargementImage()


        Else
            Dim a As Object
            a = MsgBox("Voulez vous supprimer cette image ?", vbYesNo)
            If a = vbYes Then

                ChargementImage()
            End If
        End If

    End Sub

    Private Sub FaireLeBilanDesActionsExtérieuresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FaireLeBilanDesActionsExtérieuresToolStripMenuItem.Click

        DefAM()

    End Sub
    ''' <summary>
    ''' Asks about each unresolved element one at a time, in index order.
    ''' </summary>
    Sub AssoVAM()

        Dim i As Object


        For i = 1 To compteurPT

            ' VB And does not short-circuit, so ListeResult and Trace must both have valid entries
            ' up to compteurPT.
            If ListeResult(i).connu = False And Trace(i).centrerota = False Then
                InitForm3(i)
                ' Form3 is shown modeless, and the loop pumps messages until it hides. The next
                ' element is handled only after the user closes the current form, while other
                ' events of this form can still run meanwhile.
                Form3.Show()
                Do Until Form3.Visible = False
                    Application.DoEvents()
                Loop
            End If
        Next i

    End Sub
    Private Sub AssocierToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssocierToolStripMenuItem.Click

        AssoVAM()

    End Sub

    Private Sub AnalyserLeRésultatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalyserLeRésultatToolStripMenuItem.Click

        ' rapporteleve is True only while CorrectionAuto runs. texteReso is cleared first, so the
        ' message box shows only what CorrectionAuto leaves in it.
        rapporteleve = True
        texteReso = ""
        CorrectionAuto()

        MsgBox(texteReso)
        rapporteleve = False

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Cancel saves nothing. An error that SaveXML raises is shown, so the study is not taken
        ' for saved.
        On Error GoTo L0
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then SaveXML(SaveFileDialog1.FileName)
        Exit Sub
L0:
        MsgBox("Erreur d'enregistrement : " & Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim a As Object
        ' Confirmation comes before the file dialog. A No, or Cancel in the dialog, leaves the
        ' current study untouched.
        a = MsgBox("Charger un document supprimera l'étude en cours. Confirmez-vous la commande ?", vbYesNo)
        If a = vbYes Then
            If OpenFileDialog2.ShowDialog() = DialogResult.OK Then

                OpenXML(OpenFileDialog2.FileName)
            End If
        End If



    End Sub

    Private Sub ChangerLeMotDePasseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangerLeMotDePasseToolStripMenuItem.Click
        ' In teacher mode the dialog opens pre-filled with the current password, and the setting
        ' changes only on OK. Otherwise Form5 is shown so the mode can be unlocked.
        If ModeProf = True Then
            Dialog1.TextBox1.Text = My.Settings.mdp
            If Dialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                My.Settings.mdp = Dialog1.TextBox1.Text
            End If
        Else
            MsgBox("Attention pour effectuer cette action il faut débloquer le mode prof.", MsgBoxStyle.Critical)
            Form5.Show()
        End If

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ToolStripStatusLabel1.Text = Etat18
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub OuvrirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OuvrirToolStripMenuItem.Click
        Dim a As Object
        a = MsgBox("Charger un document supprimera l'étude en cours. Confirmez-vous la commande ?", vbYesNo)
        If a = vbYes Then
            If OpenFileDialog2.ShowDialog() = DialogResult.OK Then

                OpenXML(OpenFileDialog2.FileName)
            End If
        End If

    End Sub

    Private Sub NouveuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NouveuToolStripMenuItem.Click
        Dim a As Object
        a = MsgBox("Etes vous certain de vouloir tout supprimer ?", vbYesNo)
        If a = vbYes Then
            raz()
        End If
    End Sub

    Private Sub ImprimerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimerToolStripMenuItem.Click

        ' Form6 is shown first and then adjusted. CheckBox3 is usable and ticked only in teacher
        ' mode, and forced off and locked otherwise.
        Form6.Show()
        If ModeProf = True Then
            Form6.CheckBox3.Enabled = True
            Form6.CheckBox3.Checked = True
        Else
            Form6.CheckBox3.Enabled = False
            Form6.CheckBox3.Checked = False
        End If

    End Sub

    Private Sub EnregistrerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnregistrerToolStripMenuItem.Click
        ' Same save path and error handling as Button1.
        On Error GoTo L0
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then SaveXML(SaveFileDialog1.FileName)
        Exit Sub
L0:
        MsgBox("Erreur d'enregistrement : " & Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub PositionnerLimageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PositionnerLimageToolStripMenuItem.Click
        If Trace(0).ImageFond <> "" Then
            MEPImage()


        Else
            MsgBox("Pour accéder à cette fonction il faut d'abord ajouter une image.")

        End If

    End Sub
    ''' <summary>
    ''' Copies the current elements into TraceM and TraceComplM, prepares TraceM2 and TracecomplM2
    ''' for Form8, then opens Form8.
    ''' </summary>
    Sub MEPImage()
        compteurPTM = compteurPT
        compteurTCM = compteurTC
        Dim i As Object
        Dim h As Object
        Dim k As Object
        For i = 1 To compteurPT
            TraceM(i) = Trace(i)
        Next i
        For i = 1 To compteurTC
            TraceComplM(i) = TraceCompl(i)
        Next i
        valzoom2 = 0
        ' The first call takes an unscaled snapshot of every element, remembers the scroll
        ' positions and zoom, and enables Form8's Button2 and Button3. Later calls restore the
        ' scroll positions, disable those buttons and only append elements added since the last
        ' call.
        If possec = False Then
            MemoHscroll = Form8.HScrollBar1.Value
            MemoVscroll = Form8.VScrollBar1.Value
            For i = 1 To compteurPT
                TraceM2(i) = Trace(i)
            Next i
            For i = 1 To compteurTC
                TracecomplM2(i) = TraceCompl(i)
            Next i
            anciencompteurPT = compteurPT
            anciencompteurTC = compteurTC
            possec = True
            valzoominit = ValZoom
            Form8.Button2.Enabled = True
            Form8.Button3.Enabled = True
        Else

            Form8.Button2.Enabled = False
            Form8.Button3.Enabled = False
            Form8.HScrollBar1.Value = MemoHscroll
            Form8.VScrollBar1.Value = MemoVscroll
            ' Only entries after anciencompteurPT are new since the snapshot. Earlier entries in
            ' TraceM2 keep their stored values.
            For i = anciencompteurPT + 1 To compteurPT
                TraceM2(i) = Trace(i)

                ' Scales the new points back toward the zoom of the snapshot. For example, with
                ' ValZoom 40 and valzoominit 0, h = 1/(1+40/20) = 1/3, and a point at x = 300 is
                ' stored as 100. With no zoom change, h is 1.
                h = 1 / (1 + (ValZoom - valzoominit) / 20)

                TraceM2(i).Coords.x = Trace(i).Coords.x * h
                TraceM2(i).Coords.y = Trace(i).Coords.y * h

                TraceM2(i).Pt1bis.x = Trace(i).Pt1bis.x * h
                TraceM2(i).Pt1bis.y = Trace(i).Pt1bis.y * h

                TraceM2(i).Pt2.x = Trace(i).Pt2.x * h
                TraceM2(i).Pt2.y = Trace(i).Pt2.y * h

                TraceM2(i).Pt2bis.x = Trace(i).Pt2bis.x * h
                TraceM2(i).Pt2bis.y = Trace(i).Pt2bis.y * h

                TraceM2(i).PtExt.x = Trace(i).PtExt.x * h
                TraceM2(i).PtExt.y = Trace(i).PtExt.y * h

            Next i

            For i = anciencompteurTC + 1 To compteurTC
                TracecomplM2(i) = TraceCompl(i)

                k = 1 / (1 + (ValZoom - valzoominit) / 20)

                TracecomplM2(i).coords.x = TraceCompl(i).coords.x * k
                TracecomplM2(i).coords.y = TraceCompl(i).coords.y * k

                TracecomplM2(i).Pt1bis.x = TraceCompl(i).Pt1bis.x * k
                TracecomplM2(i).Pt1bis.y = TraceCompl(i).Pt1bis.y * k

                TracecomplM2(i).Pt2.x = TraceCompl(i).Pt2.x * k
                TracecomplM2(i).Pt2.y = TraceCompl(i).Pt2.y * k

                TracecomplM2(i).Pt2bis.x = TraceCompl(i).Pt2bis.x * k
                TracecomplM2(i).Pt2bis.y = TraceCompl(i).Pt2bis.y * k

                TracecomplM2(i).PtExt.x = TraceCompl(i).PtExt.x * k
                TracecomplM2(i).PtExt.y = TraceCompl(i).PtExt.y * k

            Next i
            ' Moving the marks forward means the next call scales only elements added after this
            ' one.
            anciencompteurPT = compteurPT
            anciencompteurTC = compteurTC

        End If
        ' calculbox2 runs before Show, so Form8 opens with its computed state ready.
        Form8.calculbox2()
        Form8.Show()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        ' A magnifier that is still running is left as it is: its file is in use. Before the first
        ' start HasExited throws, and the magnifier is started.
        Try
            ' ploupe is a single reused Process. Once it has exited, the same object is configured
            ' and started again.
            If Not ploupe.HasExited Then Exit Sub
        Catch ex As InvalidOperationException
        End Try
        ' Append is False, so the embedded LoupeCurseur resource replaces the file on every start.
        My.Computer.FileSystem.WriteAllBytes(Application.StartupPath + "\LoupeCurseur.exe", My.Resources.LoupeCurseur, False)
        ploupe.StartInfo.FileName = My.Application.Info.DirectoryPath & "\LoupeCurseur.exe"
        ploupe.StartInfo.Verb = "Open"
        ploupe.StartInfo.CreateNoWindow = True
        ploupe.Start()

    End Sub

    Private Sub TrackBar2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        ' TrackBar2 drives TrackBar1 on a log scale: 20 gives 10^2 = 100, and 5 gives about 3.16,
        ' which is stored as 3. The result must fall inside TrackBar1's Minimum..Maximum, or
        ' setting Value throws. majgraph then redraws with the new value.
        TrackBar1.Value = 10 ^ (TrackBar2.Value / 10)
        majgraph()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ' Same behaviour as the print menu item.
        Form6.Show()
        If ModeProf = True Then
            Form6.CheckBox3.Enabled = True
            Form6.CheckBox3.Checked = True
        Else
            Form6.CheckBox3.Enabled = False
            Form6.CheckBox3.Checked = False
        End If
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' Same as the image placement menu item. MEPImage is reachable only after a background
        ' image is set.
        If Trace(0).ImageFond <> "" Then
            MEPImage()


        Else
            MsgBox("Pour accéder à cette fonction il faut d'abord ajouter une image.")

        End If
    End Sub

    Private Sub ZoomCurseurToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomCurseurToolStripMenuItem.Click
        ' Same magnifier start as Button12: a running instance is left alone, a never-started one
        ' throws and falls through to the start.
        Try
            If Not ploupe.HasExited Then Exit Sub
        Catch ex As InvalidOperationException
        End Try
        My.Computer.FileSystem.WriteAllBytes(Application.StartupPath + "\LoupeCurseur.exe", My.Resources.LoupeCurseur, False)
        ploupe.StartInfo.FileName = My.Application.Info.DirectoryPath & "\LoupeCurseur.exe"
        ploupe.StartInfo.Verb = "Open"
        ploupe.StartInfo.CreateNoWindow = True
        ploupe.Start()
    End Sub

    Private Sub AnalyserLeBilanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalyserLeBilanToolStripMenuItem.Click
        ' Starts with the solvable text. Each failing check below overwrites it before the jump to
        ' label 250.
        texteReso = " Système résoluble."
        Dim a
        Dim xint As Object = 0
        Dim i
        Dim x1 As Object
        Dim y1 As Object
        Dim x2 As Object
        Dim y2 As Object
        Dim xr1, yr1 As Object
        Dim xr2, yr2 As Object
        Dim naccr As Object
        Dim yint As Object = 0
        Dim m As Object
        Dim m2 As Object
        Dim compteur As Object
        Dim j As Object
        Dim valmin As Object
        Dim indexmin As Object
        Dim j2 As Object
        Dim k As Object
        a = 0
        compteur = 0
        ' a counts elements flagged as centre of rotation, and xint, yint keep the last one's
        ' position. compteur counts elements with IntensiteC set.
        For i = 1 To compteurPT

            If Trace(i).centrerota = True Then
                a = a + 1
                xint = Trace(i).Coords.x
                yint = Trace(i).Coords.y

            End If
            If Trace(i).IntensiteC = True Then
                compteur = compteur + 1
            End If
        Next i

        ' More than one IntensiteC element ends the analysis as not solvable.
        If compteur > 1 Then
            texteReso = " Système non résoluble."
            GoTo 250
        End If

        x1 = 0
        xr1 = 0
        x2 = 0
        xr2 = 0
        y1 = 0
        yr1 = 0
        y2 = 0
        yr2 = 0
        naccr = 0
        ' For each qualifying element, a second point is built by turning the vector Coords→Pt2
        ' through 90° about Coords. For Coords (0,0) and Pt2 (10,0) this gives (0,-10), so the two
        ' points define the line through Coords that is perpendicular to the vector.
        For i = 1 To compteurPT
            If Trace(i).IntensiteC = True Then
                x1 = Trace(i).Coords.x
                y1 = Trace(i).Coords.y
                xr1 = Trace(i).Pt2.y - Trace(i).Coords.y + Trace(i).Coords.x
                yr1 = Trace(i).Coords.x - Trace(i).Pt2.x + Trace(i).Coords.y

                naccr = naccr + 1

            End If
            ' The other line comes from a Dir element without IntensiteC. If several match, the
            ' last one overwrites x2 and y2, but each still adds to naccr.
            If Trace(i).IntensiteC = False And Trace(i).Dir = True Then

                x2 = Trace(i).Coords.x
                y2 = Trace(i).Coords.y
                xr2 = Trace(i).Pt2.y - Trace(i).Coords.y + Trace(i).Coords.x
                yr2 = Trace(i).Coords.x - Trace(i).Pt2.x + Trace(i).Coords.y
                naccr = naccr + 1

            End If
        Next i
        ' With exactly two lines, their intersection counts as one more centre. The lines are
        ' written as y = m·x + j. For example, a line through (0,0) with slope 1 (j = 0) and a
        ' line through (0,4) with slope -1 (j2 = 4) meet at xint = 4/2 = 2, yint = 2.
        If naccr = 2 Then
            a = a + 1
            m = (yr1 - y1) / (xr1 - x1)
            m2 = (yr2 - y2) / (xr2 - x2)
            j = y1 - (m * x1)
            j2 = y2 - (m2 * x2)
            xint = (j2 - j) / (m - m2)

            yint = (m * xint) + j

            ' For equal slopes, valmin takes the Intensite of a Dir element that also has
            ' IntensiteC. The code then jumps straight to the message and skips the a <> 1 test.
            If m = m2 Then

                indexmin = -1
                valmin = 0

                For k = 1 To compteurPT
                    If Trace(k).Dir = True And Trace(k).IntensiteC = True Then
                        valmin = Trace(k).Intensite
                    End If
                Next k
                GoTo 250

            End If

        End If
        ' Exactly one centre, given or constructed, keeps the solvable text. Zero or several
        ' centres give the not-solvable text.
        If a <> 1 Then
            texteReso = " Système non résoluble."
        End If
250:
        ' Every path, including both early jumps to label 250, ends by showing texteReso.
        MsgBox(texteReso)
    End Sub
End Class
