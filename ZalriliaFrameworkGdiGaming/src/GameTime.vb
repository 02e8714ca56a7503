''' <summary>
''' The timing of one engine frame.
''' </summary>
Public Class GameTime

#Region "Public Properties"
    Private _LastFrame As Single
    ''' <summary>
    ''' Seconds since the previous frame.
    ''' </summary>
    Public ReadOnly Property LastFrame As Single
        Get
            Return _LastFrame
        End Get
    End Property
#End Region

#Region "Constructors"
    Public Sub New(ByVal lastFrame As Single)
        _LastFrame = lastFrame
    End Sub
#End Region
End Class
