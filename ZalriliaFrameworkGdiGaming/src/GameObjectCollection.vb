''' <summary>
''' A list of game objects that can be put in drawing order.
''' </summary>
Public Class GameObjectCollection
    Inherits List(Of GameObject)

    ''' <summary>
    ''' From lowest to highest ZOrder; objects with the same ZOrder keep the order they were added in.
    ''' </summary>
    Public Function ToZOrderedArray() As GameObject()
        Return Me.OrderBy(Function(item) item.ZOrder).ToArray()
    End Function
End Class
