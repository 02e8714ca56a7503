''' <summary>
''' Provides audio file playback and supports multiple channels
''' </summary>
Public Class AudioPlayer
    Inherits System.Windows.Media.MediaPlayer

#Region "Public Properties"
    ''' <summary>
    ''' GameAudio overwrites this with the queued sound's id each time a player is reused.
    ''' </summary>
    Public Property PlayerId As Guid
    Public Property IsLoop As Boolean
#End Region

#Region "Constructors"
    Public Sub New()
        Me.PlayerId = Guid.NewGuid
    End Sub

    Public Sub New(ByVal id As Guid)
        Me.PlayerId = id
    End Sub
#End Region
End Class
