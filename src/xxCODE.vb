''' <summary>
''' Two record wrappers over FitsData keep code and parameter columns as text properties, written
''' with set_Item and read with get_Item. xxCODE can also be filled from an RMRST row by
''' GetDataByRM. That method copies every field under its own name except RNO, FILEDATE and UPDDATE,
''' so those three keep whatever this record already held.
''' </summary>
Public Class xxCODE
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("xxCODE")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("xxCODE", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("xxCODE", pRS)
    End Sub

    Public Property CodeType() As String
        Set(ByVal value As String)
            set_Item("CodeType", value)
        End Set
        Get
            Return get_Item("CodeType")
        End Get
    End Property

    Public Property Code() As String
        Set(ByVal value As String)
            set_Item("Code", value)
        End Set
        Get
            Return get_Item("Code")
        End Get
    End Property

    Public Property Dscp() As String
        Set(ByVal value As String)
            set_Item("Dscp", value)
        End Set
        Get
            Return get_Item("Dscp")
        End Get
    End Property

    Public Property ProgCode() As String
        Set(ByVal value As String)
            set_Item("ProgCode", value)
        End Set
        Get
            Return get_Item("ProgCode")
        End Get
    End Property

    Public Property DscpE() As String
        Set(ByVal value As String)
            set_Item("DscpE", value)
        End Set
        Get
            Return get_Item("DscpE")
        End Get
    End Property

    ''' <summary>Takes the current row of the head-office result prss (RMDB); RNo, FileDate and UpdDate stay this database's own.</summary>
    Public Sub GetDataByRM(ByVal prss As RMRST)
        ' Fields are visited by index from 0 to FieldCount - 1. With no fields the loop body never
        ' runs and the record is left unchanged.
        For i As Integer = 0 To prss.FieldCount - 1
            ' UCase makes the skip list case-insensitive, so "rNo" or "UpdDate" are skipped just
            ' like the upper-case names.
            Select Case UCase(prss.FieldName(i))
                Case "RNO", "FILEDATE", "UPDDATE"
                Case Else
                    ' Every other field is set under the name RMRST reports, so a field named
                    ' "Code" lands in the Code column. Fields with no matching property here are
                    ' passed to set_Item as well.
                    set_Item(prss.FieldName(i), prss(i))
            End Select
        Next
    End Sub

End Class

Public Class xxPARAM
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("xxPARAM")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("xxPARAM", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("xxPARAM", pRS)
    End Sub

    Public Property ParamID() As String
        Set(ByVal value As String)
            set_Item("ParamID", value)
        End Set
        Get
            Return get_Item("ParamID")
        End Get
    End Property

    Public Property ParamName() As String
        Set(ByVal value As String)
            set_Item("ParamName", value)
        End Set
        Get
            Return get_Item("ParamName")
        End Get
    End Property

    Public Property ParamValue() As String
        Set(ByVal value As String)
            set_Item("ParamValue", value)
        End Set
        Get
            ' ParamValue is stored and returned as text, and converting it to any other type is
            ' left to the caller.
            Return get_Item("ParamValue")
        End Get
    End Property


End Class
