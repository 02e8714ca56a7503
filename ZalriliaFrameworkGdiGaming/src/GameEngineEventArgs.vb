''' <summary>
''' Gives event handlers the engine that raised the event and the time of the event.
''' </summary>
Public Class GameEngineEventArgs
    Inherits EventArgs

    Private _Engine As GameEngine
    Public ReadOnly Property Engine As GameEngine
        Get
            Return _Engine
        End Get
    End Property

    Private _Time As GameTime
    Public ReadOnly Property Time As GameTime
        Get
            Return _Time
        End Get
    End Property

    Public Sub New(source As GameEngine, timeOfEvent As GameTime)
        _Engine = source
        _Time = timeOfEvent
    End Sub
End Class
