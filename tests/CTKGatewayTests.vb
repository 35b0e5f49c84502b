Imports System.IO
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' The gateway C:\CTK\CTK.exe (its stand-in) through the POS: a member service's query and
''' redemption, a ticket refused the second time, and LINE Pay at 結帳, declined unless the test
''' writes the approval file beside the gateway.
''' </summary>
Public Class CTKGatewayTests
    Implements IDisposable
    ''' <summary>
    ''' The gateway's data file and the approval file both sit in this folder, so the tests and the
    ''' gateway must resolve CTK_DIR to the same place through FixPath.
    ''' </summary>
    Private ReadOnly msDir As String = Path.GetFullPath(FixPath(CTK_DIR))
    ''' <summary>
    ''' Pipe-separated records whose first field gives the kind: M for a member, C for a coupon, T
    ''' for a ticket, and a P record after a LINE Pay payment.
    ''' </summary>
    Private ReadOnly msData As String = Path.Combine(msDir, "CTKDATA.TXT")
    ''' <summary>
    ''' The file's text from before the constructor appends anything; Dispose writes it back, which
    ''' also drops whatever the gateway wrote during the test.
    ''' </summary>
    Private ReadOnly msOldData As String

    Public Sub New()
        TestDB.Open()
        ' The read must come before the append, or Dispose would restore the test's records too
        ' and they would pile up from run to run.
        msOldData = File.ReadAllText(msData)
        ' The test's own member, point coupon and ticket.
        File.AppendAllText(msData, "M|880001|測試會員|300|0900880001|0" & vbLf &
                           "C|OC880001|OCBS|880001|A002|2|100" & vbLf & "T|TK880001|Hi-Q健康|500|G||1" & vbLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(msData, msOldData)
    End Sub

    ''' <summary>
    ''' Field 3 of member 880001's M record holds the points, 300 as appended; First throws if the
    ''' record is missing.
    ''' </summary>
    Private Function Points() As String
        Return File.ReadAllLines(msData).First(Function(s) s.StartsWith("M|880001|")).Split("|"c)(3)
    End Function

    ''' <summary>
    ''' Answers only the keypad whose title equals psTitle exactly, and returns True so Drive counts
    ''' the form as handled; any other form returns False so the next answerer in an OrElse chain
    ''' gets a try.
    ''' </summary>
    Private Function TypeIn(ByVal f As Form, ByVal psTitle As String, ByVal psValue As String) As Boolean
        If f.Name <> "frmANumKey" OrElse Ctl(f, "lblTitle").Text <> psTitle Then Return False
        Ctl(f, "txtInput").Text = psValue
        Press(f, "cmdOK")
        Return True
    End Function

    <Fact>
    Public Sub OCBS_MemberQuery_ThenPointCouponRedeemed_LowersPoints()
        Dim loPOS As Form = Nothing
        ' The Finally deletes this parameter row instead of restoring a previous value.
        goFC.SetParamValue("TKAPID", "OCBS2")
        goFC.ExecuteP("insert into menuitem (typeno, itemno, itemname, itemcode, price1) values (1, 91, 'OCBS點數抵扣', 'T091', 0)")
        Try
            loPOS = OpenPOS("A1")
            Dim loShown = Drive(Sub() DirectCast(Ctl(loPOS, "cmdVipNo"), Button).PerformClick(), Function(f) KeyIn(f, "880001"))
            Assert.Contains(loShown, Function(s) s.Contains("會員姓名 : 測試會員") And s.Contains("剩餘點數 : 300"))
            Assert.Equal("880001", Ctl(loPOS, "lblVipNo").Text)

            ' The titled keypad gets the coupon barcode and any other keypad gets 2; the trade
            ' shows 200 points with 100 left, so 300 − 200 = 100 is also what the gateway's file
            ' must hold.
            loShown = Drive(Sub() RingUp(loPOS, "OCBS點數抵扣"), Function(f) TypeIn(f, "請輸入點數條碼", "OC880001") OrElse KeyIn(f, "2"))
            Assert.Contains(loShown, Function(s) s.Contains("交易點數:200") And s.Contains("剩餘點數:100"))
            Assert.Equal("100", Points())
            ' The log keeps the 2 that was keyed in, not the 200 points traded.
            Assert.Equal(1, Count("select count(*) from vcardlog where cardno = 'OC880001' and txntype = '點數抵扣' and txnpoint = 2"))
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
            goFC.ExecuteP("delete from xxparam where paramid = 'TKAPID'")
            goFC.ExecuteP("delete from menuitem where itemcode = 'T091'")
            goFC.ExecuteP("delete from vcardlog where cardno = 'OC880001'")
            ' Removes any customer row for the member that the query left behind.
            goFC.ExecuteP("delete from cust where custno = '880001'")
        End Try
    End Sub

    <Fact>
    Public Sub Ticket_RedeemedOnce_RefusedTheSecondTime()
        Dim loPOS As Form = Nothing
        goFC.ExecuteP("insert into menuitem (typeno, itemno, itemname, itemcode, ctrlflag, price1) values (1, 92, '兌換券', 'T092', 'TK', 0)")
        Try
            loPOS = OpenPOS("A1")
            Dim loShown = Drive(Sub() RingUp(loPOS, "兌換券"), Function(f) TypeIn(f, "請輸入票券號碼", "TK880001"))
            Assert.DoesNotContain(loShown, Function(s) s.Contains("已使用"))
            Assert.Equal(1, Count("select count(*) from vcardlog where cardno = 'TK880001' and remark = 'HIQT'"))

            ' The same ticket a second time: the refusal is shown, and the log count staying at 1
            ' shows that a refusal logs nothing.
            loShown = Drive(Sub() RingUp(loPOS, "兌換券"), Function(f) TypeIn(f, "請輸入票券號碼", "TK880001"))
            Assert.Contains("票券已使用:TK880001", loShown)
            Assert.Equal(1, Count("select count(*) from vcardlog where cardno = 'TK880001'"))
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
            goFC.ExecuteP("delete from menuitem where itemcode = 'T092'")
            goFC.ExecuteP("delete from vcardlog where cardno = 'TK880001'")
        End Try
    End Sub

    ' The MILK coupon MK3001 (one use) for member V0002: redeemed once with its +49/−49 pair of
    ' lines, refused the second time with no line added.
    <Fact>
    Public Sub MilkCoupon_RedeemedOnce_RefusedTheSecondTimeWithNoLine()
        Dim loPOS As Form = Nothing
        ' gvCustApp is global state, so it is put back in the Finally even when an assertion
        ' fails.
        Dim lsOldApp As String = gvCustApp
        gvCustApp = "MILK"
        goFC.ExecuteP("insert into menuitem (typeno, itemno, itemname, itemcode, price1) values (1, 93, '米哥APP兌換券', 'T093', 0)")
        Try
            loPOS = OpenPOS("A1")
            Dim loGrid = DirectCast(Ctl(loPOS, "fgTmp"), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
            Dim liRows As Integer = loGrid.Rows
            ' The member's code, then the coupon's, on the two keypads.
            Dim Redeem = Function()
                             Dim loKeys As New Queue(Of String)({"V0002", "MK3001"})
                             Return Drive(Sub() RingUp(loPOS, "米哥APP兌換券"), Function(f) f.Name = "frmANumKey" AndAlso TypeIn(f, "請輸入", loKeys.Dequeue()))
                         End Function
            Dim loShown = Redeem()
            Assert.Contains(loShown, Function(s) s.Contains("核銷成功"))
            ' The redemption adds exactly two grid lines, the +49/−49 pair.
            Assert.Equal(liRows + 2, loGrid.Rows)

            loShown = Redeem()
            Assert.Contains(loShown, Function(s) s.Contains("核銷失敗") And s.Contains("depleted"))
            Assert.Contains(loShown, Function(s) s.Contains("快一點票券核對失敗"))
            ' Unchanged from the first redemption: the refusal adds no line.
            Assert.Equal(liRows + 2, loGrid.Rows)
        Finally
            gvCustApp = lsOldApp
            If loPOS IsNot Nothing Then loPOS.Close()
            goFC.ExecuteP("delete from menuitem where itemcode = 'T093'")
            goFC.ExecuteP("delete from vcardlog where cardno = 'MK3001'")
            ' Headers go first, found through their lines; the lines are deleted afterwards as
            ' orphans, because in the other order the link to the headers would be gone.
            goFC.ExecuteP("delete from orderh where orderpid in (select orderpid from orderi where itemname = '快一點吐司兌換券')")
            goFC.ExecuteP("delete from orderi where orderpid not in (select orderpid from orderh)")
        End Try
    End Sub

    ' 結帳 with the whole bill on the LINEPAY pay type (slot 8); returns the texts shown.
    Private Function PayByLinePay(ByVal poPOS As Form) As List(Of String)
        ' A single 炒飯, so the whole bill is 120, the amount the approved test expects in the log.
        RingUp(poPOS, "炒飯")
        DirectCast(Ctl(poPOS, "cmdShowCheck"), Button).PerformClick()
        DirectCast(Ctl(poPOS, "cmdPayAmt8"), Button).PerformClick()
        ' The LINE Pay keypad gets barcode 88001234, and a table picker, if one appears, gets A1.
        Return Drive(Sub() DirectCast(Ctl(poPOS, "cmdCheck"), Button).PerformClick(),
                     Function(f) TypeIn(f, "請輸入LINEPAY付款條碼", "88001234") OrElse PickTable(f, "A1"))
    End Function

    <Fact>
    Public Sub LinePay_Declined_CheckNotSaved()
        Dim loPOS As Form = Nothing
        goFC.ExecuteP("insert into xxcode (codetype, code, dscp) values ('PayType', '8', 'LINEPAY')")
        Try
            Dim liLastNo As Integer = LastNo("CK", gvNoByDate)
            loPOS = OpenPOS("A1")
            Dim loShown = PayByLinePay(loPOS)
            Assert.Contains("Error:交易拒絕: 付款未獲授權", loShown)
            ' An unchanged CK counter means the declined payment used up no check number.
            Assert.Equal(liLastNo, LastNo("CK", gvNoByDate))
            Assert.Equal(0, Count("select count(*) from vcardlog where remark = 'LPAY' and cardno like 'LP%'"))
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
            goFC.ExecuteP("delete from xxcode where codetype = 'PayType' and code = '8'")
        End Try
    End Sub

    <Fact>
    Public Sub LinePay_ApprovedByTheTestsFile_SavesCheck_LogsVCardLog()
        Dim loPOS As Form = Nothing
        ' While this file exists the gateway approves; the Finally deletes it so later tests are
        ' declined again.
        Dim lsApprove As String = Path.Combine(msDir, "CTK_APPROVE.TXT")
        Dim lsCheckNo As String = ""
        goFC.ExecuteP("insert into xxcode (codetype, code, dscp) values ('PayType', '8', 'LINEPAY')")
        File.WriteAllText(lsApprove, "")
        Try
            loPOS = OpenPOS("A1")
            PayByLinePay(loPOS)
            ' The check number is gvNoByDate from its third character on, followed by the CK
            ' counter padded to four digits; a counter of 7 ends the number in 0007.
            lsCheckNo = Mid(gvNoByDate, 3) & Format(LastNo("CK", gvNoByDate), "0000")
            Assert.Equal(1, Count("select count(*) from ocheck where checkno = ? and billtime <> ''", lsCheckNo))
            ' Ordered newest first, so the assertions below read the row that this payment wrote.
            Dim rs = goFC.ExecuteP("select * from vcardlog where remark = 'LPAY' order by rno desc")
            Assert.Equal("PAYMENT", rs("TxnType"))
            Assert.Equal(120D, CDec(rs("TxnAmt")))
            Assert.StartsWith("LP", CStr(rs("CardNo")))
            ' The gateway's P record carries the card number from the POS log, the amount 120 and
            ' the barcode, which ties the database row to the gateway's file.
            Assert.Contains("P|" & CStr(rs("CardNo")) & "|LPAY|120|88001234|PAID", File.ReadAllText(msData))
        Finally
            File.Delete(lsApprove)
            If loPOS IsNot Nothing Then loPOS.Close()
            goFC.ExecuteP("delete from xxcode where codetype = 'PayType' and code = '8'")
            goFC.ExecuteP("delete from vcardlog where remark = 'LPAY'")
            DeleteCheck(lsCheckNo)
        End Try
    End Sub
End Class
