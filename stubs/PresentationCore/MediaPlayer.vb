' Stand-in for WPF's System.Windows.Media.MediaPlayer (PresentationCore), which Mono does not have.
' It sounds nothing: it reads the opened file and keeps the playing position with the clock.
Imports System.IO

Namespace System.Windows.Media

    ''' <summary>
    ''' Plays one file silently. A WAV file's length comes from its header; other files have none.
    ''' </summary>
    Public Class MediaPlayer

#Region "Private Member Variables"
        Private _HasAudio As Boolean
        Private _Source As Uri
        Private _NaturalDuration As Duration
        ''' <summary>
        ''' The position reached when the clock was last stopped or moved.
        ''' </summary>
        Private _StartPosition As TimeSpan
        ''' <summary>
        ''' Runs only while playing.
        ''' </summary>
        Private _Clock As New Diagnostics.Stopwatch
#End Region

#Region "Public Properties"
        Public ReadOnly Property HasAudio As Boolean
            Get
                Return _HasAudio
            End Get
        End Property

        ''' <summary>
        ''' The opened file, from Open until Close.
        ''' </summary>
        Public ReadOnly Property Source As Uri
            Get
                Return _Source
            End Get
        End Property

        Public ReadOnly Property NaturalDuration As Duration
            Get
                Return _NaturalDuration
            End Get
        End Property

        ''' <summary>
        ''' Runs with the clock while playing and never passes the end of a medium of known length.
        ''' </summary>
        Public Property Position As TimeSpan
            Get
                Dim current As TimeSpan = _StartPosition + _Clock.Elapsed
                If _NaturalDuration.HasTimeSpan AndAlso current > _NaturalDuration.TimeSpan Then
                    Return _NaturalDuration.TimeSpan
                End If
                Return current
            End Get
            Set(value As TimeSpan)
                _StartPosition = value
                If _Clock.IsRunning Then _Clock.Restart() Else _Clock.Reset()
            End Set
        End Property
#End Region

#Region "Public Methods"
        Public Sub Open(ByVal source As Uri)
            Close()
            _Source = source
            Try
                _NaturalDuration = ReadWaveDuration(File.ReadAllBytes(source.LocalPath))
                _HasAudio = True
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub

        Public Sub Play()
            If _HasAudio Then _Clock.Start()
        End Sub

        Public Sub Pause()
            _StartPosition = Position
            _Clock.Reset()
        End Sub

        Public Sub [Stop]()
            _StartPosition = TimeSpan.Zero
            _Clock.Reset()
        End Sub

        Public Sub Close()
            [Stop]()
            _HasAudio = False
            _Source = Nothing
            _NaturalDuration = New Duration
        End Sub
#End Region

#Region "Private Member Functions"
        ''' <summary>
        ''' Walks the RIFF chunks: the "fmt " chunk gives the bytes per second at offset 8, the "data"
        ''' chunk the number of bytes. Anything else is a medium of unknown length.
        ''' </summary>
        Private Shared Function ReadWaveDuration(ByVal bytes() As Byte) As Duration
            If bytes.Length < 12 OrElse Text.Encoding.ASCII.GetString(bytes, 0, 4) <> "RIFF" OrElse
               Text.Encoding.ASCII.GetString(bytes, 8, 4) <> "WAVE" Then Return New Duration

            Dim bytesPerSecond As Integer = 0
            Dim offset As Integer = 12
            Do While offset + 8 <= bytes.Length
                Dim chunkId As String = Text.Encoding.ASCII.GetString(bytes, offset, 4)
                Dim chunkSize As Integer = BitConverter.ToInt32(bytes, offset + 4)
                If chunkId = "fmt " AndAlso offset + 16 <= bytes.Length Then
                    bytesPerSecond = BitConverter.ToInt32(bytes, offset + 16)
                ElseIf chunkId = "data" AndAlso bytesPerSecond > 0 Then
                    Return New Duration(TimeSpan.FromSeconds(chunkSize / bytesPerSecond))
                End If
                ' Chunks are padded to an even size.
                offset += 8 + chunkSize + (chunkSize And 1)
            Loop
            Return New Duration
        End Function
#End Region

    End Class

End Namespace
