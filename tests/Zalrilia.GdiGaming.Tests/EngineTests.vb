Imports System.Threading

Public Class EngineTests

    ''' <summary>
    ''' Lets a test press keys and mouse buttons over the canvas.
    ''' </summary>
    Private Class PressableCanvas
        Inherits RenderCanvas

        Public Sub PressKey(ByVal key As Keys)
            ' Calling the protected handlers directly sends input through the canvas without a
            ' shown window.
            OnKeyDown(New KeyEventArgs(key))
        End Sub

        Public Sub PressButton(ByVal button As MouseButtons)
            OnMouseDown(New MouseEventArgs(button, 1, 5, 6, 0))
        End Sub
    End Class

    <Fact>
    Public Sub StartedEngineDrawsTheSceneIntoTheCanvasBuffer()
        TestAssets.WriteImage("zal_red", 20, 20, Color.Red)
        Dim canvas As New RenderCanvas
        ' Setting Canvas hands the canvas this engine, which the drawing and input tests depend
        ' on.
        Dim engine As New GameEngine With {.Canvas = canvas}
        engine.LoadScene(New TestScene(
            Sub(scene)
                Dim layer As New HudLayer
                Dim image As New HudImage With {.Position = New Vector2(10, 10)}
                Dim sprite As New Sprite With {.SpriteSheetName = "zal_red"}
                sprite.SetFrameBounds(New Rectangle(0, 0, 20, 20))
                image.Sprites.Add(sprite)
                ' The 20x20 sprite centred on (10, 10) covers (0, 0) to (20, 20), so the pixel at
                ' (5, 5) should be red.
                layer.Images.Add(image)
                layer.Labels.Add(New HudLabel With {.Text = "Zalrilia", .BackColor = Color.Lime, .TextColor = Color.Lime})
                scene.HudLayers.Add(layer)
            End Sub))

        Dim centre As Color, corner As Color
        engine.Start()
        ' The frame loop runs on its own thread, so the test polls the display buffer for up to 10
        ' seconds until the lime label shows at the centre.
        Dim timeout As Date = Date.Now.AddSeconds(10)
        Do
            Thread.Sleep(50)
            Dim buffer As Bitmap = canvas.GetDisplayBuffer()
            ' The buffer is locked while read, since the frame loop locks the buffer it draws
            ' into.
            SyncLock buffer
                centre = buffer.GetPixel(320, 240)
                corner = buffer.GetPixel(5, 5)
            End SyncLock
        Loop Until centre.ToArgb() = Color.Lime.ToArgb() OrElse Date.Now > timeout
        ' Stop sets the state at once, so State reads Stopped even before the loop thread has
        ' left.
        engine.Stop()

        Assert.Equal(GameEngineState.Stopped, engine.State)
        Assert.Equal(Color.Lime.ToArgb(), centre.ToArgb())
        Assert.Equal(Color.Red.ToArgb(), corner.ToArgb())
    End Sub

    <Fact>
    Public Sub KeysAndButtonsPressedOnTheCanvasReachTheEngineInput()
        Dim canvas As New PressableCanvas
        Dim engine As New GameEngine With {.Canvas = canvas}

        canvas.PressKey(Keys.A)
        canvas.PressKey(Keys.Enter)
        canvas.PressButton(MouseButtons.Left)

        Assert.True(engine.Input.KeyboardState(Keys.A))
        Assert.True(engine.Input.KeyboardState(Keys.Enter))
        Assert.False(engine.Input.KeyboardState(Keys.B))
        Assert.True(engine.Input.MouseState(MouseButtons.Left))
        Assert.False(engine.Input.MouseState(MouseButtons.Right))
    End Sub

    <Fact>
    Public Sub CanvasShrunkToNothingStillSwapsItsBuffers()
        Dim canvas As New RenderCanvas

        ' An empty canvas must still swap its buffers, leaving the draw and display buffers as two
        ' distinct objects.
        canvas.Size = Size.Empty
        canvas.UpdateFrame()

        Assert.NotSame(canvas.GetDrawBuffer(), canvas.GetDisplayBuffer())
    End Sub

    <Fact>
    Public Sub LayerElementsComeFromLowestToHighestZOrder()
        Dim layer As New HudLayer
        Dim label As New HudLabel
        Dim shape As New GdiShape With {.ZOrder = 5}
        Dim firstImage As New HudImage, secondImage As New HudImage
        layer.Shapes.Add(shape)
        layer.Labels.Add(label)
        layer.Images.Add(firstImage)
        layer.Images.Add(secondImage)

        ' The shape has ZOrder 5, so it comes last. The other three tie at 0. The images come
        ' first, in the order they were added, then the label, though the label went into its list
        ' before them.
        Assert.Equal(New GameObject() {firstImage, secondImage, label, shape}, layer.GetElements())
    End Sub

    ''' <summary>
    ''' Shows the scroll offset of a scrolling background.
    ''' </summary>
    Private Class ScrollProbe
        Inherits ScrollingBackground

        Public ReadOnly Property Offset As Vector2
            Get
                ' _ScrollDelta is the offset field that ScrollingBackground shares with derived
                ' classes.
                Return _ScrollDelta
            End Get
        End Property
    End Class

    <Fact>
    Public Sub ScrollingWrapsAroundTheImageBothWays()
        TestAssets.WriteImage("zal_scroll", 100, 100, Color.Blue)
        Dim forward As New ScrollProbe With {.BackgroundImage = "zal_scroll"}
        Dim backward As New ScrollProbe With {.BackgroundImage = "zal_scroll", .InvertDirection = True,
                                              .ScrollDirection = Orientation.Vertical}
        Dim engine As New GameEngine With {.Canvas = New RenderCanvas}
        engine.LoadScene(New TestScene(
            Sub(scene)
                Dim layer As New HudLayer
                layer.GenericObjects.Add(forward)
                layer.GenericObjects.Add(backward)
                scene.HudLayers.Add(layer)
            End Sub))
        ' A GameTime of 1 is a one-second frame.
        Dim second As New GameTime(1)

        ' ScrollOneFrame is called directly, so the frame loop is never started.
        forward.ScrollOneFrame(second)
        ' Each one-second frame moves 28 pixels. Forward goes 0 to -28, wraps in the 100-pixel
        ' image to 72, then goes to 44. The inverted vertical background goes from 0 to 28
        ' instead.
        Assert.Equal(New Vector2(72, 0), forward.Offset)
        forward.ScrollOneFrame(second)
        Assert.Equal(New Vector2(44, 0), forward.Offset)

        backward.ScrollOneFrame(second)
        Assert.Equal(New Vector2(0, 28), backward.Offset)
    End Sub
End Class
