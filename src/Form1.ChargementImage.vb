Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for a background image, stores its path on the first trace and shows its file name
    ''' in the tree, then always redraws the graph.
    ''' </summary>
    Public Sub ChargementImage()

        Dim ImageFond As String = ""
        Dim Extension As String
        Dim NomImage As String = ""
        Extension = ""

        ToolStripStatusLabel1.Text = Etat1


        OpenFileDialog1.Title = Etat1
        Select Case OpenFileDialog1.ShowDialog()
            ' On cancel the trace keeps its current image.
            Case DialogResult.OK
                ImageFond = OpenFileDialog1.FileName     'récupération du chemin de l'image
                NomImage = OpenFileDialog1.SafeFileName    'récupération du nom de fichier uniquement
                ' The extension comes without the dot, e.g. "photo.jpg": 9 - 6 = 3 gives
                ' "jpg"; with no dot InStrRev is 0, so the whole name comes back.
                Extension = Microsoft.VisualBasic.Right(NomImage, Len(NomImage) - InStrRev(NomImage, ".")) 'récupération de l'extension pour tester le type de fichier <.JPG;.TIF;.PNG...>

                Try
                    Trace(0).ImageFond = ImageFond

                    ' The first child of the first root node holds the image name.
                    TreeView1.Nodes(0).FirstNode.Text = NomImage
                Catch ex As Exception
                    ' The path is cleared so the redraw does not use a path that failed.
                    Trace(0).ImageFond = ""
                    MsgBox("Erreur d'ouverture de l'image" & vbCrLf & "Opération annulée", MsgBoxStyle.Critical)
                    TreeView1.Nodes(0).FirstNode.Text = "Sans image"        'vire le nom de l'image
                End Try
        End Select
        ToolStripStatusLabel1.Text = Etat0
        majgraph()
    End Sub

End Class
