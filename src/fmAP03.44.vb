' Extends the fmAP03 form with payment-side helpers. It computes a deductible total from xxCode
' KPType rates against the fgTmp grid, and runs member lookups and point or stored-value
' transactions through bmCTK.ProcCTK. It also appends a balancing line when a voucher overpays the
' check, and checks whether a pay type is cash. lblVipNo carries shared state: HIQSVCCardNoCheck
' fills its Text with the returned member number, ProcItem_OCBS will not proceed while that Text
' is empty, and SendDataToS123 reads its Tag as the balance before the sale. Each routine sends
' runtime errors to ErrorProc and leaves through ExitHand.
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sums, over every KPType code, the fgTmp column-4 values of rows whose column 9 equals the
    ''' code, then multiplies each sum by that code's rate and truncates it with Int before adding
    ''' it to the result. Example: a rate field of 10 and a category sum of 255 give Int(25.5) = 25.
    ''' The per-category breakdown is shown to the user before the total is returned.
    ''' </summary>
    Private Function TH_CalcCanDeduct(ByVal psCustNo As String) As Int32
        Dim rsTmp As FitsRS
        Dim lRe As Integer = 0
        Dim lrDisc As Double
        Dim lrTotItem As Double
        Dim iRow As Integer
        Dim sDscp As String
        Dim sID As String
        Dim sRemark As String
        Dim sMsg As String = ""
        Dim ProgCode As String
        Dim Remark As String

        On Error GoTo ErrHand
        vSQL = "Select * From xxCode Where CodeType = 'KPType'  "
        rsTmp = goFC.Execute(vSQL, 0)
        Do While Not rsTmp.EOF()
            sID = rsTmp("Code") & ""
            sDscp = rsTmp("Dscp") & ""
            ' A blank description falls back to the code followed by 部門.
            If sDscp = "" Then
                sDscp = sID & "部門"
            End If
            ProgCode = rsTmp("ProgCode") & ""
            Remark = rsTmp("Remark") & ""
            sRemark = "KPType:" & sID & "/" & ProgCode & "/" & Remark & vbNewLine
            ' Customer numbers starting with "0" take the rate from Remark; any other number,
            ' including an empty one, takes it from ProgCode.
            If Mid(psCustNo, 1, 1) = "0" Then
                ' The field is read as a percentage, so 15 becomes a rate of 0.15.
                lrDisc = CDbl(ValFS(Remark) / 100)
            Else
                lrDisc = CDbl(ValFS(ProgCode) / 100)
            End If
            lrTotItem = 0
            ' Starts at row 1, so row 0 is never counted.
            For iRow = 1 To fgTmp.Rows - 1
                If fgTmp(iRow, 9) = sID Then
                    lrTotItem = lrTotItem + Val(fgTmp(iRow, 4))
                End If
            Next
            ' Categories with a sum of zero or less add nothing and are left out of the message,
            ' though the console still gets the raw KPType line.
            If lrTotItem > 0 Then
                Dim liTmp As Integer
                ' Truncation is per category, not on the grand total: two categories worth 2.6
                ' each contribute 2 + 2 = 4, not 5.
                liTmp = Int(lrTotItem * lrDisc)
                sRemark = sDscp & " 合計:" & lrTotItem & ", 可折抵:" & liTmp
                sMsg = sMsg & sRemark & vbNewLine
                lRe = lRe + liTmp
            End If
            Console.WriteLine(sRemark)
            rsTmp.MoveNext()
        Loop
        ' When nothing is deductible the breakdown is replaced by a fixed notice, and 0 is
        ' returned.
        If lRe = 0 Then
            sMsg = "無可抵扣金額"
        End If
        frmMsg.ShowMsg(sMsg, "", False)
        TH_CalcCanDeduct = lRe
ExitHand:
        On Error Resume Next
        Exit Function
