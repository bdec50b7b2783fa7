''' <summary>
''' Shown by Job while the drug base loads; Job refreshes SpinningProgress1 in its waiting loop.
''' </summary>
Public Class SplashScreenShamanVidal

End Class

''' <summary>
''' Spinning wheel: each repaint draws the spokes one step further round.
''' </summary>
Public Class SpinningProgress
    Inherits System.Windows.Forms.Control

    Private Etape As Integer

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Etape = (Etape + 1) Mod 12
        Dim centre As New PointF(Me.Width / 2.0F, Me.Height / 2.0F)
        Dim rayon As Single = Math.Min(Me.Width, Me.Height) / 2.0F - 2
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        For i As Integer = 0 To 11
            Dim angle As Double = (i + Etape) * Math.PI / 6
            Dim gris As Integer = 40 + i * 17
            Using p As New Pen(Color.FromArgb(gris, gris, gris), 3)
                e.Graphics.DrawLine(p, centre.X + CSng(Math.Cos(angle) * rayon / 2), centre.Y + CSng(Math.Sin(angle) * rayon / 2), _
                                    centre.X + CSng(Math.Cos(angle) * rayon), centre.Y + CSng(Math.Sin(angle) * rayon))
            End Using
        Next
    End Sub
End Class
