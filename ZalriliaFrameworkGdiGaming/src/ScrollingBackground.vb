''' <summary>
''' Represents a game background that automatically scrolls.
''' </summary>
Public Class ScrollingBackground
    Inherits GameBackground

#Region "Private Member Variables"
    ''' <summary>
    ''' Current offset into the image along the scroll axis. ScrollOneFrame wraps it by the image
    ''' width or height.
    ''' </summary>
    Protected _ScrollDelta As Vector2
    Protected _SourceBounds As Rectangle
    Protected _AutoScroll As Boolean
    Protected _InvertDirection As Boolean
    Protected _ScrollDirection As Orientation
    ''' <summary>
    ''' Pixels per second, because it is multiplied by the frame time in seconds.
    ''' </summary>
    Protected _ScrollSpeed As Single = 72
#End Region

#Region "Public Properties"
    Public Property AutoScroll As Boolean
        Set(value As Boolean)
            _AutoScroll = value
        End Set
        Get
            Return _AutoScroll
        End Get
    End Property

    Public Property InvertDirection As Boolean
        Set(value As Boolean)
            _InvertDirection = value
        End Set
        Get
            Return _InvertDirection
        End Get
    End Property

    Public Property ScrollDirection As Orientation
        Set(value As Orientation)
            _ScrollDirection = value
        End Set
        Get
            Return _ScrollDirection
        End Get
    End Property

    Public Property ScrollSpeed As Single
        Set(value As Single)
            _ScrollSpeed = value
        End Set
        Get
            Return _ScrollSpeed
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Example: speed 72 and LastFrame 0.5 move 36 pixels. With width 1000 and offset 980, x
    ''' becomes 1016 and wraps to 16; inverted, offset 20 becomes -16 and wraps to 984.
    ''' </summary>
    Public Sub ScrollOneFrame(ByVal time As GameTime)
        Dim direction As Single = 1
        If _InvertDirection Then direction = -1
        Dim x As Single = _ScrollDelta.X
        Dim y As Single = _ScrollDelta.Y

        If _ScrollDirection = Orientation.Horizontal Then
            x += _ScrollSpeed * time.LastFrame * direction
            If x >= _SourceBounds.Width Then
                x -= _SourceBounds.Width
            ElseIf x <= 0 Then
                x += _SourceBounds.Width
            End If
        Else
            y += _ScrollSpeed * time.LastFrame * direction
            If y >= _SourceBounds.Height Then
                y -= _SourceBounds.Height
            ElseIf y <= 0 Then
                y += _SourceBounds.Height
            End If
        End If

        _ScrollDelta = New Vector2(x, y)
    End Sub
#End Region

#Region "Events"
    Protected Friend Overrides Sub OnDraw(ByVal e As Zalrilia.Framework.GdiGaming.DrawEventArgs)
        Dim image As Drawing.Image = e.Engine.CurrentScene.GetImageAsset(_BackgroundImage)

        'Draw the scrolling background
        Dim scrollPoint As System.Drawing.Point = _ScrollDelta.ToPoint
        ' The image is drawn in two strips. Example: width 1000, offset 300 copies source 300 to
        ' 1000 into dest 0 to 700, and the second draw copies source 0 to 300 into dest 700 to
        ' 1000.
        Dim sourceSize As New Size(_SourceBounds.Width - scrollPoint.X, _
                                 _SourceBounds.Height - scrollPoint.Y)

        Dim source As New Rectangle(scrollPoint, sourceSize)
        Dim dest As New Rectangle(Point.Empty, sourceSize)

        ' Source and destination sizes match, so the image is copied at pixel scale, not stretched
        ' to the canvas.
        e.PaintEventArgs.Graphics.DrawImage(image, dest, source, GraphicsUnit.Pixel)

        If _ScrollDirection = Orientation.Horizontal Then
            ' The second strip's width equals the image width minus the first strip, which is the
            ' scroll offset.
            sourceSize = New Size(_SourceBounds.Width - dest.Width, sourceSize.Height)
            source = New Rectangle(Drawing.Point.Empty, sourceSize)
            dest = New Rectangle(New Drawing.Point(dest.Width, 0), sourceSize)
            e.PaintEventArgs.Graphics.DrawImage(image, dest, source, GraphicsUnit.Pixel)
        Else
            sourceSize = New Size(sourceSize.Width, _SourceBounds.Height - dest.Height)
            source = New Rectangle(Drawing.Point.Empty, sourceSize)
            dest = New Rectangle(New Drawing.Point(0, dest.Height), sourceSize)
            e.PaintEventArgs.Graphics.DrawImage(image, dest, source, GraphicsUnit.Pixel)
        End If

        'Draw anything else
        MyBase.OnDraw(e)
    End Sub

    Protected Friend Overrides Sub OnLoad(ByVal e As Zalrilia.Framework.GdiGaming.GameEngineEventArgs)
        Dim image As Drawing.Image = e.Engine.CurrentScene.GetImageAsset(_BackgroundImage)
        ' The image size is captured once at load, and both the wrapping and the drawing use it.
        _SourceBounds = New Drawing.Rectangle(0, 0, image.Width, image.Height)
        MyBase.OnLoad(e)
    End Sub

    Protected Friend Overrides Sub OnUpdate(ByVal e As GameEngineEventArgs)
        ' When AutoScroll is off, ScrollOneFrame can be called directly to scroll manually.
        If _AutoScroll Then ScrollOneFrame(e.Time)
        MyBase.OnUpdate(e)
    End Sub
#End Region
End Class
