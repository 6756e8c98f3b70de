Imports System.Drawing.Printing

''' <summary>Printing: Form6, the print dialog and the page.</summary>
Public Class Impression

    ''' <summary>Takes the printed page into a bitmap instead of a printer.</summary>
    Private Class Page
        Inherits PrintController
        ''' <summary>
        ''' The printed page is drawn here, and Imprimer returns it once printing is done.
        ''' </summary>
        Public ReadOnly Feuille As New Bitmap(850, 1100)
        Public Overrides Function OnStartPage(ByVal document As PrintDocument, ByVal e As PrintPageEventArgs) As Graphics
            ' Each started page gets a new Graphics on this same bitmap after it is cleared to
            ' white, so a later page would replace an earlier one.
            Dim g = Graphics.FromImage(Feuille)
            g.Clear(Color.White)
            Return g
        End Function
    End Class

    ''' <summary>Button13, then Form6's print button, then OK in the print dialog.</summary>
    Private Shared Function Imprimer(ByVal f As Global.CineGraph.Form1, ByVal comparaison As Boolean?) As Bitmap
        Dim page As New Page
        ' The controller is set before printing starts, so the output goes to the bitmap and not
        ' to a printer.
        f.PrintDocument1.PrintController = page
        f.Button13.PerformClick()
        Dim options = Global.CineGraph.My.MyProject.Forms.Form6
        Assert.True(options.Visible)
        ' CheckBox3 must be enabled and checked exactly when the main form is in teacher mode;
        ' only after these checks may the caller's value override it.
        Assert.Equal(f.ModeProf, options.CheckBox3.Enabled)
        Assert.Equal(f.ModeProf, options.CheckBox3.Checked)
        ' With Nothing, Form6's own setting is kept; with True or False, the comparison box is
        ' forced to that value.
        If comparaison.HasValue Then options.CheckBox3.Checked = comparaison.Value
        ' The OK handler for the "Print" dialog is registered before the click that opens it, so
        ' the modal dialog does not block the test.
        Ecran.Quand(Function(x) x.Text = "Print", Sub(x) Ecran.Bouton(x, "OK").PerformClick())
        options.Button1.PerformClick()
        Return page.Feuille
    End Function

    ''' <summary>
    ''' Counts the dark pixels, those with brightness below 0.5, in zone; Right and Bottom are
    ''' exclusive, so a 5 x 2 zone checks 10 pixels.
    ''' </summary>
    Private Shared Function Encre(ByVal feuille As Bitmap, ByVal zone As Rectangle) As Integer
        Dim n = 0
        For x = zone.Left To zone.Right - 1
            For y = zone.Top To zone.Bottom - 1
                If feuille.GetPixel(x, y).GetBrightness() < 0.5 Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub LaPageImprimeLesPointsEtLesFleches()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 300))
                         With Global.CineGraph.My.MyProject.Forms.Form2
                             Ecran.Noeud(f, "1")
                             .RadioButton1.Checked = True
                             .RadioButton7.Checked = True
                             .TextBox1.Text = "10"
                             ' Through Form2, on the node of point 1, this gives that point an
                             ' arrow of 10 m.s-1, the brown arrow checked below.
                             .Button1.PerformClick()
                         End With
                         ' A circle centred on (400, 500), printed with the photo scrolled down.
                         f.Button11.PerformClick()
                         Ecran.Clic(f, 400, 500)
                         Ecran.Clic(f, 450, 500)
                         ' The scroll bar moves before printing, yet the checks below find the
                         ' point and the arrow at their stored coordinates.
                         Global.CineGraph.My.MyProject.Forms.Form8.VScrollBar1.Value = 600
                         Dim feuille = Imprimer(f, Nothing)
                         Assert.Equal(Color.Blue.ToArgb(), feuille.GetPixel(100, 295).ToArgb())
                         ' The arrow: 10 m.s-1 at 1000^1.5 / 3000 px each, to the right.
                         Assert.Equal(Color.Brown.ToArgb(), feuille.GetPixel(150, 300).ToArgb())
                         Assert.Equal(Color.Brown.ToArgb(), feuille.GetPixel(200, 300).ToArgb())
                         ' 10 × 1000^1.5 / 3000 ≈ 105.4 px, so the arrow's tip at 100 + 105.4 is
                         ' stored as 205.
                         Assert.Equal(205, f.Trace(1).PtExt.x)
                         ' Its centre cross stays on its centre.
                         Assert.True(Encre(feuille, New Rectangle(398, 502, 5, 2)) > 0)
                     End Sub)
    End Sub

    <Fact>
    Public Sub EnModeProfLaPageTientLeRapportDeComparaison()
        Dim reference = Ecran.Temporaire()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Analyse.Solide(f)
                         ' The drawing goes down the page, below the report.
                         For i = 1 To 3
                             ' Without this shift the points and the trace would fall inside the
                             ' rectangle read as the report, and their ink would make the count in
                             ' the unchecked case non-zero.
                             f.Trace(i).Coords.y += 300
                         Next
                         f.TraceCompl(1).coords.y += 300
                         f.TraceCompl(1).Pt2.y += 300
                         ' The reference is saved after the shift, so the comparison meets the
                         ' same drawing that is on screen.
                         f.SaveXML(reference)
                         Prof.Debloquer(f, Global.CineGraph.My.MySettings.Default.mdp)
                         Ecran.Fichier(reference)
                         f.ComparerToolStripMenuItem.PerformClick()
                         Dim rapport As New Rectangle(10, 45, 400, 100)
                         ' Both prints are made in teacher mode; only the forced state of
                         ' CheckBox3 decides whether the report area gets ink, none when unchecked
                         ' and over 200 dark pixels when checked.
                         Assert.Equal(0, Encre(Imprimer(f, False), rapport))
                         Assert.True(Encre(Imprimer(f, True), rapport) > 200)
                     End Sub)
        ' The reference file is removed once the UI session has returned.
        IO.File.Delete(reference)
    End Sub
End Class
