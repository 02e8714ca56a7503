''' <summary>
''' Unit tests for sprite frame slicing, time-driven frame changes, and Vector2 geometry and
''' ordering. Each test builds its own objects and checks only public results, so the assertions
''' record the behaviour expected of AnimatedSprite and Vector2.
''' </summary>
Public Class SpriteAndVectorTests

    <Fact>
    Public Sub FramesAreAddedRowByRowOrColumnByColumn()
        Dim across As New AnimatedSprite, down As New AnimatedSprite
        across.AddFramesHV(2, 3, 32, 32)
        down.AddFramesVH(2, 3, 32, 32)

        Assert.Equal(6, across.Frames.Count)
        Assert.Equal(New Rectangle(32, 0, 32, 32), across.Frames(1))
        ' Index 3 starting at (0, 32) shows that these arguments give three 32-pixel cells per
        ' row. The vertical order below places the same cells down columns instead.
        Assert.Equal(New Rectangle(0, 32, 32, 32), across.Frames(3))
        Assert.Equal(New Rectangle(0, 32, 32, 32), down.Frames(1))
        Assert.Equal(New Rectangle(32, 0, 32, 32), down.Frames(3))
    End Sub

    <Fact>
    Public Sub UpdatesAdvanceTheFrameAndWrapAfterTheLast()
        Dim sprite As New AnimatedSprite With {.AnimationRate = 0.5F}
        sprite.AddFramesHV(1, 2, 16, 16)
        Dim shortFrame As New GameEngineEventArgs(Nothing, New GameTime(0.2F))
        Dim longFrame As New GameEngineEventArgs(Nothing, New GameTime(0.3F))

        ' With two frames and a rate of 0.5, two 0.2 s updates are expected to reach frame 1. One
        ' more 0.3 s update is expected to wrap back to frame 0.
        sprite.OnUpdate(shortFrame)
        Assert.Equal(0, sprite.FrameIndex)
        sprite.OnUpdate(shortFrame)
        Assert.Equal(1, sprite.FrameIndex)
        sprite.OnUpdate(longFrame)
        Assert.Equal(0, sprite.FrameIndex)
        Assert.Equal(New Rectangle(0, 0, 16, 16), sprite.FrameBounds)
    End Sub

    <Fact>
    Public Sub VectorsMeasureDistanceAngleNormalAndOrder()
        Dim origin As Vector2 = Vector2.Empty

        Assert.Equal(5.0F, origin.DistanceTo(New Vector2(3, 4)))
        Assert.Equal(270.0F, origin.AngleTo(New Vector2(0, -1)), 3)
        Assert.Equal(90.0F, origin.AngleTo(New Vector2(0, 1)), 3)
        Dim normal As Vector2 = New Vector2(3, 4).Normalize()
        Assert.Equal(0.6F, normal.X, 5)
        Assert.Equal(0.8F, normal.Y, 5)
        Assert.True(New Vector2(1, 0) < New Vector2(2, 0))
        Assert.Equal(0, New Vector2(1, 0).CompareTo(New Vector2(0, 1)))
        Assert.True(New Vector2(0, 1) > New Vector2(-1, 0))
    End Sub
End Class
