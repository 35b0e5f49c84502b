''' <summary>
''' One user group of the menu database (ADMIN, CASHER, POS...).
''' </summary>
Public Class ID_GRP
    Inherits FitsData

    ''' <summary>
    ''' The same table name goes to FitsData in all three constructors, which differ only in what
    ''' comes with it: nothing, a connection, or a recordset.
    ''' </summary>
    Public Sub New()    '建構函式
        MyBase.new("ID_GRP")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("ID_GRP", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("ID_GRP", pRS)
    End Sub

    Public Property GrpID() As String
        Set(ByVal value As String)
            set_Item("GrpID", value)
        End Set
        Get
            ' This reads the key that the setter above writes, so both must spell the column name
            ' alike.
            Return get_Item("GrpID")
        End Get
    End Property

    Public Property GrpName() As String
        Set(ByVal value As String)
            set_Item("GrpName", value)
        End Set
        Get
            Return get_Item("GrpName")
        End Get
    End Property

End Class
