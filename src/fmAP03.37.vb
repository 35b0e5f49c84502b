' Validates the pending order lines in grid FgTmp before saving, checks each item's sellable
' quantity against unclosed OrderI rows, and handles the checkout buttons for guest count, service
' charge, order split, rounding, IC card payment, bill printing, tax ID entry and a fifth payment
' amount. CheckOrderData reads FgTmp column by column and calls CheckAvailQty for rows with a
' positive limit. Amount labels keep their numeric value in Tag and formatted text in Text;
' handlers change Tags and then call CalcCheckAmt or CalcTotal to recompute. msTblName and
' miTblSeq form the "name-seq" key that ORDERH updates and order splits use.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic
Imports ADODB
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    '==============================================================
  


    'OrderI


    Private Function CheckOrderData(ByRef pvPayAdjustAmt As Decimal, _
      ByRef pvAmtIA As Decimal, _
      ByRef pvNoServiceAmt As Decimal, ByRef pvAmt_NP As Decimal) As Boolean
        'pvPayAdjustAmt Out 沖正金額(最後要+上去)
        'pvAmtIA Out 招待金額
        'pvNoServiceAmt = 未扣服務費
        '未送出單檢查
        On Error GoTo ErrHand

        ' CheckOrderData walks rows 1 to Rows-1 of FgTmp, skipping row 0. It returns True unless a
        ' row exceeds its sellable quantity, the CD coupon threshold is not met, or an error jumps
        ' to ErrHand.
        Dim lvSubTtl, lvCDAmt, lvCDPerc, lvCouponTtl, lvDiscountAmt, lvDiscountAmt2, lvItemAmt As Decimal
        Dim lvItemCount As Decimal
        Dim lvAvailQty As Decimal
        Dim lvDoneFlag As String
        Dim lvItemCode, lvItemName, lvMenuTypeNo, lvRemark, lvMsgStr, lvPriceType, lvPriceCap, lvKindNo, lvKPType, lvCtrlFlag As String
        Dim lvPrice, lvQty, lvAmt, lvPrice1, lvPrice2, lvPrice3, lvAvailQty1 As Decimal
        Dim lvI, lvAllowTotal As Integer
        Dim lvItemNote As String
        Dim lvTemp As Object
        Dim lvAlertMsg As String

        ' Outputs are zeroed first. An early exit at CheckAvailQty leaves partial sums from the
        ' rows already seen, and the result is False.
        CheckOrderData = False
        pvPayAdjustAmt = 0
        pvAmtIA = 0
        pvNoServiceAmt = 0
        pvAmt_NP = 0
        lvCouponTtl = 0 '扣券
        lvDiscountAmt = 0
        lvDiscountAmt2 = 0
        lvItemCount = 0
        lvAllowTotal = 0
        ' Columns used here are: 1 item name, 3 quantity, 4 line price, 5 a value whose sign marks
        ' adjustment rows, 6 price type, 7 product type, 8 the value passed to CheckAvailQty, and
        ' 9 kind.
        For lvI = 1 To FgTmp.Rows - 1
            lvItemName = FgTmp.Item(lvI, 1)
            lvMenuTypeNo = FgTmp.Item(lvI, 7)  '產品類別
            lvItemCode = FgTmp.Item(lvI, Fgtmp_ItemCode)
            lvPriceType = FgTmp.Item(lvI, 6)   '售價參考欄 1-3  1:預設  2:會員價
            lvAvailQty = ValFS(FgTmp.Item(lvI, 5))
            lvPrice = ValFS(FgTmp.Item(lvI, 4))
            lvCouponTtl = lvCouponTtl + lvPrice
            lvMsgStr = FgTmp.Item(lvI, FGTMP_MenuRemark)
            lvQty = ValFS(FgTmp.Item(lvI, 3))
            ' lvItemAmt holds the row quantity, not an amount. It feeds the guest count and the CD
            ' coupon requirement below.
            lvItemAmt = lvQty
            lvAvailQty1 = ValFS(FgTmp.Item(lvI, FGTMP_AvailQty))
            lvDoneFlag = FgTmp.Item(lvI, FGTMP_DelMark)
            lvKindNo = FgTmp.Item(lvI, 9)

            '主食
            If InStr(lvItemCode, "主食") > 0 Then
                ' Quantities of rows whose item code contains 主食 add up to the guest count. For
                ' example, rows with quantities 2 and 3 give 5.
                lvAllowTotal = lvAllowTotal + lvItemAmt
            End If
            ' Only NP and ND rows change anything here, adding their price to pvAmt_NP. The
            ' S1/SN/S2/SX/DO case deliberately does nothing.
            Select Case lvMenuTypeNo '產品類別
                Case "S1", "SN", "S2", "SX", "DO"
                Case "NP", "ND"
                    pvAmt_NP = pvAmt_NP + lvPrice
            End Select

            ' The quantity limit is checked only when the row's limit is positive. A failure has
            ' already shown its message, so the loop just exits with False.
            If lvAvailQty1 > 0 Then
                lvTemp = FgTmp.Item(lvI, 8)
                If Not CheckAvailQty(lvTemp, lvItemName, lvAvailQty1, lvQty) Then GoTo LastLine
            End If

            '不管有沒有扣,都要計算
            lvRemark = ""
            If InStr(FgTmp.Item(lvI, FGTMP_ItemNote), _T("外帶")) > 0 Then
                lvRemark = _T("外帶")
            End If
            ' Service-exempt total: NI, NS, SN, SX and EV rows always count; PD rows count only if
            ' the name contains (NS). IA rows count and are also subtracted from pvAmtIA, so a 100
            ' IA row gives pvNoServiceAmt +100 and pvAmtIA -100. Other rows count only when
            ' msTakeOutNS is "Y" and either the area is 90 or above, the table number is 0, or the
            ' note contains 外帶.
            Select Case lvMenuTypeNo '產品類別
                Case "NI"
                    pvNoServiceAmt = pvNoServiceAmt + lvPrice
                Case "PD"
                    If InStr(lvItemName, "(NS)") > 0 Then
                        pvNoServiceAmt = pvNoServiceAmt + lvPrice
                    End If
                Case "NS", "SN", "SX", "EV" '產品類別
                    pvNoServiceAmt = pvNoServiceAmt + lvPrice
                Case "IA"
                    pvNoServiceAmt = pvNoServiceAmt + lvPrice
                    pvAmtIA = pvAmtIA - lvPrice
                Case Else
                    If msTakeOutNS = "Y" Then
                        If ValFS(msAreaNo) >= 90 Or ValFS(msTblNo) = 0 Then
                            pvNoServiceAmt = pvNoServiceAmt + lvPrice
                        Else
                            If lvRemark = _T("外帶") Then
                                pvNoServiceAmt = pvNoServiceAmt + lvPrice
                            End If
                        End If
                    End If
            End Select

            ' A negative column 5 marks an adjustment row, and its price is subtracted from
            ' pvPayAdjustAmt. If its remark starts with CD, the number after CD times the quantity
            ' is the required spend. For example, CD300 with quantity 2 adds 600. All other rows
            ' add their price to lvItemCount.
            If lvAvailQty < 0 Then
                pvPayAdjustAmt = pvPayAdjustAmt - lvPrice
                If LeftFS(lvMsgStr, 2) = "CD" Then
                    lvCDPerc = ValFS(Mid(lvMsgStr, 3))
                    lvDiscountAmt2 = lvDiscountAmt2 + lvCDPerc * lvItemAmt
                End If
            Else
                lvItemCount = lvItemCount + lvPrice
            End If

        Next lvI

        ' The guest-count button is overwritten only when at least one 主食 row exists; otherwise
        ' the earlier count stays.
        If lvAllowTotal > 0 Then
            cmdCustTotal.Tag = lvAllowTotal
            cmdCustTotal.Text = cmdCustTotal.Tag & _T("人")
        End If

        ' Fails only when some CD requirement exists and exceeds the summed prices of ordinary
        ' rows. For example, 600 required against 500 spent shows the message and returns False.
        If lvDiscountAmt2 > 0 And lvDiscountAmt2 > lvItemCount Then
            lvAlertMsg = _T("消費金額不足券抵規定金額")
            frmMsg.ShowMsg(lvAlertMsg, , False)
        Else
            CheckOrderData = True
            DoEvents()
        End If

