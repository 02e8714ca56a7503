''' <summary>
''' Keeps values of any type by key, one dictionary per value type, so the same key can hold a
''' different value for each type.
''' </summary>
Public Class DictionaryBank(Of TKey)

#Region "Private Member Variables"
    Private _Banks As New Dictionary(Of Type, Object)
#End Region

#Region "Private Member Functions"
    ''' <summary>
    ''' The dictionary for values of type T, made on first use.
    ''' </summary>
    Private Function GetBank(Of T)() As Dictionary(Of TKey, T)
        Dim bank As Object = Nothing
        If Not _Banks.TryGetValue(GetType(T), bank) Then
            bank = New Dictionary(Of TKey, T)
            _Banks.Add(GetType(T), bank)
        End If
        Return DirectCast(bank, Dictionary(Of TKey, T))
    End Function
#End Region

#Region "Public Methods"
    Public Function ContainsKey(Of T)(key As TKey) As Boolean
        Return GetBank(Of T)().ContainsKey(key)
    End Function

    ''' <summary>
    ''' Throws KeyNotFoundException when no value of type T has this key.
    ''' </summary>
    Public Function GetValue(Of T)(key As TKey) As T
        Return GetBank(Of T)()(key)
    End Function

    Public Sub SetValue(Of T)(key As TKey, value As T)
        GetBank(Of T)()(key) = value
    End Sub

    Public Sub Clear(Of T)()
        GetBank(Of T)().Clear()
    End Sub

    Public Function GetKeys(Of T)() As TKey()
        Return GetBank(Of T)().Keys.ToArray()
    End Function
#End Region
End Class
