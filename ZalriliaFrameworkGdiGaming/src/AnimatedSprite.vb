''' <summary>
''' Represents a game object capable of animation
''' </summary>
Public Class AnimatedSprite
    Inherits Sprite

#Region "Private Member Variables"
    ''' <summary>
    ''' Seconds accumulated since the last frame advance; OnUpdate adds each frame's elapsed time
    ''' and resets it to 0 when a frame step is taken.
    ''' </summary>
    Protected _WaitTime As Single
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' OnUpdate divides this by the frame count, so 0.5 over 5 frames gives 0.1 seconds per frame
    ''' and one full cycle lasts about this long.
    ''' </summary>
    Private _AnimationRate As Single = 0.5
    ''' <summary>
    ''' Gets/Sets the total amount of time (seconds) the animation should play
    ''' </summary>
    Public Property AnimationRate As Single
        Get
            Return _AnimationRate
        End Get
        Set(value As Single)
            _AnimationRate = value
        End Set
    End Property

    Private _FrameIndex As Integer
    ''' <summary>
    ''' Gets/Sets the index of the animation frame currently being drawn
    ''' </summary>
    Public Property FrameIndex As Integer
        Get
            Return _FrameIndex
        End Get
        Set(value As Integer)
            ' Out-of-range values are ignored and the current index is kept; with an empty Frames
            ' list no value can be set.
            If value > -1 AndAlso value < _Frames.Count Then
                _FrameIndex = value
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property FrameBounds() As Drawing.Rectangle
        Get
            ' Reads Frames directly, so this throws if no frames have been added yet.
            Return _Frames(_FrameIndex)
        End Get
    End Property
    Protected _Frames As New List(Of Drawing.Rectangle)
    ''' <summary>
    ''' The list of animation frames within the Texture paired with this game object
    ''' </summary>
    Public ReadOnly Property Frames As List(Of Drawing.Rectangle)
        Get
            Return _Frames
        End Get
    End Property
#End Region

#Region "Private Member Functions"
#End Region

#Region "Events"
    Protected Friend Overrides Sub OnDraw(ByVal e As SpriteDrawEventArgs)
        MyBase.OnDraw(e)
    End Sub

    Protected Friend Overridable Sub OnUpdate(ByVal e As GameEngineEventArgs)
        ' The bounds are taken before the index advances, so the frame drawn is the one chosen by
        ' the previous update.
        _FrameBounds = _Frames(_FrameIndex)
        _WaitTime += e.Time.LastFrame
        ' Example: at 0.1 seconds per frame and about 0.0167 seconds per update, the frame
        ' advances on the sixth update. Time past the threshold is dropped by the reset rather
        ' than carried over.
        If _WaitTime > _AnimationRate / _Frames.Count Then
            _WaitTime = 0
            ' After the last frame the index wraps back to 0, so the animation loops forever.
            If _FrameIndex < _Frames.Count - 1 Then _FrameIndex += 1 Else _FrameIndex = 0
        End If
    End Sub
#End Region

    Public Overrides Sub SetFrameBounds(ByVal bounds As System.Drawing.Rectangle)
        ' FrameBounds is derived from Frames and FrameIndex, so a single fixed rectangle cannot be
        ' assigned.
        Throw New NotImplementedException("It is not valid to set the frame bounds on an animated sprite. Add to the Frames collection instead.")
    End Sub

#Region "Public Methods"
    Public Sub AddFramesHV(ByVal rowCount As Integer, ByVal columnCount As Integer,
                           ByVal frameWidth As Single, ByVal frameHeight As Single,
                           Optional ByVal skipRows As Integer = 0,
                           Optional ByVal skipColumns As Integer = 0)

        ' Cells are appended row by row, left to right; skip counts pick the starting cell.
        ' Example: rowCount 2, columnCount 3, width 32 gives x 0, 32, 64 on row 0, then the same
        ' on row 1 at y 32. Single sizes are converted to integers for the Rectangle.
        For row As Integer = skipRows To skipRows + rowCount - 1
            For column As Integer = skipColumns To skipColumns + columnCount - 1
                _Frames.Add(New Rectangle(column * frameWidth, row * frameHeight, frameWidth, frameHeight))
            Next
        Next
    End Sub

    Public Sub AddFramesVH(ByVal rowCount As Integer, ByVal columnCount As Integer,
                           ByVal frameWidth As Single, ByVal frameHeight As Single,
                           Optional ByVal skipRows As Integer = 0,
                           Optional ByVal skipColumns As Integer = 0)

        For row As Integer = skipRows To skipRows + rowCount - 1
            For column As Integer = skipColumns To skipColumns + columnCount - 1
                ' Axes are swapped here: the outer index sets x and the inner index sets y, so
                ' frames run down each column of the sheet before moving right.
                _Frames.Add(New Rectangle(row * frameWidth, column * frameHeight, frameWidth, frameHeight))
            Next
        Next
    End Sub
#End Region
End Class
