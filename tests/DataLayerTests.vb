Imports System.IO

''' <summary>The data layer through the first commit's own record classes, on PostgreSQL.</summary>
Public Class DataLayerTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so TestDB.Open runs before every
    ''' test, not once for the class.
    ''' </summary>
    Public Sub New()
        TestDB.Open()
    End Sub

    <Fact>
    Public Sub PO_H_AddNew_Update_ReadBack()
        Dim loH As New PO_H()
        ' The order number is the time of day down to the millisecond. For example, 14:05:09.123
        ' gives "T140509123", so repeated runs insert distinct orders.
        loH.OrderNo = "T" & Format(Now, "HHmmssfff")
        loH.CustName = "測試客戶"
        loH.Amt = 123.5D
        loH.ShipDate = ""
        Assert.True(loH.AddNew(goFC))
        ' AddNew is expected to fill RNo with the new row's key, which both Update and the
        ' read-back query rely on.
        Assert.True(loH.RNo > 0)

        loH.Status = "已取貨"
        Assert.True(loH.Update(goFC))

        ' A fresh PO_H is built from a new query, so the asserts check what the database stored
        ' rather than the fields of loH.
        Dim loBack As New PO_H(goFC.Execute("select * from po_h where rno = " & loH.RNo))
        Assert.Equal(loH.OrderNo, loBack.OrderNo)
        Assert.Equal("測試客戶", loBack.CustName)
        Assert.Equal(123.5D, loBack.Amt)
        Assert.Equal("已取貨", loBack.Status)
    End Sub

    <Fact>
    Public Sub Param_IgnoresCase_And_Writes()
        Dim lsDate As String = ""
        Assert.True(goFC.GetParamValue("opdate", lsDate))
        ' The lookup by "OPDATE" must return what GetParamValue found under "opdate", so parameter
        ' IDs are matched regardless of case.
        Assert.Equal(lsDate, goFC.Param("OPDATE"))
        Assert.Equal("dflt", goFC.Param("NoSuchParam", "dflt"))
        goFC.Param("TestParam") = "A1"
        Assert.Equal("A1", goFC.Param("testparam"))
        goFC.SetParamValue("TestParam", "B2")
        ' Reading through bmADODB.GetParamValue shows that SetParamValue wrote the value where
        ' that lookup reads it.
        Assert.True(bmADODB.GetParamValue("TestParam", lsDate, Nothing))
        Assert.Equal("B2", lsDate)
    End Sub

    <Fact>
    Public Sub GetNextXXNo_GivesANewNumberEachCall()
        ' A key never used before, so the counter for "CK" with this key starts at 1 and the
        ' second call gives 2.
        Dim lsKey As String = Format(Now, "yyyyMMddHHmmssfff")
        Dim n1 As Integer, n2 As Integer, s As String = ""
        Assert.True(goFC.GetNextXXNo("CK", lsKey, n1, s))
        Assert.True(goFC.GetNextXXNo("CK", lsKey, n2, s))
        Assert.Equal(1, n1)
        Assert.Equal(2, n2)
        ' The returned string is the key followed by the number padded to four digits: 2 becomes
        ' lsKey & "0002".
        Assert.Equal(lsKey & "0002", s)
    End Sub

    <Fact>
    Public Sub BadValue_ReachesErrorProc_AndTheLog()
        Dim loH As New PO_H()
        loH.OrderNo = "BAD"
        loH.OrderDate = "not a date"
        Dim lbOK As Boolean = True
        ' The unparseable OrderDate must make AddNew return False, and the texts TestDB.Answer
        ' collects must include one naming PO_H.AddNew.
        Dim loShown = TestDB.Answer(Sub() lbOK = loH.AddNew(goFC))
        Assert.False(lbOK)
        Assert.Contains(loShown, Function(s) s.Contains("PO_H.AddNew"))
        Assert.Contains("PO_H.AddNew", File.ReadAllText(gERRFile))
    End Sub

    <Fact>
    Public Sub OtherProviders_DoNotOpen()
        Dim loCnt As ADODB.Connection = Nothing
        ' A Jet connection string must be refused: ConnectADO is expected to return False.
        Assert.False(ConnectADO("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\BK35\DB\BK3.MDB;", loCnt, 1))
    End Sub
End Class
