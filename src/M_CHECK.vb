''' <summary>
''' One business day's sales totals, one row per OPDate. The amounts are stored as given:
''' nothing here adds them up from that day's OCHECK rows.
''' </summary>
Public Class M_CHECK
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("M_CHECK")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("M_CHECK", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("M_CHECK", pRS)
    End Sub

    ''' <summary>
    ''' Reading gives the stored value reformatted with gCalendar, or an empty string when nothing
    ''' is stored or the text is not a recognisable date. Writing stores the value as given.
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

    Public Property CustTotal() As Integer
        Set(ByVal Value As Integer)
            set_Item("CustTotal", Value)
        End Set
        Get
            ' Val's Double is narrowed to Integer and a blank column reads as 0.
            Return Val(get_Item("CustTotal"))
        End Get
    End Property

    ''' <summary>
    ''' A blank column reads as 0, so it cannot be told apart from a stored zero; the same holds
    ''' for every amount below.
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

    Public Property Tax() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Tax", Value)
        End Set
        Get
            Return Val(get_Item("Tax"))
        End Get
    End Property

    Public Property Discount() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Discount", Value)
        End Set
        Get
            Return Val(get_Item("Discount"))
        End Get
    End Property

    Public Property CheckAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("CheckAmt", Value)
        End Set
        Get
            Return Val(get_Item("CheckAmt"))
        End Get
    End Property

    Public Property CashAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("CashAmt", Value)
        End Set
        Get
            Return Val(get_Item("CashAmt"))
        End Get
    End Property

    ''' <summary>
    ''' CardAmt, SignAmt, PPayAmt and OtherAmt hold the day's totals of the check pay slots 1, 2, 3
    ''' and 4 (OCHECK.PayAmt1 to PayAmt4).
    ''' </summary>
    Public Property CardAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("CardAmt", Value)
        End Set
        Get
            Return Val(get_Item("CardAmt"))
        End Get
    End Property

    Public Property SignAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("SignAmt", Value)
        End Set
        Get
            Return Val(get_Item("SignAmt"))
        End Get
    End Property

    Public Property PPayAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("PPayAmt", Value)
        End Set
        Get
            Return Val(get_Item("PPayAmt"))
        End Get
    End Property

    Public Property OtherAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("OtherAmt", Value)
        End Set
        Get
            Return Val(get_Item("OtherAmt"))
        End Get
    End Property

End Class
