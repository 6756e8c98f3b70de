' Reads a saved session from an XML file whose root element is CineGraph, spreads it over the
' form's shared arrays, counters, scroll bars and tree view, and reads a second such file for
' comparison. OpenXML checks the file name, the load and the root name, clears the current data
' with raz, then walks the root's direct children. BAME actions fill Trace from index 0,
' TRACEANNEXE elements fill TraceCompl from index 1, RESULTAT actions fill ListeResult from index
' 1, and COMPTEURS restores the counters, scale, scroll and zoom. OpenXMLC repeats the walk into
' the parallel C arrays without clearing anything or touching the tree, then rescales and shifts
' the compared points by the zoom and scroll differences from the current view. Both methods load
' into the same shared document, so opening a comparison replaces the document that OpenXML read,
' and the compare menu only reaches OpenXMLC in ModeProf.
Imports System.Xml
Imports System.Math
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Liste de memorisation des resultats intermediaires

    'Liste de memorisation des traces

    'Liste des traces complémentaires (tp, mn, carre,...)

    'Compteur des instances des traces complémentaires

    'Compteur des points simples

    'Document XML


#Region "IO"

    ' chargement d'un fichier XML
    Public Sub OpenXML(ByVal fichier As String)

        ' An empty name shows a message and leaves before anything changes. Any other name goes to
        ' Load, which throws on a missing file or malformed XML and lands in the Catch below.
        Select Case fichier

            Case ""
                MsgBox("Nom du fichier script manquant.", MsgBoxStyle.Exclamation, "Erreur")
                Exit Sub

            Case Else

                Try
                    ' Load replaces the contents of the shared oXMLDoc, and OpenXMLC later loads
                    ' into this same document.
                    oXMLDoc.Load(fichier)
                    oXMLRacine = oXMLDoc.DocumentElement

                Catch ex As Exception
                    ' A file that fails to load leaves no root, whatever an earlier load left.
                    oXMLRacine = Nothing
                End Try

        End Select

        If oXMLRacine Is Nothing Then
            MsgBox("Problème d'ouverture du script.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'on verifie que le fichier est bien ouvrable pour ce logiciel
        Dim NodeRacine As XmlNode = oXMLDoc.DocumentElement

        Dim B_val As Boolean = False

        Select Case NodeRacine.Name
            Case "CineGraph"
                B_val = True
        End Select


        ' A file with any other root is rejected here, before raz runs, so the data already in
        ' memory stays intact. Past this check the old data is cleared.
        If B_val = False Then
            MsgBox("Fichier xml non compatible.", MsgBoxStyle.OkOnly, "Erreur d'ouverture de fichier")
            Exit Sub
        End If

        'RAZ des structures de données
        raz()


        'on lit le fichier xml
        Dim oXMLNode As XmlNode = oXMLDoc.DocumentElement.FirstChild
        Dim InstanceRES, Chaineur As Integer
        Dim oXMLNodeLIST As XmlNodeList
        ' VB names ignore case, so oxmlnodesoeur is the same variable as the oXMLNodeSoeur used in
        ' the loops below.
        Dim oxmlnodesoeur As XmlNode
        Dim oXMLNodeEnfant As XmlNode
        ' InstanceRES and InstanceTC are raised before each write, so results and complementary
        ' elements start at index 1. Instancepoints is written first and raised after, so BAME
        ' actions start at index 0.
        InstanceRES = 0
        Dim Instancepoints As Integer = 0
        Dim InstanceTC As Integer = 0

        'la methode sigle parcourt les niveaux du Xml
        While Not oXMLNode Is Nothing

            'on cherche les elements BAME / ACTION

            If oXMLNode.Name = "BAME" Then

                ' Only direct children of BAME are read. Text, comments or other elements among
                ' them are skipped without using up an index.
                oXMLNodeLIST = oXMLNode.ChildNodes

                For Chaineur = 0 To oXMLNodeLIST.Count - 1
                    oXMLNodeSoeur = oXMLNodeLIST.Item(Chaineur)

                    If oXMLNodeSoeur.Name = "ACTION" Then

                        ' Every attribute of one ACTION goes into the same Trace entry at index
                        ' Instancepoints, as text from ChercheAttribut; any conversion is left to
                        ' the field's type.
                        Trace(Instancepoints).Pt2.x = ChercheAttribut(oXMLNodeSoeur.Attributes, "PT2X")
                        Trace(Instancepoints).Pt2.y = ChercheAttribut(oXMLNodeSoeur.Attributes, "PT2Y")
                        Trace(Instancepoints).Coords.x = ChercheAttribut(oXMLNodeSoeur.Attributes, "COORDX")
                        Trace(Instancepoints).Coords.y = ChercheAttribut(oXMLNodeSoeur.Attributes, "COORDY")
                        Trace(Instancepoints).Dir = ChercheAttribut(oXMLNodeSoeur.Attributes, "DIR")
                        Trace(Instancepoints).Intensite = ChercheAttribut(oXMLNodeSoeur.Attributes, "INTENSITE")
                        Trace(Instancepoints).IntensiteC = ChercheAttribut(oXMLNodeSoeur.Attributes, "INTENSITEC")
                        Trace(Instancepoints).Sens = ChercheAttribut(oXMLNodeSoeur.Attributes, "SENS")
                        Trace(Instancepoints).centrerota = ChercheAttribut(oXMLNodeSoeur.Attributes, "CENTREROTA")
                        Trace(Instancepoints).ImageFond = ChercheAttribut(oXMLNodeSoeur.Attributes, "IMAGE")

                        ' Only the comment read is guarded. Any exception here is swallowed, and
                        ' the entry keeps whatever comment it already held.
                        Try
                            Trace(Instancepoints).Commentaire = ChercheAttribut(oXMLNodeSoeur.Attributes, "COMMENTAIRE")
                        Catch ex As Exception

                        End Try


                        ' The first action, at index 0, gets no tree entry; its ImageFond is what
                        ' the end of OpenXML checks. With three actions, indexes 0, 1 and 2 are
                        ' filled, and the tree shows "1" and "2" under node 1 and "PointDonne.1"
                        ' and "PointDonne.2" under node 2.
                        If Instancepoints > 0 Then

                            Dim item As New TreeNode
                            ' The number is converted to text implicitly. The bare index goes
                            ' under node 1, and "PointDonne." plus the index goes under node 2.
                            item.Text = Instancepoints
                            item.ImageIndex = 2
                            item.SelectedImageIndex = 2
                            ' Assumes the tree already has root nodes at positions 1 and 2, and
                            ' also at 3 for the loop below and 0 at the end. Entries are added in
                            ' file order.
                            TreeView1.Nodes.Item(1).Nodes.Add(item)

                            Dim item2 As New TreeNode
                            item2.Text = "PointDonne." & Instancepoints
                            item2.ImageIndex = 2
                            item2.SelectedImageIndex = 2
                            TreeView1.Nodes.Item(2).Nodes.Add(item2)

                        End If

                        ' Only ACTION elements are counted. After the loop this value equals the
                        ' number read, one more than the highest index used.
                        Instancepoints = Instancepoints + 1

                        'on cherche un prochain enfant
                        oXMLNodeEnfant = oXMLNodeSoeur.FirstChild

                    End If

                Next
            End If


            If oXMLNode.Name = "TRACEANNEXE" Then

                oXMLNodeLIST = oXMLNode.ChildNodes

                For Chaineur = 0 To oXMLNodeLIST.Count - 1
                    oXMLNodeSoeur = oXMLNodeLIST.Item(Chaineur)

                    If oXMLNodeSoeur.Name = "ELEMENT" Then

                        ' The count is raised before writing, so the first ELEMENT lands at
                        ' TraceCompl(1) and this loop never writes index 0.
                        InstanceTC = InstanceTC + 1


                        TraceCompl(InstanceTC).Pt2.x = ChercheAttribut(oXMLNodeSoeur.Attributes, "PT2X")
                        TraceCompl(InstanceTC).Pt2.y = ChercheAttribut(oXMLNodeSoeur.Attributes, "PT2Y")
                        TraceCompl(InstanceTC).coords.x = ChercheAttribut(oXMLNodeSoeur.Attributes, "COORDX")
                        TraceCompl(InstanceTC).coords.y = ChercheAttribut(oXMLNodeSoeur.Attributes, "COORDY")
                        TraceCompl(InstanceTC).type = ChercheAttribut(oXMLNodeSoeur.Attributes, "TYPE")
                        TraceCompl(InstanceTC).Intensite = ChercheAttribut(oXMLNodeSoeur.Attributes, "INTENSITE")
                        TraceCompl(InstanceTC).Sens = ChercheAttribut(oXMLNodeSoeur.Attributes, "SENS")

                        Dim couleur As New Drawing.Color
                        ' FromHtml reads a known name such as "Black" or an HTML code such as "#FF8080";
                        ' a missing attribute gives Color.Empty, so that pen draws nothing visible.
                        couleur = Drawing.ColorTranslator.FromHtml(ChercheAttribut(oXMLNodeSoeur.Attributes, "COUL"))

                        ' Each element gets its own new one-pixel pen in the colour read above.
                        TraceCompl(InstanceTC).coul = New Drawing.Pen(couleur, 1)

                        Dim item As New TreeNode

                        ' Only types "1", "2" and "4" get a tree entry under node 3, labelled P.,
                        ' L. or V. plus the instance number. For example, a third element of type
                        ' "2" shows "L.3". Any other type is still stored in TraceCompl but not
                        ' listed, so the numbers in the tree can skip.
                        Select Case TraceCompl(InstanceTC).type

                            Case "1"
                                item.Text = "P." & InstanceTC
                                item.ImageIndex = 2
                                item.SelectedImageIndex = 2
                                TreeView1.Nodes.Item(3).Nodes.Add(item)
                                oXMLNodeEnfant = oXMLNodeSoeur.FirstChild

                            Case "2"
                                item.Text = "L." & InstanceTC
                                item.ImageIndex = 2
                                item.SelectedImageIndex = 2
                                TreeView1.Nodes.Item(3).Nodes.Add(item)
                                oXMLNodeEnfant = oXMLNodeSoeur.FirstChild


                            Case "4"
                                item.Text = "V." & InstanceTC
                                item.ImageIndex = 2
                                item.SelectedImageIndex = 2
                                TreeView1.Nodes.Item(3).Nodes.Add(item)
                                oXMLNodeEnfant = oXMLNodeSoeur.FirstChild


                        End Select

                    End If

                Next
            End If


            ' Each RESULTAT action fills ListeResult from index 1, and the file's INDES attribute
            ' goes into the index field.
            If oXMLNode.Name = "RESULTAT" Then
                oXMLNodeLIST = oXMLNode.ChildNodes

                For Chaineur = 0 To oXMLNodeLIST.Count - 1
                    oXMLNodeSoeur = oXMLNodeLIST.Item(Chaineur)

                    If oXMLNodeSoeur.Name = "ACTION" Then

                        'Lecture des Resultats 
                        InstanceRES = InstanceRES + 1

                        ListeResult(InstanceRES).connu = ChercheAttribut(oXMLNodeSoeur.Attributes, "CONNU")
                        ListeResult(InstanceRES).index = ChercheAttribut(oXMLNodeSoeur.Attributes, "INDES")

                        'parcours des attributs d'un element
                        oXMLNodeEnfant = oXMLNodeSoeur.FirstChild
                        'on cherche un prochain enfant

                    End If
                Next
            End If

            If oXMLNode.Name = "CARACTERISTIQUE" Then
                oXMLNodeLIST = oXMLNode.ChildNodes

                For Chaineur = 0 To oXMLNodeLIST.Count - 1
                    oXMLNodeSoeur = oXMLNodeLIST.Item(Chaineur)

                    ' These counters overwrite compteurPT and compteurTC as stored in the file.
                    ' They are not compared with the counts actually read above.
                    If oXMLNodeSoeur.Name = "COMPTEURS" Then

                        compteurPT = ChercheAttribut(oXMLNodeSoeur.Attributes, "compteurPT")
                        compteurTC = ChercheAttribut(oXMLNodeSoeur.Attributes, "compteurTC")

                        'récupération des autres caractéristiques 
                        'echelle, scroll
                        'mode prof

                        Try

                            ' CInt throws on a missing attribute or non-numeric text, and setting
                            ' Value outside the TrackBar's Minimum to Maximum range throws too.
                            ' Either case falls back to 10000.
                            TrackBar1.Value = CInt(ChercheAttribut(oXMLNodeSoeur.Attributes, "echelle"))

                        Catch ex As Exception

                            TrackBar1.Value = 10000

                        End Try

                        Try
                            ' Same pattern for the scroll bars on Form8: a bad or out-of-range
                            ' value gives 500. OpenXMLC later reads these bars to compute its
                            ' offsets.
                            Form8.VScrollBar1.Value = ChercheAttribut(oXMLNodeSoeur.Attributes, "vscroll")

                        Catch ex As Exception

                            Form8.VScrollBar1.Value = 500

                        End Try

                        Try
                            Form8.HScrollBar1.Value = ChercheAttribut(oXMLNodeSoeur.Attributes, "hscroll")

                        Catch ex As Exception

                            Form8.HScrollBar1.Value = 500

                        End Try


                        Try
                            ' ValZoom falls back to 0 if the assignment throws. OpenXMLC subtracts
                            ' this value from the compared file's zoom.
                            ValZoom = ChercheAttribut(oXMLNodeSoeur.Attributes, "zoom")

                        Catch ex As Exception

                            ValZoom = 0

                        End Try


                        'parcours des attributs d'un element
                        oXMLNodeEnfant = oXMLNodeSoeur.FirstChild
                        'on cherche un prochain enfant

                    End If
                Next
            End If

            'parcours du node suivant
            oXMLNode = oXMLNode.NextSibling
        End While


        ' Only the image named by the first action, Trace(0), is checked. If the file exists, the
        ' first child of tree node 0 is relabelled; otherwise its path is put into OpenFileDialog1
        ' and ChargementImage is called.
        If My.Computer.FileSystem.FileExists(Trace(0).ImageFond) = True Then
            TreeView1.Nodes.Item(0).FirstNode.Text = "image récupérée"
        Else

            OpenFileDialog1.FileName = Trace(0).ImageFond
            ChargementImage()

        End If

    End Sub

    ' obtenir la valeur d'un attribut dans sa collection, ou chaine vide si inexistant
    Public Function ChercheAttribut(ByVal Att As XmlAttributeCollection, ByVal str As String) As String

        ' GetNamedItem matches the exact, case-sensitive attribute name, so "compteurPT" and
        ' "echelle" must appear in that case in the file. A missing attribute returns Nothing,
        ' which leads to the empty result.
        Dim oXMLNode As xmlNode

        ' obtenir l'attribut
        oXMLNode = Att.GetNamedItem(str)

        ' vérifier s'il existe
        If Not (oXMLNode Is Nothing) Then

            ' récupérer sa valeur
            Return oXMLNode.InnerText

        Else
            ' il n'existe pas : retourner une chaine nulle
            Return ""

        End If

    End Function


    Private Sub AnalyserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalyserToolStripMenuItem.Click

    End Sub

    'Mode prof débloqué
    Private Sub DébloquerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DébloquerToolStripMenuItem.Click

        ' Show is non-modal: the handler returns at once and does not wait for Form5 to close.
        Form5.Show()

    End Sub


#End Region


    'Ouverture fichier compare

    Public Sub OpenXMLC(ByVal fichier As String)

        Select Case fichier

            Case ""
                MsgBox("Nom du fichier script manquant.", MsgBoxStyle.Exclamation, "Erreur")
                Exit Sub

            Case Else

                Try
                    ' This load replaces the shared document and root that OpenXML set, so after a
                    ' comparison oXMLDoc holds the compared file.
                    oXMLDoc.Load(fichier)
                    oXMLRacine = oXMLDoc.DocumentElement

                Catch ex As Exception
                    ' A file that fails to load leaves no root, whatever an earlier load left.
                    oXMLRacine = Nothing
                End Try

        End Select

        If oXMLRacine Is Nothing Then
            MsgBox("Problème d'ouverture du script.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'on verifie que le fichier est bien ouvrable pour ce logiciel
        Dim NodeRacine As XmlNode = oXMLDoc.DocumentElement

        Dim B_val As Boolean = False

        Select Case NodeRacine.Name
            Case "CineGraph"
                B_val = True
        End Select


        ' Unlike OpenXML, no raz follows. The main arrays, counters and tree stay as they are, and
        ' only the C arrays and fields below are written. This method clears nothing, so entries
        ' past those the file supplies keep earlier values.
        If B_val = False Then
            MsgBox("Fichier xml non compatible.", MsgBoxStyle.OkOnly, "Erreur d'ouverture de fichier")
            Exit Sub
        End If

        'on lit le fichier xml
        Dim oXMLNode As XmlNode = oXMLDoc.DocumentElement.FirstChild
        Dim InstanceRES, ChaineurC As Integer
        Dim oXMLNodeLISTC As XmlNodeList
        Dim oxmlnodesoeurC As XmlNode
        Dim oXMLNodeEnfantC As XmlNode
        InstanceRES = 0
        Dim Instancepointsc As Integer = 0
        Dim InstanceTCc As Integer = 0


        'la methode sigle parcourt les niveaux du Xml
        While Not oXMLNode Is Nothing

            'on cherche les elements BAME / ACTION

            If oXMLNode.Name = "BAME" Then

                oXMLNodeLISTC = oXMLNode.ChildNodes

                For ChaineurC = 0 To oXMLNodeLISTC.Count - 1
                    oXMLNodeSoeurC = oXMLNodeLISTC.Item(ChaineurC)

                    If oXMLNodeSoeurC.Name = "ACTION" Then

                        ' Reads the same attributes as OpenXML's BAME loop except IMAGE and
                        ' COMMENTAIRE, starting at TraceC(0), and adds no tree entries.
                        TraceC(Instancepointsc).Pt2.x = ChercheAttribut(oXMLNodeSoeurC.Attributes, "PT2X")
                        TraceC(Instancepointsc).Pt2.y = ChercheAttribut(oXMLNodeSoeurC.Attributes, "PT2Y")
                        TraceC(Instancepointsc).Coords.x = ChercheAttribut(oXMLNodeSoeurC.Attributes, "COORDX")
                        TraceC(Instancepointsc).Coords.y = ChercheAttribut(oXMLNodeSoeurC.Attributes, "COORDY")
                        TraceC(Instancepointsc).Dir = ChercheAttribut(oXMLNodeSoeurC.Attributes, "DIR")
                        TraceC(Instancepointsc).Intensite = ChercheAttribut(oXMLNodeSoeurC.Attributes, "INTENSITE")
                        TraceC(Instancepointsc).IntensiteC = ChercheAttribut(oXMLNodeSoeurC.Attributes, "INTENSITEC")
                        TraceC(Instancepointsc).Sens = ChercheAttribut(oXMLNodeSoeurC.Attributes, "SENS")

                        TraceC(Instancepointsc).centrerota = ChercheAttribut(oXMLNodeSoeurC.Attributes, "CENTREROTA")

                        Instancepointsc = Instancepointsc + 1


                        'on cherche un prochain enfant
                        oXMLNodeEnfantC = oXMLNodeSoeurC.FirstChild

                    End If

                Next
            End If

            If oXMLNode.Name = "TRACEANNEXE" Then

                oXMLNodeLISTC = oXMLNode.ChildNodes

                For ChaineurC = 0 To oXMLNodeLISTC.Count - 1
                    oXMLNodeSoeurC = oXMLNodeLISTC.Item(ChaineurC)

                    If oXMLNodeSoeurC.Name = "ELEMENT" Then

                        InstanceTCc = InstanceTCc + 1


                        ' Mirrors the TRACEANNEXE loop of OpenXML from index 1, but builds no pen
                        ' and no tree entry.
                        TraceComplC(InstanceTCc).Pt2.x = ChercheAttribut(oXMLNodeSoeurC.Attributes, "PT2X")
                        TraceComplC(InstanceTCc).Pt2.y = ChercheAttribut(oXMLNodeSoeurC.Attributes, "PT2Y")
                        TraceComplC(InstanceTCc).coords.x = ChercheAttribut(oXMLNodeSoeurC.Attributes, "COORDX")
                        TraceComplC(InstanceTCc).coords.y = ChercheAttribut(oXMLNodeSoeurC.Attributes, "COORDY")
                        TraceComplC(InstanceTCc).type = ChercheAttribut(oXMLNodeSoeurC.Attributes, "TYPE")
                        TraceComplC(InstanceTCc).Intensite = ChercheAttribut(oXMLNodeSoeurC.Attributes, "INTENSITE")
                        TraceComplC(InstanceTCc).Sens = ChercheAttribut(oXMLNodeSoeurC.Attributes, "SENS")


                        oXMLNodeEnfantC = oXMLNodeSoeurC.FirstChild

                    End If
                Next
            End If


            If oXMLNode.Name = "RESULTAT" Then
                oXMLNodeLISTC = oXMLNode.ChildNodes

                For ChaineurC = 0 To oXMLNodeLISTC.Count - 1
                    oXMLNodeSoeurC = oXMLNodeLISTC.Item(ChaineurC)

                    If oXMLNodeSoeurC.Name = "ACTION" Then

                        'Lecture des Resultats 
                        InstanceRES = InstanceRES + 1

                        ' Results of the compared file go to ListeResultC from index 1, again with
                        ' INDES into the index field.
                        ListeResultC(InstanceRES).connu = ChercheAttribut(oXMLNodeSoeurC.Attributes, "CONNU")
                        ListeResultC(InstanceRES).index = ChercheAttribut(oXMLNodeSoeurC.Attributes, "INDES")

                        'parcours des attributs d'un element
                        oXMLNodeEnfantC = oXMLNodeSoeurC.FirstChild
                        'on cherche un prochain enfant

                    End If
                Next
            End If

            If oXMLNode.Name = "CARACTERISTIQUE" Then
                oXMLNodeLISTC = oXMLNode.ChildNodes

                For ChaineurC = 0 To oXMLNodeLISTC.Count - 1
                    oXMLNodeSoeurC = oXMLNodeLISTC.Item(ChaineurC)

                    If oXMLNodeSoeurC.Name = "COMPTEURS" Then

                        ' compteurPTC, as stored in the file, bounds the repositioning loop at the
                        ' end of this method.
                        compteurPTC = ChercheAttribut(oXMLNodeSoeurC.Attributes, "compteurPT")
                        compteurTCC = ChercheAttribut(oXMLNodeSoeurC.Attributes, "compteurTC")

                        'récupération des autres caractéristiques 
                        'echelle, scroll
                        'mode prof

                        deltaxc = ChercheAttribut(oXMLNodeSoeurC.Attributes, "hscroll") - Form8.HScrollBar1.Value
                        ' Each offset is the file's value minus the current one. For example, a
                        ' file hscroll of 520 with the bar at 500 gives a deltaxc of 20, and a
                        ' file zoom of 4 with ValZoom at 0 gives a valzoomc of 4.
                        deltayc = ChercheAttribut(oXMLNodeSoeurC.Attributes, "vscroll") - Form8.VScrollBar1.Value
                        valzoomc = ChercheAttribut(oXMLNodeSoeurC.Attributes, "zoom") - ValZoom


                        'parcours des attributs d'un element
                        oXMLNodeEnfantC = oXMLNodeSoeurC.FirstChild
                        'on cherche un prochain enfant

                    End If
                Next
            End If

            'parcours du node suivant
            oXMLNode = oXMLNode.NextSibling
        End While


        'positionner trace C
        Dim indexp As Integer

        ' The loop runs from 1 to compteurPTC, so TraceC(0) is never moved. Its bound is the
        ' file's stored counter, not the number of ACTION elements read, and a value of 0 skips
        ' the loop.
        For indexp = 1 To compteurPTC


            ' Each coordinate is scaled by 1 - valzoomc/40 and then shifted. A valzoomc of 4 gives
            ' a factor of 0.9, so a Pt2.x of 200 with a deltaxc of 20 becomes 200*0.9-20 = 160. A
            ' negative valzoomc enlarges: -8 gives 1.2. The / operator divides in floating point,
            ' so small zoom differences are kept.
            TraceC(indexp).Pt2.x = TraceC(indexp).Pt2.x * (1 - (valzoomc / 40)) - deltaxc
            TraceC(indexp).Pt2.y = TraceC(indexp).Pt2.y * (1 - (valzoomc / 40)) - deltayc
            TraceC(indexp).Coords.x = TraceC(indexp).Coords.x * (1 - (valzoomc / 40)) - deltaxc
            TraceC(indexp).Coords.y = TraceC(indexp).Coords.y * (1 - (valzoomc / 40)) - deltayc

        Next


    End Sub


    ''' <summary>
    ''' Compare entry point: only in ModeProf does it ask for a file through OpenFileDialog2 and
    ''' pass it to OpenXMLC. Cancelling the dialog does nothing.
    ''' </summary>
    Private Sub ComparerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComparerToolStripMenuItem.Click


        If ModeProf = True Then

            If OpenFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then OpenXMLC(OpenFileDialog2.FileName)


        Else

            ' Outside ModeProf it warns, opens Form5 without waiting, and leaves without reading
            ' any file.
            MsgBox("Attention pour effectuer cette action il faut débloquer le mode prof.", MsgBoxStyle.Critical)
            Form5.Show()
            Exit Sub
        End If

    End Sub


End Class
