Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' 結帳 by card on the POS, each card reaching its stand-in (stubs/): the card terminal over a
''' socat pseudo-terminal, the stored-value host, EasyCard's ICERAPI.exe. A stand-in approves only
''' while the test's own .APPROVE file lies beside it.
''' </summary>
Public Class CardPaymentTests
    Private ReadOnly msExe As String = AddBackslash(AppDomain.CurrentDomain.BaseDirectory, "/")

    Public Sub New()
        TestDB.Open()
    End Sub

    ' 結帳 of one 炒飯 (120) on table A1, the whole amount on pay button psPayButton, then 收款.
    Private Function PayByCard(ByVal poPOS As Form, ByVal psPayButton As String, ByVal pAnswer As Func(Of Form, Boolean)) As List(Of String)
        RingUp(poPOS, "炒飯")
        Drive(Sub() DirectCast(Ctl(poPOS, "cmdShowCheck"), Button).PerformClick())
        Drive(Sub() DirectCast(Ctl(poPOS, psPayButton), Button).PerformClick(), Function(f) KeyIn(f, "120"))
        Return Drive(Sub() DirectCast(Ctl(poPOS, "cmdCheck"), Button).PerformClick(),
                     Function(f) pAnswer(f) OrElse PickTable(f, "A1"))
    End Function

    ' The card terminal: socat joins the pseudo-terminal psPort to the stand-in's input and output.
    Private Function StartTerminal(ByVal psPort As String) As Process
        Dim loTerm As Process = Process.Start("socat", "pty,raw,echo=0,link=" & psPort & " EXEC:""mono " & msExe & "EDCTerm.exe""")
        For i As Integer = 1 To 50
            If File.Exists(psPort) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return loTerm
    End Function

    Private Function MaxRNo(ByVal psTable As String) As Integer
        Return Count("select coalesce(max(rno), 0) from " & psTable)
    End Function

    ' Removes what a test saved: the checks after RNo piCheck with their orders, and the card logs.
    Private Sub DeleteSince(ByVal piCheck As Integer, ByVal psLog As String, ByVal piLog As Integer)
        goFC.ExecuteP("delete from orderi where refcheckno in (select checkno from ocheck where rno > ?)", piCheck)
        goFC.ExecuteP("delete from orderh where checkno in (select checkno from ocheck where rno > ?)", piCheck)
        goFC.ExecuteP("delete from ocheck where rno > ?", piCheck)
        goFC.ExecuteP("delete from " & psLog & " where rno > ?", piLog)
    End Sub

    ' A card payment on the terminal: declined (05) and the cashier stops, or approved while the
    ' test's file lies beside the terminal, logged in VCardLog as ProcEDC_EXT does.
    <Theory>
    <InlineData("DIRECT", False)>
    <InlineData("聯信電票", True)>
    Public Sub CardTerminal_DeclinesUnlessTheTestApproves(ByVal psEDCType As String, ByVal pbApprove As Boolean)
        Dim lsPort As String = Path.Combine(Path.GetTempPath(), "velroren-edc-" & Format(Now, "HHmmssfff"))
        Dim lsApprove As String = msExe & "EDCTerm.APPROVE"
        Dim loTerm As Process = StartTerminal(lsPort)
        Dim loPOS As Form = Nothing
        Dim liCheck As Integer = MaxRNo("ocheck"), liLog As Integer = MaxRNo("vcardlog")
        SaveSetting("AP7", "IP", "EDC_Type", psEDCType)
        SaveSetting("AP7", "EDC", "Port", lsPort)
        If pbApprove Then File.WriteAllText(lsApprove, "")
        Try
            loPOS = OpenPOS("A1")
            ' The terminal's dialog runs the exchange itself; a refusal asks the cashier, who stops.
            Dim loShown = PayByCard(loPOS, "cmdPayAmt1", Function(f) f.Name = "fmEDC" OrElse (f.Name = "frmSure" AndAlso Tap(f, "cmdCancel")))
            If pbApprove Then
                Assert.Equal(1, Count("select count(*) from ocheck where rno > ? and checkamt = 120", liCheck))
                Dim rs = goFC.ExecuteP("select * from vcardlog where rno > ?", liLog)
                Assert.Equal("信用卡", rs("TxnType"))
                Assert.Equal(120D, CDec(rs("TxnAmt")))
                Assert.Matches("^\d{6}$", CStr(rs("Remark")))
                rs.MoveNext()
                Assert.True(rs.EOF)
            Else
                Assert.Contains(loShown, Function(s) s.Contains("刷卡機連線授權失敗") And s.Contains("0005"))
                Assert.Equal(0, Count("select count(*) from ocheck where rno > ?", liCheck))
                Assert.True(Ctl(loPOS, "pnlCheck").Visible)
            End If
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
            File.Delete(lsApprove)
            loTerm.Kill()
            DeleteSince(liCheck, "vcardlog", liLog)
            DeleteSetting("AP7", "IP", "EDC_Type")
            DeleteSetting("AP7", "EDC", "Port")
        End Try
    End Sub

    ' Pay type 5 named psPayType for one test; a new POS reads it.
    Private Sub SetPayType5(ByVal psPayType As String)
        goFC.ExecuteP("delete from xxcode where codetype = 'PayType' and code = '5'")
        If psPayType <> "" Then goFC.ExecuteP("insert into xxcode (codetype, code, dscp, filedate) values ('PayType', '5', ?, ?)", psPayType, Now)
    End Sub

    ' 儲值抵扣 on the stored-value host, which declines (05) with no card presented; the cashier
    ' stops, and nothing is saved or logged.
    <Fact>
    Public Sub StoredValuePayment_Declined()
        Dim lsDir As String = Path.Combine(Path.GetTempPath(), "velroren-svc-" & Format(Now, "HHmmssfff"))
        Dim loHost As Process = Process.Start("mono", """" & msExe & "SVCHost.exe"" """ & lsDir & """")
        Dim loPOS As Form = Nothing
        Dim liCheck As Integer = MaxRNo("ocheck"), liLog As Integer = MaxRNo("vcardlog")
        Dim laParams() As String = {"SVCTYPE", "SVC_DIR", "SVC_CardAmtID", "SVC_CouponID"}
        goFC.SetParamValue("SVCTYPE", "Y")
        goFC.SetParamValue("SVC_DIR", lsDir)
        goFC.SetParamValue("SVC_CardAmtID", "A1")
        goFC.SetParamValue("SVC_CouponID", "P1")
        SetPayType5("儲值抵扣")
        Try
            loPOS = OpenPOS("A1")
            Dim loShown = PayByCard(loPOS, "cmdPayAmt5", Function(f) f.Name = "frmSure" AndAlso Tap(f, "cmdCancel"))
            Assert.Contains("儲值卡交易失敗, 回應碼:05", loShown)
            Assert.Contains("與卡機通訊有誤, 是否要繼續作業?", loShown)
            Assert.Equal(0, Count("select count(*) from ocheck where rno > ?", liCheck))
            Assert.Equal(0, Count("select count(*) from vcardlog where rno > ?", liLog))
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
            loHost.Kill()
            SetPayType5("")
            For Each lsParam As String In laParams
                goFC.ExecuteP("delete from xxparam where paramid = ?", lsParam)
            Next
            gvSVCTYPE = ""
            DeleteSince(liCheck, "vcardlog", liLog)
            Directory.Delete(lsDir, True)
        End Try
    End Sub

    ' 悠遊卡 on the EasyCard reader's program, approved for the card the test lays on the reader:
    ' the check is saved, the deduction logged in UCardLog2, and its lines are ready for the receipt.
    <Fact>
    Public Sub EasyCardDeduction_Approved_GivesTheReceiptLines()
        Dim lsCard As String = "ICER" & Format(Now, "HHmmssfff")
        Dim lsApprove As String = msExe & "C:/UDongle2/ICERAPI.APPROVE"
        Dim loPOS As Form = Nothing
        Dim liCheck As Integer = MaxRNo("ocheck"), liLog As Integer = MaxRNo("ucardlog2")
        SaveSetting("BK3", "SYS", "UCardPort", "COM7")
        SetPayType5("悠遊卡")
        File.WriteAllLines(lsApprove, {"CardNo=" & lsCard, "Balance=500", "DeviceID=RD01"})
        Try
            loPOS = OpenPOS("A1")
            PayByCard(loPOS, "cmdPayAmt5", Function(f) False)
            Assert.Equal(1, Count("select count(*) from ocheck where rno > ? and checkamt = 120", liCheck))
            Dim rs = goFC.ExecuteP("select * from ucardlog2 where rno > ?", liLog)
            Assert.Equal(lsCard, rs("CardID"))
            Assert.Equal(120D, CDec(rs("TxnAmt")))
            Assert.Equal(380D, CDec(rs("BalanceAmt")))
            Dim loUCard = TestDB.DefaultForm("fmUCardPay3")
            Assert.False(loUCard.Visible)
            Dim laLines = {"INVE_UCARDMSG_1", "INVE_UCARDMSG_2", "INVE_UCARDMSG_3", "INVE_UCARDMSG_4", "INVE_UCARDMSG_5"}.Select(Function(n) CStr(loUCard.GetType().GetField(n).GetValue(loUCard))).ToArray()
            Assert.Matches("悠遊卡 +120$", laLines(0))
            Assert.Contains(lsCard, laLines(1))
            Assert.Contains("RD01", laLines(2))
            Assert.Matches("交易前餘額 +500 ", laLines(3))
            Assert.Matches("扣款 +120 餘額 +380$", laLines(4))
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
            File.Delete(lsApprove)
            SetPayType5("")
            DeleteSetting("BK3", "SYS", "UCardPort")
            DeleteSince(liCheck, "ucardlog2", liLog)
        End Try
    End Sub

    ' The POS's DoICCard(psTxnType, table, 0, piPoint, …) with BatchKey XX (fmDeduct online), as its
    ' ICP+/ICP- items call it: fmDeduct's page is answered with psButton (then 結束 when it stays
    ' open) and the keypad with card psCard. Returns the card number DoICCard hands back, Nothing when
    ' it fails; poShown gets the texts shown.
    Private Function ICCard(ByVal poPOS As Form, ByVal psTxnType As String, ByVal piPoint As Integer, ByVal psButton As String,
                            ByVal psCard As String, ByRef poShown As List(Of String)) As String
        Dim loArgs() As Object = {psTxnType, "A1", 0D, piPoint, "", 0, 0D}
        Dim liTaps As Integer = 0
        poShown = Drive(Sub() loArgs(0) = poPOS.GetType().GetMethod("DoICCard", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(poPOS, loArgs),
                        Function(f)
                            If f.Name = "frmANumKey" Then Ctl(f, "txtInput").Text = psCard
                            If f.Name <> "fmDeduct" Then Return False
                            Ctl(f, "txtNewCardNo").Text = psCard
                            liTaps += 1
                            Press(f, If(liTaps = 1, psButton, "cmdExit"))
                            Return True
                        End Function)
        Return If(CBool(loArgs(0)), CStr(loArgs(4)), Nothing)
    End Function

    ' A card issued through fmDeduct gets 10 points (ICP+ 10), then 5 off (ICP- 5); 50 more off is
    ' refused with its message and moves nothing.
    <Fact>
    Public Sub ICCardPoints_AddedThenDeducted_DeductionOverThePointsRefused()
        Const Card As String = "IC880001"
        Dim loPOS As Form = Nothing
        Dim lsOldKey As String = gsBatchKey
        Dim loShown As List(Of String) = Nothing
        gsBatchKey = "XX"
        Try
            loPOS = OpenPOS("A1")
            Assert.Equal("", ICCard(loPOS, "IsuCard", 0, "cmdIsuCard", Card, loShown))
            Assert.Equal(Card, ICCard(loPOS, "AddPoint", 10, "cmdAddPoint", Card, loShown))
            Assert.Equal(Card, ICCard(loPOS, "DPoint", 5, "cmdDeductPoint", Card, loShown))
            Assert.Contains(loShown, Function(s) s.Contains("扣點前點數為10點") And s.Contains("目前點數為5點"))
            Assert.Equal(5, Count("select tpoint from cust where custno = ?", Card))
            Assert.Equal(2, Count("select count(*) from vcardlog where cardno = ? and txntype in ('加點', '扣點')", Card))
            Assert.Equal(5, Count("select sum(txnpoint) from vcardlog where cardno = ?", Card))

            Assert.Null(ICCard(loPOS, "DPoint", 50, "cmdDeductPoint", Card, loShown))
            Assert.Contains(loShown, Function(s) s.Contains("此張卡的點數不足"))
            Assert.Equal(5, Count("select tpoint from cust where custno = ?", Card))
            Assert.Equal(3, Count("select count(*) from vcardlog where cardno = ?", Card))
        Finally
            gsBatchKey = lsOldKey
            If loPOS IsNot Nothing Then loPOS.Close()
            goFC.ExecuteP("delete from vcardlog where cardno = ?", Card)
            goFC.ExecuteP("delete from cust where custno = ?", Card)
        End Try
    End Sub

    Private Function Tap(ByVal f As Form, ByVal psButton As String) As Boolean
        Press(f, psButton)
        Return True
    End Function
End Class
