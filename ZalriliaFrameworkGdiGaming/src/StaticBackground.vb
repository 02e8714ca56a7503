''' <summary>
''' Represents a game background that does NOT automatically scroll or move.
''' </summary>
Public Class StaticBackground
    Inherits GameBackground

#Region "Events"
    Protected Friend Overrides Sub OnDraw(ByVal e As Zalrilia.Framework.GdiGaming.DrawEventArgs)
        ' An empty asset name skips the image but still runs the base draw.
        If _BackgroundImage.Length > 0 Then
            ' The whole image is stretched to fill the canvas display rectangle.
            Dim image As Drawing.Image = e.Engine.CurrentScene.GetImageAsset(_BackgroundImage)
            Dim displayRect As Drawing.Rectangle = e.Engine.Canvas.DisplayRectangle
            'Draw the background
            e.PaintEventArgs.Graphics.DrawImage(image, displayRect, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel)
        End If

        'Draw anything else
        MyBase.OnDraw(e)
    End Sub
#End Region
End Class
