''' <summary>Form2, the window that edits one point of the solid.</summary>
Public Class Form2Tests

    <Fact>
    Public Sub UnPointEditeRecoitSaDirectionSaVitesseEtSonCommentaireEtSaFleche()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100))
                         ' A double-click on the point's own place opens Form2 for it.
                         Ecran.Souris(f, "OnMouseDoubleClick", 100, 100)
                         Dim d = Global.CineGraph.My.MyProject.Forms.Form2
                         Assert.True(d.Visible)
                         ' A new point opens with RadioButton4 checked.
                         Assert.True(d.RadioButton4.Checked)
                         ' RadioButton1 gives the horizontal direction checked below, RadioButton7
                         ' a known speed, TextBox1 its value and TextBox2 the comment.
                         d.RadioButton1.Checked = True
                         d.RadioButton7.Checked = True
                         d.TextBox1.Text = "2"
                         d.TextBox2.Text = "bielle"
                         d.Button1.PerformClick()
                         Assert.False(d.Visible)
                         With f.Trace(1)
                             Assert.True(.Dir)
                             Assert.Equal(.Coords.y, .Pt2.y)
                             Assert.NotEqual(.Coords.x, .Pt2.x)
                             Assert.True(.IntensiteC)
                             Assert.Equal(2.0F, .Intensite)
                             Assert.Equal("bielle", .Commentaire)
                             ' The arrow: 2 m.s-1 at 1000^1.5 / 3000 px each, towards Pt2.
                             Assert.Equal(121, .PtExt.x)
                             Assert.Equal(100, .PtExt.y)
                         End With
                         ' A known speed also marks the point's result known, with index 1.
                         Assert.True(f.ListeResult(1).connu)
                         Assert.Equal(1, f.ListeResult(1).index)
                     End Sub)
    End Sub

    <Fact>
    Public Sub UneAutreDirectionEstDonneeParLeClicSuivant()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100))
                         Ecran.Noeud(f, "1")
                         Dim d = Global.CineGraph.My.MyProject.Forms.Form2
                         ' RadioButton3 hides Form2 and waits for the next click on the drawing to
                         ' set the direction.
                         d.RadioButton3.PerformClick()
                         Assert.False(d.Visible)
                         Assert.Equal("Cliquer pour valider la direction", f.ToolStripStatusLabel1.Text)
                         Ecran.Souris(f, "OnMouseMove", 250, 180, MouseButtons.None)
                         ' The mouse-down alone is enough: Pt2 takes (250, 180), the status
                         ' returns to Etat0 and Form2 shows again.
                         Ecran.Souris(f, "OnMouseDown", 250, 180)
                         Assert.Equal(f.Etat0, f.ToolStripStatusLabel1.Text)
                         Assert.True(d.Visible)
                         d.Button1.PerformClick()
                         Assert.True(f.Trace(1).Dir)
                         Assert.Equal(250, f.Trace(1).Pt2.x)
                         Assert.Equal(180, f.Trace(1).Pt2.y)
                         ' Opening the window again keeps the point's end as it was.
                         Ecran.Noeud(f, "1")
                         Assert.Equal(New Point(250, 180), New Point(f.Trace(1).Pt2bis.x, f.Trace(1).Pt2bis.y))
                     End Sub)
    End Sub

    <Fact>
    Public Sub LeSensRetourneLaFlecheEtUneVitesseNonNumeriqueEstRefusee()
        Ecran.Lancer(Sub()
                         Dim f = Ecran.Principal()
                         Ecran.Placer(f, New Point(100, 100))
                         Ecran.Noeud(f, "1")
                         Dim d = Global.CineGraph.My.MyProject.Forms.Form2
                         ' RadioButton2 gives a vertical direction, as the arrow's x staying at
                         ' the point's 100 shows.
                         d.RadioButton2.Checked = True
                         d.RadioButton7.Checked = True
                         d.TextBox1.Text = "3x"
                         ' TextBox1 drops the letter as it is typed, keeping only "3".
                         Assert.Equal("3", d.TextBox1.Text)
                         ' CheckBox1 sets Sens, which reverses the arrow.
                         d.CheckBox1.Checked = True
                         d.Button1.PerformClick()
                         Assert.True(f.Trace(1).Sens)
                         Assert.Equal(3.0F, f.Trace(1).Intensite)
                         ' Vertical, Pt2 above the point: reversed, the arrow points down.
                         Assert.Equal(100, f.Trace(1).PtExt.x)
                         ' 3 m.s-1 at about 10.54 px each is 31.6 px, so y = 100 + 32 = 132, below
                         ' the point as y grows downward.
                         Assert.Equal(132, f.Trace(1).PtExt.y)
                         ' Back to an unknown speed: the result waits for a vector again.
                         Ecran.Noeud(f, "1")
                         ' The reopened window shows the Sens saved before.
                         Assert.True(d.CheckBox1.Checked)
                         ' RadioButton6 makes the speed unknown again, which clears connu and sets
                         ' the index back to 0.
                         d.RadioButton6.Checked = True
                         d.Button1.PerformClick()
                         Assert.False(f.ListeResult(1).connu)
                         Assert.Equal(0, f.ListeResult(1).index)
                     End Sub)
    End Sub
End Class
