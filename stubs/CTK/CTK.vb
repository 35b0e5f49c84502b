' Stand-in for the gateway program C:\CTK\CTK.exe, which bmCTK.ProcCTK runs for the outside
' payment, member, point, coupon and ticket services (LPAY, CKLP, OCBS, TF_M, HIQT, S123,
' DRADAVEX2, MILK). It is started as "CTK.exe <request file> <reply file>": the request holds
' one Name=Value line a field (TKAPID, TxnType, TKNo, CTK_Request, ...), the reply gets
' CTK_RCode, RMSG, ErrorMsg, CTK_TxnID and LINE_CardNo (and TKAPID for a ticket request sent
' without a service), as bmCTK reads them.
' Payments are declined. Only a test's own call approves them: the file CTK_APPROVE.TXT, which the
' test writes beside this program and removes afterwards.
' Members, coupons, tickets and what the services record are kept in CTKDATA.TXT beside this
' program, one "|"-separated row a line:
'   M|member no|name|points|mobile|stored value
'   C|coupon no|service|member no|item|uses left|points a use|kind
'   T|ticket no|kind|face amount|G gift or B balance voucher|category|uses left
'   P|transaction ID|service|amount|barcode|PAID or REFUNDED            (payments)
'   U|check no|member no|amount|TID|UPLOADED or CANCELLED               (DRADAVEX uploads)
'   D|service|request|check no|member no|amount|detail                  (other records)
Imports System.IO
Imports System.Text

