' Links the form's tree view to two parallel stores of drawn items. Numbered points live in Trace
' and ListeResult, counted by compteurPT, and complementary traces live in TraceCompl, counted by
' compteurTC; Trace(0) holds the background image path. Node text is the key: plain numbers
' address points, and a two-character prefix such as "P.", "L." or "V." followed by a number
' addresses a trace. Selecting a node moves the CheckPT flag to the matching item, Delete removes
' it by shifting the arrays down and trimming the tree, and double-click opens an editor form or
' runs a routine. Selection and deletion end in majgraph, which Paint also calls.
Option Explicit On
Imports System
Imports System.Drawing

Imports System.Windows.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' A release while the status shows Etat3 ends that state. The label goes back to Etat0 and
        ' CheckMove is cleared on points 1..compteurPT and traces 1..compteurTC, so nothing stays
        ' flagged as moving. Releases in any other state change nothing.
        If ToolStripStatusLabel1.Text = Etat3 Then
            ToolStripStatusLabel1.Text = Etat0
            For k = 1 To compteurPT
                Trace(k).CheckMove = False
            Next
            For l = 1 To compteurTC
                TraceCompl(l).CheckMove = False
            Next
        End If
    End Sub

    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Each repaint is handed to majgraph, the same routine the tree handlers call right after
        ' changing flags or counters.
        majgraph()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        'affiche la PT sélectionnée dans l'arborescence
        Try
            ' All point flags are cleared first, so at most one point is highlighted. The next
            ' line converts the node text to an index implicitly. A non-numeric text such as
            ' "L.12" throws, which routes control to the trace branch with every point already
            ' cleared.
            For I = 1 To compteurPT
                Trace(I).CheckPT = False
            Next
            Trace(TreeView1.SelectedNode.Text).CheckPT = True
        Catch errI As System.Exception
            Try
                ' The same one-active rule applies to traces. Only texts starting "P.", "L." or
                ' "V." set a flag. Any other text, or a number that cannot convert, leaves all
                ' traces cleared, and the exception is discarded.
                For J = 1 To compteurTC
                    TraceCompl(J).CheckPT = False
                Next
                Dim posit As String
                ' The number follows the two-character prefix, e.g. "L.12" gives 12.
                posit = Mid(TreeView1.SelectedNode.Text, 3)
                If Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Text, 2) = "P." Or Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Text, 2) = "L." Or Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Text, 2) = "V." Then TraceCompl(posit).CheckPT = True 'donne au Y composantes la valeur True car elle est Active (affichage rectangle)
            Catch errJ As System.Exception
            End Try
        End Try
        majgraph()
    End Sub

    Private Sub TreeView1_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeSelect
        Try
            ' In BeforeSelect, SelectedNode is still the node being left, so this clears the old
            ' highlight: a point for a numbered node, otherwise the trace of a prefixed one. Other
            ' text or no selection throws and is ignored.
            If IsNumeric(TreeView1.SelectedNode.Text) Then Trace(TreeView1.SelectedNode.Text).CheckPT = False
            ' Numbered node texts reach this part as well. With no number from the third character
            ' on, the index conversion throws and the Catch passes control to majgraph, after the
            ' point flag has already been cleared.
            Dim posit As String
            posit = Mid(TreeView1.SelectedNode.Text, 3)
            TraceCompl(posit).CheckPT = False
        Catch err As System.Exception
            'ne peut comparer deux types différents
        End Try
        majgraph()
    End Sub

    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        ' Only the Delete key acts here. Hiding Form2 and Form3 first means neither editor remains
        ' shown while indices shift.
        If e.KeyValue = Keys.Delete Then
            Form2.Hide()
            Form3.Hide()
            Dim delete As Object
            delete = MsgBox("Voulez vous supprimer cet élément ?", MsgBoxStyle.YesNo)
            ' Any answer other than Yes skips the removal but still reaches majgraph below.
            If delete = vbYes Then
                Select Case TreeView1.SelectedNode.Text
                    ' Emptying Trace(0).ImageFond and renaming the first child of the first root
                    ' node marks the system as having no image. The status returns to Etat0.
                    Case "Image du système" 'suppression image
                        ToolStripStatusLabel1.Text = Etat0
                        Trace(0).ImageFond = ""
                        TreeView1.Nodes(0).FirstNode.Text = "Sans image"

                    ' These three section headers have no removal; they only lead on to majgraph.
                    Case "Bilan des vitesses"

                    Case "Résolution"

                    Case "Tracés complémentaires"

                    ' Point nodes are numbered by position. Removing point k therefore shifts
                    ' Trace and ListeResult entries k+1..compteurPT down one slot and drops the
                    ' last node under roots 1 and 2, not the selected one, so the remaining
                    ' numbers still match the arrays. Example: compteurPT = 5 and "3" is deleted,
                    ' so Trace(3)=Trace(4), Trace(4)=Trace(5), the count becomes 4 and node "5"
                    ' disappears. Slot 5 keeps its content but lies past the count. Cases "2" to
                    ' "9" repeat this from their own index.
                    Case "1" 'suppression des PT ligne 1 =1
                        For I = 1 To compteurPT - 1
                            Trace(I) = Trace(I + 1)
                            ListeResult(I) = ListeResult(I + 1)
                        Next
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()

                    Case "2" 'suppression des PT ligne 2 =2
                        For J = 2 To compteurPT - 1
                            Trace(J) = Trace(J + 1)
                            ListeResult(J) = ListeResult(J + 1)
                        Next
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()

                    Case "3":
                        For K = 3 To compteurPT - 1
                            Trace(K) = Trace(K + 1)
                            ListeResult(K) = ListeResult(K + 1)
                        Next
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()

                    Case "4":
                        For L = 4 To compteurPT - 1
                            Trace(L) = Trace(L + 1)
                            ListeResult(L) = ListeResult(L + 1)
                        Next
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()

                    Case "5":
                        For M = 5 To compteurPT - 1
                            Trace(M) = Trace(M + 1)
                            ListeResult(M) = ListeResult(M + 1)
                        Next
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()

                    Case "6":
                        For N = 6 To compteurPT - 1
                            Trace(N) = Trace(N + 1)
                            ListeResult(N) = ListeResult(N + 1)
                        Next
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()

                    Case "7":
                        For O = 7 To compteurPT - 1
                            Trace(O) = Trace(O + 1)
                            ListeResult(O) = ListeResult(O + 1)
                        Next
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()

                    Case "8":
                        For P = 8 To compteurPT - 1
                            Trace(P) = Trace(P + 1)
                            ListeResult(P) = ListeResult(P + 1)
                        Next
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()
                    Case "9":
                        For Q = 9 To compteurPT - 1
                            Trace(Q) = Trace(Q + 1)
                            ListeResult(Q) = ListeResult(Q + 1)
                        Next
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()

                    ' For "10" nothing is shifted; only the count drops and the last node under
                    ' roots 1 and 2 is removed.
                    Case "10":
                        compteurPT = compteurPT - 1
                        TreeView1.Nodes(1).LastNode.Remove()
                        TreeView1.Nodes(2).LastNode.Remove()

                    Case Else
                        ' Any other text is read as a trace, so the part after the two-character
                        ' prefix must convert to an Integer. Texts that do not, such as a
                        ' "PointDonne.n" node, show the message about 'Image du système' and leave
                        ' without calling majgraph.
                        Dim numdeb As Integer
                        Try
                            numdeb = Microsoft.VisualBasic.Right(TreeView1.SelectedNode.Text, Len(TreeView1.SelectedNode.Text) - 2)
                        Catch Err As Exception
                            MsgBox("Pour supprimer l'image il faut sélectionner 'Image du système'.")
                            Exit Sub
                        End Try
                        ' Traces from numdeb onward move down one slot, each taking its
                        ' successor's value, up to the one at the old count. The count then drops
                        ' by one.
                        For Q = numdeb To compteurTC
                            TraceCompl(Q) = TraceCompl(Q + 1)
                        Next
                        compteurTC = compteurTC - 1
                        ' The child at zero-based index S-1 must read as trace S. Each one
                        ' therefore takes the prefix of the node after it plus its new number, and
                        ' the surplus last node is removed. Example: "P.1","L.2","V.3" with "P.1"
                        ' deleted gives "L.1","V.2", matching TraceCompl(1) and (2) after the
                        ' shift.
                        For S = numdeb To compteurTC
                            TreeView1.Nodes(3).Nodes(S - 1).Text = Microsoft.VisualBasic.Left(TreeView1.Nodes(3).Nodes(S).Text, 2) & S
                        Next
                        TreeView1.Nodes(3).LastNode.Remove()
                End Select
            End If
            majgraph()
        End If
    End Sub

    Private Sub TreeView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDoubleClick
        selectnoeud()
    End Sub

    Sub selectnoeud()
        Select Case TreeView1.SelectedNode.Text

            Case "Image du système"
                ' An empty path means no image is loaded yet, so the loader runs directly.
                ' Otherwise a Yes to the removal question calls ChargementImage again, and No
                ' keeps the current image.
                If Trace(0).ImageFond = "" Then
                    ChargementImage()
                Else : Dim imagecharge As Object
                    imagecharge = MsgBox("Voulez vous supprimer cette image ?", MsgBoxStyle.YesNo)
                    If imagecharge = vbYes Then ChargementImage()
                End If

            Case "Bilan des vitesses"
                DefAM()

                'gestion de la PointDonnée
            Case "Résolution"

            ' InitForm2 receives the point number before Form2 is shown; "PointDonne.n" uses the
            ' same pattern with InitForm3 and Form3. Only 1 to 10 are matched, so a higher number
            ' reaches Case Else, where its parse fails silently.
            Case "1"
                InitForm2(1)
                Form2.Show()
            Case "2"
                InitForm2(2)
                Form2.Show()
            Case "3"
                InitForm2(3)
                Form2.Show()
            Case "4"
                InitForm2(4)
                Form2.Show()
            Case "5"
                InitForm2(5)
                Form2.Show()
            Case "6"
                InitForm2(6)
                Form2.Show()
            Case "7"
                InitForm2(7)
                Form2.Show()
            Case "8"
                InitForm2(8)
                Form2.Show()
            Case "9"
                InitForm2(9)
                Form2.Show()
            Case "10"
                InitForm2(10)
                Form2.Show()

            Case "PointDonne.1"
                InitForm3(1)
                Form3.Show()

            Case "PointDonne.2"
                InitForm3(2)
                Form3.Show()

            Case "PointDonne.3"
                InitForm3(3)
                Form3.Show()

            Case "PointDonne.4"
                InitForm3(4)
                Form3.Show()

            Case "PointDonne.5"
                InitForm3(5)
                Form3.Show()

            Case "PointDonne.6"
                InitForm3(6)
                Form3.Show()

            Case "PointDonne.7"
                InitForm3(7)
                Form3.Show()

            Case "PointDonne.8"
                InitForm3(8)
                Form3.Show()

            Case "PointDonne.9"
                InitForm3(9)
                Form3.Show()

            Case "PointDonne.10"
                InitForm3(10)
                Form3.Show()

            Case Else
                ' Trace flags are cleared before parsing, so a node whose text yields no number
                ' leaves no trace active. A valid number marks that trace and is passed to
                ' couleur, and any failure is discarded.
                For h = 1 To compteurTC
                    TraceCompl(h).CheckPT = False
                Next
                Dim num As Integer
                Try
                    num = Microsoft.VisualBasic.Right(TreeView1.SelectedNode.Text, Len(TreeView1.SelectedNode.Text) - 2)
                    TraceCompl(num).CheckPT = True
                    couleur(num)
                Catch err As System.Exception
                End Try
        End Select
    End Sub
End Class
