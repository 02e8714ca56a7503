''' <summary>
''' A part of a sprite sheet, drawn centred on the position of the object that owns it.
''' </summary>
Public Class Sprite

#Region "Private Member Variables"
    Protected _FrameBounds As Rectangle
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The name of the scene's image asset that holds the frames.
    ''' </summary>
    Public Property SpriteSheetName As String

    ''' <summary>
    ''' The part of the sprite sheet that is drawn.
    ''' </summary>
    Public Overridable ReadOnly Property FrameBounds() As Rectangle
        Get
            Return _FrameBounds
        End Get
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
    End Sub
#End Region

    Public Overridable Sub SetFrameBounds(ByVal bounds As Rectangle)
        _FrameBounds = bounds
    End Sub

#Region "Events"
    ''' <summary>
    ''' An 800x600 frame owned by an object at (400, 300) covers the canvas from its top-left corner.
    ''' </summary>
    Protected Friend Overridable Sub OnDraw(ByVal e As SpriteDrawEventArgs)
        Dim image As Drawing.Image = e.Engine.CurrentScene.GetImageAsset(SpriteSheetName)
        Dim bounds As Rectangle = FrameBounds
        Dim dest As New RectangleF(e.Object.Position.X - bounds.Width / 2, e.Object.Position.Y - bounds.Height / 2,
                                   bounds.Width, bounds.Height)
        e.PaintEventArgs.Graphics.DrawImage(image, dest, bounds, GraphicsUnit.Pixel)
    End Sub
#End Region
End Class
