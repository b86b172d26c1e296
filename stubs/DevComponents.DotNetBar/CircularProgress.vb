' Stand-in for the vendor's DotNetBar control library, which no registry serves: only what Form1
' uses. While IsRunning a timer turns the painted arc.
Public Enum eCornerType
    Square
End Enum

Public Enum eDotNetBarStyle
    OfficeXP
End Enum

Public Class BackgroundStyle
    Public Property CornerType As eCornerType
End Class

Namespace Controls
    Public Class CircularProgress
        Inherits Control
        Private WithEvents SpinTimer As New Timer With {.Interval = 50}
        Private angle As Integer
        Public ReadOnly Property BackgroundStyle As New BackgroundStyle
        Public Property Style As eDotNetBarStyle

        Public Property IsRunning As Boolean
            Get
                Return SpinTimer.Enabled
            End Get
            Set(ByVal value As Boolean)
                SpinTimer.Enabled = value
                Invalidate()
            End Set
        End Property

        Private Sub SpinTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SpinTimer.Tick
            angle = (angle + 30) Mod 360
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Not IsRunning Then Return
            Dim side As Integer = Math.Min(Width, Height) - 10
            Using pen As New Pen(Color.SteelBlue, 5)
                e.Graphics.DrawArc(pen, (Width - side) \ 2, (Height - side) \ 2, side, side, angle, 270)
            End Using
        End Sub
    End Class
End Namespace
