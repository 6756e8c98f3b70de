' Fills the detail dialogs (Form2, Form3) from the shared Trace, TraceCompl and ListeResult
' arrays, switches the editing mode, clears every entry, and writes the whole drawing to an XML
' file. The mode is kept as the text of ToolStripStatusLabel1: each mode button swaps that text
' between its own Etat value and Etat0. raz and SaveXML both rely on the counters compteurPT and
' compteurTC, which set how many array entries are in use. Changes end with majgraph to redraw.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Xml
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills Form3 for data number e. The connu and index fields of ListeResult(e) choose the
    ''' source of the intensity shown. A centre of rotation is checked last, so it replaces whatever
    ''' the first branch wrote. Button1 is enabled only when the data is neither known nor a centre
    ''' of rotation.
    ''' </summary>
    Public Sub InitForm3(ByVal e As Integer)
        Form3.Text = "Détail de la donnée cinématique  : " & e
        ' Tag keeps the number e on the form itself.
        Form3.Tag = e
        If ListeResult(e).connu = True Then
            Form3.Label1.Text = "Donnée dans le bilan des données cinématiques initiales"
            Form3.Label2.Text = ""
            ' For known data, index points into Trace; in the Else branch it points into
            ' TraceCompl instead.
            Form3.Label3.Text = Trace(ListeResult(e).index).Intensite & " m.s-1"
            Form3.Button1.Enabled = False
        Else
            ' index 0 means no vector is linked yet, so the intensity is shown as "??".
            If ListeResult(e).index = 0 Then
                Form3.Label1.Text = "Vecteur associé non défini"
                Form3.Label3.Text = "??  m.s-1"
                Form3.Label2.Text = ""
                Form3.Button1.Enabled = True
            Else
                Form3.Label1.Text = "Vecteur associé :"
                Form3.Label2.Text = "V." & ListeResult(e).index
                Form3.Label3.Text = TraceCompl(ListeResult(e).index).Intensite & "  m.s-1"
                Form3.Button1.Enabled = True
            End If
        End If
        ' Placed after the branch so that a centre of rotation overrides the labels and Button1
        ' state set above.
        If Trace(e).centrerota = True Then
            Form3.Label1.Text = "Centre de rotation"
            Form3.Label2.Text = ""
            Form3.Label3.Text = ""
            Form3.Button1.Enabled = False
        End If
        ' Form2 and Form5 are hidden, just as InitForm2 hides Form3 and Form5.
        Form2.Hide()
        Form5.Hide()

    End Sub
    ''' <summary>
    ''' Fills Form2 for data number e. Pt2 is first copied into Pt2bis, keeping the current end
    ''' point. The checked radio buttons are derived from the stored geometry and flags.
    ''' </summary>
    Public Sub InitForm2(ByVal e As Integer)
        Form2.Text = "Détail de la donnée cinématique  : " & e
        Form2.Tag = e
        Trace(e).Pt2bis.x = Trace(e).Pt2.x
        Trace(e).Pt2bis.y = Trace(e).Pt2.y
        ' Dir False selects RadioButton4. Otherwise the segment from Coords to Pt2 decides: equal
        ' y gives RadioButton1, equal x gives RadioButton2, anything else gives RadioButton3.
        ' Example: Coords (100,50) and Pt2 (180,50) give RadioButton1. If both x and y are equal,
        ' the y test comes first, so RadioButton1 wins.
        If Trace(e).Dir = False Then
            Form2.RadioButton1.Checked = False
            Form2.RadioButton2.Checked = False
            Form2.RadioButton3.Checked = False
            Form2.RadioButton4.Checked = True
        Else
            If Trace(e).Pt2.y = Trace(e).Coords.y Then
                Form2.RadioButton1.Checked = True
            Else
                If Trace(e).Pt2.x = Trace(e).Coords.x Then
                    Form2.RadioButton2.Checked = True
                Else
                    Form2.RadioButton3.Checked = True
                End If
            End If
        End If
        ' Cleared first, so the box stays empty when the intensity is not given (IntensiteC
        ' False).
        Form2.TextBox1.Text = ""
        Form2.TextBox2.Text = Trace(e).Commentaire
        If Trace(e).IntensiteC = True Then
            Form2.RadioButton7.Checked = True
            Form2.TextBox1.Text = Trace(e).Intensite
        Else
            Form2.RadioButton6.Checked = True
        End If
        If Trace(e).centrerota = True Then
            Form2.RadioButton5.Checked = True
        Else
            Form2.RadioButton8.Checked = True
        End If
        Form3.Hide()
        Form5.Hide()
    End Sub
    ''' <summary>
    ''' Moving the scale bar redraws at once; its value is also saved as "echelle".
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        majgraph()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Pressing the same button twice returns to Etat0. Pressing another mode button replaces
        ' the mode directly.
        If Me.ToolStripStatusLabel1.Text = Etat5 Then Me.ToolStripStatusLabel1.Text = Etat0 Else Me.ToolStripStatusLabel1.Text = Etat5
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Me.ToolStripStatusLabel1.Text = Etat6 Then Me.ToolStripStatusLabel1.Text = Etat0 Else Me.ToolStripStatusLabel1.Text = Etat6
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        If Me.ToolStripStatusLabel1.Text = Etat8 Then Me.ToolStripStatusLabel1.Text = Etat0 Else Me.ToolStripStatusLabel1.Text = Etat8

    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Removes the last character whenever the text is not numeric. Setting Text raises
        ' TextChanged again, so the trimming repeats until the text is numeric or empty. Example:
        ' "12a" becomes "12", and "a12" becomes "a1", then "a", then "".
        If Len(Me.TextBox1.Text) > 0 AndAlso IsNumeric(Me.TextBox1.Text) = False Then Me.TextBox1.Text = Microsoft.VisualBasic.Left(Me.TextBox1.Text, Len(Me.TextBox1.Text) - 1)

    End Sub

    ''' <summary>
    ''' Confirms the intensity typed into GroupBox3 and sets the mode to Etat9. If the conversion
    ''' throws, the group is shown again with 0, and the mode goes back to Etat0.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        With Me
            .GroupBox3.Visible = False
            .ToolStripStatusLabel1.Text = .Etat9
            Try
                ' Writes into the slot after the last counted one, compteurTC + 1. The value keeps
                ' four decimals: "2.34567" gives 23456.7, CInt rounds this to 23457, and dividing
                ' gives 2.3457. The string-to-number conversion follows the current culture's
                ' decimal separator.
                TraceCompl(compteurTC + 1).Intensite = (CInt(.TextBox1.Text * 10000) / 10000)
            Catch ex As Exception
                .GroupBox3.Visible = True
                .TextBox1.Text = 0
                .ToolStripStatusLabel1.Text = .Etat0
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Unlike the other mode buttons, this one also shows GroupBox3 when entering Etat12 and hides
    ''' it when leaving.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Me.ToolStripStatusLabel1.Text = Etat12 Then
            Me.ToolStripStatusLabel1.Text = Etat0
            Me.GroupBox3.Visible = False
        Else
            Me.ToolStripStatusLabel1.Text = Etat12
            Me.GroupBox3.Visible = True
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If Me.ToolStripStatusLabel1.Text = Etat11 Then Me.ToolStripStatusLabel1.Text = Etat0 Else Me.ToolStripStatusLabel1.Text = Etat11
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If Me.ToolStripStatusLabel1.Text = Etat13 Then Me.ToolStripStatusLabel1.Text = Etat0 Else Me.ToolStripStatusLabel1.Text = Etat13
    End Sub
    ''' <summary>
    ''' Returns everything to an empty drawing: zoom, the Form8 scroll bars (to 500), counters, the
    ''' temporary vector, both anchor points, the tree and the arrays. It then resets the mode to
    ''' Etat0 and redraws.
    ''' </summary>
    Public Sub raz()
        ValZoom = 0
        valzoom2 = 0
        possec = False
        Form8.VScrollBar1.Value = 500
        Form8.HScrollBar1.Value = 500
        ' Only ImageFond is cleared in entry 0; the loops below start at 1.
        Trace(0).ImageFond = ""
        compteurPT = 0
        compteurTC = 0
        vecteurTMP.Pt1.x = 0
        vecteurTMP.Pt1.y = 0
        vecteurTMP.Pt2.x = 0
        vecteurTMP.Pt2.y = 0
        vecteurTMP.Trace = False
        TraceAccro.trace = False
        TraceAccro.coords.x = 0
        TraceAccro.coords.y = 0
        TraceAccro2.trace = False
        TraceAccro2.coords.x = 0
        TraceAccro2.coords.y = 0


        TreeView1.Nodes(0).FirstNode.Text = "Sans image"

        Try
            ' Each pass removes the first child of tree nodes 1 and 2 and clears Trace(a) and
            ' ListeResult(a), for entries 1 to 10.
            For a As Object = 1 To 10
                TreeView1.Nodes(1).FirstNode.Remove()
                TreeView1.Nodes(2).FirstNode.Remove()
                With Trace(a)
                    .Pt2.x = 0
                    .Pt2.y = 0
                    .Coords.x = 0
                    .Coords.y = 0
                    .Dir = False
                    .CheckMove = False
                    .CheckPT = False
                    .Intensite = 0
                    .IntensiteC = False
                    .Pt1bis.x = 0
                    .Pt1bis.y = 0
                    .Pt2bis.x = 0
                    .Pt2bis.y = 0
                    .Commentaire = ""
                    .Sens = False
                    .PtExt.x = 0
                    .PtExt.y = 0
                    .centrerota = False
                    With ListeResult(a)
                        .index = 0
                        .connu = False
                    End With
                End With
            Next
        Catch ex As Exception

        End Try
        Try
            ' Each pass removes the first child of tree node 3 and clears TraceCompl(a), for
            ' entries 1 to 100. The colour goes back to a black pen.
            For a As Object = 1 To 100
                TreeView1.Nodes(3).FirstNode.Remove()
                With TraceCompl(a)
                    .Pt2.x = 0
                    .Pt2.y = 0
                    .coords.x = 0
                    .coords.y = 0
                    .CheckMove = False
                    .CheckPT = False
                    .Intensite = 0
                    .Pt1bis.x = 0
                    .Pt1bis.y = 0
                    .Pt2bis.x = 0
                    .Pt2bis.y = 0
                    .Sens = False
                    .type = 0
                    .PtExt.x = 0
                    .PtExt.y = 0
                    .coul = Pens.Black
                End With
            Next
        Catch ex As Exception

        End Try
        ToolStripStatusLabel1.Text = Etat0
        majgraph()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim reponse
        ' Asks for confirmation, because raz cannot be undone.
        reponse = MsgBox("Etes vous certain de vouloir tout supprimer ?", MsgBoxStyle.YesNo)
        If reponse = vbYes Then raz()

    End Sub

    Private Sub AnalyserLeBAMEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalyserLeBAMEToolStripMenuItem.Click
    End Sub
    ''' <summary>
    ''' Builds a "CineGraph" document and saves it to fichiercopie. Children are added in the order
    ''' BAME, TRACEANNEXE, CARACTERISTIQUE, RESULTAT, not in the order they are created. Numbers and
    ''' booleans become text through implicit conversion, for example "True" or "False", with the
    ''' current culture's decimal separator.
    ''' </summary>
    Public Sub SaveXML(ByVal fichiercopie As String)
        Dim racine, action, bame, trace2, resultat, caract As XmlElement, td As XmlDocument = New XmlDocument
        Dim i As Integer
        racine = td.CreateElement("CineGraph")
        racine.SetAttribute("version", "0.0")
        bame = td.CreateElement("BAME")
        ' Starts at 0, so Trace(0) is also written; it carries the background image in IMAGE.
        For i = 0 To compteurPT
            action = td.CreateElement("ACTION")
            With Trace(i)
                action.SetAttribute("PT2X", .Pt2.x)
                action.SetAttribute("PT2Y", .Pt2.y)
                action.SetAttribute("COORDX", .Coords.x)
                action.SetAttribute("COORDY", .Coords.y)
                action.SetAttribute("DIR", .Dir)
                action.SetAttribute("INTENSITE", .Intensite)
                action.SetAttribute("INTENSITEC", .IntensiteC)
                action.SetAttribute("SENS", .Sens)
                action.SetAttribute("CENTREROTA", .centrerota)
                action.SetAttribute("IMAGE", .ImageFond)
                action.SetAttribute("COMMENTAIRE", .Commentaire)
            End With
            bame.AppendChild(action)
        Next
        trace2 = td.CreateElement("TRACEANNEXE")
        ' Starts at 1. When compteurTC is 0, TRACEANNEXE is written with no children.
        For i = 1 To compteurTC
            action = td.CreateElement("ELEMENT")
            With TraceCompl(i)
                action.SetAttribute("PT2X", .Pt2.x)
                action.SetAttribute("PT2Y", .Pt2.y)
                action.SetAttribute("COORDX", .coords.x)
                action.SetAttribute("COORDY", .coords.y)
                action.SetAttribute("TYPE", .type)
                action.SetAttribute("INTENSITE", .Intensite)
                action.SetAttribute("SENS", .Sens)
                ' Only the colour is stored, not the whole pen: its name, for example "Black" for
                ' Pens.Black, or an HTML code such as "#FF8080" for a colour with no name.
                action.SetAttribute("COUL", Drawing.ColorTranslator.ToHtml(.coul.Color))

            End With
            trace2.AppendChild(action)
        Next
        resultat = td.CreateElement("RESULTAT")
        ' One entry per Trace entry from 1 to compteurPT, so both lists have the same length.
        For i = 1 To compteurPT
            action = td.CreateElement("ACTION")
            With ListeResult(i)
                action.SetAttribute("CONNU", .connu)
                ' The attribute name is INDES, even though it holds the index field.
                action.SetAttribute("INDES", .index)
            End With
            resultat.AppendChild(action)
        Next
        caract = td.CreateElement("CARACTERISTIQUE")
        action = td.CreateElement("COMPTEURS")
        ' The counters are stored so the number of entries in each list can be recovered along
        ' with the view settings.
        action.SetAttribute("compteurPT", compteurPT)
        action.SetAttribute("compteurTC", compteurTC)
        action.SetAttribute("echelle", TrackBar1.Value)
        action.SetAttribute("hscroll", Form8.HScrollBar1.Value)
        action.SetAttribute("vscroll", Form8.VScrollBar1.Value)
        action.SetAttribute("zoom", ValZoom)
        caract.AppendChild(action)
        racine.AppendChild(bame)
        racine.AppendChild(trace2)
        racine.AppendChild(caract)
        racine.AppendChild(resultat)
        td.AppendChild(racine)
        ' Save replaces any existing file at this path.
        td.Save(fichiercopie)
    End Sub
End Class
