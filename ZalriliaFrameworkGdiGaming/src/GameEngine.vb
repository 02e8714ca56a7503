Imports System.Threading

''' <summary>
''' Runs the current scene: a frame loop on its own thread updates the audio and the scene, draws
''' the scene into the canvas's draw buffer and shows that buffer.
''' </summary>
Public Class GameEngine

#Region "Constants"
    ''' <summary>
    ''' Milliseconds between two frames, about 60 frames a second.
    ''' </summary>
    Private Const FRAME_WAIT As Integer = 16
#End Region

#Region "Private Member Variables"
    Private _Canvas As RenderCanvas
    Private _CurrentScene As GameScene
    Private _State As GameEngineState
    Private _FrameThread As Thread
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Setting the canvas hands it this engine, so that its key and mouse events reach Input.
    ''' </summary>
    Public Property Canvas As RenderCanvas
        Get
            Return _Canvas
        End Get
        Set(value As RenderCanvas)
            _Canvas = value
            If _Canvas IsNot Nothing Then _Canvas._Engine = Me
        End Set
    End Property

    Public ReadOnly Property Input As New GameInput

    Public ReadOnly Property CurrentScene As GameScene
        Get
            Return _CurrentScene
        End Get
    End Property

    Public Property Audio As GameAudio

    Public ReadOnly Property State As GameEngineState
        Get
            Return _State
        End Get
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        Audio = New GameAudio(Me)
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Makes the scene current, loads its assets, runs its OnLoad, then OnLoad of each element that
    ''' it put in its layers.
    ''' </summary>
    Public Sub LoadScene(ByVal scene As GameScene)
        _CurrentScene = scene
        scene.Assets.LoadInitialAssets()
        Dim e As New GameEngineEventArgs(Me, New GameTime(0))
        scene.OnLoad(e)
        For Each layer As HudLayer In scene.HudLayers
            For Each element As GameObject In layer.GetElements()
                element.OnLoad(e)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Starts the frame loop, or resumes it and its audio when paused.
    ''' </summary>
    Public Sub Start()
        If _State = GameEngineState.Paused Then
            _State = GameEngineState.Started
            Audio.ResumeAll()
        ElseIf _State = GameEngineState.Stopped Then
            _State = GameEngineState.Started
            _FrameThread = New Thread(AddressOf RunFrameLoop)
            _FrameThread.IsBackground = True
            _FrameThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' The loop keeps running but updates and draws nothing until Start.
    ''' </summary>
    Public Sub Pause()
        If _State = GameEngineState.Started Then
            _State = GameEngineState.Paused
            Audio.PauseAll()
        End If
    End Sub

    Public Sub [Stop]()
        _State = GameEngineState.Stopped
        Audio.StopAll()
    End Sub
#End Region

#Region "Private Member Functions"
    Private Sub RunFrameLoop()
        Dim clock As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Dim lastFrame As TimeSpan = clock.Elapsed
        Do While _State <> GameEngineState.Stopped
            Dim now As TimeSpan = clock.Elapsed
            Dim time As New GameTime(CSng((now - lastFrame).TotalSeconds))
            lastFrame = now
            If _State = GameEngineState.Started Then
                Try
                    RunFrame(time)
                Catch ex As Exception When _State = GameEngineState.Stopped
                    ' The canvas went away while the engine was stopping.
                End Try
            End If
            Thread.Sleep(FRAME_WAIT)
        Loop
    End Sub

    Private Sub RunFrame(ByVal time As GameTime)
        Dim e As New GameEngineEventArgs(Me, time)
        Audio.OnUpdate(e)
        If _CurrentScene Is Nothing OrElse _Canvas Is Nothing Then Return
        _CurrentScene.OnUpdate(e)

        Dim buffer As Image = _Canvas.GetDrawBuffer()
        SyncLock buffer
            Using g As Graphics = Graphics.FromImage(buffer)
                g.Clear(_Canvas.BackColor)
                Using paintArgs As New PaintEventArgs(g, _Canvas.DisplayRectangle)
                    _CurrentScene.OnDraw(New DrawEventArgs(Me, time, paintArgs))
                End Using
            End Using
        End SyncLock

        If _Canvas.InvokeRequired Then
            _Canvas.Invoke(New MethodInvoker(AddressOf _Canvas.UpdateFrame))
        Else
            _Canvas.UpdateFrame()
        End If
    End Sub
#End Region
End Class
