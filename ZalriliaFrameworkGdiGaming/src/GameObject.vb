''' <summary>
''' Anything the engine loads, updates and draws as part of a scene.
''' </summary>
Public MustInherit Class GameObject

#Region "Private Member Variables"
    Protected _ZOrder As Integer
#End Region

#Region "Public Properties"
    Public Property Position As Vector2

    ''' <summary>
    ''' Elements of a layer are drawn from lowest to highest ZOrder.
    ''' </summary>
    Public Property ZOrder As Integer
        Get
            Return _ZOrder
        End Get
        Set(value As Integer)
            _ZOrder = value
        End Set
    End Property

    Public Property IsCollider As Boolean
    Public Property ProcessInput As Boolean
#End Region

#Region "Constructors"
    Public Sub New()
    End Sub
#End Region

    ''' <summary>
    ''' An empty rectangle at Position unless a derived object has a size.
    ''' </summary>
    Public Overridable Function GetRectangleCollider() As RectangleF
        Return New RectangleF(Position.ToPointF, SizeF.Empty)
    End Function

#Region "Events"
    Protected Friend Overridable Sub OnLoad(ByVal e As GameEngineEventArgs)
    End Sub

    Protected Friend Overridable Sub OnUpdate(ByVal e As GameEngineEventArgs)
    End Sub

    Protected Friend Overridable Sub OnDraw(ByVal e As DrawEventArgs)
    End Sub
#End Region
End Class
