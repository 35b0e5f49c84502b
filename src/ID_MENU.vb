''' <summary>
''' One menu of an application (APID) in the menu database.
''' </summary>
Public Class ID_MENU
    Inherits FitsData

    ''' <summary>
    ''' All three constructors hand FitsData the table name ID_MENU, with nothing, a connection or a
    ''' recordset beside it.
    ''' </summary>
    Public Sub New()    '建構函式
        MyBase.new("ID_MENU")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("ID_MENU", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("ID_MENU", pRS)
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
            ' Val reads a stored number or numeric text alike, so 5 and "5" both give 5, while ""
            ' or text not starting with a digit gives 0.
            Return Val(get_Item("MenuNo"))
        End Get
    End Property

    Public Property Caption() As String
        Set(ByVal value As String)
            set_Item("Caption", value)
        End Set
        Get
            Return get_Item("Caption")
        End Get
    End Property

End Class
