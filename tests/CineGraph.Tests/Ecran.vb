Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test on a fresh STA thread, so that it gets its own default instances (My.Forms) of
''' Form1 and the other windows, and answers the modal windows (MsgBox, ShowDialog) that the
''' program opens, as a person would, from a timer.
''' </summary>
Public Class Ecran

    Public Shared Sub Lancer(ByVal travail As Action)
        Dim erreur As Exception = Nothing
        Dim fil As New Thread(Sub()
                                  Try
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

    ''' <summary>Each time a window with this title-or-type shows up, runs the action on it.</summary>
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

    ''' <summary>Answers every message box with the button that gives this result.</summary>
    Public Shared Sub Repondre(ByVal reponse As DialogResult)
        Quand(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) Bouton(f, reponse).PerformClick())
    End Sub

    Public Shared Function Bouton(ByVal f As Form, ByVal reponse As DialogResult) As Button
        Return Tous(f).OfType(Of Button)().First(Function(b) b.DialogResult = reponse)
    End Function

    Public Shared Function Tous(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Tous(x)))
    End Function

    ''' <summary>Raises a mouse event on a control (OnMouseClick, OnMouseDown, ...).</summary>
    Public Shared Sub Souris(ByVal c As Control, ByVal evenement As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal bouton As MouseButtons = MouseButtons.Left)
        Dim clics As Integer = If(evenement = "OnMouseDoubleClick", 2, 1)
        Declencher(c, evenement, New MouseEventArgs(bouton, clics, x, y, 0))
    End Sub

    ''' <summary>Calls a control's protected On... method, so its event reaches the handlers.</summary>
    Public Shared Sub Declencher(ByVal c As Object, ByVal evenement As String, ByVal args As EventArgs)
        Dim m = c.GetType().GetMethod(evenement, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {args.GetType()}, Nothing)
        m.Invoke(c, {args})
        Application.DoEvents()
    End Sub

    ''' <summary>A left click on the drawing at (x, y): down, up and click, as the form gets them.</summary>
    Public Shared Sub Clic(ByVal f As Form, ByVal x As Integer, ByVal y As Integer, Optional ByVal bouton As MouseButtons = MouseButtons.Left)
        Souris(f, "OnMouseMove", x, y, MouseButtons.None)
        Souris(f, "OnMouseDown", x, y, bouton)
        Souris(f, "OnMouseUp", x, y, bouton)
        Souris(f, "OnMouseClick", x, y, bouton)
    End Sub
End Class
