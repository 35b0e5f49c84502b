''' <summary>
''' The column values of one record, by name ignoring case, in the order they were first set.
''' FitsData builds on it; its Item property is what the record classes read and write
''' (Me.Item("PromoName")), and FitsData adds the get_Item/set_Item forms beside it.
''' </summary>
Public Class FitsItems
    Protected moItems As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Protected moNames As New List(Of String)

    ''' <summary>The value of column psName, "" when it is not set or Null.</summary>
    Public Property Item(ByVal psName As String) As Object
        Get
            Dim v As Object = Nothing
            If Not moItems.TryGetValue(psName, v) OrElse v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return v
        End Get
        Set(ByVal value As Object)
            If Not moItems.ContainsKey(psName) Then moNames.Add(psName)
            moItems(psName) = value
        End Set
    End Property
End Class
