' Stand-in for LoupeCurseur.exe, the outside cursor magnifier that CineGraph writes beside itself
' and starts (Button12, menu "Zoom curseur"). It is not the original program: a small top-most
' window that shows the screen around the mouse cursor, magnified, refreshed on a timer, until
' it is closed or its process is killed.
Public Class Loupe
    Inherits Form

    Private Const Cote As Integer = 50      ' side of the screen square read around the cursor
    Private Const Grossissement As Integer = 4
    Private ReadOnly Ecran As New Bitmap(Cote, Cote)
    Private WithEvents Minuterie As New Timer With {.Interval = 50}

    Public Sub New()
        Text = "Loupe"
        TopMost = True
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ClientSize = New Size(Cote * Grossissement, Cote * Grossissement)
        DoubleBuffered = True
        Minuterie.Start()
    End Sub

    Private Sub Minuterie_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Minuterie.Tick
        Using g As Graphics = Graphics.FromImage(Ecran)
            g.CopyFromScreen(Cursor.Position.X - Cote \ 2, Cursor.Position.Y - Cote \ 2, 0, 0, Ecran.Size)
        End Using
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        e.Graphics.DrawImage(Ecran, ClientRectangle)
        ' The cursor's own spot, at the centre.
        e.Graphics.DrawRectangle(Pens.Red, ClientSize.Width \ 2 - 2, ClientSize.Height \ 2 - 2, 4, 4)
    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Loupe())
    End Sub
End Class
