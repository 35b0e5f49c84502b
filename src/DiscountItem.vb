''' <summary>
''' Holds one discount line: item identity, type number, quantity, amount, price and notes, with no
''' behaviour.
''' </summary>
Public Class DiscountItem
    Public Property TypeNo As Integer
    Public Property ItemId As String
    Public Property ItemName As String
    Public Property Qty As Decimal
    Public Property Amt As Decimal
    Public Property ItemType As String
    Public Property Price As Decimal
    Public Property ItemNote As String
End Class
