''' <summary>
''' One invoice row: the invoice number issued for a check, its amount and how it was paid.
''' A check printed over several invoice pages has one row for each page.
''' </summary>
Public Class INVOICE
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("INVOICE")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("INVOICE", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("INVOICE", pRS)
    End Sub

    ''' <summary>
    ''' The invoice number as printed: two letters and eight digits.
    ''' </summary>
    Public Property InvNo() As String
        Set(ByVal Value As String)
            set_Item("InvNo", Value)
        End Set
        Get
            Return get_Item("InvNo")
        End Get
    End Property

    ''' <summary>
    ''' The month of the invoice as 'yyyyMM' text.
    ''' </summary>
    Public Property InvMonth() As String
        Set(ByVal Value As String)
            set_Item("InvMonth", Value)
        End Set
        Get
            Return get_Item("InvMonth")
        End Get
    End Property

    ''' <summary>
    ''' Reading gives the stored value reformatted with gCalendar, or an empty string when nothing
    ''' is stored or the text is not a recognisable date. Writing stores the value as given.
    ''' </summary>
    Public Property InvDate() As String
        Set(ByVal Value As String)
            set_Item("InvDate", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("InvDate")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Property InvType() As String
        Set(ByVal Value As String)
            set_Item("InvType", Value)
        End Set
        Get
            Return get_Item("InvType")
        End Get
    End Property

    ''' <summary>
    ''' The buyer's business number; empty for a private buyer.
    ''' </summary>
    Public Property BNo() As String
        Set(ByVal Value As String)
            set_Item("BNo", Value)
        End Set
        Get
            Return get_Item("BNo")
        End Get
    End Property

    Public Property CheckNo() As String
        Set(ByVal Value As String)
            set_Item("CheckNo", Value)
        End Set
        Get
            Return get_Item("CheckNo")
        End Get
    End Property

    ''' <summary>
    ''' The service charge on the invoice. A blank column reads as 0, as for InvAmt.
    ''' </summary>
    Public Property SCharge() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("SCharge", Value)
        End Set
        Get
            ' Val reads through a Double, so digits beyond about 15 significant figures are lost.
            Return Val(get_Item("SCharge"))
        End Get
    End Property

    ''' <summary>
    ''' Stored as given, so it may differ from the check's amount: the parts paid by pay types
    ''' that take no invoice are left out by the caller.
    ''' </summary>
    Public Property InvAmt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("InvAmt", Value)
        End Set
        Get
            Return Val(get_Item("InvAmt"))
        End Get
    End Property

    Public Property CardType() As String
        Set(ByVal Value As String)
            set_Item("CardType", Value)
        End Set
        Get
            Return get_Item("CardType")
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
