''' <summary>
''' One check (bill) row. OPDate stays empty while the check belongs to the open business day.
''' The amount columns are stored as given: nothing here checks that CheckAmt equals OrderAmt
''' plus Tax and Service less Discount, or that the payments add up to it.
''' </summary>
Public Class OCHECK
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("OCHECK")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("OCHECK", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("OCHECK", pRS)
    End Sub

    Public Property CheckNo() As String
        Set(ByVal Value As String)
            set_Item("CheckNo", Value)
        End Set
        Get
            Return get_Item("CheckNo")
        End Get
    End Property

    ''' <summary>
    ''' Reading gives the stored value reformatted with gCalendar, or an empty string when nothing
    ''' is stored or the text is not a recognisable date. Writing stores the value as given.
    ''' </summary>
    Public Property CheckDate() As String
        Set(ByVal Value As String)
            set_Item("CheckDate", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("CheckDate")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    ''' <summary>
    ''' The business date the check was closed under. Left empty (Null in the table) for a check
    ''' of the open day; a back-dated check sets it at once. Same read rules as CheckDate.
    ''' </summary>
    Public Property OPDate() As String
        Set(ByVal Value As String)
            set_Item("OPDate", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("OPDate")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    ''' <summary>
    ''' The time paid, as 'HH:mm' text. Empty while the check is printed but not yet paid.
    ''' </summary>
    Public Property BillTime() As String
        Set(ByVal Value As String)
            set_Item("BillTime", Value)
        End Set
        Get
            Return get_Item("BillTime")
        End Get
    End Property

    Public Property ShiftID() As String
        Set(ByVal Value As String)
            set_Item("ShiftID", Value)
        End Set
        Get
            Return get_Item("ShiftID")
        End Get
    End Property

    Public Property ShiftName() As String
        Set(ByVal Value As String)
            set_Item("ShiftName", Value)
        End Set
        Get
            Return get_Item("ShiftName")
        End Get
    End Property

    Public Property CustTotal() As Integer
        Set(ByVal Value As Integer)
            set_Item("CustTotal", Value)
        End Set
        Get
            ' Val's Double is narrowed to Integer and a blank column reads as 0.
            Return Val(get_Item("CustTotal"))
        End Get
    End Property

    Public Property CustCount01() As Long
        Set(ByVal Value As Long)
            set_Item("CustCount01", Value)
        End Set
        Get
            Return Val(get_Item("CustCount01"))
        End Get
    End Property

    Public Property CustCount02() As Long
        Set(ByVal Value As Long)
            set_Item("CustCount02", Value)
        End Set
        Get
            Return Val(get_Item("CustCount02"))
        End Get
    End Property

    Public Property CustCount03() As Long
        Set(ByVal Value As Long)
            set_Item("CustCount03", Value)
        End Set
        Get
            Return Val(get_Item("CustCount03"))
        End Get
    End Property

    Public Property CustCount04() As Long
        Set(ByVal Value As Long)
            set_Item("CustCount04", Value)
        End Set
        Get
            Return Val(get_Item("CustCount04"))
        End Get
    End Property

    ''' <summary>
    ''' The order total before service, tax and discount. A blank column reads as 0, so it cannot
    ''' be told apart from a stored zero; the same holds for every amount below.
    ''' </summary>
    Public Property OrderAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("OrderAmt", Value)
        End Set
        Get
            ' Val reads through a Double, so digits beyond about 15 significant figures are lost.
            Return Val(get_Item("OrderAmt"))
        End Get
    End Property

    Public Property Service() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Service", Value)
        End Set
        Get
            Return Val(get_Item("Service"))
        End Get
    End Property

    ''' <summary>
    ''' Stored as a positive amount that is taken off the order.
    ''' </summary>
    Public Property Discount() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Discount", Value)
        End Set
        Get
            Return Val(get_Item("Discount"))
        End Get
    End Property

    Public Property Tax() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Tax", Value)
        End Set
        Get
            Return Val(get_Item("Tax"))
        End Get
    End Property

    ''' <summary>
    ''' The amount due on the check.
    ''' </summary>
    Public Property CheckAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("CheckAmt", Value)
        End Set
        Get
            Return Val(get_Item("CheckAmt"))
        End Get
    End Property

    ''' <summary>
    ''' The part paid in cash. PayAmt1 to PayAmt4 hold the parts paid by pay types 1 to 4, and
    ''' PayType names the pay type used: "" for cash alone, "X" for several.
    ''' </summary>
    Public Property CashAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("CashAmt", Value)
        End Set
        Get
            Return Val(get_Item("CashAmt"))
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

    Public Property PayAmt1() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("PayAmt1", Value)
        End Set
        Get
            Return Val(get_Item("PayAmt1"))
        End Get
    End Property

    Public Property PayAmt2() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("PayAmt2", Value)
        End Set
        Get
            Return Val(get_Item("PayAmt2"))
        End Get
    End Property

    Public Property PayAmt3() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("PayAmt3", Value)
        End Set
        Get
            Return Val(get_Item("PayAmt3"))
        End Get
    End Property

    Public Property PayAmt4() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("PayAmt4", Value)
        End Set
        Get
            Return Val(get_Item("PayAmt4"))
        End Get
    End Property

    Public Property VIPNO() As String
        Set(ByVal Value As String)
            set_Item("VIPNO", Value)
        End Set
        Get
            Return get_Item("VIPNO")
        End Get
    End Property

    ''' <summary>
    ''' The buyer's number for the invoice, or a card number the terminal returned.
    ''' </summary>
    Public Property CustNo() As String
        Set(ByVal Value As String)
            set_Item("CustNo", Value)
        End Set
        Get
            Return get_Item("CustNo")
        End Get
    End Property

    Public Property ServID() As String
        Set(ByVal Value As String)
            set_Item("ServID", Value)
        End Set
        Get
            Return get_Item("ServID")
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

    Public Property StoreID() As String
        Set(ByVal Value As String)
            set_Item("StoreID", Value)
        End Set
        Get
            Return get_Item("StoreID")
        End Get
    End Property

End Class
