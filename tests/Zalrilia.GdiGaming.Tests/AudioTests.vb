Imports System.Threading

Public Class AudioTests

    ''' <summary>
    ''' Shared args with no engine and zero time let each test drive GameAudio.OnUpdate by hand,
    ''' without a frame loop.
    ''' </summary>
    Private Shared ReadOnly Update As New GameEngineEventArgs(Nothing, New GameTime(0))

    Private Shared Function LoadAudio() As GameAudio
        TestAssets.WriteWave("zal_short", 0.5)
        TestAssets.WriteWave("zal_long", 5)
        Dim engine As New GameEngine
        engine.LoadScene(New TestScene)
        Return engine.Audio
    End Function

    <Fact>
    Public Sub SoundPlaysOnTheNextUpdateEndsAndItsPlayerIsReused()
        Dim audio As GameAudio = LoadAudio()
        Dim first As Guid = audio.Play("zal_short", False)
        ' Play only queues the sound. A player is loaded for it on the next OnUpdate.
        Assert.False(audio.IsLoaded(first))

        audio.OnUpdate(Update)
        Assert.True(audio.IsLoaded(first))
        Assert.True(audio.IsPlaying(first))
        Dim player As AudioPlayer = audio.GetPlayer(first)

        ' 700 ms is past the 0.5 s length, so the sound has reached its end.
        Thread.Sleep(700)
        Assert.False(audio.IsPlaying(first))

        Dim second As Guid = audio.Play("zal_short", False)
        audio.OnUpdate(Update)
        ' The player freed by the ended sound is handed to the next one, not a new player.
        Assert.Same(player, audio.GetPlayer(second))
        Assert.True(audio.IsPlaying(second))
    End Sub

    <Fact>
    Public Sub LoopingSoundGoesBackToItsStart()
        Dim audio As GameAudio = LoadAudio()
        Dim id As Guid = audio.Play("zal_short", True)
        audio.OnUpdate(Update)
        Thread.Sleep(700)

        ' This update finds the looping sound at its end and puts it back near the start, so
        ' Position is under 0.5 s again.
        audio.OnUpdate(Update)

        Assert.True(audio.IsPlaying(id))
        Assert.True(audio.GetPlayer(id).Position < TimeSpan.FromSeconds(0.5))
    End Sub

    <Fact>
    Public Sub SoundsBeyondTheMaximumWaitInTheQueue()
        Dim audio As GameAudio = LoadAudio()
        ' With room for one player, the second sound stays queued until the first ends and a later
        ' update picks it up.
        audio.MaximumAudioPlayers = 1
        Dim first As Guid = audio.Play("zal_short", False)
        Dim second As Guid = audio.Play("zal_short", False)

        audio.OnUpdate(Update)
        Assert.True(audio.IsPlaying(first))
        Assert.False(audio.IsLoaded(second))

        Thread.Sleep(700)
        audio.OnUpdate(Update)
        Assert.True(audio.IsPlaying(second))

        ' Stopping frees the only player, so the looping third sound can load at once.
        audio.Stop(second)
        Dim third As Guid = audio.Play("zal_long", True)
        audio.OnUpdate(Update)
        Assert.True(audio.IsPlaying(third))
    End Sub

    <Fact>
    Public Sub PausedSoundsHoldTheirPositionUntilResumedAndStopEndsThem()
        Dim audio As GameAudio = LoadAudio()
        Dim id As Guid = audio.Play("zal_long", False)
        audio.OnUpdate(Update)
        Dim player As AudioPlayer = audio.GetPlayer(id)

        audio.PauseAll()
        ' While paused, Position stays at this value across the 100 ms wait. After ResumeAll it
        ' moves on again.
        Dim pausedAt As TimeSpan = player.Position
        Thread.Sleep(100)
        Assert.True(audio.IsPaused)
        Assert.Equal(pausedAt, player.Position)

        audio.ResumeAll()
        Thread.Sleep(100)
        Assert.True(player.Position > pausedAt)

        audio.Stop(id)
        Assert.False(audio.IsPlaying(id))
    End Sub
End Class
