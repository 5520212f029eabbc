' Stand-in for the Visual Basic PowerPacks line shape, which cannot be had here. The container
' fills its parent's client area behind the other controls and draws each line shape that the
' designer adds to it.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public MustInherit Class Shape
        Public Property Name As String
        Public Property BorderColor As Color = Color.Black
        Public Property BorderStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
        Friend MustOverride Sub Draw(ByVal oGraphics As Graphics)
    End Class

    Public Class LineShape
        Inherits Shape
        Public Property X1 As Integer
        Public Property Y1 As Integer
        Public Property X2 As Integer
        Public Property Y2 As Integer

        Friend Overrides Sub Draw(ByVal oGraphics As Graphics)
            Using oPen As New Pen(BorderColor) With {.DashStyle = BorderStyle}
                oGraphics.DrawLine(oPen, X1, Y1, X2, Y2)
            End Using
        End Sub
    End Class

    Public Class ShapeContainer
        Inherits Control
        Public ReadOnly Property Shapes As New List(Of Shape)

        Public Sub New()
            Dock = DockStyle.Fill
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Transparent
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each oShape In Shapes
                oShape.Draw(e.Graphics)
            Next
        End Sub
    End Class
End Namespace
