''' <summary>The background photo: loading it, and positioning it with Form8.</summary>
Public Class Image

    ''' <summary>A 200 x 100 white photo with a red square from (50, 20) to (69, 39).</summary>
    Public Shared Function Photo() As String
        ' Each call gets a new file name from a fresh GUID in the temp folder, so tests never
        ' share or overwrite a photo; the file stays on disk after the call.
        Dim chemin = IO.Path.Combine(IO.Path.GetTempPath(), "photo-" & Guid.NewGuid().ToString("N") & ".png")
        Using b As New Bitmap(200, 100), g = Graphics.FromImage(b)
            g.Clear(Color.White)
            ' The width and height of 20 fill columns 50 to 69 and rows 20 to 39, so Rouge finds
            ' red first at column 50 while the photo is drawn at its own size with no horizontal
            ' shift.
            g.FillRectangle(Brushes.Red, 50, 20, 20, 20)
            b.Save(chemin, Imaging.ImageFormat.Png)
        End Using
        Return chemin
    End Function

    ''' <summary>The first red column of the drawing on row y, read from the screen.</summary>
    Private Shared Function Rouge(ByVal f As Form, ByVal y As Integer) As Integer
        ' Lets pending paint messages run and then waits, so the capture shows the form as already
        ' repainted and not the frame before the last action.
        Application.DoEvents()
        Threading.Thread.Sleep(200)
        Using ecran As New Bitmap(400, 1), g = Graphics.FromImage(ecran)
            ' Copies one row, 400 pixels wide, at height y of the client area from the real
            ' screen, so anything covering the form changes the result.
            g.CopyFromScreen(f.PointToScreen(New Point(0, y)), Point.Empty, ecran.Size)
            For x = 0 To ecran.Width - 1
                Dim c = ecran.GetPixel(x, 0)
                ' Only almost pure red passes these thresholds, so the white background and traces
                ' in other colours are skipped; with no such pixel in the 400 columns the function
                ' falls through to -1.
                If c.R > 200 AndAlso c.G < 60 AndAlso c.B < 60 Then Return x
            Next
        End Using
        Return -1
    End Function

    <Fact>
    Public Sub ChargerUneImagePuisLaRemplacerDemandeEtAnnulerGardeLAncienne()
        Dim chemin = Photo()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Fichier(chemin)
                         f.ChargerUneImageToolStripMenuItem.PerformClick()
                         Assert.Equal(chemin, f.Trace(0).ImageFond)
                         Assert.Equal(IO.Path.GetFileName(chemin), f.TreeView1.Nodes(0).FirstNode.Text)
                         ' Row 60, written as 30 + 30, crosses the red square, and red starting at
                         ' column 50 shows the loaded photo is drawn unscaled from the left edge.
                         Assert.Equal(50, Rouge(f, 30 + 30))
                         Ecran.Reponse = DialogResult.Yes
                         Ecran.Fichier(Nothing)
                         Ecran.Noeud(f, "Image du système")
                         ' Exactly one message must have been shown, the deletion question, and
                         ' after the Yes answer the first path must still be the background.
                         Assert.Equal({"Voulez vous supprimer cette image ?"}, Ecran.Messages)
                         Assert.Equal(chemin, f.Trace(0).ImageFond)
                         Assert.Equal("En attente de commande", f.ToolStripStatusLabel1.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Form8DeplaceEtZoomeLaPhotoEtLeTraceEnsemble()
        Dim chemin = Photo()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Dim p = Global.CineGraph.My.MyProject.Forms.Form8
                         f.Button14.PerformClick()
                         ' Before any image is loaded, Button14 only shows this message, and the
                         ' next assertion checks that Form8 stays hidden.
                         Assert.Equal({"Pour accéder à cette fonction il faut d'abord ajouter une image."}, Ecran.Messages)
                         Assert.False(p.Visible)
                         Ecran.Fichier(chemin)
                         f.ChargerUneImageToolStripMenuItem.PerformClick()
                         ' The point placed here becomes Trace(1), which the checks below follow
                         ' through the scroll and the zoom.
                         Ecran.Placer(f, New Point(150, 130))
                         f.Button14.PerformClick()
                         Assert.True(p.Visible)
                         ' Moves Form8 to the main form's bottom-right corner so it does not hide
                         ' the screen row that Rouge captures.
                         p.Location = New Point(f.Right - p.Width, f.Bottom - p.Height)
                         Assert.Equal(50, Rouge(f, 60))
                         ' The scroll value of 520 moves the photo and the point 20 px to the
                         ' right: the red edge goes from 50 to 70 and the point from (150, 130) to
                         ' (170, 130).
                         Ecran.Declencher(p.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallIncrement, 520))
                         Assert.Equal(70, Rouge(f, 60))
                         Assert.Equal(New Point(170, 130), New Point(f.Trace(1).Coords.x, f.Trace(1).Coords.y))
                         p.Button2.PerformClick()
                         ' One zoom step: 1.05 times, the photo from its corner and the point with it.
                         Assert.InRange(Rouge(f, 60), 71, 73)
                         ' 170 × 1.05 = 178.5 and 130 × 1.05 = 136.5, which the stored coordinates
                         ' hold as 178 and 136.
                         Assert.Equal(New Point(178, 136), New Point(f.Trace(1).Coords.x, f.Trace(1).Coords.y))
                     End Sub)
    End Sub
End Class
