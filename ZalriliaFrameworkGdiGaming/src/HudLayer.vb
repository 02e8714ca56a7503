''' <summary>
''' A logical grouping of elements to be drawn on screen.
''' </summary>
''' <remarks>
''' Drawn on all layers is rendered from lowest to highest Z-Order, generally Gaming is rendered underneath Hud
''' </remarks>
Public Class HudLayer
    Public Property Visible As Boolean = True
    Public Property ZOrder As Integer

    Public ReadOnly Property Images As New List(Of HudImage)
    Public ReadOnly Property Labels As New List(Of HudLabel)
    Public ReadOnly Property Shapes As New List(Of GdiShape)
    Public ReadOnly Property GenericObjects As New List(Of GameObject)

    ''' <summary>
    ''' Gathers images, labels, shapes and generic objects into one array. Ordering across the lists
    ''' is left to ToZOrderedArray.
    ''' </summary>
    Public Function GetElements() As GameObject()
        Dim arr As New GameObjectCollection
        arr.AddRange(_Images)
        arr.AddRange(_Labels)
        arr.AddRange(_Shapes)
        arr.AddRange(_GenericObjects)
        Return arr.ToZOrderedArray
    End Function
End Class
