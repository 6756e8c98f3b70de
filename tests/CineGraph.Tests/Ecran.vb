Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test on a fresh STA thread, so that it gets its own default instances (My.Forms) of
''' Form1 and the other windows, and answers the modal windows (MsgBox, dialogs) that the program
''' opens, as a person would, from a timer: no test waits on one.
''' </summary>
Public Class Ecran

    ''' <summary>The button that answers the next message boxes, and the texts they showed.</summary>
    Public Shared Reponse As DialogResult
    Public Shared Messages As List(Of String)

    Public Shared Sub Lancer(ByVal travail As Action)
        Dim erreur As Exception = Nothing
        Dim fil As New Thread(Sub()
                                  Try
                                      Reponse = DialogResult.OK
                                      Messages = New List(Of String)
                                      Quand(Function(f) f.GetType().Name = "MessageBoxForm",
                                            Sub(f)
                                                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                                                f.DialogResult = Reponse
                                            End Sub)
                                      Chemins = New Queue(Of String)
                                      Quand(Function(f) Chemins.Count > 0 AndAlso Tous(f).Any(Function(c) c.GetType().Name = "MWFFileView"), AddressOf RepondreAuxFichiers)
                                      travail()
                                  Catch ex As Exception
                                      erreur = ex
                                  Finally
                                      For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                          f.Dispose()
                                      Next
                                  End Try
                              End Sub)
        fil.SetApartmentState(ApartmentState.STA)
        fil.Start()
        Assert.True(fil.Join(120000), "le test n'a pas rendu la main")
        If erreur IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(erreur).Throw()
    End Sub

    ''' <summary>Form1 as the program builds it (My.Forms.Form1), shown.</summary>
    Public Shared Function Principal() As Global.CineGraph.Form1
        Dim f = Global.CineGraph.My.MyProject.Forms.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Each time a visible window matches, runs the action on it.</summary>
    Public Shared Sub Quand(ByVal choisir As Func(Of Form, Boolean), ByVal agir As Action(Of Form))
        Dim minuterie As New Windows.Forms.Timer With {.Interval = 30}
        AddHandler minuterie.Tick, Sub()
                                       Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso choisir(x))
                                       If f IsNot Nothing Then
                                           minuterie.Stop()
                                           agir(f)
                                           minuterie.Start()
                                       End If
                                   End Sub
        minuterie.Start()
    End Sub

    ''' <summary>Answers the next file dialog with this path (Nothing: Cancel), in order.</summary>
    Public Shared Sub Fichier(ByVal chemin As String)
        Chemins.Enqueue(chemin)
    End Sub

    Private Shared Chemins As Queue(Of String)

    Private Shared Sub RepondreAuxFichiers(ByVal f As Form)
        ' Mono's file dialog makes the pictures' thumbnails on another thread that waits on this
        ' one: closing it before they are done locks both, so the dialog gets time to finish.
        For i = 1 To 20
            Application.DoEvents()
            Thread.Sleep(25)
        Next
        Dim chemin = Chemins.Dequeue()
        If chemin Is Nothing Then
            f.DialogResult = DialogResult.Cancel
        Else
            Tous(f).OfType(Of ComboBox)().ElementAt(1).Text = chemin
            Tous(f).OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
        End If
    End Sub

    Public Shared Function Tous(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Tous(x)))
    End Function

    Public Shared Function Bouton(ByVal f As Form, ByVal texte As String) As Button
        Return Tous(f).OfType(Of Button)().First(Function(b) b.Text = texte)
    End Function

    ''' <summary>Calls a control's protected On... method, so its event reaches the handlers.</summary>
    Public Shared Sub Declencher(ByVal c As Object, ByVal evenement As String, ByVal args As EventArgs)
        Dim m = c.GetType().GetMethod(evenement, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {args.GetType()}, Nothing)
        m.Invoke(c, {args})
        Application.DoEvents()
    End Sub

    ''' <summary>A mouse event at (x, y); the real pointer goes there first, so that a real motion event agrees.</summary>
    Public Shared Sub Souris(ByVal c As Control, ByVal evenement As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal bouton As MouseButtons = MouseButtons.Left)
        Cursor.Position = c.PointToScreen(New Point(x, y))
        Declencher(c, evenement, New MouseEventArgs(bouton, If(evenement = "OnMouseDoubleClick", 2, 1), x, y, 0))
    End Sub

    ''' <summary>A click on the drawing at (x, y): move, down, up and click, as the form gets them.</summary>
    Public Shared Sub Clic(ByVal f As Form, ByVal x As Integer, ByVal y As Integer, Optional ByVal bouton As MouseButtons = MouseButtons.Left)
        Souris(f, "OnMouseMove", x, y, MouseButtons.None)
        Souris(f, "OnMouseDown", x, y, bouton)
        Souris(f, "OnMouseUp", x, y, bouton)
        Souris(f, "OnMouseClick", x, y, bouton)
    End Sub

    ''' <summary>Double-click on a node of Form1's tree, found by its text.</summary>
    Public Shared Sub Noeud(ByVal f As Global.CineGraph.Form1, ByVal texte As String)
        f.TreeView1.SelectedNode = Tous(f.TreeView1.Nodes)(texte)
        Souris(f.TreeView1, "OnMouseDoubleClick", 5, 5)
    End Sub

    Private Shared Function Tous(ByVal noeuds As TreeNodeCollection) As Dictionary(Of String, TreeNode)
        Dim d As New Dictionary(Of String, TreeNode)
        For Each n As TreeNode In noeuds
            d(n.Text) = n
            For Each p In Tous(n.Nodes) : d(p.Key) = p.Value : Next
        Next
        Return d
    End Function

    ''' <summary>Places the points of the solid as a student does: "Bilan des vitesses", clicks, right click.</summary>
    Public Shared Sub Placer(ByVal f As Global.CineGraph.Form1, ByVal ParamArray points As Point())
        Noeud(f, "Bilan des vitesses")
        For Each p In points
            Clic(f, p.X, p.Y)
        Next
        Clic(f, 5, 600, MouseButtons.Right)
        Messages.Clear()    ' DefAM's help
    End Sub

    Public Shared Function Temporaire() As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
    End Function
End Class