LastLine:
        On Error Resume Next
        Exit Function
ErrHand:
        ErrorProc(gPOSID & "_fmAP03_CheckOrderData")
        GoTo LastLine
        Resume Next
    End Function

    ''' <summary>
    ''' CheckAvailQty sums Qty over OrderI rows with a NULL Opdate for the same item name, then adds
    ''' the requested quantity. With a limit of 10 and 7 already ordered, a request of 4 gives 11
    ''' and fails; a request of 3 equals the limit and passes.
    ''' </summary>
    Public Function CheckAvailQty(ByVal pvTypeNo As String, ByVal pvItemName As String, ByVal pvAvailQty As Decimal, ByVal pvQty As Decimal) As Boolean
        'pvItemNo - 餐別與品項
        'pvAvailQty - 可售份數
        'pvQty - 點餐份數
        '可售數量檢查
        On Error GoTo ErrHand
        Dim lvRs As FitsRS
        Dim lvMsgStr, lvSql As String
        Dim lvSumQty As Decimal

        CheckAvailQty = False
        lvSumQty = 0
        lvSql = "Select Sum(Qty) as SumQty "
        lvSql = lvSql & " From OrderI"
        lvSql = lvSql & " Where Opdate is NULL"
        lvSql = lvSql & "  and ItemName = " & QuotStr(pvItemName)
        lvRs = goFC.Execute(lvSql)
        ' If no row comes back, lvSumQty stays 0, so only the requested quantity is compared.
        If Not lvRs.EOF Then
            lvSumQty = ValFS(lvRs("SumQTy") & "")
        End If

        If (pvQty + lvSumQty) > pvAvailQty Then
            lvMsgStr = ""
            ' The message lists the limit, the quantity already ordered and the requested
            ' quantity, in that order.
            lvMsgStr = lvMsgStr & pvItemName & _T(" 可售數量(") & pvAvailQty & ")" & vbCrLf
            lvMsgStr = lvMsgStr & _T("當日已點:") & lvSumQty & vbCrLf
            lvMsgStr = lvMsgStr & _T("本次要點:") & pvQty & vbCrLf
            lvMsgStr = lvMsgStr & vbCrLf
            lvMsgStr = lvMsgStr & _T("  !!超過可售數量!!")
            frmMsg.ShowMsg(lvMsgStr, , False)
        Else
            CheckAvailQty = True
        End If

LastLine:
        On Error Resume Next
        Exit Function
ErrHand:
        ErrorProc(gPOSID & "_CheckAvailQty")
        GoTo LastLine
        Resume Next
    End Function


    Private Sub cmdCustTotal_Click(ByVal eventSender As System.Object,
                                      ByVal eventArgs As System.EventArgs) Handles cmdCustTotal.Click
        '設定客數
        On Error GoTo ErrHand
        Dim lvMsgStr, lvString As String
        Dim lvCustTotal As Integer

        lvString = ""
        lvMsgStr = ""
        lvCustTotal = ValFS(cmdCustTotal.Tag)
        ' GetCustTotal must succeed first; afterwards its values in cmdCustTotal.Tag and
        ' mvCustCount01–04 are written to the open header.
        If Not GetCustTotal() Then GoTo LastLine

        ' Without a table sequence there is no saved header to update, so only the focus reset at
        ' LastLine runs.
        If miTblSeq <= 0 Then GoTo LastLine

        ' The key is table name plus sequence; table A1 with sequence 2 gives "A1-2". It is
        ' matched only against headers whose OPDate is still NULL.
        lvString = msTblName & "-" & miTblSeq
        vSQL = "UPDATE ORDERH SET CustTotal = " & ValFS(cmdCustTotal.Tag)
        vSQL = vSQL & " , CustCount01 = " & ValFS(mvCustCount01)
        vSQL = vSQL & " , CustCount02 = " & ValFS(mvCustCount02)
        vSQL = vSQL & " , CustCount03 = " & ValFS(mvCustCount03)
        vSQL = vSQL & " , CustCount04 = " & ValFS(mvCustCount04)
        vSQL = vSQL & " WHERE OrderPID = " & QuotStr(lvString)
        vSQL = vSQL & "   AND OPDate IS NULL"
        Call goFC.Execute(vSQL, vRecAffected)

        ' Exactly one affected row is expected. Zero or several rows produce a message in lblMsg
        ' rather than an error.
        If vRecAffected <> 1 Then
            lvMsgStr = _T("無法更新客數資料(OrderH)")
            DisplblMsg(lblMsg, lvMsgStr)
        End If

LastLine:
        '避免UI自動回前一個focus
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdCustTotal_Click")
        GoTo LastLine
        Resume Next
    End Sub

    Private Sub cmdService_Click(ByVal eventSender As System.Object,
                                    ByVal eventArgs As System.EventArgs) Handles cmdService.Click

        On Error GoTo ErrHand

        Dim lvMsgStr, lvInput As String

        lvMsgStr = ""
        lvInput = ""
        ' When msServiceNoAdjust is "Y" the charge is fixed. Otherwise a cancelled or empty input
        ' leaves lblService unchanged, and a number replaces its Tag before CalcCheckAmt
        ' recomputes.
        If msServiceNoAdjust = "Y" Then
            lvMsgStr = _T("服務費無法調整")
            frmMsg.ShowMsg(lvMsgStr, , False)
        Else
            If Not frmNumKey.ShowInput(lvInput) Then GoTo LastLine
            If lvInput = "" Then GoTo LastLine
            lblService.Tag = Val(lvInput)
            lblService.Text = Format(lblService.Tag, gAmtFmt)
            Call CalcCheckAmt()
        End If

LastLine:
        '避免UI自動回前一個focus
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdService_Click")
        GoTo LastLine
        Resume Next
    End Sub
    Private Sub cmdSplitOrder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSplitOrder.Click

        '============================================
        '分單
        '=============================================

        '==============================================================
        On Error GoTo ErrHand
        Dim lvMsgStr As String
        Dim lvTblName As String
        Dim lvItemAmt As String
        Dim lvSplitOrderForm As fmSplitOrder

        lvMsgStr = ""
        lvItemAmt = ""
        ' Splitting needs a saved table sequence. After fmSplitOrder.ShowForm returns, the table's
        ' status in fmTblInfo is cleared and this form hides.
        If miTblSeq >= 1 Then
            lvTblName = msTblName & "-" & miTblSeq

            lvSplitOrderForm = New fmSplitOrder
            lvSplitOrderForm.ShowForm(lvTblName)

            fmTblInfo.ClearTblStatus(msTblName)
            Me.Hide()
        End If


LastLine:
        '避免UI自動回前一個focus
        On Error Resume Next
        lvSplitOrderForm = Nothing
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdSplitOrder")
        GoTo LastLine
        Resume Next
    End Sub
    Private Sub lblCheckAmt_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblCheckAmt.DoubleClick
        Dim lvCDAmt, lvTotalAmt, lvTemp As Decimal
        Dim lvMsgStr, lvNoAdjustTail As String
        On Error GoTo ErrHand

        lvMsgStr = ""
        ' Rounding is skipped when parameter NoAdjustTail is Y in any case, when the user
        ' declines, or when the total is below 10.
        If Not goFC.GetParamValue("NoAdjustTail", lvNoAdjustTail) Then
            lvNoAdjustTail = ""
        Else
            lvNoAdjustTail = UCase(lvNoAdjustTail)
        End If
        If lvNoAdjustTail = "Y" Then GoTo LastLine
        lvMsgStr = _T("是否將金額自動去尾數?")
        If Not frmSure.ShowMsg(lvMsgStr, , True) Then GoTo LastLine

        lvTotalAmt = lblCheckAmt.Tag
        If lvTotalAmt < 10 Then GoTo LastLine

        ' Rounds down to tens: 1234 becomes 1230, and the 4 removed is added to the discount
        ' below.
        lvCDAmt = Int(lvTotalAmt / 10) * 10
        lblCheckAmt.Text = FormatFS(lvCDAmt, gAmtFmt)
        ' This comparison must run before lblCheckAmt.Tag changes: cash follows the new total only
        ' if it equalled the old total.
        If lblCashAmt.Tag = lblCheckAmt.Tag Then
            lblCashAmt.Tag = lvCDAmt
            lblCashAmt.Text = lblCheckAmt.Text
        End If
        lblCheckAmt.Tag = lvCDAmt

        lvTemp = lblDiscount.Tag
        lvTemp = lvTemp + lvTotalAmt - lvCDAmt
        ' The removed tail is booked as a discount, so CalcCheckAmt sees total and discount stay
        ' consistent.
        cmdDiscount.Tag = _T("折扣")
        lblDiscount.Tag = lvTemp
        lblDiscount.Text = FormatFS(lvTemp, gAmtFmt)
        Call CalcCheckAmt()

LastLine:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_lblCheckAmt_DoubleClick")
        GoTo LastLine
        Resume Next
    End Sub
    Private Sub cmdExtPay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExtPay.Click
        Dim lvItemAmt As OrderItem
        Dim lvRs As FitsRS
        Dim lvTemp, lvMsgStr, lvAmt, lvICCardNo As String
        Dim lvLogRno, lvRes As Integer
        Dim lvCheckAmtD As Decimal

        Dim lvSumAmt_NP As Decimal

        On Error GoTo ErrHand

        lvMsgStr = ""

        ' IC card payment is refused for the 補帳 table. The button is hidden while the card work
        ' runs and is shown again at LastLine on every path.
        If msTblName = _T("補帳") Then
            lvMsgStr = _T("補帳作業不能使用IC卡收款")
            frmMsg.ShowMsg(lvMsgStr, , False)
        Else
            cmdExtPay.Visible = False

            lvICCardNo = ""
            lvLogRno = 0
            ' An order with only row 0 calls DoICCard with no amount. Otherwise lblOrderAmt.Tag is
            ' charged, and lvSumAmt_NP is passed only on this path.
            If FgTmp.Rows = 1 Then
                If Not DoICCard("", msTblName, 0, 0, lvICCardNo, lvLogRno) Then GoTo LastLine
            Else
                lvCheckAmtD = ValFS(lblOrderAmt.Tag)
                If Not DoICCard("DAmt", msTblName, lvCheckAmtD, 0, lvICCardNo, lvLogRno, lvSumAmt_NP) Then
                    lvMsgStr = _T("IC卡作業失敗") & ":" & msTblName & "/" & lvCheckAmtD
                    WriteLog(lvMsgStr)
                    frmMsg.ShowMsg(lvMsgStr, , False)
                Else
                    ' A nonzero lvSumAmt_NP reported by DoICCard replaces the order amount as the
                    ' value deducted.
                    If lvSumAmt_NP <> 0 Then
                        lvCheckAmtD = lvSumAmt_NP
                    End If

                    msICCardNo = lvICCardNo
                    ' mvLogRno keeps the first card log number seen for this order; later ones do
                    ' not overwrite it.
                    If mvLogRno = 0 Then mvLogRno = lvLogRno
                    lvItemAmt.ItemCode = ""
                    lvItemAmt.CtrlFlag = ""
                    lvItemAmt.KPType = ""
                    lvItemAmt.ItemType = "NS"
                    lvItemAmt.ItemName = _T("IC抵扣")
                    lvItemAmt.TypeNo = 0
                    lvItemAmt.Remark = ""
                    lvItemAmt.ItemNote = msICCardNo
                    lvItemAmt.Price1 = 0.01
                    lvItemAmt.Price2 = 0.01
                    lvItemAmt.Price3 = 0.01
                    lvItemAmt.Price1Cap = ""
                    lvItemAmt.Price2Cap = ""
                    lvItemAmt.Price3Cap = ""
                    ' The deduction line is an NS item with quantity 1 and a negative price equal
                    ' to the charged amount, so CalcTotal lowers the total by that amount. The
                    ' card number goes into ItemNote.
                    lvItemAmt.Price = lvCheckAmtD * -1
                    lvItemAmt.PriceCap = ""
                    lvItemAmt.PriceType = "1"
                    lvItemAmt.Qty = 1
                    lvItemAmt.Amt = lvItemAmt.Price

                    lvTemp = "Select * From MenuItem Where ItemName = " & QuotStr(_T("IC抵扣"))
                    lvRs = goFC.Execute(lvTemp)
                    ' If MenuItem has an IC抵扣 entry, its TypeNo and ItemCode replace the defaults
                    ' of 0 and "".
                    If Not lvRs.EOF Then
                        lvItemAmt.TypeNo = lvRs("TypeNO") & ""
                        lvItemAmt.ItemCode = lvRs("ItemCode") & ""
                    End If
                    AddFgTmp(lvItemAmt)
                    fgTmp.Row = FgTmp.Rows - 1
                    CalcTotal()
                    WriteLog(lvMsgStr)

                    ' After the line is added and totals recomputed, checkout continues through
                    ' the cash-check button.
                    cmdCashCheck.PerformClick()
                End If
            End If
        End If

LastLine:
        On Error Resume Next
        cmdExtPay.Visible = True
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdExtPay_Click")
        GoTo LastLine
        Resume Next
    End Sub
    Private Sub cmdPrintCheck_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintCheck.Click
        Dim lvMsgStr As String
        Dim lvTemp As String
        On Error GoTo ErrHand

        lvMsgStr = ""
        lvTemp = ""
        ' Pre-printing is blocked in invoice void mode. Otherwise the print box is ticked and
        ' SaveOrderCheck(False) runs, and its result is not acted on.
        If mbInvVoidMode Then '發票作廢模式
            lvMsgStr = _T("發票重開模式無法先印帳單")
            frmMsg.ShowMsg(lvMsgStr, , False)
            GoTo LastLine
        End If
        chkPrintCheck.Checked = True
        cmdPrintCheck.Visible = False
        If Not Me.SaveOrderCheck(False) Then
        End If
LastLine:
        On Error Resume Next
        cmdPrintCheck.Visible = True
        ' The print box is cleared again when mvPrintCheckOFF is "Y", and the form is re-enabled
        ' whatever happened.
        If mvPrintCheckOFF = "Y" Then chkPrintCheck.Checked = False
        '避免UI自動回前一個focus
        Me.Enabled = True
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdPrintCheck_Click")
        GoTo LastLine
        Resume Next
    End Sub

    Private Sub lblCheckAmt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblCheckAmt.Click

    End Sub

    Private Sub cmdInvBNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInvBNo.Click
        '輸入統一編號

        On Error GoTo ErrHand

        Dim lvBillBNo, lvMsgStr As String

        lvMsgStr = ""
        lvBillBNo = ""
        If Not frmNumKey.ShowInput(lvBillBNo) Then
            GoTo LastLine
        End If

        ' An empty entry clears the tax ID. Otherwise it must be exactly 8 characters and numeric.
        If lvBillBNo = "" Then
            lblInvBNo.Text = lvBillBNo
        ElseIf lvBillBNo.Length <> 8 Then
            lvMsgStr = _T("必需輸入8碼數字")
            frmMsg.ShowMsg(lvMsgStr, , False)
        ElseIf Not IsNumeric(lvBillBNo) Then
            lvMsgStr = _T("必需輸入8碼數字")
            frmMsg.ShowMsg(lvMsgStr, , False)
        Else
            ' A failed CheckBNo only shows a warning; the number is still stored and displayed.
            If Not CheckBNo(lvBillBNo) Then
                lvMsgStr = _T("統編號檢查錯誤:" & lvBillBNo)
                frmMsg.ShowMsg(lvMsgStr, , False)
            End If
            lblInvBNo.Text = lvBillBNo
            Dim lvCDLine1 As String = ""
            Dim lvCDLine2 As String = ""
            Dim lvCDLine3 As String = ""
            Select Case gvCDType
                Case "SCREEN"
                    lvCDLine1 = _T("合計") & ":" & lblCheckAmt.Text
                    lvCDLine2 = _T("統一編號: ") & lblInvBNo.Text
                    fmCustDisp.ShowMsg(lvCDLine1, lvCDLine2, lvCDLine3)
                Case "SCREENFS"
                    lvCDLine1 = _T("合計") & ":" & lblCheckAmt.Text
                    lvCDLine2 = _T("統一編號: ") & lblInvBNo.Text
                    fmCustDispFS.ShowMsg(lvCDLine1, lvCDLine2, lvCDLine3)
                Case "LED8N"
                Case Else
                    lvCDLine2 = IDMsg("B/No", "", "", "") & ": " & lblInvBNo.Text
                    DispCD(gvCDType, gvCDPort, lvCDLine1, lvCDLine2, lvCDLine3)
            End Select
        End If

LastLine:
        '避免UI自動回前一個focus
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdInvBNo_Click")
        GoTo LastLine
        Resume Next
    End Sub

    Private Sub cmdPayAmt5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPayAmt5.Click
        '輸入金額
        On Error GoTo ErrHand

        Dim lvMsgStr, lvInput As String
        Dim lvCashAmt, lvCheckAmt As Decimal

        lvMsgStr = ""
        lvInput = ""
        lvCheckAmt = lblCheckAmt.Tag
        lvCashAmt = lblCashAmt.Tag

        ' Payment types 1–4 are cleared so that this amount is the only non-cash tender.
        lblPayAmt1.Tag = 0
        lblPayAmt2.Tag = 0
        lblPayAmt3.Tag = 0
        lblPayAmt4.Tag = 0
        lblPayAmt1.Text = ""
        lblPayAmt2.Text = ""
        lblPayAmt3.Text = ""
        lblPayAmt4.Text = ""
        ' When cash covers the exact total and the button Tag is not CASH, the whole cash amount
        ' moves into payment 5 without a prompt.
        If lvCashAmt = lvCheckAmt And cmdPayAmt5.Tag <> "CASH" Then
            lblCashAmt.Text = ""
            lblCashAmt.Tag = 0
            lvInput = lvCashAmt
        Else
            Dim lvNoInputValue As String

            ' The keypad default is the remaining balance; with a check amount of 500 and cash of
            ' 200 it offers 300, and it is blank when cash already exceeds the total.
            If lvCashAmt > lvCheckAmt Then
                lvNoInputValue = ""
            Else
                lvNoInputValue = lvCheckAmt - lvCashAmt
            End If

            If Not frmNumKey.ShowInput(lvInput, "", lvNoInputValue) Then GoTo LastLine
            If lvInput = "" Then GoTo LastLine
        End If

        lblPayAmt5.Tag = Val(lvInput)
        lblPayAmt5.Text = Format(lblPayAmt5.Tag, gAmtFmt)

        If mvPrintInvoice = "Y" Then
            ' When type 5 is listed in mvNoInvPayType and pays the full total, no invoice is
            ' printed. A type not in the list forces invoice printing on.
            If InStr(1, mvNoInvPayType, "5") > 0 Then
                If lblCheckAmt.Tag = Val(lvInput) Then
                    chkPrintInv.Checked = False
                End If
            Else
                If Not chkPrintInv.Checked Then
                    chkPrintInv.Checked = True
                End If
            End If
        End If

        If cmdPayAmt5.Tag = "CASH" Then
            mvCashTypeAmt = lblPayAmt5.Tag
        End If
        ' If the cash-type amount exceeds the total, lblCashAmt becomes their difference, which is
        ' negative: a total of 500 and an amount of 600 gives -100.
        If mvCashTypeAmt > lvCheckAmt Then
            lvCashAmt = lvCheckAmt - mvCashTypeAmt
            lblCashAmt.Tag = lvCashAmt
            lblCashAmt.Text = lvCashAmt
        End If

LastLine:
        '避免UI自動回前一個focus
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdPayAmt5_Click")
        GoTo LastLine
        Resume Next
    End Sub

End Class
