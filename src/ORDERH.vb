''' <summary>
''' One order header row: a table's order, keyed by OrderPID (table name, a dash and the table
''' sequence). OPDate stays empty while the order is open. Text columns pass through unchanged,
''' date columns are reformatted when read, and numeric columns are parsed from their stored
''' value when read.
''' </summary>
Public Class ORDERH
    Inherits FitsData

    ''' <summary>
    ''' All three constructors pass the same table name, so a row built empty, on a connection or
    ''' from a result set refers to the same table.
    ''' </summary>
    Public Sub New()    '建構函式
        MyBase.new("ORDERH")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("ORDERH", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("ORDERH", pRS)
    End Sub

    Public Property OrderPID() As String
        Set(ByVal Value As String)
            set_Item("OrderPID", Value)
        End Set
        Get
            Return get_Item("OrderPID")
        End Get
    End Property

    ''' <summary>
    ''' Reading gives the stored value reformatted with gCalendar, or an empty string when nothing
    ''' is stored or the text is not a recognisable date. Writing stores the value as given.
    ''' </summary>
    Public Property OrderDate() As String
        Set(ByVal Value As String)
            set_Item("OrderDate", Value)
        End Set
        Get
            Dim sTmp As String = get_Item("OrderDate")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    ''' <summary>
    ''' The business date on which the order was closed. Empty while the order is open, and then
    ''' AddNew leaves the column Null. Same read rules as OrderDate.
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

    Public Property AreaNo() As Integer
        Set(ByVal Value As Integer)
            set_Item("AreaNo", Value)
        End Set
        Get
            ' Val's Double is narrowed to Integer: halves round to even and a blank column reads
            ' as 0. TblNo, TblSeq and CustTotal read the same way.
            Return Val(get_Item("AreaNo"))
        End Get
    End Property

    Public Property TblNo() As Integer
        Set(ByVal Value As Integer)
            set_Item("TblNo", Value)
        End Set
        Get
            Return Val(get_Item("TblNo"))
        End Get
    End Property

    Public Property TblName() As String
        Set(ByVal Value As String)
            set_Item("TblName", Value)
        End Set
        Get
            Return get_Item("TblName")
        End Get
    End Property

    Public Property TblSeq() As Integer
        Set(ByVal Value As Integer)
            set_Item("TblSeq", Value)
        End Set
        Get
            Return Val(get_Item("TblSeq"))
        End Get
    End Property

    Public Property CustTotal() As Integer
        Set(ByVal Value As Integer)
            set_Item("CustTotal", Value)
        End Set
        Get
            Return Val(get_Item("CustTotal"))
        End Get
    End Property

    ''' <summary>
    ''' The four guest counts by kind. Nothing here checks that they add up to CustTotal.
    ''' </summary>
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
    ''' Stored as given. This class does not add it up from the order's ORDERI lines.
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

    ''' <summary>
    ''' The check number once a bill has been printed for the order; empty before that.
    ''' </summary>
    Public Property CheckNo() As String
        Set(ByVal Value As String)
            set_Item("CheckNo", Value)
        End Set
        Get
            Return get_Item("CheckNo")
        End Get
    End Property

    ''' <summary>
    ''' The bill time as 'HH:mm' text; empty while the order is not billed.
    ''' </summary>
    Public Property BillTime() As String
        Set(ByVal Value As String)
            set_Item("BillTime", Value)
        End Set
        Get
            Return get_Item("BillTime")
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

    ''' <summary>
    ''' When the row was written, which the forms show as the seating time. Unlike the date
    ''' columns it reads back as stored, time included, and is not reformatted with gCalendar.
    ''' AddNew stamps it with the current time only when it is empty, so a value read from
    ''' another row is kept.
    ''' </summary>
    Public Property FileDate() As String
        Set(ByVal Value As String)
            set_Item("FileDate", Value)
        End Set
        Get
            Return get_Item("FileDate")
        End Get
    End Property

End Class