Module CTK
    Private gsDir As String
    Private gaRows As New List(Of String())
    Private gdReq As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private gdOut As New Dictionary(Of String, String)
    Private gbChanged As Boolean

    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("CTK.exe <request file> <reply file>")
            Return 1
        End If
        gsDir = AppDomain.CurrentDomain.BaseDirectory
        For Each lsLine As String In File.ReadAllLines(args(0), Encoding.UTF8)
            Dim n As Integer = lsLine.IndexOf("="c)
            If n > 0 Then gdReq(lsLine.Substring(0, n).Trim()) = lsLine.Substring(n + 1)
        Next
        LoadRows()
        Try
            Serve(Req("TKAPID").Trim().ToUpper(), Req("TxnType").Trim().ToUpper())
        Catch ex As Exception
            Refuse(ex.Message)
        End Try
        If gbChanged AndAlso Not gdOut.ContainsKey("ErrorMsg") Then SaveRows()
        Dim sb As New StringBuilder
        For Each kv In gdOut
            sb.Append(kv.Key & "=" & kv.Value & vbCrLf)
        Next
        File.WriteAllText(args(1), sb.ToString(), New UTF8Encoding(False))
        Return 0
    End Function

    Private Sub Serve(ByVal psAP As String, ByVal psTxn As String)
        Dim a() As String
        Select Case psAP & "/" & psTxn
            Case "LPAY/PAYMENT" : a = Fields(Req("CTK_Request")) : Pay("LP", psAP, a(1), a(2))
            Case "CKLP/PAYMENT" : a = Fields(Req("CTK_Request")) : Pay("CK", psAP, a(0), a(1))
            Case "LPAY/REFUND" : a = Fields(Req("CTK_Request")) : Refund(a(0), a(1))
            Case "/REDEEM", "/TKINFO" : Ticket(psTxn = "REDEEM", Fields(Req("CTK_Request"))(0))
            Case "OCBS/USERDATA"
                If Req("CTK_Request") = "" Then Refuse("沒有讀到會員卡") : Exit Sub
                Ok(Member(Req("CTK_Request"))(1))
            Case "OCBS/VIPQUERY"
                Dim m = Member(Fields(Req("CTK_Request"))(0))
                Ok(m(2) & "," & m(3) & "," & m(5))
            Case "OCBS/DETAIL"
                Record("OCBS", psTxn, Req("CTK_Request"), "", "", Req("LINE_PayInfo"))
                Ok(Req("CTK_Request") & "," & Split(Req("LINE_PayInfo"), "@").Length)
            Case "OCBS/GETPOINT", "OCBS/MIXTRANS", "TF_M/CHECKDATA"
                a = Fields(Req("CTK_Request"))
                Dim m = Member(a(1))
                Dim ldAmt As Decimal = Num(a(2))
                Dim liEarn As Integer = 0
                If psTxn <> "MIXTRANS" Then liEarn = CInt(Fix((ldAmt + Num(a(3))) / 100))
                m(3) = CStr(CInt(m(3)) + liEarn)
                m(5) = CStr(Num(m(5)) + Num(a(3)))
                Record(psAP, psTxn, a(0), m(1), CStr(ldAmt), "")
                Ok(liEarn & "," & m(3))
            Case "OCBS/REDEEM"
                a = Fields(Req("CTK_Request"))
                RedeemCoupon(Coupon(a(0), "OCBS"), CInt(Num(a(1))))
            Case "OCBS/CASHDIST"
                a = Fields(Req("CTK_Request"))
                Dim m = Member(a(1))
                Dim ldAmt As Decimal = Num(a(2))
                Dim liCol As Integer = If(a(3) = "1", 5, 3)
                If ldAmt <= 0 OrElse Num(m(liCol)) < ldAmt Then Refuse(If(liCol = 5, "儲值餘額不足", "點數不足") & ":" & m(liCol)) : Exit Sub
                m(liCol) = CStr(Num(m(liCol)) - ldAmt)
                gbChanged = True
                Ok(ldAmt & "," & m(liCol) & "," & ldAmt)
            Case "TF_M/CUSTDATA"
                Dim m = Member(Req("CTK_Request"))
                Ok(m(2) & "," & m(3))
            Case "HIQT/QUERYTK"
                QueryTicket(Fields(Req("CTK_Request"))(0))
            Case "S123/VIPQUERY"
                a = Fields(Req("TKNo"))
                Dim m = Member(a(0))
                Ok(a(1) & "," & m(1) & "," & m(4) & "," & m(2) & "," & m(3))
            Case "MILK/QUERYVIP"
                Ok(Member(Req("LINE_PayInfo"))(1))
            Case "MILK/COUPONRE"
                a = Fields(Req("LINE_PayInfo"))
                Dim c = Coupon(a(1), "MILK")
                If CInt(c(5)) < 1 Then Ok(NewID() & ",depleted") : Exit Sub
                c(5) = CStr(CInt(c(5)) - 1)
                gbChanged = True
                Ok(NewID() & ",redeemed")
            Case Else
                If psAP = "DRADAVEX2" Then Dradavex(psTxn) Else Refuse("CTK不支援的交易:" & psAP & "/" & psTxn)
        End Select
    End Sub

    ' The DRADAVEX2 member service: replies start with the result code, a message, the caller's
    ' reference and the service's transaction ID (TID).
    Private Sub Dradavex(ByVal psTxn As String)
        Dim a() As String = Fields(Req("LINE_PayInfo"))
        Dim lsTID As String = NewID()
        Select Case psTxn
            Case "VIPQUERY"
                Dim m = Member(Req("TKNo"))
                Dim ldSpend As Decimal = 0
                For Each r In gaRows
                    If r(0) = "U" AndAlso r(2) = m(1) AndAlso r(5) = "UPLOADED" Then ldSpend += Num(r(3))
                Next
                Ok("C01,OK," & m(4) & "," & m(1) & "," & m(1) & ",," & m(2) & ",,,0,健康幣," & m(3) & "," & ldSpend)
            Case "COUPONQY"
                Dim m = Member(Req("TKNo"))
                Dim sb As New StringBuilder
                Dim n As Integer = 0
                For Each r In gaRows
                    If r(0) = "C" AndAlso r(3) = m(1) AndAlso CInt(r(5)) > 0 Then
                        sb.Append("," & r(4) & "|" & r(7) & "|" & r(5) & "||" & r(1) & "|" & r(6) & "|" & r(4) & "@" & r(6))
                        n += 1
                    End If
                Next
                Ok("0000," & n & ",-" & sb.ToString())
            Case "COUPREDM"
                Dim c = Coupon(Req("LINE_CardNo"), "")
                Dim liQty As Integer = CInt(Num(Req("Quantity")))
                If Req("JKOS_PayInfo") = "cancel" Then
                    c(5) = CStr(CInt(c(5)) + liQty)
                ElseIf CInt(c(5)) < liQty OrElse liQty < 1 Then
                    Refuse("票券已使用或可用次數不足:" & c(1) & "/" & c(5)) : Exit Sub
                Else
                    c(5) = CStr(CInt(c(5)) - liQty)
                End If
                gbChanged = True
                Ok("0000," & Req("JKOS_PayInfo") & "," & Req("LINE_PayInfo") & "," & lsTID & "," & c(5))
            Case "POINTADD", "POINTRED"
                Dim m = Member(a(1))
                Dim liQty As Integer = CInt(Num(a(If(psTxn = "POINTADD", 4, 7))))
                If psTxn = "POINTRED" Then liQty = -liQty
                If CInt(m(3)) + liQty < 0 Then Refuse("點數不足:" & m(3)) : Exit Sub
                m(3) = CStr(CInt(m(3)) + liQty)
                Record("DRADAVEX2", psTxn, a(2), m(1), CStr(liQty), lsTID)
                Ok("0000,OK," & a(2) & "," & lsTID & "," & m(3))
            Case "UPLOADTX"
                If FindRow("U", a(2), 5, "UPLOADED") IsNot Nothing Then Refuse("帳單已上傳:" & a(2)) : Exit Sub
                Member(a(1))
                gaRows.Add({"U", a(2), a(1), a(7), lsTID, "UPLOADED"})
                gbChanged = True
                Ok("0000,OK," & a(2) & "," & lsTID)
            Case "UPLOADCA"
                Dim u = FindRow("U", a(4), 5, "UPLOADED")
                If u Is Nothing Then Refuse("查無上傳交易:" & a(4)) : Exit Sub
                u(5) = "CANCELLED"
                Record("DRADAVEX2", psTxn, a(4), u(2), u(3), lsTID)
                Ok("0000,cancel," & a(4) & "," & lsTID)
            Case "COUPSEND"
                Dim m = Member(a(1))
                Dim lsNo As String = "CP" & lsTID
                gaRows.Add({"C", lsNo, "DRADAVEX2", m(1), a(3), CStr(Math.Max(1, CInt(Num(a(4))))), "0", "exchange"})
                gbChanged = True
                Ok("0000,OK," & a(2) & "," & a(3) & "," & lsTID & "," & lsNo)
            Case "COUPVOID"
                Dim c = If(FindRow("C", a(3)), Coupon(a(1), ""))
                If CInt(c(5)) < 1 Then Refuse("票券已使用:" & c(1)) : Exit Sub
                c(5) = "0"
                Record("DRADAVEX2", psTxn, a(2), c(3), "", c(1))
                Ok("0000,OK," & a(2) & "," & lsTID & "," & c(1))
            Case "COUPSGQY"
                Dim c = If(FindRow("C", Req("TKNo")), Coupon(Req("LINE_CardNo"), ""))
                Ok("0000,OK," & c(1) & "," & c(4) & "|" & c(7) & "|" & c(5))
            Case Else
                Refuse("CTK不支援的交易:DRADAVEX2/" & psTxn)
        End Select
    End Sub

    ' A payment or refund: declined unless the test's approval file is there.
    Private Sub Pay(ByVal psPrefix As String, ByVal psAP As String, ByVal psAmt As String, ByVal psBarcode As String)
        If Not Approved() Then Exit Sub
        If Num(psAmt) <= 0 OrElse psBarcode = "" Then Refuse("付款資料錯誤") : Exit Sub
        Dim lsID As String = psPrefix & NewID()
        gaRows.Add({"P", lsID, psAP, CStr(Num(psAmt)), psBarcode, "PAID"})
        gbChanged = True
        Ok(lsID)
        gdOut("CTK_TxnID") = lsID
        gdOut("LINE_CardNo") = psBarcode
    End Sub

    Private Sub Refund(ByVal psTxnID As String, ByVal psAmt As String)
        If Not Approved() Then Exit Sub
        Dim p = FindRow("P", psTxnID, 5, "PAID")
        If p Is Nothing OrElse Num(p(3)) <> Num(psAmt) Then Refuse("查無可退款的交易:" & psTxnID) : Exit Sub
        p(5) = "REFUNDED"
        gbChanged = True
        Ok(psTxnID)
        gdOut("CTK_TxnID") = psTxnID
    End Sub

    Private Function Approved() As Boolean
        If File.Exists(Path.Combine(gsDir, "CTK_APPROVE.TXT")) Then Return True
        Refuse("交易拒絕: 付款未獲授權")
        Return False
    End Function

    ' HIQT's voucher query: kind, face amount, number, number again for a gift voucher (or the
    ' balance voucher's name), category. A refusal is a code other than 0000.
    Private Sub QueryTicket(ByVal psNo As String)
        Dim t = FindRow("T", psNo)
        If t Is Nothing Then
            Ok("查無此票券:" & psNo, "0001")
        ElseIf CInt(t(6)) < 1 Then
            Ok("票券已使用:" & psNo, "0002")
        Else
            Ok(t(2) & "," & t(3) & "," & t(1) & "," & If(t(4) = "G", t(1), t(2) & "餘額券") & "," & t(5))
        End If
    End Sub

    ' A ticket request sent with no service: a HIQT ticket, or a member service's coupon.
    Private Sub Ticket(ByVal pbRedeem As Boolean, ByVal psNo As String)
        Dim t = FindRow("T", psNo)
        If t Is Nothing Then
            Dim c = Coupon(psNo, "")
            gdOut("TKAPID") = c(2)
            If pbRedeem Then RedeemCoupon(c, 1) Else Ok(c(1) & "," & c(5))
            Exit Sub
        End If
        If CInt(t(6)) < 1 Then Refuse("票券已使用:" & psNo) : Exit Sub
        gdOut("TKAPID") = "HIQT"
        If pbRedeem Then t(6) = CStr(CInt(t(6)) - 1) : gbChanged = True
        Ok(t(1) & "," & t(6))
        gdOut("CTK_TxnID") = NewID()
    End Sub

    ' Uses piQty uses of coupon c and takes its points from the member: item, points, points left,
    ' member no, member no.
    Private Sub RedeemCoupon(ByVal c() As String, ByVal piQty As Integer)
        If piQty < 1 OrElse CInt(c(5)) < piQty Then Refuse("票券已使用或張數不足:" & c(1) & "/" & c(5)) : Exit Sub
        Dim m = Member(c(3))
        Dim liPoints As Integer = piQty * CInt(Num(c(6)))
        If CInt(m(3)) < liPoints Then Refuse("點數不足:" & m(3)) : Exit Sub
        c(5) = CStr(CInt(c(5)) - piQty)
        m(3) = CStr(CInt(m(3)) - liPoints)
        gbChanged = True
        Ok(c(4) & "," & liPoints & "," & m(3) & "," & m(1) & "," & m(1))
        gdOut("CTK_TxnID") = NewID()
    End Sub

    ' The member row for a member number or a mobile number; an unknown one is refused.
    Private Function Member(ByVal psNo As String) As String()
        For Each r In gaRows
            If r(0) = "M" AndAlso psNo <> "" AndAlso (r(1) = psNo OrElse r(4) = psNo) Then Return r
        Next
        Throw New Exception("查無此會員:" & psNo)
    End Function

    Private Function Coupon(ByVal psNo As String, ByVal psService As String) As String()
        Dim c = FindRow("C", psNo)
        If c Is Nothing OrElse (psService <> "" AndAlso c(2) <> psService) Then Throw New Exception("查無此票券:" & psNo)
        Return c
    End Function

    Private Function FindRow(ByVal psKind As String, ByVal psKey As String, Optional ByVal piCol As Integer = 0, Optional ByVal psValue As String = "") As String()
        For Each r In gaRows
            If r(0) = psKind AndAlso r(1) = psKey AndAlso (piCol = 0 OrElse r(piCol) = psValue) Then Return r
        Next
        Return Nothing
    End Function

    Private Sub Record(ByVal psAP As String, ByVal psTxn As String, ByVal psRef As String, ByVal psMember As String, ByVal psAmt As String, ByVal psDetail As String)
        gaRows.Add({"D", psAP, psTxn, psRef, psMember, psAmt, psDetail.Replace("|", "/")})
        gbChanged = True
    End Sub

    Private Sub Ok(ByVal psMsg As String, Optional ByVal psCode As String = "0000")
        gdOut("CTK_RCode") = psCode
        gdOut("RMSG") = psMsg
    End Sub

    Private Sub Refuse(ByVal psMsg As String)
        gdOut("CTK_RCode") = "9999"
        gdOut("RMSG") = psMsg
        gdOut("ErrorMsg") = psMsg
    End Sub

    Private Function Req(ByVal psName As String) As String
        Dim s As String = ""
        gdReq.TryGetValue(psName, s)
        Return If(s, "")
    End Function

    ' The comma fields of a request, with empty ones past its end.
    Private Function Fields(ByVal psText As String) As String()
        Dim a As New List(Of String)(psText.Split(","c))
        Do While a.Count < 12
            a.Add("")
        Loop
        Return a.ToArray()
    End Function

    Private Function Num(ByVal psText As String) As Decimal
        Dim d As Decimal
        Decimal.TryParse(psText, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, d)
        Return d
    End Function

    Private Function NewID() As String
        Return Now.ToString("yyMMddHHmmssfff")
    End Function

    Private Sub LoadRows()
        Dim lsFile As String = Path.Combine(gsDir, "CTKDATA.TXT")
        If Not File.Exists(lsFile) Then Exit Sub
        For Each lsLine As String In File.ReadAllLines(lsFile, Encoding.UTF8)
            If lsLine.Trim() = "" OrElse lsLine.StartsWith("#") Then Continue For
            Dim a As New List(Of String)(lsLine.Split("|"c))
            Do While a.Count < 8
                a.Add("")
            Loop
            If a(0) = "C" AndAlso a(7) = "" Then a(7) = "exchange"
            gaRows.Add(a.ToArray())
        Next
    End Sub

    ' Rewrites the data file: its comment lines first, then every row.
    Private Sub SaveRows()
        Dim lsFile As String = Path.Combine(gsDir, "CTKDATA.TXT")
        Dim sb As New StringBuilder
        If File.Exists(lsFile) Then
            For Each lsLine As String In File.ReadAllLines(lsFile, Encoding.UTF8)
                If lsLine.StartsWith("#") Then sb.Append(lsLine & vbLf)
            Next
        End If
        For Each r In gaRows
            sb.Append(String.Join("|", r).TrimEnd("|"c) & vbLf)
        Next
        File.WriteAllText(lsFile, sb.ToString(), New UTF8Encoding(False))
    End Sub
End Module
