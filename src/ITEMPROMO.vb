''' <summary>
''' One item promotion row: a special price or a discount rate for a menu item, valid between
''' PDateB and PDateE and, when both times are set, between PTimeB and PTimeE. CustType picks
''' the customer tier it applies to.
''' </summary>
Public Class ITEMPROMO
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("ITEMPROMO")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("ITEMPROMO", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("ITEMPROMO", pRS)
    End Sub

    ''' <summary>
    ''' The first valid day. The column holds 'yyyy/MM/dd' text, compared as text, and the form
    ''' stores "0000/00/00" for no start. Reading gives the stored value reformatted with
    ''' gCalendar, or an empty string when nothing is stored or the text is not a recognisable
    ''' date, so the placeholders read as empty. Writing stores the text as given.
    ''' </summary>
    Public Property PDateB() As String
        Set(ByVal Value As String)
            set_Item("PDateB", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("PDateB")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    ''' <summary>
    ''' The last valid day; same rules as PDateB.
    ''' </summary>
    Public Property PDateE() As String
        Set(ByVal Value As String)
            set_Item("PDateE", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("PDateE")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    ''' <summary>
    ''' Times of day as text, compared as text with the order time. Both empty means all day.
    ''' </summary>
    Public Property PTimeB() As String
        Set(ByVal Value As String)
            set_Item("PTimeB", Value)
        End Set
        Get
            Return get_Item("PTimeB")
        End Get
    End Property

    Public Property PTimeE() As String
        Set(ByVal Value As String)
            set_Item("PTimeE", Value)
        End Set
        Get
            Return get_Item("PTimeE")
        End Get
    End Property

    Public Property CustType() As String
        Set(ByVal Value As String)
            set_Item("CustType", Value)
        End Set
        Get
            Return get_Item("CustType")
        End Get
    End Property

    ''' <summary>
    ''' Text, like PO_H.Discount, because the form fills it straight from a text box that may be
    ''' blank: only one of SpecialPrice and DiscountRate is entered. A blank value is left to the
    ''' column's default 0. A row read from the table gives the stored number as text with the
    ''' column's four decimals (e.g. "199.0000"), which the callers compare and multiply as a
    ''' number.
    ''' </summary>
    Public Property SpecialPrice() As String
        Set(ByVal Value As String)
            set_Item("SpecialPrice", Value)
        End Set
        Get
            Return get_Item("SpecialPrice")
        End Get
    End Property

    ''' <summary>
    ''' A percentage of the price: 80 means 80%. Text for the same reason as SpecialPrice.
    ''' </summary>
    Public Property DiscountRate() As String
        Set(ByVal Value As String)
            set_Item("DiscountRate", Value)
        End Set
        Get
            Return get_Item("DiscountRate")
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

    Public Property ItemName() As String
        Set(ByVal Value As String)
            set_Item("ItemName", Value)
        End Set
        Get
            Return get_Item("ItemName")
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

End Class
