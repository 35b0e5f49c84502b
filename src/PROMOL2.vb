''' <summary>
''' Wraps a PROMOL2 record. It inherits from FitsData and exposes each column as a typed property.
''' Every getter and setter goes through the base class's Item indexer keyed by column name, so the
''' properties keep no state of their own. Text columns pass straight through, while PriceCode and
''' MatchQty are parsed to Decimal on read and written back as strings. The three constructors
''' differ only in what they hand the base along with the table name: nothing, a connection, or a
''' record set.
''' </summary>
Public Class PROMOL2
    Inherits FitsData
    Public Sub New()
        MyBase.New("PROMOL2")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("PROMOL2", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("PROMOL2", pRS)
    End Sub

    Public Property PromoName() As String
        Get
            PromoName = Me.Item("PromoName")
        End Get
        Set(ByVal value As String)
            Me.Item("PromoName") = value
        End Set
    End Property
    ''' <summary>
    ''' PDateB and PDateE stay raw strings; nothing here parses them or checks that the begin date
    ''' precedes the end date.
    ''' </summary>
    Public Property PDateB() As String
        Get
            Dim S As String = Me.Item("PDateB")
            PDateB = Me.Item("PDateB")
        End Get
        Set(ByVal value As String)
            Me.Item("PDateB") = value
        End Set
    End Property
    Public Property PDateE() As String
        Get
            Dim S As String = Me.Item("PDateE")
            PDateE = Me.Item("PDateE")
        End Get
        Set(ByVal value As String)
            Me.Item("PDateE") = value
        End Set
    End Property
    Public Property AvailTime() As String
        Get
            AvailTime = Me.Item("AvailTime")
        End Get
        Set(ByVal value As String)
            Me.Item("AvailTime") = value
        End Set
    End Property
    Public Property CheckItem() As String
        Get
            CheckItem = Me.Item("CheckItem")
        End Get
        Set(ByVal value As String)
            Me.Item("CheckItem") = value
        End Set
    End Property
    Public Property CheckGroup() As String
        Get
            CheckGroup = Me.Item("CheckGroup")
        End Get
        Set(ByVal value As String)
            Me.Item("CheckGroup") = value
        End Set
    End Property
    Public Property PromoType() As String
        Get
            PromoType = Me.Item("PromoType")
        End Get
        Set(ByVal value As String)
            Me.Item("PromoType") = value
        End Set
    End Property
    ''' <summary>
    ''' Val reads only the leading numeric part of the stored text, so an empty or non-numeric value
    ''' yields 0 and "12abc" yields 12, where CDec on the raw text would throw.
    ''' </summary>
    Public Property PriceCode() As Decimal
        Get
            PriceCode = CDec(Val(Me.Item("PriceCode")))
        End Get
        Set(ByVal value As Decimal)
            ' Written as the Decimal's string form, so the next read goes back through Val.
            Me.Item("PriceCode") = CStr(value)
        End Set
    End Property
    Public Property MatchItem() As String
        Get
            MatchItem = Me.Item("MatchItem")
        End Get
        Set(ByVal value As String)
            Me.Item("MatchItem") = value
        End Set
    End Property
    Public Property MatchGroup() As String
        Get
            MatchGroup = Me.Item("MatchGroup")
        End Get
        Set(ByVal value As String)
            Me.Item("MatchGroup") = value
        End Set
    End Property
    ''' <summary>
    ''' A second item/group pair beside MatchItem and MatchGroup; this class sets no rule on how the
    ''' two pairs combine.
    ''' </summary>
    Public Property MatchItem2() As String
        Get
            MatchItem2 = Me.Item("MatchItem2")
        End Get
        Set(ByVal value As String)
            Me.Item("MatchItem2") = value
        End Set
    End Property
    Public Property MatchGroup2() As String
        Get
            MatchGroup2 = Me.Item("MatchGroup2")
        End Get
        Set(ByVal value As String)
            Me.Item("MatchGroup2") = value
        End Set
    End Property
    ''' <summary>
    ''' Parsed the same way as PriceCode, so a blank MatchQty reads as 0 instead of failing.
    ''' </summary>
    Public Property MatchQty() As Decimal
        Get
            MatchQty = CDec(Val(Me.Item("MatchQty")))
        End Get
        Set(ByVal value As Decimal)
            Me.Item("MatchQty") = CStr(value)
        End Set
    End Property
    Public Property StoreID() As String
        Get
            StoreID = Me.Item("StoreID")
        End Get
        Set(ByVal value As String)
            Me.Item("StoreID") = value
        End Set
    End Property

End Class
