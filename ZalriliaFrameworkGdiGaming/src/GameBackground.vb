''' <summary>
''' Base of the backgrounds drawn from one image asset.
''' </summary>
Public MustInherit Class GameBackground
    Inherits GameObject

#Region "Private Member Variables"
    Protected _BackgroundImage As String = String.Empty
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The name of the scene's image asset.
    ''' </summary>
    Public Property BackgroundImage As String
        Get
            Return _BackgroundImage
        End Get
        Set(value As String)
            _BackgroundImage = value
        End Set
    End Property
#End Region
End Class
