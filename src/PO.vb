''' <summary>
''' Two record wrappers over FitsData, PO_H and PO_I, expose named columns as typed properties. Each
''' setter hands its value to set_Item under a fixed column key, and each getter reads it back
''' through get_Item. PO_I repeats the SourceID, OrderType and OrderNo columns of PO_H and adds list
''' number, type, item, price, quantity and amount columns. Date columns have two readers: a
''' property that reformats the text with the global gCalendar format, or returns an empty string
''' when the text is blank or not a date, and a Get function that returns the stored text untouched.
''' Numeric properties parse stored text with Val, so text that is not a number reads back as zero.
''' </summary>
Public Class PO_H
    Inherits FitsData

    ''' <summary>
    ''' Every constructor passes the same key text "PO_H" to the base. The overloads differ only in
    ''' whether a FitsConnection or a FitsRS is passed on as well, so all three must change together
    ''' if that key ever changes.
    ''' </summary>
    Public Sub New()    '建構函式
        MyBase.new("PO_H")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("PO_H", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("PO_H", pRS)
    End Sub

    ''' <summary>
    ''' The string given to set_Item and get_Item is the column key, not the property name. Renaming
    ''' the property leaves storage unchanged, but editing only one of the two strings puts the
    ''' setter and the getter on different columns.
    ''' </summary>
    Public Property SourceID() As String
        Set(ByVal Value As String)
            set_Item("SourceID", Value)
        End Set
        Get
            Return get_Item("SourceID")
        End Get
    End Property

    Public Property OrderType() As String
        Set(ByVal Value As String)
            set_Item("OrderType", Value)
        End Set
        Get
            Return get_Item("OrderType")
        End Get
    End Property

    Public Property OrderNo() As String
        Set(ByVal Value As String)
            set_Item("OrderNo", Value)
        End Set
        Get
            Return get_Item("OrderNo")
        End Get
    End Property

    ''' <summary>
    ''' The setter stores the text as given, without checking it. A value that is not a date is kept
    ''' and can still be read through GetOrderDate, even though this property reads it back as an
    ''' empty string.
    ''' </summary>
    Public Property OrderDate() As String
        Set(ByVal Value As String)
            set_Item("OrderDate", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("OrderDate")
            ' Blank text returns before IsDate, so an empty column reads as an empty string and is
            ' never parsed.
            If sTmp = "" Then Return ""
            ' Text that IsDate rejects, such as "abc", also yields "" instead of reaching CVDate,
            ' which would throw on it.
            If Not IsDate(sTmp) Then Return ""
            ' CVDate turns the text into a Date, and Format renders it with the pattern held in
            ' gCalendar. The shape of the result therefore depends on that global, not on how the
            ' column was written.
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored text with none of the checks or reformatting of OrderDate. Use it where
    ''' the original value is needed, valid or not, for example to write it back unchanged.
    ''' </summary>
    Public Function GetOrderDate() As String
        Return get_Item("OrderDate")
    End Function

    Public Property AreaCode() As String
        Set(ByVal Value As String)
            set_Item("AreaCode", Value)
        End Set
        Get
            Return get_Item("AreaCode")
        End Get
    End Property

    Public Property CustName() As String
        Set(ByVal Value As String)
            set_Item("CustName", Value)
        End Set
        Get
            Return get_Item("CustName")
        End Get
    End Property

    Public Property VIPNo() As String
        Set(ByVal Value As String)
            set_Item("VIPNo", Value)
        End Set
        Get
            Return get_Item("VIPNo")
        End Get
    End Property

    Public Property Addr() As String
        Set(ByVal Value As String)
            set_Item("Addr", Value)
        End Set
        Get
            Return get_Item("Addr")
        End Get
    End Property

    Public Property TEL1() As String
        Set(ByVal Value As String)
            set_Item("TEL1", Value)
        End Set
        Get
            Return get_Item("TEL1")
        End Get
    End Property

    Public Property TEL2() As String
        Set(ByVal Value As String)
            set_Item("TEL2", Value)
        End Set
        Get
            Return get_Item("TEL2")
        End Get
    End Property

    Public Property UBNo() As String
        Set(ByVal Value As String)
            set_Item("UBNo", Value)
        End Set
        Get
            Return get_Item("UBNo")
        End Get
    End Property

    Public Property INVCustName() As String
        Set(ByVal Value As String)
            set_Item("INVCustName", Value)
        End Set
        Get
            Return get_Item("INVCustName")
        End Get
    End Property

    Public Property INVType() As String
        Set(ByVal Value As String)
            set_Item("INVType", Value)
        End Set
        Get
            Return get_Item("INVType")
        End Get
    End Property

    Public Property PayType() As String
        Set(ByVal Value As String)
            set_Item("PayType", Value)
        End Set
        Get
            Return get_Item("PayType")
        End Get
    End Property

    ''' <summary>
    ''' ShipDate reads the same way as OrderDate: blank or non-date text reads as "", and anything
    ''' else is reparsed and reformatted with gCalendar. GetShipDate below gives the stored text.
    ''' </summary>
    Public Property ShipDate() As String
        Set(ByVal Value As String)
            set_Item("ShipDate", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("ShipDate")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetShipDate() As String
        Return get_Item("ShipDate")
    End Function

    Public Property ShipTime() As String
        Set(ByVal Value As String)
            set_Item("ShipTime", Value)
        End Set
        Get
            Return get_Item("ShipTime")
        End Get
    End Property

    Public Property ShipCustName() As String
        Set(ByVal Value As String)
            set_Item("ShipCustName", Value)
        End Set
        Get
            Return get_Item("ShipCustName")
        End Get
    End Property

    Public Property ShipAddr() As String
        Set(ByVal Value As String)
            set_Item("ShipAddr", Value)
        End Set
        Get
            Return get_Item("ShipAddr")
        End Get
    End Property

    Public Property ShipTerm() As String
        Set(ByVal Value As String)
            set_Item("ShipTerm", Value)
        End Set
        Get
            Return get_Item("ShipTerm")
        End Get
    End Property

    Public Property ShipTEL1() As String
        Set(ByVal Value As String)
            set_Item("ShipTEL1", Value)
        End Set
        Get
            Return get_Item("ShipTEL1")
        End Get
    End Property

    Public Property ShipTEL2() As String
        Set(ByVal Value As String)
            set_Item("ShipTEL2", Value)
        End Set
        Get
            Return get_Item("ShipTEL2")
        End Get
    End Property

    ''' <summary>
    ''' Discount is kept as text with no numeric parsing, unlike MiscAmt and Amt below, so callers
    ''' must convert it themselves.
    ''' </summary>
    Public Property Discount() As String
        Set(ByVal Value As String)
            set_Item("Discount", Value)
        End Set
        Get
            Return get_Item("Discount")
        End Get
    End Property

    Public Property MiscAmt() As Decimal
        Set(ByVal Value As Decimal)
            ' The Decimal is handed to set_Item as is, and the getter below reparses whatever text
            ' comes back from get_Item.
            set_Item("MiscAmt", Value)
        End Set
        Get
            ' Val reads the leading number of the text, with "." as the decimal point, and stops
            ' at the first other character. So "12.5x" gives 12.5, "1,200" gives 1 and "" gives 0.
            ' The resulting Double is then converted to Decimal on return.
            Return Val(get_Item("MiscAmt"))
        End Get
    End Property

    Public Property Amt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Amt", Value)
        End Set
        Get
            Return Val(get_Item("Amt"))
        End Get
    End Property

    Public Property INVMark() As String
        Set(ByVal Value As String)
            set_Item("INVMark", Value)
        End Set
        Get
            Return get_Item("INVMark")
        End Get
    End Property

    ''' <summary>
    ''' PayedAmt is read the same way as Amt, so an unset or non-numeric column reads as 0 instead
    ''' of raising an error.
    ''' </summary>
    Public Property PayedAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("PayedAmt", Value)
        End Set
        Get
            Return Val(get_Item("PayedAmt"))
        End Get
    End Property

    Public Property ClearMark() As String
        Set(ByVal Value As String)
            set_Item("ClearMark", Value)
        End Set
        Get
            Return get_Item("ClearMark")
        End Get
    End Property

    Public Property Status() As String
        Set(ByVal Value As String)
            set_Item("Status", Value)
        End Set
        Get
            Return get_Item("Status")
        End Get
    End Property

    Public Property POSID() As String
        Set(ByVal Value As String)
            set_Item("POSID", Value)
        End Set
        Get
            Return get_Item("POSID")
        End Get
    End Property

    Public Property UpdUserID() As String
        Set(ByVal Value As String)
            set_Item("UpdUserID", Value)
        End Set
        Get
            Return get_Item("UpdUserID")
        End Get
    End Property

    Public Property StoreID() As String
        Set(ByVal Value As String)
            set_Item("StoreID", Value)
        End Set
        Get
            Return get_Item("StoreID")
        End Get
    End Property

End Class

''' <summary>
''' PO_I follows the same pattern as PO_H with its own key text "PO_I". Its SourceID, OrderType,
''' OrderNo, OrderDate and StoreID use the same column names as in PO_H.
''' </summary>
Public Class PO_I
    Inherits FitsData

    ''' <summary>
    ''' As in PO_H, all three constructors must pass the same key text.
    ''' </summary>
    Public Sub New()    '建構函式
        MyBase.new("PO_I")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("PO_I", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("PO_I", pRS)
    End Sub

    Public Property SourceID() As String
        Set(ByVal Value As String)
            set_Item("SourceID", Value)
        End Set
        Get
            Return get_Item("SourceID")
        End Get
    End Property

    Public Property OrderType() As String
        Set(ByVal Value As String)
            set_Item("OrderType", Value)
        End Set
        Get
            Return get_Item("OrderType")
        End Get
    End Property

    Public Property OrderNo() As String
        Set(ByVal Value As String)
            set_Item("OrderNo", Value)
        End Set
        Get
            Return get_Item("OrderNo")
        End Get
    End Property

    Public Property OrderDate() As String
        Set(ByVal Value As String)
            set_Item("OrderDate", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("OrderDate")
            ' This follows the same date rule as PO_H.OrderDate. Both blank and invalid text read
            ' as "", so a caller cannot tell a missing date from an invalid one here, but
            ' GetOrderDate can.
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetOrderDate() As String
        Return get_Item("OrderDate")
    End Function

    Public Property AreaCode() As String
        Set(ByVal Value As String)
            set_Item("AreaCode", Value)
        End Set
        Get
            Return get_Item("AreaCode")
        End Get
    End Property

    Public Property ShipDate() As String
        Set(ByVal Value As String)
            set_Item("ShipDate", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("ShipDate")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetShipDate() As String
        Return get_Item("ShipDate")
    End Function

    Public Property ShipTime() As String
        Set(ByVal Value As String)
            set_Item("ShipTime", Value)
        End Set
        Get
            Return get_Item("ShipTime")
        End Get
    End Property

    Public Property PayType() As String
        Set(ByVal Value As String)
            set_Item("PayType", Value)
        End Set
        Get
            Return get_Item("PayType")
        End Get
    End Property

    ''' <summary>
    ''' Long properties take Val's Double and convert it on return. Any fraction is rounded to the
    ''' nearest whole number, with halves going to the even side, so "2.5" reads as 2 and "3.5" as
    ''' 4. A number beyond the Long range raises an overflow error.
    ''' </summary>
    Public Property ListNo() As Long
        Set(ByVal Value As Long)
            set_Item("ListNo", Value)
        End Set
        Get
            Return Val(get_Item("ListNo"))
        End Get
    End Property

    Public Property TypeNo() As Long
        Set(ByVal Value As Long)
            set_Item("TypeNo", Value)
        End Set
        Get
            Return Val(get_Item("TypeNo"))
        End Get
    End Property

    Public Property TypeName() As String
        Set(ByVal Value As String)
            set_Item("TypeName", Value)
        End Set
        Get
            Return get_Item("TypeName")
        End Get
    End Property

    Public Property ItemName() As String
        Set(ByVal Value As String)
            set_Item("ItemName", Value)
        End Set
        Get
            Return get_Item("ItemName")
        End Get
    End Property

    ''' <summary>
    ''' Price reads as a Decimal through Val. The PriceType and PriceCap columns next to it are
    ''' plain text and are not parsed.
    ''' </summary>
    Public Property Price() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Price", Value)
        End Set
        Get
            Return Val(get_Item("Price"))
        End Get
    End Property

    Public Property PriceType() As String
        Set(ByVal Value As String)
            set_Item("PriceType", Value)
        End Set
        Get
            Return get_Item("PriceType")
        End Get
    End Property

    Public Property PriceCap() As String
        Set(ByVal Value As String)
            set_Item("PriceCap", Value)
        End Set
        Get
            Return get_Item("PriceCap")
        End Get
    End Property

    ''' <summary>
    ''' Qty is read the same way as ListNo, so a fractional quantity in the column is rounded, not
    ''' truncated.
    ''' </summary>
    Public Property Qty() As Long
        Set(ByVal Value As Long)
            set_Item("Qty", Value)
        End Set
        Get
            Return Val(get_Item("Qty"))
        End Get
    End Property

    ''' <summary>
    ''' Amt is stored on its own, and nothing here derives it from Price and Qty. Callers must keep
    ''' the three consistent.
    ''' </summary>
    Public Property Amt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Amt", Value)
        End Set
        Get
            Return Val(get_Item("Amt"))
        End Get
    End Property

    Public Property KPType() As String
        Set(ByVal Value As String)
            set_Item("KPType", Value)
        End Set
        Get
            Return get_Item("KPType")
        End Get
    End Property

    Public Property ItemType() As String
        Set(ByVal Value As String)
            set_Item("ItemType", Value)
        End Set
        Get
            Return get_Item("ItemType")
        End Get
    End Property

    Public Property ItemCode() As String
        Set(ByVal Value As String)
            set_Item("ItemCode", Value)
        End Set
        Get
            Return get_Item("ItemCode")
        End Get
    End Property

    Public Property DelMark() As String
        Set(ByVal Value As String)
            set_Item("DelMark", Value)
        End Set
        Get
            Return get_Item("DelMark")
        End Get
    End Property

    Public Property POSID() As String
        Set(ByVal Value As String)
            set_Item("POSID", Value)
        End Set
        Get
            Return get_Item("POSID")
        End Get
    End Property

    Public Property UpdUserID() As String
        Set(ByVal Value As String)
            set_Item("UpdUserID", Value)
        End Set
        Get
            Return get_Item("UpdUserID")
        End Get
    End Property

    Public Property StoreID() As String
        Set(ByVal Value As String)
            set_Item("StoreID", Value)
        End Set
        Get
            Return get_Item("StoreID")
        End Get
    End Property

End Class
