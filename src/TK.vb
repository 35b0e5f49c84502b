''' <summary>
''' Four record wrappers over FitsData map columns to typed properties through set_Item and
''' get_Item, and each class passes its own key text to the base constructor. TBLAREA holds AreaNo
''' and AreaName. TBLINFO repeats AreaNo alongside table number, seats, display geometry, status and
''' price columns. TK_H and TK_I share TKBatch and TKType: TK_H carries TKNoB, TKNoE, count, price,
''' amount and contact columns, and TK_I carries a single TKNo with its dates, remark, check and
''' store columns. Date getters reformat valid text with gCalendar and return "" otherwise, while
''' their Get functions return the raw text. The four TBLINFO Disp properties scale by 15 between
''' stored and exposed values.
''' </summary>
Public Class TBLAREA
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("TBLAREA")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("TBLAREA", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("TBLAREA", pRS)
    End Sub

    Public Property AreaNo() As Integer
        Set(ByVal value As Integer)
            set_Item("AreaNo", value)
        End Set
        Get
            ' The Integer AreaNo is read with Val and converted, so a missing value reads as 0 and
            ' a fraction is rounded to the nearest integer.
            Return Val(get_Item("AreaNo"))
        End Get
    End Property

    Public Property AreaName() As String
        Set(ByVal value As String)
            set_Item("AreaName", value)
        End Set
        Get
            Return get_Item("AreaName")
        End Get
    End Property

End Class

''' <summary>
''' TBLINFO stores its AreaNo under the same column name as TBLAREA.AreaNo, which is the one column
''' the two classes have in common.
''' </summary>
Public Class TBLINFO
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("TBLINFO")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("TBLINFO", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("TBLINFO", pRS)
    End Sub

    Public Property AreaNo() As Integer
        Set(ByVal value As Integer)
            set_Item("AreaNo", value)
        End Set
        Get
            Return Val(get_Item("AreaNo"))
        End Get
    End Property

    Public Property TblNo() As Integer
        Set(ByVal value As Integer)
            set_Item("TblNo", value)
        End Set
        Get
            Return Val(get_Item("TblNo"))
        End Get
    End Property

    Public Property TblName() As String
        Set(ByVal value As String)
            set_Item("TblName", value)
        End Set
        Get
            Return get_Item("TblName")
        End Get
    End Property

    Public Property TblType() As String
        Set(ByVal value As String)
            set_Item("TblType", value)
        End Set
        Get
            Return get_Item("TblType")
        End Get
    End Property

    Public Property TblSeat() As Integer
        Set(ByVal value As Integer)
            set_Item("TblSeat", value)
        End Set
        Get
            Return Val(get_Item("TblSeat"))
        End Get
    End Property

    Public Property SeqCount() As Long
        Set(ByVal value As Long)
            set_Item("SeqCount", value)
        End Set
        Get
            ' SeqCount is read through Val like the other counters, so text that is blank or not
            ' numeric reads as 0.
            Return Val(get_Item("SeqCount"))
        End Get
    End Property

    ''' <summary>
    ''' The four Disp properties expose a value 15 times smaller than the stored one. Setting 10
    ''' stores 150. The getter divides by 15 and applies Int, which rounds down, so a stored 157
    ''' reads as 10 and a stored -7 as -1. A round trip is exact only for stored multiples of 15.
    ''' </summary>
    Public Property DispTop() As Long       '座標
        Set(ByVal Value As Long)
            ' Value * 15 is computed in Long arithmetic, so inputs above Long.MaxValue / 15 raise
            ' an overflow error instead of wrapping.
            set_Item("DispTop", Value * 15)
        End Set
        Get
            ' Int drops the fraction toward negative infinity instead of rounding it. A stored 158
            ' reads as 10 here, where a plain conversion to Long would give 11.
            Return Int(Val(get_Item("DispTop")) / 15)
        End Get
    End Property

    Public Property DispLeft() As Long  '座標
        Set(ByVal Value As Long)
            set_Item("DispLeft", Value * 15)
        End Set
        Get
            Return Int(Val(get_Item("DispLeft")) / 15)
        End Get
    End Property

    Public Property DispWidth() As Long     '寬度
        Set(ByVal Value As Long)
            set_Item("DispWidth", Value * 15)
        End Set
        Get
            Return Int(Val(get_Item("DispWidth")) / 15)
        End Get
    End Property

    ''' <summary>
    ''' DispHeight differs from the other three only in its column key. Each of the four must use
    ''' the same factor in its setter and getter, or a value read back no longer matches what was
    ''' set.
    ''' </summary>
    Public Property DispHeight() As Long
        Set(ByVal Value As Long)
            set_Item("DispHeight", Value * 15)
        End Set
        Get
            Return Int(Val(get_Item("DispHeight")) / 15)
        End Get
    End Property

    Public Property Status() As String
        Set(ByVal value As String)
            set_Item("Status", value)
        End Set
        Get
            Return get_Item("Status")
        End Get
    End Property

    ''' <summary>
    ''' RoomPrice and RoomPriceS, like MiscFee and MiscFeeS, are separate columns. Nothing here ties
    ''' a value with the S suffix to its counterpart.
    ''' </summary>
    Public Property RoomPrice() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("RoomPrice", Value)
        End Set
        Get
            Return Val(get_Item("RoomPrice"))
        End Get
    End Property

    Public Property RoomPriceS() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("RoomPriceS", Value)
        End Set
        Get
            Return Val(get_Item("RoomPriceS"))
        End Get
    End Property

    Public Property MiscFee() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("MiscFee", Value)
        End Set
        Get
            Return Val(get_Item("MiscFee"))
        End Get
    End Property

    Public Property MiscFeeS() As Decimal
        Set(ByVal Value As Decimal)
            set_Item("MiscFeeS", Value)
        End Set
        Get
            Return Val(get_Item("MiscFeeS"))
        End Get
    End Property

End Class

''' <summary>
''' TK_H keeps TKNoB and TKNoE as two independent text columns. Nothing here checks how they relate
''' to each other, that TKCount agrees with them, or that TKAmt matches TKPrice and TKCount.
''' </summary>
Public Class TK_H
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("TK_H")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("TK_H", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("TK_H", pRS)
    End Sub

    ''' <summary>
    ''' TKBatch and TKType use the same column names in TK_I.
    ''' </summary>
    Public Property TKBatch() As String
        Set(ByVal value As String)
            set_Item("TKBatch", value)
        End Set
        Get
            Return get_Item("TKBatch")
        End Get
    End Property

    Public Property TKType() As String
        Set(ByVal value As String)
            set_Item("TKType", value)
        End Set
        Get
            Return get_Item("TKType")
        End Get
    End Property

    Public Property TKDscp() As String
        Set(ByVal value As String)
            set_Item("TKDscp", value)
        End Set
        Get
            Return get_Item("TKDscp")
        End Get
    End Property

    Public Property TKNoB() As String
        Set(ByVal value As String)
            set_Item("TKNoB", value)
        End Set
        Get
            Return get_Item("TKNoB")
        End Get
    End Property

    Public Property TKNoE() As String
        Set(ByVal value As String)
            set_Item("TKNoE", value)
        End Set
        Get
            Return get_Item("TKNoE")
        End Get
    End Property

    ''' <summary>
    ''' TKDateS is reformatted on read like the other date properties: "" for blank or non-date
    ''' text, otherwise the gCalendar format. GetTKDateS returns the stored text unchanged.
    ''' </summary>
    Public Property TKDateS() As String
        Set(ByVal value As String)
            set_Item("TKDateS", value)
        End Set
        Get
            Dim sTmp As String = get_Item("TKDateS")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetTKDateS() As String
        Return get_Item("TKDateS")
    End Function

    ''' <summary>
    ''' Setting text that is not a date is accepted, but this property then reads it as "", which
    ''' looks the same as an unset date. Check GetTKValidDate when the difference matters.
    ''' </summary>
    Public Property TKValidDate() As String
        Set(ByVal value As String)
            set_Item("TKValidDate", value)
        End Set
        Get
            Dim sTmp As String = get_Item("TKValidDate")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetTKValidDate() As String
        Return get_Item("TKValidDate")
    End Function

    Public Property TKCount() As Long
        Set(ByVal value As Long)
            set_Item("TKCount", value)
        End Set
        Get
            ' The count is rounded to a whole number on read, with halves going to the even side,
            ' so a stored "4.5" reads as 4.
            Return Val(get_Item("TKCount"))
        End Get
    End Property

    Public Property TKPrice() As Decimal
        Set(ByVal value As Decimal)
            set_Item("TKPrice", value)
        End Set
        Get
            ' Val reads the text only up to the first character that cannot be part of a number,
            ' so "" gives 0 and "80abc" gives 80.
            Return Val(get_Item("TKPrice"))
        End Get
    End Property

    Public Property TKAmt() As Decimal
        Set(ByVal value As Decimal)
            set_Item("TKAmt", value)
        End Set
        Get
            Return Val(get_Item("TKAmt"))
        End Get
    End Property

    Public Property TKCust() As String
        Set(ByVal value As String)
            set_Item("TKCust", value)
        End Set
        Get
            Return get_Item("TKCust")
        End Get
    End Property


    Public Property StoreID() As String
        Set(ByVal value As String)
            set_Item("StoreID", value)
        End Set
        Get
            Return get_Item("StoreID")
        End Get
    End Property

    Public Property CSNO() As String
        Set(ByVal value As String)
            set_Item("CSNO", value)
        End Set
        Get
            Return get_Item("CSNO")
        End Get
    End Property

    Public Property TEL1() As String
        Set(ByVal value As String)
            set_Item("TEL1", value)
        End Set
        Get
            Return get_Item("TEL1")
        End Get
    End Property

    Public Property TEL2() As String
        Set(ByVal value As String)
            set_Item("TEL2", value)
        End Set
        Get
            Return get_Item("TEL2")
        End Get
    End Property

    Public Property Mobile() As String
        Set(ByVal value As String)
            set_Item("Mobile", value)
        End Set
        Get
            Return get_Item("Mobile")
        End Get
    End Property

    Public Property Zip() As String
        Set(ByVal value As String)
            set_Item("Zip", value)
        End Set
        Get
            Return get_Item("Zip")
        End Get
    End Property

    Public Property ADDR1() As String
        Set(ByVal value As String)
            set_Item("ADDR1", value)
        End Set
        Get
            Return get_Item("ADDR1")
        End Get
    End Property

    Public Property ADDR2() As String
        Set(ByVal value As String)
            set_Item("ADDR2", value)
        End Set
        Get
            Return get_Item("ADDR2")
        End Get
    End Property

End Class

''' <summary>
''' TK_I has three store columns (StoreID, UStoreID and EStoreID) and three date columns (TKDateS,
''' TKDateU and TKDateE), and each is filled only by its own setter.
''' </summary>
Public Class TK_I
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("TK_I")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("TK_I", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("TK_I", pRS)
    End Sub

    Public Property TKBatch() As String
        Set(ByVal value As String)
            set_Item("TKBatch", value)
        End Set
        Get
            Return get_Item("TKBatch")
        End Get
    End Property

    Public Property TKType() As String
        Set(ByVal value As String)
            set_Item("TKType", value)
        End Set
        Get
            Return get_Item("TKType")
        End Get
    End Property

    Public Property TKNo() As String
        Set(ByVal value As String)
            set_Item("TKNo", value)
        End Set
        Get
            Return get_Item("TKNo")
        End Get
    End Property

    Public Property TKPrice() As Decimal
        Set(ByVal value As Decimal)
            set_Item("TKPrice", value)
        End Set
        Get
            Return Val(get_Item("TKPrice"))
        End Get
    End Property

    Public Property TKDateS() As String
        Set(ByVal value As String)
            set_Item("TKDateS", value)
        End Set
        Get
            Dim sTmp As String = get_Item("TKDateS")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetTKDateS() As String
        Return get_Item("TKDateS")
    End Function

    Public Property TKDateU() As String
        Set(ByVal value As String)
            set_Item("TKDateU", value)
        End Set
        Get
            Dim sTmp As String = get_Item("TKDateU")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetTKDateU() As String
        Return get_Item("TKDateU")
    End Function

    Public Property StoreID() As String
        Set(ByVal value As String)
            set_Item("StoreID", value)
        End Set
        Get
            Return get_Item("StoreID")
        End Get
    End Property

    Public Property TKRemark() As String
        Set(ByVal value As String)
            set_Item("TKRemark", value)
        End Set
        Get
            Return get_Item("TKRemark")
        End Get
    End Property

    Public Property CSNO() As String
        Set(ByVal value As String)
            set_Item("CSNO", value)
        End Set
        Get
            Return get_Item("CSNO")
        End Get
    End Property

    Public Property CheckNo() As String
        Set(ByVal value As String)
            set_Item("CheckNo", value)
        End Set
        Get
            Return get_Item("CheckNo")
        End Get
    End Property

    Public Property DelMark() As String
        Set(ByVal value As String)
            set_Item("DelMark", value)
        End Set
        Get
            Return get_Item("DelMark")
        End Get
    End Property

    Public Property UStoreID() As String
        Set(ByVal value As String)
            set_Item("UStoreID", value)
        End Set
        Get
            Return get_Item("UStoreID")
        End Get
    End Property

    Public Property EStoreID() As String
        Set(ByVal value As String)
            set_Item("EStoreID", value)
        End Set
        Get
            Return get_Item("EStoreID")
        End Get
    End Property

    ''' <summary>
    ''' The last date column follows the same rule, with blank or invalid text reading as "", and
    ''' GetTKDateE returns the raw text.
    ''' </summary>
    Public Property TKDateE() As String
        Set(ByVal value As String)
            set_Item("TKDateE", value)
        End Set
        Get
            Dim sTmp As String = get_Item("TKDateE")
            If sTmp = "" Then Return ""
            If Not IsDate(sTmp) Then Return ""
            Return Format(CVDate(sTmp), gCalendar)
        End Get
    End Property

    Public Function GetTKDateE() As String
        Return get_Item("TKDateE")
    End Function


End Class
