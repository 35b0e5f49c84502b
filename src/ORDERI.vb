''' <summary>
''' One order line. It repeats the header's OrderPID, OrderDate, TblName and TblSeq, and nothing
''' in this class keeps them in step with ORDERH. RefCheckNo ties the line to its check.
''' </summary>
Public Class ORDERI
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("ORDERI")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("ORDERI", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("ORDERI", pRS)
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
    ''' Same date rules as ORDERH: blank or unrecognised text reads as empty, and anything else
    ''' reads reformatted with gCalendar.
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
    ''' The time the line was ordered, as 'HH:mm:ss' text. Lines saved in one batch share it, and
    ''' the kitchen and order slips use it to find that batch.
    ''' </summary>
    Public Property OrderTime() As String
        Set(ByVal Value As String)
            set_Item("OrderTime", Value)
        End Set
        Get
            Return get_Item("OrderTime")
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
            ' Val's Double is narrowed to Integer and a blank column reads as 0. ListNo and TypeNo
            ' read the same way.
            Return Val(get_Item("TblSeq"))
        End Get
    End Property

    Public Property ListNo() As Integer
        Set(ByVal Value As Integer)
            set_Item("ListNo", Value)
        End Set
        Get
            Return Val(get_Item("ListNo"))
        End Get
    End Property

    Public Property TypeNo() As Integer
        Set(ByVal Value As Integer)
            set_Item("TypeNo", Value)
        End Set
        Get
            Return Val(get_Item("TypeNo"))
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

    Public Property ItemType() As String
        Set(ByVal Value As String)
            set_Item("ItemType", Value)
        End Set
        Get
            Return get_Item("ItemType")
        End Get
    End Property

    Public Property Price() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Price", Value)
        End Set
        Get
            ' Val reads through a Double, so digits beyond about 15 significant figures are lost.
            ' Qty and Amt read the same way.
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
    ''' A Decimal, so split and weighed quantities keep their fraction. Negative on lines that
    ''' reverse an earlier sale.
    ''' </summary>
    Public Property Qty() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Qty", Value)
        End Set
        Get
            Return Val(get_Item("Qty"))
        End Get
    End Property

    ''' <summary>
    ''' Stored as given. This class does not work it out from Price and Qty.
    ''' </summary>
    Public Property Amt() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("Amt", Value)
        End Set
        Get
            Return Val(get_Item("Amt"))
        End Get
    End Property

    Public Property KPort() As String
        Set(ByVal Value As String)
            set_Item("KPort", Value)
        End Set
        Get
            Return get_Item("KPort")
        End Get
    End Property

    Public Property KPMark() As String
        Set(ByVal Value As String)
            set_Item("KPMark", Value)
        End Set
        Get
            Return get_Item("KPMark")
        End Get
    End Property

    Public Property KSMark() As String
        Set(ByVal Value As String)
            set_Item("KSMark", Value)
        End Set
        Get
            Return get_Item("KSMark")
        End Get
    End Property

    Public Property RefKPType() As String
        Set(ByVal Value As String)
            set_Item("RefKPType", Value)
        End Set
        Get
            Return get_Item("RefKPType")
        End Get
    End Property

    Public Property RefCheckNo() As String
        Set(ByVal Value As String)
            set_Item("RefCheckNo", Value)
        End Set
        Get
            Return get_Item("RefCheckNo")
        End Get
    End Property

    Public Property ServType() As String
        Set(ByVal Value As String)
            set_Item("ServType", Value)
        End Set
        Get
            Return get_Item("ServType")
        End Get
    End Property

    ''' <summary>
    ''' Text, never parsed here. The callers keep the deleted quantity in it and convert it
    ''' themselves; empty means nothing of the line is deleted.
    ''' </summary>
    Public Property DelMark() As String
        Set(ByVal Value As String)
            set_Item("DelMark", Value)
        End Set
        Get
            Return get_Item("DelMark")
        End Get
    End Property

    Public Property OrderUserID() As String
        Set(ByVal Value As String)
            set_Item("OrderUserID", Value)
        End Set
        Get
            Return get_Item("OrderUserID")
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
    ''' When the line was first written. It reads back as stored, time included, and is not
    ''' reformatted. AddNew stamps it with the current time only when it is empty.
    ''' </summary>
    Public Property FileDate() As String
        Set(ByVal Value As String)
            set_Item("FileDate", Value)
        End Set
        Get
            Return get_Item("FileDate")
        End Get
    End Property

    ''' <summary>
    ''' When the line was last updated; read as stored, like FileDate. Update stamps it.
    ''' </summary>
    Public Property UpdDate() As String
        Set(ByVal Value As String)
            set_Item("UpdDate", Value)
        End Set
        Get
            Return get_Item("UpdDate")
        End Get
    End Property

    ''' <summary>
    ''' Adds the line as a new row keeping everything it carries, FileDate and UpdDate included,
    ''' so a line moved to another order by a split keeps its original order time. Only an
    ''' empty FileDate is stamped with the current time. RNo is never copied: the new row gets
    ''' its own, read back into RNo. False when the insert fails.
    ''' </summary>
    Public Function AddNew_KA(ByVal pCnt As FitsConnection) As Boolean
        ' FitsData.AddNew already inserts every set column and stamps FileDate only when it is
        ' empty, which is what keeping the line's values needs.
        AddNew_KA = AddNew(pCnt)
    End Function

    ''' <summary>
    ''' Copies every column value of this line into pItem, except RNo: the copy is a new line
    ''' that has no row yet. Values already set on pItem for other columns are left as they are.
    ''' </summary>
    Public Sub CopyItem(ByVal pItem As ORDERI)
        For Each lsName As String In moNames
            If UCase(lsName) = "RNO" Then Continue For
            pItem.set_Item(lsName, get_Item(lsName))
        Next
    End Sub

End Class
