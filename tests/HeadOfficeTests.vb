Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' The jobs on the head office's database BHQ (param TKHost = 127.0.0.1, DAT/BHQ.sql): vouchers
''' sold and redeemed on fmTK2, member points deducted by bmTKPoint; and bmDRADAVEX's employee
''' lookup pointed at the member system's database (DAT/Switch.sql) by its param.
''' </summary>
Public Class HeadOfficeTests
    Private Const HQ As String = "DRIVER={PostgreSQL Unicode};SERVER=127.0.0.1;PORT=5432;DATABASE=BHQ;UID=db_user;PWD=db_password"

    Public Sub New()
        TestDB.Open()
    End Sub

    ''' <summary>Calls function psName of the program's module psModule (a Friend module) with paArgs.</summary>
    Private Function Run(ByVal psModule As String, ByVal psName As String, ByVal paArgs() As Object) As Object
        Return GetType(FitsConnection).Assembly.GetType("VELROREN." & psModule).GetMethod(psName).Invoke(Nothing, paArgs)
    End Function

    ''' <summary>Runs pAction with param psID set to psValue, then puts the param back as it was.</summary>
    Private Sub WithParam(ByVal psID As String, ByVal psValue As String, ByVal pAction As Action)
        Dim lsOld As String = Nothing
        Dim lbHad As Boolean = goFC.GetParamValue(psID, lsOld)
        goFC.SetParamValue(psID, psValue)
        Try
            pAction()
        Finally
            If lbHad Then goFC.SetParamValue(psID, lsOld) Else goFC.ExecuteP("delete from xxparam where paramid = ?", psID)
        End Try
    End Sub

    ''' <summary>
    ''' Answers the keypads with the next of poKeys, and fmTK2 (poTK) by pressing paButtons, then
    ''' closes it when it is still open.
    ''' </summary>
    Private Function Answer(ByVal f As Form, ByVal poKeys As Queue(Of String), ByVal poTK As Form, ByVal ParamArray paButtons() As String) As Boolean
        If f.Name = "frmANumKey" Then
            Ctl(f, "txtInput").Text = poKeys.Dequeue()
            Press(f, "cmdOK")
            Return True
        End If
        If f.Name = "frmNumKey" Then Return KeyIn(f, poKeys.Dequeue())
        If f IsNot poTK Then Return False
        For Each lsButton As String In paButtons
            Press(f, lsButton)
        Next
        ' Closed from its title bar when still open: 離開 would report a cancel (see the redemption).
        If f.Visible Then f.Close()
        Return True
    End Function

    <Fact>
    Public Sub Vouchers_SoldFromTheIssuedRange_ThenRedeemed_OutOfRangeRefused()
        Dim loHQ As New FitsConnection(HQ)
        Dim loTK As fmTK2 = TestDB.DefaultForm("fmTK2")
        loHQ.ExecuteP("insert into tk_c (csno, tktype, tknob, tknoe) values ('CS0001', 'A1', '00100', '00199')")
        Try
            WithParam("TKHost", "127.0.0.1",
                Sub()
                    Dim liCount As Object = 0, lsNoB As Object = "", lsNoE As Object = ""
                    ' A number outside the issued range A00100-A00199 is refused and nothing is written.
                    Dim loKeys As New Queue(Of String)({"A00300"})
                    Dim loShown = Drive(Sub() Assert.False(loTK.ShowFormTS("A1-1", "餐券100", 100, liCount, lsNoB, lsNoE)),
                                        Function(f) Answer(f, loKeys, loTK, "cmdTKNoB", "cmdExec"))
                    Assert.Contains("找不到票券發行資料", loShown)
                    Assert.Equal(0, CInt(loHQ.ExecuteP("select count(*) from tk_i where tkno = 'A00300'")(0)))
                    ' A start after the end is refused by running number, prefix and all.
                    loKeys = New Queue(Of String)({"A00192", "A00190"})
                    loShown = Drive(Sub() Assert.False(loTK.ShowFormTS("A1-1", "餐券100", 100, liCount, lsNoB, lsNoE)),
                                    Function(f) Answer(f, loKeys, loTK, "cmdTKNoB", "cmdSTKNoE", "cmdExec"))
                    Assert.Contains("起號不應該大於迄號", loShown)
                    Assert.Equal(0, CInt(loHQ.ExecuteP("select count(*) from tk_h where tknob = 'A00192'")(0)))
                    ' A number with no prefix keeps its leading zeros.
                    loKeys = New Queue(Of String)({"00105"})
                    Drive(Sub() Assert.True(loTK.ShowFormTS("A1-1", "餐券100", 100, liCount, lsNoB, lsNoE)),
                          Function(f) Answer(f, loKeys, loTK, "cmdTKNoB", "cmdExec"))
                    Assert.Equal(1, CInt(loHQ.ExecuteP("select count(*) from tk_i where tkno = '00105'")(0)))

                    ' A00190-A00192 sold: one batch and three tickets, priced from the item.
                    loKeys = New Queue(Of String)({"A00190", "A00192"})
                    Drive(Sub() Assert.True(loTK.ShowFormTS("A1-1", "餐券100", 100, liCount, lsNoB, lsNoE)),
                          Function(f) Answer(f, loKeys, loTK, "cmdTKNoB", "cmdSTKNoE", "cmdExec"))
                    Assert.Equal({"3", "A00190", "A00192"}, New String() {liCount, lsNoB, lsNoE})
                    Dim rs = loHQ.ExecuteP("select * from tk_h where tknob = 'A00190' and storeid = ?", gStoreID)
                    Assert.Equal({"A1", "CS0001", "A00192", "3", "300"}, New String() {rs("TKType"), rs("CSNO"), rs("TKNoE"), CInt(rs("TKCount")), CInt(rs("TKAmt"))})
                    Assert.Equal(3, CInt(loHQ.ExecuteP("select count(*) from tk_i where tkbatch = ? and tkno between 'A00190' and 'A00192' and tkprice = 100", rs("TKBatch"))(0)))

                    ' Redeemed: A00191, then A00190 and the next two through the count (A00191 is not
                    ' listed twice), and A00500, never issued.
                    loKeys = New Queue(Of String)({"A00191", "A00190", "3", "A00500"})
                    loShown = Drive(Sub() Assert.True(loTK.ShowFormTU("A1-1", "餐券100抵用", liCount, lsNoB, lsNoE)),
                                    Function(f) Answer(f, loKeys, loTK, "cmdTKNoB_1", "cmdTKNoB_1", "cmdInputTKCount", "cmdTKNoB_1", "cmdUse"))
                    Assert.Contains("有1張票券有問題，是否只要核銷沒有問題的票券", loShown)
                    Dim fgErr = DirectCast(Ctl(loTK, "fgErrTK"), C1FlexGridClassic)
                    Assert.Equal({"A00500", "票券號不合法"}, New String() {fgErr(1, 0), fgErr(1, 1)})
                    Assert.Equal({"3", "A00190", "A00192"}, New String() {liCount, lsNoB, lsNoE})
                    Assert.Equal(3, CInt(loHQ.ExecuteP("select count(*) from tk_i where tkno between 'A00190' and 'A00192' and ustoreid = ? and tkdateu = ?", gStoreID, CDate(gOPDate))(0)))
                End Sub)
        Finally
            loHQ.ExecuteP("delete from tk_i where tkno between 'A00190' and 'A00192' or tkno in ('00105', '105')")
            loHQ.ExecuteP("delete from tk_h where tknob in ('A00190', '00105')")
            loHQ.ExecuteP("delete from tk_c where tknob = '00100'")
        End Try
    End Sub

    <Fact>
    Public Sub PointsDeduction_IsCappedAtTheBalance()
        Dim loHQ As New FitsConnection(HQ)
        loHQ.ExecuteP("insert into cust (custno, custname, tpoint) values ('T9001', '測試會員', 50)")
        Try
            WithParam("TKHost", "127.0.0.1",
                Sub()
                    Dim loArgs() As Object = {"T9001", 80, 0}
                    Assert.True(Run("bmTKPoint", "TKPointDeduct", loArgs))
                    Assert.Equal(-50, loArgs(2))
                End Sub)
            Assert.Equal(0D, CDec(loHQ.ExecuteP("select tpoint from cust where custno = 'T9001'")(0)))
            Dim rs = loHQ.ExecuteP("select * from vippointi where vipno = 'T9001'")
            Assert.Equal({"-50", "點數抵扣", gStoreID}, New String() {rs("Point"), rs("ItemType"), rs("Remark")})
        Finally
            loHQ.ExecuteP("delete from vippointi where vipno = 'T9001'")
            loHQ.ExecuteP("delete from cust where custno = 'T9001'")
        End Try
    End Sub

    <Fact>
    Public Sub DRADAVEXEmployee_PickedFromTheDatabaseItsParamNames()
        Dim lsCnt As String = "DRIVER={PostgreSQL Unicode};SERVER=127.0.0.1;PORT=5432;DATABASE=Switch;UID=ap7;PWD=ap7"
        Dim loLists As New List(Of String)
        WithParam("DRADAVEX_ServIDCnt", lsCnt,
            Sub()
                Dim lsServID As String = ""
                ' The department list, then that department's employees: D02, then E2001.
                Drive(Sub() lsServID = Run("bmDRADAVEX", "DRADAVEX_getOCheckServID", {"B"}),
                    Function(f)
                        If f.Name <> "frmCombo" Then Return False
                        Dim fg = DirectCast(Ctl(f, "fgCode"), C1FlexGridClassic)
                        loLists.Add(String.Join(",", Enumerable.Range(1, fg.Rows - 1).Select(Function(r) fg(r, 0))))
                        fg.Row = fg.FindRow(If(loLists.Count = 1, "D02", "E2001"), 1, 0)
                        Press(f, "cmdOK")
                        Return True
                    End Function)
                Assert.Equal("D02/E2001", lsServID)
            End Sub)
        Assert.Equal({"D01,D02", "E2001"}, loLists)
    End Sub
End Class
