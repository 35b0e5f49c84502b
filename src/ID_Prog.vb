''' <summary>
''' One program of an application (APID) in the menu database.
''' </summary>
Public Class ID_Prog
    Inherits FitsData

    ''' <summary>
    ''' The table name is passed as ID_PROG, all in capitals unlike the class name, and all three
    ''' constructors pass it the same way.
    ''' </summary>
    Public Sub New()    '建構函式
        MyBase.new("ID_PROG")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("ID_PROG", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("ID_PROG", pRS)
    End Sub

    Public Property APID() As String
        Set(ByVal value As String)
            set_Item("APID", value)
        End Set
        Get
            Return get_Item("APID")
        End Get
    End Property

    ''' <summary>
    ''' ID_MENUITEM and ID_RIGHT use the same column name ProgID, each beside an APID as here, and
    ''' the getter must use the same key as the setter.
    ''' </summary>
    Public Property ProgID() As String
        Set(ByVal value As String)
            set_Item("ProgID", value)
        End Set
        Get
            Return get_Item("ProgID")
        End Get
    End Property

    Public Property ProgName() As String
        Set(ByVal value As String)
            set_Item("ProgName", value)
        End Set
        Get
            Return get_Item("ProgName")
        End Get
    End Property

    Public Property ProgType() As String
        Set(ByVal value As String)
            set_Item("ProgType", value)
        End Set
        Get
            Return get_Item("ProgType")
        End Get
    End Property

End Class
