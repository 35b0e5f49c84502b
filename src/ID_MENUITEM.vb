''' <summary>
''' One entry of a menu: the program at position ItemNo of menu MenuNo.
''' </summary>
Public Class ID_MENUITEM
    Inherits FitsData

    ''' <summary>
    ''' Each constructor passes the table name ID_MENUITEM to FitsData, plus a connection or
    ''' recordset where given.
    ''' </summary>
    Public Sub New()    '建構函式
        MyBase.new("ID_MENUITEM")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("ID_MENUITEM", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("ID_MENUITEM", pRS)
    End Sub

    Public Property APID() As String
        Set(ByVal value As String)
            set_Item("APID", value)
        End Set
        Get
            Return get_Item("APID")
        End Get
    End Property

    Public Property MenuNo() As Integer
        Set(ByVal value As Integer)
            set_Item("MenuNo", value)
        End Set
        Get
            ' Val accepts either a number or numeric text here: 3 and "3" both give 3, and an
            ' empty value gives 0.
            Return Val(get_Item("MenuNo"))
        End Get
    End Property

    Public Property ItemNo() As Integer
        Set(ByVal value As Integer)
            set_Item("ItemNo", value)
        End Set
        Get
            ' The same Val reading applies, so an unset ItemNo comes back as 0 and cannot be told
            ' apart from position 0.
            Return Val(get_Item("ItemNo"))
        End Get
    End Property

    Public Property ProgID() As String
        Set(ByVal value As String)
            set_Item("ProgID", value)
        End Set
        Get
            Return get_Item("ProgID")
        End Get
    End Property

End Class
