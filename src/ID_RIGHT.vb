''' <summary>
''' The rights of one group on one program: each flag is "Y" or "" (R run, A add, D delete,
''' U update, Q query, P print, C approve). ProgName is carried along for the rights grid.
''' </summary>
Public Class ID_RIGHT
    Inherits FitsData

    ''' <summary>
    ''' The three constructors pass the table name ID_RIGHT to FitsData and differ only in the
    ''' connection or recordset that comes with it.
    ''' </summary>
    Public Sub New()    '建構函式
        MyBase.new("ID_RIGHT")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("ID_RIGHT", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("ID_RIGHT", pRS)
    End Sub

    ''' <summary>
    ''' GrpID, APID and ProgID use the same column names as ID_GRP and ID_Prog, and together they
    ''' name the group and the program a right belongs to.
    ''' </summary>
    Public Property GrpID() As String
        Set(ByVal value As String)
            set_Item("GrpID", value)
        End Set
        Get
            Return get_Item("GrpID")
        End Get
    End Property

    Public Property APID() As String
        Set(ByVal value As String)
            set_Item("APID", value)
        End Set
        Get
            Return get_Item("APID")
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

    ''' <summary>
    ''' ProgName is also a column of ID_Prog; here it is stored and read like every other field,
    ''' with nothing filling it from ID_Prog.
    ''' </summary>
    Public Property ProgName() As String
        Set(ByVal value As String)
            set_Item("ProgName", value)
        End Set
        Get
            Return get_Item("ProgName")
        End Get
    End Property

    ''' <summary>
    ''' Each flag is stored and read back as plain text with no check, so the "Y" or "" rule holds
    ''' only as far as the callers that set the flags keep it.
    ''' </summary>
    Public Property RFlag() As String
        Set(ByVal value As String)
            set_Item("RFlag", value)
        End Set
        Get
            Return get_Item("RFlag")
        End Get
    End Property

    Public Property AFlag() As String
        Set(ByVal value As String)
            set_Item("AFlag", value)
        End Set
        Get
            Return get_Item("AFlag")
        End Get
    End Property

    Public Property DFlag() As String
        Set(ByVal value As String)
            set_Item("DFlag", value)
        End Set
        Get
            Return get_Item("DFlag")
        End Get
    End Property

    ''' <summary>
    ''' No Val is applied to the flags, unlike MenuNo and ItemNo, so they come back as the stored
    ''' text rather than a number.
    ''' </summary>
    Public Property UFlag() As String
        Set(ByVal value As String)
            set_Item("UFlag", value)
        End Set
        Get
            Return get_Item("UFlag")
        End Get
    End Property

    Public Property QFlag() As String
        Set(ByVal value As String)
            set_Item("QFlag", value)
        End Set
        Get
            Return get_Item("QFlag")
        End Get
    End Property

    Public Property PFlag() As String
        Set(ByVal value As String)
            set_Item("PFlag", value)
        End Set
        Get
            Return get_Item("PFlag")
        End Get
    End Property

    ''' <summary>
    ''' Each of the seven flags follows the same pattern: a setter and a getter that use one column
    ''' name, which must match between the two.
    ''' </summary>
    Public Property CFlag() As String
        Set(ByVal value As String)
            set_Item("CFlag", value)
        End Set
        Get
            Return get_Item("CFlag")
        End Get
    End Property

End Class
