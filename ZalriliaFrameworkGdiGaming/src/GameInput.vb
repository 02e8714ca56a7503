''' <summary>
''' The keyboard and mouse states of an engine. The canvas writes the Friend fields in place.
''' </summary>
Public Class GameInput

#Region "Private Member Variables"
    Friend _ActiveKeyboardState As KeyboardStateInfo
    Friend _ActiveMouseState As MouseStateInfo
#End Region

#Region "Public Properties"
    Public ReadOnly Property KeyboardState As KeyboardStateInfo
        Get
            Return _ActiveKeyboardState
        End Get
    End Property

    Public ReadOnly Property MouseState As MouseStateInfo
        Get
            Return _ActiveMouseState
        End Get
    End Property
#End Region
End Class
