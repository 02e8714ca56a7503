''' <summary>
''' The players of a GameAudio, found by their current PlayerId.
''' </summary>
Public Class AudioPlayerCollection
    Inherits ObjectModel.Collection(Of AudioPlayer)

    Public Overloads Function Contains(ByVal id As Guid) As Boolean
        Return Me.Any(Function(player) player.PlayerId = id)
    End Function

    ''' <summary>
    ''' Throws KeyNotFoundException when no player has this id.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal id As Guid) As AudioPlayer
        Get
            For Each player As AudioPlayer In Me
                If player.PlayerId = id Then Return player
            Next
            Throw New KeyNotFoundException("No audio player has the specified id.")
        End Get
    End Property
End Class