ErrHand:
        ErrorProc("TH_CalcCanDeduct")
        GoTo ExitHand
        Resume Next
    End Function

    ''' <summary>
    ''' Queries the member with the card number suffixed ",S". On success it shows the second
    ''' comma-separated reply field in lblVipNo and returns True. On failure it shows the error,
    ''' clears lblVipNo and returns False. In both cases pnlPayItem.Tag becomes "SV" plus the card
    ''' number.
    ''' </summary>
    Private Function HIQSVCCardNoCheck(ByVal piCardNo As String) As Boolean
        Dim sTKNo As String
        Dim RX As UDT_CTK

        HIQSVCCardNoCheck = False
        On Error GoTo ErrHand
        ' The label briefly holds the raw card number; both branches below overwrite it.
        lblVipNo.Text = piCardNo
        With RX
            .TKAPID = "S123"
            .TxnType = "vipquery"
            .TKNo = piCardNo & ",S"    '20160411 此段程式碼要定位在pnlPayItem.Tag = "SV" & piCardNo的前面
            If Not bmCTK.ProcCTK(RX, False) Then
                frmMsg.ShowMsg(RX.ErrorMsg, "", False)
                lblVipNo.Text = ""
                pnlPayItem.Tag = "SV" & piCardNo
            Else
                ' A reply such as "A,123,B" shows 123; a reply with no comma leaves the label
                ' empty.
                Dim aryNo() As String = Split(RX.RMSG, ",")
                If aryNo.Length > 1 Then
                    sTKNo = aryNo(1)
                Else
                    sTKNo = ""
                End If
                lblVipNo.Text = sTKNo
                pnlPayItem.Tag = "SV" & piCardNo
                HIQSVCCardNoCheck = True
            End If
        End With
ExitHand:
        On Error Resume Next
        Exit Function
