' Windows Forms canvas that shows frames through two offscreen bitmaps: one is drawn into while
' the other is painted to the screen. UpdateFrame swaps their roles and requests a repaint.
' Keyboard and mouse events are copied into the attached engine's input state, but only once
' _Engine has been set. A resize replaces both bitmaps and queues the old ones, which are disposed
' on the next UpdateFrame.
Imports System.Collections.Concurrent
Imports System.Windows.Forms

Public Class RenderCanvas

    ''' <summary>
    ''' Set from outside this class; the input handlers do nothing while it is Nothing.
    ''' </summary>
    Protected Friend _Engine As GameEngine

    Private _Buffer1 As Image
    Private _Buffer2 As Image
    ''' <summary>
    ''' When False, _Buffer2 is drawn into and _Buffer1 is shown; when True, the roles are swapped.
    ''' </summary>
    Private _BufferFlag As Boolean

    ''' <summary>
    ''' Buffers replaced by a resize wait here for disposal; the concurrent queue lets the enqueue
    ''' and the dequeue happen on different threads.
    ''' </summary>
    Private _LostBuffers As New ConcurrentQueue(Of Image)()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DoubleBuffered = True
        Size = New Size(640, 480)
        BackColor = Color.CornflowerBlue

    End Sub

#Region "Input handling"

    Protected Overrides Function IsInputKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True for every key stops arrows, Tab and similar keys from being used for
        ' focus navigation, so they reach OnKeyDown.
        Return True
    End Function

    Protected Overrides Sub OnKeyDown(e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If _Engine IsNot Nothing Then
            _Engine.Input._ActiveKeyboardState.SetKey(e.KeyCode, True)
        End If
    End Sub

    Protected Overrides Sub OnKeyUp(e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        If _Engine IsNot Nothing Then
            _Engine.Input._ActiveKeyboardState.SetKey(e.KeyCode, False)
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If _Engine IsNot Nothing Then
            _Engine.Input._ActiveMouseState.SetButton(e.Button, True)
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _Engine IsNot Nothing Then
            _Engine.Input._ActiveMouseState.SetLocation(e.Location)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If _Engine IsNot Nothing Then
            _Engine.Input._ActiveMouseState.SetButton(e.Button, False)
        End If
    End Sub

#End Region

#Region "Rendering happens here"

    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Paints the display buffer, not the draw buffer, so the frame still being drawn is not
        ' shown.
        e.Graphics.DrawImageUnscaled(GetDisplayBuffer(), Point.Empty)
    End Sub

    Public Function GetDrawBuffer() As Image
        Return If(_BufferFlag, _Buffer1, _Buffer2)
    End Function

    Public Function GetDisplayBuffer() As Image
        Return If(_BufferFlag, _Buffer2, _Buffer1)
    End Function

    Public Sub UpdateFrame()

        'Swap buffers
        _BufferFlag = (Not _BufferFlag)

        'Invalidate to trigger a redraw to the form (and therefore visible screen)
        Invalidate()

        ' Disposal happens after the swap, so an image replaced by a resize is released only after
        ' the frame that may still use it has moved on.
        Dim lostImage As Image = Nothing
        Do While _LostBuffers.Count > 0
            If _LostBuffers.TryDequeue(lostImage) Then
                lostImage.Dispose()
            End If
        Loop

    End Sub

    Protected Overrides Sub OnSizeChanged(e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        If _Buffer1 IsNot Nothing Then
            ' The swap happens under a lock on the outgoing image, and that image is queued rather
            ' than disposed because it may still be in use.
            SyncLock _Buffer1
                _LostBuffers.Enqueue(_Buffer1)
                _Buffer1 = GetNewBufferImage()
            End SyncLock
        Else
            _Buffer1 = GetNewBufferImage()
        End If
        If _Buffer2 IsNot Nothing Then
            SyncLock _Buffer2
                _LostBuffers.Enqueue(_Buffer2)
                _Buffer2 = GetNewBufferImage()
            End SyncLock
        Else
            _Buffer2 = GetNewBufferImage()
        End If
    End Sub

    Private Function GetNewBufferImage() As Image
        ' Buffers match DisplayRectangle, so OnPaint can draw them unscaled at the origin. A bitmap
        ' needs at least one pixel each way, so a canvas shrunk to nothing keeps a 1x1 buffer.
        Return New Bitmap(Math.Max(DisplayRectangle.Width, 1), Math.Max(DisplayRectangle.Height, 1), Imaging.PixelFormat.Format32bppArgb)
    End Function

#End Region

End Class
