''' <summary>
''' One user of the menu database: ID, name, group, password in IDCryptB form, and the
''' dates the password was last set and the user was frozen (text yyyy/MM/dd, "" = not frozen).
''' UserID is the UserID column that FitsData already carries.
''' </summary>
Public Class ID_USER
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("ID_USER")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("ID_USER", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("ID_USER", pRS)
    End Sub

    Public Property GrpID() As String
        Set(ByVal value As String)
            set_Item("GrpID", value)
        End Set
        Get
            Return get_Item("GrpID")
        End Get
    End Property

    Public Property UserName() As String
        Set(ByVal value As String)
            set_Item("UserName", value)
        End Set
        Get
            Return get_Item("UserName")
        End Get
    End Property

    Public Property UserPwd() As String
        Set(ByVal value As String)
            set_Item("UserPwd", value)
        End Set
        Get
            Return get_Item("UserPwd")
        End Get
    End Property

    Public Property PwdUpdDate() As String
        Set(ByVal value As String)
            set_Item("PwdUpdDate", value)
        End Set
        Get
            Return get_Item("PwdUpdDate")
        End Get
    End Property

    Public Property FreezeDate() As String
        Set(ByVal value As String)
            set_Item("FreezeDate", value)
        End Set
        Get
            Return get_Item("FreezeDate")
        End Get
    End Property

End Class
