''' <summary>
''' One screen of the game: its assets and its HUD layers.
''' </summary>
Public MustInherit Class GameScene

#Region "Public Properties"
    Public MustOverride ReadOnly Property Name As String

    ''' <summary>
    ''' The scene's own assets, loaded by the engine when the scene is loaded.
    ''' </summary>
    Public ReadOnly Property Assets As New AssetManager

    Public ReadOnly Property HudLayers As New List(Of HudLayer)
#End Region

#Region "Public Methods"
    Public Function GetImageAsset(ByVal name As String) As Bitmap
        Return _Assets.GetImageAsset(name)
    End Function

    Public Function GetAudioAsset(ByVal name As String) As Uri
        Return _Assets.GetAudioAsset(name)
    End Function
#End Region

#Region "Private Member Functions"
    ''' <summary>
    ''' The elements of the visible layers, layer by layer from lowest to highest ZOrder.
    ''' </summary>
    Private Function GetVisibleElements() As IEnumerable(Of GameObject)
        Return _HudLayers.Where(Function(layer) layer.Visible).OrderBy(Function(layer) layer.ZOrder).
            SelectMany(Function(layer) layer.GetElements())
    End Function
#End Region

#Region "Events"
    ''' <summary>
    ''' Runs once when the engine loads the scene; the scene fills its layers here.
    ''' </summary>
    Protected Friend Overridable Sub OnLoad(ByVal e As GameEngineEventArgs)
    End Sub

    Protected Friend Overridable Sub OnUpdate(ByVal e As GameEngineEventArgs)
        For Each element As GameObject In GetVisibleElements().ToArray()
            element.OnUpdate(e)
        Next
    End Sub

    Protected Friend Overridable Sub OnDraw(ByVal e As DrawEventArgs)
        For Each element As GameObject In GetVisibleElements().ToArray()
            element.OnDraw(e)
        Next
    End Sub
#End Region
End Class