ErrHand:
        ErrorProc("HIQSVCCardNoCheck")
        GoTo ExitHand
        Resume Next
    End Function

    ''' <summary>
    ''' Acts only for the 振興券 payment when the paid amount exceeds the check amount kept in
    ''' lblCheckAmt.Tag. The excess is added as a 振興券餘額 line and the check amount is raised to the
    ''' payment. Example: a check of 480 paid with 500 adds a line of 20, and the check becomes 500.
    ''' </summary>
    Private Sub adjustTax_TK(ByVal psPayDscp As String, ByVal pdPayAmt As Decimal)
        Dim diTmp As Decimal
        Dim ldTmp As Decimal

        On Error GoTo ErrHand
        If psPayDscp <> "振興券" Then
            Exit Sub
        End If
        ' An exact or smaller payment leaves the order untouched.
        If pdPayAmt <= lblCheckAmt.Tag Then
            Exit Sub
        End If
        diTmp = pdPayAmt - lblCheckAmt.Tag
        Dim tmpItem As OrderItem
        With tmpItem
            .ItemName = "振興券餘額"
            .Price = diTmp
            .Amt = diTmp
            .Qty = 1
            .ItemNote = ""
        End With
        AddFgTmp(tmpItem, 0)
        ' Selects the last grid row before saving and recalculating.
        fgTmp.Row = fgTmp.Rows - 1
        If gsTableService = "Y" Then
            ' If saving fails the routine exits before CalcTotal; the added line stays in the grid
            ' and lblCheckAmt is unchanged.
            If Not SaveNewOrder(gOPDate, miTblSeq, "", "") Then
                frmMsg.ShowMsg(_T("寫入調整點單資料錯誤", ""), "", False)
                Exit Sub
            End If
        End If
        ' lblCheckAmt is written after CalcTotal, so it ends up showing the payment amount.
        CalcTotal()
        ldTmp = pdPayAmt
        lblCheckAmt.Tag = ldTmp
        lblCheckAmt.Text = Format(ldTmp, gAmtFmt)
ExitHand:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("adjustTax_TK")
        GoTo ExitHand
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True only when the PayType code exists in xxCode with a Remark of CASH; a missing
    ''' code, any other Remark, or an error returns False.
    ''' </summary>
    Public Function IsCashPayType(ByVal psPayType As String) As Boolean
        Dim sRemark As String
        IsCashPayType = False
        On Error GoTo ErrHand
        vSQL = " Select * From xxCode Where CodeType = 'PayType' "
        vSQL = vSQL & " And Code =  " & QuotStr(psPayType, False)
        With goFC.Execute(vSQL, 0)
            If .EOF Then
            Else
                sRemark = .Item("Remark") & ""
                If sRemark = "CASH" Then
                    IsCashPayType = True
                End If
            End If
        End With
ExitHand:
        On Error Resume Next
        Exit Function
ErrHand:
        ErrorProc("IsCashPayType")
        GoTo ExitHand
        Resume Next
    End Function

    Private Sub cmdKPDelay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKPDelay.Click
        Dim sKPDelay As String
        Dim sTmp As String
        On Error GoTo ErrHand
        sTmp = _T("請輸入延單分鐘數", "")
        If Not frmNumKey.ShowInput(sKPDelay, sTmp, "") Then
            Exit Sub
        End If
        If ValFS(sKPDelay) <= 0 Then
            cmdKPDelay.Tag = ""
            DisplblMsg(lblMsg, _T("延單設定清除", ""), 0)
        Else
            cmdKPDelay.Tag = "@" & ValFS(sKPDelay)
            DisplblMsg(lblMsg, _T("延單設定", "") & cmdKPDelay.Tag, 0)
        End If
ExitHand:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdServID_Click")
        GoTo ExitHand
        Resume Next
    End Sub

    ''' <summary>
    ''' Each OCBS item branch prompts for input, sends a transaction, shows fields from the
    ''' comma-separated reply, records a VCardLog row, and then rewrites the item's quantity or
    ''' amount. Returns True when a branch finishes or the name matches none of them. Returns False
    ''' when no member has been queried, input is cancelled or invalid, or the service call fails.
    ''' </summary>
    Private Function ProcItem_OCBS(ByRef puItem As OrderItem) As Object
        Dim sMsg As String
        Dim sTmp As String
        Dim CX As UDT_CTK
        Dim aryTk() As String
        Dim vData As VCardLog
        Dim sPcode As String
        Dim sAmt As String

        On Error GoTo ErrHand
        ProcItem_OCBS = False
        ' A member query such as HIQSVCCardNoCheck must have filled lblVipNo.Text; otherwise
        ' puItem is left untouched.
        If lblVipNo.Text = "" Then
            sMsg = "請先作VIP查詢"
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Function
        End If

        ' Matches on the first eight characters, so longer names starting with this text also
        ' redeem; the branches below compare whole names.
        If Mid(puItem.ItemName, 1, 8) = "OCBS點數抵扣" Then
            sPcode = ""
            sMsg = "請輸入點數條碼"
            If frmANumKey.ShowInput2(sPcode, sMsg, "") = False Then
                Exit Function
            End If
            sMsg = "請輸入要抵扣張數"
            If Not frmNumKey.ShowInput(sAmt, sMsg, "") Then
                Exit Function
            End If
            ' An empty barcode or a non-positive count is only written to the log; the user sees
            ' no message and False is returned.
            If sPcode = "" Or ValFS(sAmt) <= 0 Then
                sMsg = puItem.ItemName & "輸入錯誤"
                WriteLog(sMsg)
                Exit Function
            End If
            sTmp = "CP" & FormatFS(Now, "yyMMddhhmmss")
            With CX
                .TKAPID = "OCBS"
                .TxnType = "REDEEM"
                .CTK_Request = sPcode & "," & sAmt
                If Not bmCTK.ProcCTK(CX, False) Then
                    sMsg = CX.ErrorMsg
                    frmMsg.ShowMsg(sMsg, "", False)
                    Exit Function
                End If
                ' Reply fields used here: index 4 is the customer number, 1 the points traded and
                ' 2 the points remaining.
                aryTk = Split(CX.RMSG, ",")
                sMsg = _T("客戶號碼:", "") & aryTk(4)
                sMsg = sMsg & vbNewLine & _T("交易點數:", "") & aryTk(1)
                sMsg = sMsg & vbNewLine & _T("剩餘點數:", "") & aryTk(2)
                frmMsg.ShowMsg(sMsg, "", False)
                vData = New VCardLog
                With vData
                    .TxnType = "點數抵扣"
                    .Remark = CX.TKAPID
                    .CardNo = sPcode
                    .POSID = gPOSID
                    .TxnPoint = ValFS(sAmt)
                    .RefCheckNo = gPOSID
                    .TxnDate = gOPDate
                    .TxnDept = gStoreID
                    .UserID = gUserID
                    ' A failed log write is only logged; the completed transaction stands and
                    ' processing continues.
                    If Not .AddNew(goFC) Then
                        sMsg = puItem.ItemName & ": " & gPOSID & _T(" : 寫入VCardLog失敗", "")
                        WriteLog(sMsg)
                    End If
                    ' mvLogRno keeps the record number of the first VCardLog row written while it
                    ' is 0; later rows do not replace it.
                    If mvLogRno = 0 Then
                        mvLogRno = .RNo
                        sMsg = "VCardLog_RNo:" & .RNo
                        WriteLog(sMsg)
                    End If
                End With
                ' The entered count becomes the item quantity; price and amount are not changed.
                puItem.Qty = CDec(sAmt)
            End With    'CX
        End If

        If puItem.ItemName = "OCBS點數折抵" Then
            sMsg = "請輸入要抵扣金額"
            If Not frmNumKey.ShowInput(sAmt, sMsg, "") Then
                Exit Function
            End If
            ' The CP-prefixed timestamp is sent as the transaction reference and also logged as
            ' CardNo.
            sTmp = "CP" & FormatFS(Now, "yyMMddhhmmss")
            With CX
                .TKAPID = "OCBS"
                .TxnType = "CASHDIST"
                ' The request is reference, member number and amount.
                .CTK_Request = sTmp & "," & lblVipNo.Text & "," & sAmt
                If Not bmCTK.ProcCTK(CX, False) Then
                    sMsg = CX.ErrorMsg
                    frmMsg.ShowMsg(sMsg, "", False)
                    Exit Function
                End If
                aryTk = Split(CX.RMSG, ",")
                sMsg = "客戶號碼:" & lblVipNo.Text
                sMsg = sMsg & vbNewLine & "交易點數:" & aryTk(0)
                sMsg = sMsg & vbNewLine & "剩餘點數:" & aryTk(1)
                sMsg = sMsg & vbNewLine & "折抵金額:" & aryTk(2)
                frmMsg.ShowMsg(sMsg, "", False)
                vData = New VCardLog
                With vData
                    .TxnType = "點數折抵"
                    .Remark = CX.TKAPID
                    .CardNo = sTmp
                    .POSID = gPOSID
                    .TxnPoint = ValFS(sAmt)
                    .RefCheckNo = gPOSID
                    .TxnDate = gOPDate
                    .TxnDept = gStoreID
                    .UserID = gUserID
                    If Not .AddNew(goFC) Then
                        sMsg = _T("TK作業, ", "") & gPOSID & _T(" : 寫入VCardLog失敗", "")
                        WriteLog(sMsg)
                    End If
                    If mvLogRno = 0 Then
                        mvLogRno = .RNo
                        sMsg = "VCardLog_RNo:" & .RNo
                        WriteLog(sMsg)
                    End If
                End With    'vData
                ' Deductions are stored negative: an entry of 50 sets Amt and Price to -50.
                puItem.Amt = ValFS(sAmt) * -1
                puItem.Price = puItem.Amt
            End With    'CX
        ElseIf puItem.ItemName = "OCBS儲值折抵" Then
            sMsg = "請輸入要抵扣金額"
            If Not frmNumKey.ShowInput(sAmt, sMsg, "") Then
                Exit Function
            End If
            sTmp = "CP" & FormatFS(Now, "yyMMddhhmmss")
            With CX
                .TKAPID = "OCBS"
                .TxnType = "CASHDIST"
                ' Same CASHDIST call as the point deduction; the trailing ",1" is the only
                ' difference in the request.
                .CTK_Request = sTmp & "," & lblVipNo.Text & "," & sAmt & ",1"
                If Not bmCTK.ProcCTK(CX, False) Then
                    sMsg = CX.ErrorMsg
                    frmMsg.ShowMsg(sMsg, "", False)
                    Exit Function
                End If
                aryTk = Split(CX.RMSG, ",")
                sMsg = "客戶號碼:" & lblVipNo.Text
                sMsg = sMsg & vbNewLine & "交易金額:" & aryTk(0)
                sMsg = sMsg & vbNewLine & "剩餘金額:" & aryTk(1)
                sMsg = sMsg & vbNewLine & "折抵金額:" & aryTk(2)
                frmMsg.ShowMsg(sMsg, "", False)
                vData = New VCardLog
                With vData
                    .TxnType = "儲值折抵"
                    .Remark = CX.TKAPID
                    .CardNo = sTmp
                    .POSID = gPOSID
                    .TxnPoint = ValFS(sAmt)
                    .RefCheckNo = gPOSID
                    .TxnDate = gOPDate
                    .TxnDept = gStoreID
                    .UserID = gUserID
                    If Not .AddNew(goFC) Then
                        sMsg = _T("TK作業, ", "") & gPOSID & _T(" : 寫入VCardLog失敗", "")
                        WriteLog(sMsg)
                    End If
                    If mvLogRno = 0 Then
                        mvLogRno = .RNo
                        sMsg = "VCardLog_RNo:" & .RNo
                        WriteLog(sMsg)
                    End If
                End With    'vData
                puItem.Amt = ValFS(sAmt) * -1
                puItem.Price = puItem.Amt
            End With    'CX
        ElseIf puItem.ItemName = _T("OCBS儲值累點", "") Then
            sMsg = "請輸入要儲值金額"
            If Not frmNumKey.ShowInput(sAmt, sMsg, "") Then
                Exit Function
            End If
            sTmp = "CP" & FormatFS(Now, "yyMMddhhmmss")
            With CX
                .TKAPID = "OCBS"
                .TxnType = "GETPOINT"
                ' The GETPOINT request is reference, member number, a fixed 0, then the top-up
                ' amount.
                .CTK_Request = sTmp & "," & lblVipNo.Text & ",0," & sAmt
                If Not bmCTK.ProcCTK(CX, False) Then
                    sMsg = CX.ErrorMsg
                    frmMsg.ShowMsg(sMsg, "", False)
                    Exit Function
                End If
                aryTk = Split(CX.RMSG, ",")
                sMsg = "客戶號碼:" & lblVipNo.Text
                sMsg = sMsg & vbNewLine & "本次新增點數:" & aryTk(0)
                sMsg = sMsg & vbNewLine & "累計點數:" & aryTk(1)
                frmMsg.ShowMsg(sMsg, "", False)
                vData = New VCardLog
                With vData
                    .TxnType = "儲值累點"
                    .Remark = CX.TKAPID
                    .CardNo = sTmp
                    .POSID = gPOSID
                    .TxnPoint = ValFS(sAmt)
                    .RefCheckNo = gPOSID
                    .TxnDate = gOPDate
                    .TxnDept = gStoreID
                    .UserID = gUserID
                    If Not .AddNew(goFC) Then
                        sMsg = _T("TK作業, ", "") & gPOSID & _T(" : 寫入VCardLog失敗", "")
                        WriteLog(sMsg)
                    End If
                    If mvLogRno = 0 Then
                        mvLogRno = .RNo
                        sMsg = "VCardLog_RNo:" & .RNo
                        WriteLog(sMsg)
                    End If
                End With    'vData
                ' Unlike the deduction branches, the top-up amount stays positive.
                puItem.Amt = ValFS(sAmt)
                puItem.Price = puItem.Amt
            End With    'CX
        End If
        ProcItem_OCBS = True
ExitHand:
        On Error Resume Next
        Exit Function
ErrHand:
        ErrorProc(gPOSID & "_ProcItem_OCBS")
        GoTo ExitHand
        Resume Next
    End Function

    ''' <summary>
    ''' Sends a finished check to the S123 service, then shows the member's updated balances. It
    ''' returns silently when the check number or card number is empty. When lblVipNo.Tag is 0 it
    ''' first queries the member from lblVipNo.Text and keeps the returned balance in the Tag as the
    ''' balance before this sale.
    ''' </summary>
    Public Sub SendDataToS123(ByVal psCheckNo As String, ByVal psCheckAmt As String, ByVal psPointDiscount As String, ByVal psCardNo As String, ByVal psRedeemPoint As String)
        Dim sMsg As String
        Dim CX As UDT_CTK
        Dim aryTk() As String
        Dim s123RedeemData As String = "N"
        Dim aryRMSG() As String

        On Error GoTo ErrHand
        If psCheckNo = "" Then
            Exit Sub
        End If
        If psCardNo = "" Then
            Exit Sub
        End If

        ' The redeem field is sent as "N" unless a positive redeem value is given.
        If ValFS(psRedeemPoint) > 0 Then
            s123RedeemData = psRedeemPoint
        End If
        ' A member whose stored balance is exactly 0 is also queried again here.
        If lblVipNo.Tag = 0 Then    '需要加入會員
            With CX
                .TKAPID = "S123"
                .TxnType = "vipquery"
                .TKNo = lblVipNo.Text & ",C"
                .CALL_TIME_OUT = 30
                If Not bmCTK.ProcCTK(CX, False) Then
                    sMsg = "交易成功, 但是我無法找到樂享通會員相關資料, 所以無法累積健康幣, 請確認後手動補登"
                    frmMsg.ShowMsg(sMsg, "", False)
                    Exit Sub
                End If
                aryTk = Split(.RMSG, ",")
                ' Field 1 is the member number and field 4 the point balance.
                lblVipNo.Text = aryTk(1)
                lblVipNo.Tag = ValFS(aryTk(4))   '=vipPoint
            End With
        End If

        With CX
            .TKAPID = "S123"
            .TxnType = "SENDDATA"
            ' Request order: card, check amount, point discount, check number, POS id, redeem
            ' value.
            .TKNo = psCardNo & "," & psCheckAmt & "," & psPointDiscount & "," & psCheckNo & "," & gPOSID & "," & s123RedeemData
            .CALL_TIME_OUT = 30
            ' The local file is written before the call, so it exists even if the send fails.
            Call WriteS123File(psCheckNo)
            If Not bmCTK.ProcCTK(CX, False) Then
                ' A failure whose return code is four spaces does not stop the routine; the member
                ' query below still runs.
                If .CTK_RCode <> "    " Then
                    sMsg = .ErrorMsg
                    frmMsg.ShowMsg(sMsg, "", False)
                    Exit Sub
                End If
            End If

            ' Reuses the same CX structure, overwriting the fields set for the send.
            With CX
                .TKAPID = "S123"
                .TxnType = "vipquery"
                .TKNo = psCardNo & ",C"
                .CALL_TIME_OUT = 30
                If Not bmCTK.ProcCTK(CX, False) Then
                    frmMsg.ShowMsg(.ErrorMsg, "", False)
                Else
                    aryRMSG = Split(.RMSG, ",")
                    sMsg = "會員 : " & aryRMSG(3) & vbNewLine
                    sMsg = sMsg & "會員編號 : " & aryRMSG(1) & vbNewLine
                    sMsg = sMsg & "手機號碼 : " & aryRMSG(2) & vbNewLine & vbNewLine
                    sMsg = sMsg & "消費前健康幣餘額 : " & lblVipNo.Tag & vbNewLine
                    ' Added coins are the point discount plus the balance change. Example: a
                    ' discount of 10 with a balance of 100 before and 95 after shows 10 + (-5) = 5
                    ' added and an adjustment of -5.
                    sMsg = sMsg & "本次新增健康幣 : " & psPointDiscount + (aryRMSG(4) - lblVipNo.Tag) & vbNewLine
                    sMsg = sMsg & "本次抵扣健康幣 : " & psPointDiscount & vbNewLine
                    sMsg = sMsg & "本次健康幣調整 : " & (aryRMSG(4) - lblVipNo.Tag) & vbNewLine & vbNewLine
                    sMsg = sMsg & "健康幣餘額 : " & aryRMSG(4) & vbNewLine
                    ' The day's sales are looked up by the member number from the reply.
                    sMsg = sMsg & "當日消費付款金額 : " & getVIPDaySales(aryRMSG(1)) & vbNewLine
                    frmMsg.ShowMsg(sMsg, "", False)
                End If
            End With
        End With
ExitHand:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_SendDataToS123")
        GoTo ExitHand
        Resume Next
    End Sub

End Class
