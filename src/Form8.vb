''' <summary>
''' Positionnement de l'image de fond. Form1 dessine la photo à (HScrollBar1 - 500,
''' 30 + VScrollBar1 - 500) à l'échelle 1 + ValZoom / 20 ; MEPImage (Form1.Menus.vb) garde le tracé
''' du premier positionnement dans TraceM2 et TracecomplM2.
''' </summary>
Public Class Form8

    ''' <summary>
    ''' Puts the drawing of the first positioning back on the photo: zoomed by
    ''' 1 + (ValZoom - valzoominit) / 20, as MEPImage scales later entries back, and shifted by
    ''' the scroll bars' move since MemoHscroll and MemoVscroll. Only the entries that were there
    ''' when the window opened (compteurPTM, compteurTCM) follow.
    ''' </summary>
    Public Sub calculbox2()
        Dim f As Double = 1 + (Form1.ValZoom - Form1.valzoominit) / 20
        For i = 1 To Form1.compteurPTM
            Form1.Trace(i).Coords = Suivre(Form1.TraceM2(i).Coords, f)
            Form1.Trace(i).Pt2 = Suivre(Form1.TraceM2(i).Pt2, f)
        Next
        For i = 1 To Form1.compteurTCM
            Form1.TraceCompl(i).coords = Suivre(Form1.TracecomplM2(i).coords, f)
            Form1.TraceCompl(i).Pt2 = Suivre(Form1.TracecomplM2(i).Pt2, f)
        Next
    End Sub

    Private Function Suivre(ByVal c As Form1.Coord, ByVal f As Double) As Form1.Coord
        c.x = c.x * f + HScrollBar1.Value - Form1.MemoHscroll
        c.y = c.y * f + VScrollBar1.Value - Form1.MemoVscroll
        Return c
    End Function

    Private Sub Defilement(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles HScrollBar1.Scroll, VScrollBar1.Scroll
        ' The bar takes its new value after this event, so it is given here first.
        CType(sender, ScrollBar).Value = e.NewValue
        calculbox2()
        Form1.majgraph()
    End Sub

    Private Sub Zoom(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click, Button3.Click
        Form1.ValZoom += If(sender Is Button2, 1, -1)
        calculbox2()
        Form1.majgraph()
    End Sub

    Private Sub Form8_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        If e.Cancel Then Me.Hide()
    End Sub
End Class
