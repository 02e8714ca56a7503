''' <summary>
''' A filled rectangle centred on Position, which is also its collider.
''' </summary>
Public Class GdiShape
    Inherits GameObject

#Region "Public Properties"
    Public Property Size As Size
    Public Property Color As Color
#End Region

    Public Overrides Function GetRectangleCollider() As RectangleF
        ' Size holds whole pixels, but dividing by 2 keeps any half pixel. For example, a 5x5
        ' shape at (10, 10) covers (7.5, 7.5) to (12.5, 12.5).
        Return New RectangleF(Position.X - Size.Width / 2, Position.Y - Size.Height / 2, Size.Width, Size.Height)
    End Function

#Region "Events"
    Protected Friend Overrides Sub OnDraw(ByVal e As DrawEventArgs)
        MyBase.OnDraw(e)
        Using brush As New SolidBrush(Color)
            ' Filling the collider rectangle makes the painted area and the collision area always
            ' the same.
            e.PaintEventArgs.Graphics.FillRectangle(brush, GetRectangleCollider())
        End Using
    End Sub
#End Region
End Class
