''' <summary>
''' The facade between game code and the audio library
''' </summary>
Public Class GameAudio

#Region "Private Member Variables"
    Protected _AudioPlayers As New AudioPlayerCollection
    Protected _Engine As GameEngine
#End Region

#Region "Public Properties"
    Public ReadOnly Property IsPaused As Boolean
        Get
            Return _IsPaused
        End Get
    End Property

    ''' <summary>
    ''' Caps how many players GetNextAudioPlayer will create.
    ''' </summary>
    Public Property MaximumAudioPlayers As Integer = 20
#End Region

#Region "Constructors"
    Public Sub New(ByVal engine As GameEngine)
        _Engine = engine
    End Sub
#End Region

#Region "Public Methods"
    Public Function GetPlayer(ByVal playerId As Guid) As AudioPlayer
        If _AudioPlayers.Contains(playerId) Then
            Return _AudioPlayers(playerId)
        Else
            Return Nothing
        End If
    End Function

    Public Sub PauseAll()
        'Pause all sounds
        For Each player As AudioPlayer In _AudioPlayers
            If player.HasAudio Then player.Pause()
        Next

        'Set the paused flag
        _IsPaused = True
    End Sub

    ''' <summary>
    ''' Only queues the request. A player is opened on the next update, so IsLoaded stays false
    ''' until then.
    ''' </summary>
    Public Function Play(ByVal assetName As String, ByVal isLoop As Boolean) As Guid
        'Requests a media player for the specified file
        Dim id As Guid = Guid.NewGuid
        _QueuedSounds.Enqueue(New SoundQueueItem(assetName, isLoop, id))
        Return id
    End Function

    Public Function IsLoaded(ByVal playerId As Guid) As Boolean
        Return _AudioPlayers.Contains(playerId)
    End Function

    Public Function IsPlaying(ByVal playerId As Guid) As Boolean
        If _AudioPlayers.Contains(playerId) Then
            Dim player As AudioPlayer = _AudioPlayers(playerId)
            ' Returns false until the media reports a duration, and false for unknown ids.
            If player.NaturalDuration.HasTimeSpan Then Return player.Position < player.NaturalDuration.TimeSpan
        End If
        Return False
    End Function

    Public Sub ResumeAll()
        'Play all sounds
        For Each player As AudioPlayer In _AudioPlayers
            If player.HasAudio Then player.Play()
        Next

        'Clear the paused flag
        _IsPaused = False
    End Sub

    ''' <summary>
    ''' The player is closed but stays in the collection, to be reused by the next sound.
    ''' </summary>
    Public Sub [Stop](ByVal playerId As Guid)
        If _AudioPlayers.Contains(playerId) Then
            Dim player As AudioPlayer = _AudioPlayers(playerId)
            player.Stop()
            player.Close()
        End If
    End Sub

    Public Sub StopAll()
        'Stop all players
        For Each player As AudioPlayer In _AudioPlayers
            If player.HasAudio Then
                player.Stop()
                player.Close()
            End If
        Next
    End Sub
#End Region

#Region "Private Types"
    Protected Structure SoundQueueItem
        Public AssetName As String
        Public IsLoop As Boolean
        Public PlayerId As Guid

        Public Sub New(ByVal asset As String, ByVal loopSound As Boolean)
            Me.New(asset, loopSound, Guid.NewGuid)
        End Sub

        Public Sub New(ByVal asset As String, ByVal loopSound As Boolean, ByVal id As Guid)
            Me.AssetName = asset
            Me.IsLoop = loopSound
            Me.PlayerId = id
        End Sub
    End Structure
#End Region

#Region "Private Member Variables"
    Protected _QueuedSounds As New Queue(Of SoundQueueItem)
    Protected _IsPaused As Boolean
#End Region

#Region "Events"
    Protected Friend Sub OnUpdate(ByVal e As Zalrilia.Framework.GdiGaming.GameEngineEventArgs)
        'Loop any loop-sounds that have expired
        For Each audio As AudioPlayer In _AudioPlayers
            If audio.NaturalDuration.HasTimeSpan Then
                ' Nothing for a TimeSpan is zero, so looping sounds rewind to the start.
                If audio.IsLoop AndAlso audio.Position >= audio.NaturalDuration.TimeSpan Then _
                    audio.Position = Nothing
            End If
        Next

        'Play any pending sounds
        Do While _QueuedSounds.Count > 0
            Dim nextSound As SoundQueueItem = _QueuedSounds.Dequeue

            Dim player As AudioPlayer = GetNextAudioPlayer(nextSound.IsLoop, nextSound.PlayerId)

            'If I got a player, play the sound. If I didn't, queue it up for later.
            If player IsNot Nothing Then
                Dim uri As Uri = _Engine.CurrentScene.GetAudioAsset(nextSound.AssetName)
                player.IsLoop = nextSound.IsLoop
                player.PlayerId = nextSound.PlayerId
                player.Open(uri)
                player.Play()
            Else
                _QueuedSounds.Enqueue(nextSound)
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Returns the first finished non-looping or stopped player. A new player is created only below
    ''' MaximumAudioPlayers, and Nothing is returned when neither is possible.
    ''' </summary>
    Protected Function GetNextAudioPlayer(ByVal isLoop As Boolean, ByVal id As Guid) As System.Windows.Media.MediaPlayer

        'First search for a reusable player. Will be one that has completed non-looping playback, or was stopped.
        Dim reusable As AudioPlayer = Nothing
        For Each audioPlayer As AudioPlayer In _AudioPlayers
            ' A player still opening has no known duration yet and is not reused. One closed by
            ' Stop or StopAll has no source and is free again.
            If audioPlayer.NaturalDuration.HasTimeSpan Then
                If Not audioPlayer.IsLoop AndAlso audioPlayer.Position >= audioPlayer.NaturalDuration.TimeSpan Then
                    audioPlayer.Close()
                    audioPlayer.IsLoop = False
                    reusable = audioPlayer
                    Exit For
                End If
            ElseIf audioPlayer.Source Is Nothing Then
                reusable = audioPlayer
                Exit For
            End If
        Next

        'No reusable? If not, then make a new one
        If reusable Is Nothing Then
            If _AudioPlayers.Count < _MaximumAudioPlayers Then
                reusable = New AudioPlayer
                reusable.IsLoop = False
                _AudioPlayers.Add(reusable)
            End If
        End If

        Return reusable
    End Function
#End Region
End Class
