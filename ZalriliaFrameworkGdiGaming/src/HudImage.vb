''' <summary>
''' Draws its sprites on screen, animating those that are animated.
''' </summary>
Public Class HudImage
    Inherits GameObject

#Region "Public Properties"
    Public ReadOnly Property Sprites As New List(Of Sprite)
#End Region

#Region "Events"
    Protected Friend Overrides Sub OnDraw(ByVal e As DrawEventArgs)
        MyBase.OnDraw(e)
        For Each item As Sprite In _Sprites
            ' Each sprite gets args that wrap this image, so it is drawn centred on this object's
            ' Position. Later sprites in the list paint over earlier ones.
            item.OnDraw(New SpriteDrawEventArgs(Me, e))
        Next
    End Sub

    Protected Friend Overrides Sub OnUpdate(ByVal e As GameEngineEventArgs)
        MyBase.OnUpdate(e)
        ' Only AnimatedSprite items take part in the update. Other sprites are just drawn.
        For Each animated As AnimatedSprite In _Sprites.OfType(Of AnimatedSprite)()
            animated.OnUpdate(e)
        Next
    End Sub
#End Region
End Class
