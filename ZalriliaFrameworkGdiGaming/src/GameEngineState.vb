''' <summary>
''' Lists the three run states: stopped, started and paused.
''' </summary>
Public Enum GameEngineState
    Stopped
    Started
    Paused
End Enum
