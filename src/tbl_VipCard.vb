''' <summary>
''' Two record wrappers over FitsData: VCardLog holds card, transaction, amount, point, reference
''' and POS columns, and VIPPointI holds VIPNo, VIPName, ItemType, TransDate and Point. Each
''' property writes through set_Item and reads through get_Item under its column name, and numeric
''' properties are parsed with Val, so blank text reads as 0. TxnDate and TransDate read back
''' reformatted with gCalendar, or as "" when the text is blank or not a date, while GetTxnDate and
''' GetTransDate return the stored text.
''' </summary>
Public Class VCardLog
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("VCardLog")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("VCardLog", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("VCardLog", pRS)
    End Sub

    Public Property TxnDept() As String
        Set(ByVal value As String)
            set_Item("TxnDept", value)
        End Set
        Get
            Return get_Item("TxnDept")
        End Get
    End Property

    Public Property TxnType() As String
        Set(ByVal value As String)
            set_Item("TxnType", value)
        End Set
        Get
            Return get_Item("TxnType")
        End Get
    End Property

    Public Property CardNo() As String
        Set(ByVal value As String)
            set_Item("CardNo", value)
        End Set
        Get
            Return get_Item("CardNo")
        End Get
    End Property

    Public Property TxnDate() As String
        Set(ByVal value As String)
            set_Item("TxnDate", value)
        End Set
        Get
            Dim sTmp As String = get_Item("TxnDate")
            ' The blank check comes first, so empty text never reaches IsDate or CVDate.
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetTxnDate() As String
        Return get_Item("TxnDate")
    End Function

    Public Property TxnAmt() As Decimal
        Set(ByVal value As Decimal)
            set_Item("TxnAmt", value)
        End Set
        Get
            ' Val stops at a thousands separator, so a stored "1,500" reads as 1, not 1500.
            Return Val(get_Item("TxnAmt"))
        End Get
    End Property

    Public Property TxnPoint() As Long
        Set(ByVal value As Long)
            set_Item("TxnPoint", value)
        End Set
        Get
            ' The Double from Val is rounded to a Long with halves going to the even side: "3.5"
            ' reads as 4, "2.5" as 2, and non-numeric text as 0.
            Return Val(get_Item("TxnPoint"))
        End Get
    End Property

    Public Property RefCheckNo() As String
        Set(ByVal value As String)
            set_Item("RefCheckNo", value)
        End Set
        Get
            Return get_Item("RefCheckNo")
        End Get
    End Property

    Public Property POSID() As String
        Set(ByVal value As String)
            set_Item("POSID", value)
        End Set
        Get
            Return get_Item("POSID")
        End Get
    End Property

End Class

Public Class VIPPointI
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("VIPPointI")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("VIPPointI", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("VIPPointI", pRS)
    End Sub

    Public Property VIPNo() As String
        Set(ByVal value As String)
            set_Item("VIPNo", value)
        End Set
        Get
            Return get_Item("VIPNo")
        End Get
    End Property


    Public Property VIPName() As String
        Set(ByVal value As String)
            set_Item("VIPName", value)
        End Set
        Get
            Return get_Item("VIPName")
        End Get
    End Property

    Public Property ItemType() As String
        Set(ByVal value As String)
            set_Item("ItemType", value)
        End Set
        Get
            Return get_Item("ItemType")
        End Get
    End Property

    Public Property TransDate() As String
        Set(ByVal value As String)
            set_Item("TransDate", value)
        End Set
        Get
            Dim sTmp As String = get_Item("TransDate")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetTransDate() As String
        Return get_Item("TransDate")
    End Function

    Public Property Point() As Long
        Set(ByVal value As Long)
            set_Item("Point", value)
        End Set
        Get
            ' Point is read the same way as VCardLog.TxnPoint, and Val keeps a leading minus sign,
            ' so "-20" reads as -20.
            Return Val(get_Item("Point"))
        End Get
    End Property

End Class
