' Event handlers and helpers for a point-of-sale order screen whose item grid fgTmp holds quantity
' in column 3, line amount in column 4 and unit price in column 5. Quantity edits (minus one, or a
' keyed value) rewrite one row, delete it through DelItem when the quantity reaches zero, and then
' call CalcTotal. Discount and manual amount-due entries update the Tag values of lblDiscount and
' lblTax. They then call CalcCheckAmt, which rebuilds the amount due from lblOrderAmt, lblDiscount
' and lblService, clears every payment field and refreshes the customer display. Each handler
' reports errors through ErrorProc and leaves through the ExitSub label.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    Private Sub cmdQtyMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQtyMinus.Click
        Dim liRow As Integer
        Dim lcQty, lcOrgItemPrice, lcAmt As Decimal
        Dim vUCase As String
        Dim liMenuType As Integer

        On Error GoTo ErrHand
        ' Row 0 is the grid's header row, so nothing happens until an item row is selected.
        If fgTmp.Row < 1 Then Exit Sub
        liRow = fgTmp.Row
        ' With table service on, CheckSendItem must approve the row, and locked rows are never
        ' changed.
        If gsTableService = "Y" AndAlso CheckSendItem(liRow) = False Then Exit Sub
        If CheckLockItem(liRow) Then Exit Sub

        lcQty = Val(CStr(fgTmp.Item(liRow, 3)))
        lcOrgItemPrice = CType(fgTmp.Item(liRow, 5), Decimal)

        lcQty = lcQty - 1
        ' A quantity of 1 minus one deletes the line. AdjustS2Qty(0) runs while the row is still
        ' in the grid and selected, before DelItem removes it.
        If lcQty = 0 Then
            AdjustS2Qty(0)
            DelItem(liRow)
            CalcTotal()
            Exit Sub
        End If

        vUCase = UCase(fgTmp.Item(liRow, FGTMP_DelMark))
        lcAmt = CType(fgTmp.Item(liRow, 4), Decimal)
        ' A line with a nonzero unit price but a zero amount stays at 0 whatever the quantity, so
        ' free lines remain free. Otherwise the amount is quantity times unit price.
        If lcOrgItemPrice <> 0 And lcAmt = 0 Then
            lcAmt = 0
        Else
            lcAmt = lcQty * lcOrgItemPrice
            ' With the whole-number amount format the product is rounded half up. For example, 3 ×
            ' 12.5 = 37.5 becomes Int(38.0) = 38.
            If gAmtFmt = "#,##0" Then lcAmt = Int(lcAmt + 0.5)
        End If

        fgTmp.Item(liRow, 3) = lcQty
        fgTmp.Item(liRow, 4) = lcAmt

        ' AdjustS2Qty runs before CalcTotal, so the totals are computed from the updated row.
        AdjustS2Qty(lcQty)
        CalcTotal()


ExitSub:
        On Error Resume Next
        Exit Sub

' Errors go to ErrorProc, tagged with gPOSID and the handler name, and Resume ExitSub then exits
' with error trapping turned off.
ErrHand:
        ErrorProc(gPOSID & "_cmdQtyMinus_Click")
        Resume ExitSub
        Resume Next
    End Sub

    Private Sub fgTmp_AfterAddRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgTmp.AfterAddRow
        On Error GoTo ErrHand

ExitSub:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc(gPOSID & "_fgTmp_AfterAddRow")
        Resume ExitSub
        Resume Next
    End Sub

    Private Sub fgTmp_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgTmp.AfterRowColChange
        Dim vItemNo, vItemName As String
        Dim lcPrice, lcQty As Decimal
        Dim piRow As Integer

        On Error GoTo ErrHand
        ' With no item row selected, all three price buttons are hidden.
        If fgTmp.Row < 1 Then
            cmdPrice1.Visible = False
            cmdPrice2.Visible = False
            cmdPrice3.Visible = False
            GoTo ExitSub
        End If

        ' A row with a nonzero FGTMP_RNo value gets the item-return button instead of the price
        ' buttons.
        If ValFS(fgTmp.Item(fgTmp.Row, FGTMP_RNo)) <> 0 Then
            cmdPrice1.Visible = False
            cmdPrice2.Visible = False
            cmdPrice3.Visible = False
            cmdItemReturn.Visible = True
            GoTo ExitSub
        End If

        cmdItemReturn.Visible = False
        AdjustPriceButton()
        piRow = fgTmp.Row
        ' For the TALBEMEX customer setting, lblMsg also shows the item code (column 1), quantity
        ' and unit price of the selected row.
        Select Case gvCustApp
            Case "TALBEMEX"
                vItemNo = fgTmp.Item(piRow, 1)
                lcQty = ValFS(fgTmp.Item(piRow, 3))
                lcPrice = ValFS(fgTmp.Item(piRow, 5))
                lblMsg.Text = "品名:" & vItemNo & ", 數量:" & lcQty & ", 單價:" & lcPrice
        End Select

ExitSub:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc(gPOSID & "_fgTmp_AfterRowColChange")
        Resume ExitSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Configures the three alternate-price buttons from the selected row. Each price's Tag stores
    ''' the raw grid value. Because of On Error Resume Next, a failing grid read skips that
    ''' statement instead of stopping the routine.
    ''' </summary>
    Private Sub AdjustPriceButton()
        Dim vAmt2Pwd As String
        Dim piRow As Integer

        On Error Resume Next
        piRow = fgTmp.Row
        ' A price equal to C_ITEMPRICEOFF hides its button. Price 1 reads column 16 and, unlike
        ' prices 2 and 3, stays visible without a caption, showing a default "價格" label followed
        ' by the price.
        If Val(fgTmp.Item(piRow, 16)) = C_ITEMPRICEOFF Then
            cmdPrice1.Visible = False
        Else
            If fgTmp.Item(piRow, FGTMP_Price1Cap) = "" Then
                cmdPrice1.Text = _T("價格", "") & fgTmp.Item(piRow, 16)
            Else
                cmdPrice1.Text = fgTmp.Item(piRow, FGTMP_Price1Cap) & VB.vbCrLf & fgTmp.Item(piRow, 16)
            End If
            cmdPrice1.Tag = fgTmp.Item(piRow, 16)
            cmdPrice1.Visible = True
        End If

        If Val(fgTmp.Item(piRow, FGTMP_Price2)) = C_ITEMPRICEOFF Then
            cmdPrice2.Visible = False
        Else
            ' Prices 2 and 3 are shown only when they have a caption, so an empty caption hides
            ' the button even if a price is set.
            If fgTmp.Item(piRow, FGTMP_Price2Cap) = "" Then
                cmdPrice2.Text = ""
                cmdPrice2.Visible = False
            Else
                cmdPrice2.Text = fgTmp.Item(piRow, FGTMP_Price2Cap) & VB.vbCrLf & fgTmp.Item(piRow, FGTMP_Price2)
                cmdPrice2.Tag = fgTmp.Item(piRow, FGTMP_Price2)
                cmdPrice2.Visible = True
            End If
        End If

        If Val(fgTmp.Item(piRow, FGTMP_Price3)) = C_ITEMPRICEOFF Then
            cmdPrice3.Visible = False
        Else
            If fgTmp.Item(piRow, FGTMP_Price3Cap) = "" Then
                cmdPrice3.Text = ""
                cmdPrice3.Visible = False
            Else
                cmdPrice3.Text = fgTmp.Item(piRow, FGTMP_Price3Cap) & VB.vbCrLf & fgTmp.Item(piRow, FGTMP_Price3)
                cmdPrice3.Tag = fgTmp.Item(piRow, FGTMP_Price3)
                cmdPrice3.Visible = True
            End If
        End If
    End Sub

    Private Sub cmdCheckAmt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAmt.Click
        Dim vPickCode As Object
        Dim vCheckAmt, vDiscount, vTax As Decimal
        Dim lcDefaultValue, lcNewCheckAmt As Decimal
        Dim vScreenId, vCode As String
        Dim vCDMsg1, vCDMsg2, vCDMsg3 As String
        Dim i As Integer
        Dim rs As FitsRS
        Dim vPickText As Object

        On Error GoTo ErrHand
        vScreenId = ""
        vCode = ""

        ' The cashier keys the amount actually to be charged. Cancelling the keypad leaves every
        ' value unchanged.
        If frmNumKey.ShowInput(vScreenId, _T("請輸入應收金額..", ""), "") = False Then GoTo ExitSub

        lcDefaultValue = CType(lblCheckAmt.Tag, Decimal)
        lcNewCheckAmt = ValFS(vScreenId)
        vTax = CType(lblTax.Tag, Decimal)
        vDiscount = CType(lblDiscount.Tag, Decimal)

        ' Entering the current amount due changes nothing.
        If lcNewCheckAmt = lcDefaultValue Then GoTo ExitSub

        ' An increase is booked as extra charge in lblTax. A decrease is added to the discount.
        ' For example, current 100 and new 95 add 5 to lblDiscount.Tag.
        If lcNewCheckAmt > lcDefaultValue Then
            vTax = vTax + lcNewCheckAmt - lcDefaultValue
            lblTax.Tag = vTax
            lblTax.Text = FormatFS(vTax, gAmtFmt)
        Else
            vDiscount = vDiscount + lcDefaultValue - lcNewCheckAmt
            lblDiscount.Tag = vDiscount
            lblDiscount.Text = FormatFS(vDiscount, gAmtFmt)

            vPickText = _T("取整折讓", "")
            bmADODB.vSQL = "SELECT Code, Dscp "
            bmADODB.vSQL &= " From xxCODE "
            bmADODB.vSQL &= " Where CodeType = 'DiscTrim' "
            bmADODB.vSQL &= " ORDER BY CODE "
            ' A decrease also asks for a rounding reason from the DiscTrim codes in xxCODE. The
            ' chosen text, or the default "取整折讓" when no codes exist, is appended to
            ' cmdDiscount.Tag with a "." separator.
            rs = FitsDB.goFC.Execute(bmADODB.vSQL, 0)
            If Not rs.EOF Then
                frmCombo.PickRST(rs, vPickCode, vPickText, _T("代碼", ""), _T("取整原因", ""))
            End If
            If cmdDiscount.Tag = "" Then
                cmdDiscount.Tag = vPickText
            Else
                cmdDiscount.Tag = cmdDiscount.Tag & "." & vPickText
            End If
        End If
        ' CalcCheckAmt sets lblTax.Tag back to 0 unless it finds an overpayment, so an increase
        ' must be applied again after the call.
        CalcCheckAmt()
        If lcNewCheckAmt > lcDefaultValue Then
            ' The increase is reapplied against the recomputed amount due. For example, recomputed
            ' 100 and entered 105 give a tax of 0 + 105 − 100 = 5, and the amount due and cash
            ' amount become 105.
            vTax = CType(lblTax.Tag, Decimal) + lcNewCheckAmt - CType(lblCheckAmt.Tag, Decimal)
            lblTax.Tag = vTax
            lblTax.Text = FormatFS(vTax, gAmtFmt)
            lblTax.Visible = True
            cmdTax.Visible = True
            lblCheckAmt.Tag = lcNewCheckAmt
            lblCheckAmt.Text = VB.Format(lcNewCheckAmt, gAmtFmt)
            lblCashAmt.Tag = lcNewCheckAmt
            lblCashAmt.Text = lblCheckAmt.Text
            ChangePayType(msAreaNo)
        End If

ExitSub:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc(gPOSID & "_cmdCheckAmt_Click")
        Resume ExitSub
        Resume Next
    End Sub

    Private Sub cmdDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiscount.Click
        Dim vDiscAmt, vSvcAmt As Decimal
        Dim vTmpCheckAmt As Object
        Dim vCode, vMsg, vTel As String

        On Error GoTo ErrHand
        vMsg = ""
        vTel = ""
        ' When a discount password is configured, the keyed value must match it exactly, or the
        ' discount dialog never opens.
        If mvDiscountPassword <> "" Then
            If frmANumKey.EnterPWD(vTel, "") = False Then GoTo ExitSub
            If vTel <> mvDiscountPassword Then
                vMsg = _T("折扣密碼錯誤", "")
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo ExitSub
            End If
        End If

        vTmpCheckAmt = lblOrderAmt.Tag
        vCode = ""
        vDiscAmt = 0
        vSvcAmt = CType(lblService.Tag, Decimal)
        vCode = cmdDiscount.Tag
        With fmDiscountType
            ' The discount dialog gets the order amount, service charge, current discount code and
            ' the grid. A False result leaves the discount unchanged.
            If .CalcDiscount03(msAreaNo, msTblName, miTblSeq, vTmpCheckAmt, vSvcAmt, _
                            vDiscAmt, vCode, fgTmp, 0) = False Then
                GoTo ExitSub
            End If
        End With

        ' The values that vDiscAmt and vCode hold after the call become the current discount, and
        ' a zero discount shows as a blank label.
        cmdDiscount.Tag = vCode
        lblDiscount.Tag = vDiscAmt
        If vDiscAmt = 0 Then
            lblDiscount.Text = ""
        Else
            lblDiscount.Text = VB.Format(vDiscAmt, gAmtFmt)
        End If

        CalcCheckAmt()

        ' Only the SCREENFS display gets the total and discount here, because CalcCheckAmt skips
        ' that display type.
        Select Case gvCDType
            Case "SCREENFS"
                Dim vMsg1, vMsg2, vMsg3 As String
                vMsg1 = ""
                vMsg2 = ""
                vMsg3 = ""
                vMsg1 = _T("合計", "") & ":" & lblCheckAmt.Text
                vMsg2 = _T("折扣", "") & ":" & lblDiscount.Text
                vMsg3 = _T("Thank_U", "")
                fmCustDispFS.ShowMsg(vMsg1, vMsg2, vMsg3)
        End Select
ExitSub:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc(gPOSID & "_cmdDiscount_Click")
        Resume ExitSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Recomputes the amount due as order amount minus discount plus service charge, and handles a
    ''' negative result. It then resets every payment amount, so earlier payment entries must be
    ''' keyed again. Callers that change the order, discount or service values call it afterwards.
    ''' </summary>
    Private Sub CalcCheckAmt()
        Dim vAmt, vOrderAmt As Decimal
        Dim msg, vMsg1, vMsg2, vMsg3 As String
        Dim vPaidTax, vService, vTax As Decimal

        On Error GoTo ErrHand
        vAmt = 0
        vOrderAmt = CType(lblOrderAmt.Tag, Decimal)
        vTax = CType(lblDiscount.Tag, Decimal)
        vService = CType(lblService.Tag, Decimal)
        vPaidTax = 0
        lblTax.Tag = 0
        ' vTax holds the discount here, so for example order 500, discount 50 and service 50 give
        ' 500 − 50 + 50 = 500.
        vAmt = vOrderAmt - vTax + vService + vPaidTax

        If vAmt < 0 Then
            ' A negative amount on an income/expense entry, whose table name starts with "收支" or
            ' "支出", stays negative and only unchecks invoice printing when invoices are on.
            Select Case Mid$(msTblName, 1, 2)
                Case _T("收支", ""), _T("支出", "")
                    If mvPrintInvoice = "Y" Then chkPrintInv.Checked = False
                Case Else
                    msg = _T("金額為負數, 是否自動調整為溢收?", "")
                    If gvCustApp = "DRADAVEX" Then
                        msg = "溢收產生, 請產生餘額券. 產生後輸入餘額券"
                        frmMsg.ShowMsg(msg, "", False)
                        ' The negative amount becomes a positive overpayment in lblTax, and the
                        ' amount due becomes 0. For example, order 100 with discount 120 gives an
                        ' overpayment of 20. DRADAVEX does this without asking. If the cashier
                        ' declines, the amount due stays negative.
                        vPaidTax = vAmt * (-1)
                        lblTax.Tag = vPaidTax
                        lblTax.Text = vPaidTax
                        vAmt = 0
                    Else
                        If frmSure.ShowMsg(msg, "", True) = True Then
                            vPaidTax = vAmt * (-1)
                            lblTax.Tag = vPaidTax
                            lblTax.Text = vPaidTax
                            vAmt = 0
                        End If
                    End If
            End Select
        End If

        If mvPrintInvoice = "Y" Then
            ' When invoices are printed, the next invoice number is read from the saved NextInvNo
            ' setting.
            lblNextInvNo.Text = GetSetting("BK3", "IP", "NextInvNo", "")
        End If

        ' The tax label and button appear only when an overpayment was recorded in this call.
        If vPaidTax <> 0 Then
            lblTax.Visible = True
            cmdTax.Visible = True
        Else
            lblTax.Visible = False
            cmdTax.Visible = False
        End If
        ' The cash amount starts equal to the full amount due, and the cash-type amount is reset.
        lblCheckAmt.Tag = vAmt
        lblCheckAmt.Text = VB.Format(vAmt, gAmtFmt)
        lblCashAmt.Tag = vAmt
        lblCashAmt.Text = lblCheckAmt.Text
        mvCashTypeAmt = 0

        lblPayAmt1.Tag = 0
        lblPayAmt2.Tag = 0
        lblPayAmt3.Tag = 0
        lblPayAmt4.Tag = 0
        lblPayAmt1.Text = ""
        lblPayAmt2.Text = ""
        lblPayAmt3.Text = ""
        lblPayAmt4.Text = ""
        ' With msUsePayExt set to "Y", one extra payment field replaces payment slots 5 to 8, so
        ' only one of the two sets is cleared.
        If msUsePayExt = "Y" Then
            lblPayExt.Tag = ""
            lblPayExt.Text = ""

        Else
            lblPayAmt5.Tag = 0
            lblPayAmt6.Tag = 0
            lblPayAmt7.Tag = 0
            lblPayAmt8.Tag = 0
            lblPayAmt5.Text = ""
            lblPayAmt6.Text = ""
            lblPayAmt7.Text = ""
            lblPayAmt8.Text = ""
        End If
        ChangePayType(msAreaNo)

        vMsg1 = ""
        vMsg2 = ""
        vMsg3 = ""
        ' The customer display gets a message that depends on gvCDType. LED8N shows only the
        ' numeric amount, and SCREENFS is left to the callers.
        Select Case gvCDType
            Case "SCREEN"
                vMsg1 = _T("合計", "") & ":" & VB.Format(vAmt, gAmtFmt)
                vMsg2 = _T("應收", "") & ":" & lblCashAmt.Text
                vMsg3 = _T("Thank_U", "")
                fmCustDisp.ShowMsg(vMsg1, vMsg2, vMsg3)
            Case "SCREENFS"
            Case "LED8N"
                vMsg1 = CType(lblCheckAmt.Tag, String)
                vMsg2 = _T("總計", "")
                DispCD(gvCDType, gvCDPort, vMsg1, vMsg2, vMsg3)
            Case Else
                vMsg1 = _T("Total", "") & ":" & lblCheckAmt.Text
                vMsg2 = _T("Thank_U", "")
                DispCD(gvCDType, gvCDPort, vMsg1, vMsg2, vMsg3)

        End Select

ExitSub:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc(gPOSID & "_CalcCheckAmt")
        Resume ExitSub
        Resume Next
    End Sub

    Private Sub cmdQty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQty.Click
        Dim piRow, liMenuType As Integer
        Dim lcNewQty, lcQty, lcOrgQty, lcAmt, lcOrgItemPrice As Decimal
        Dim vNewQtyStr, vUCase As String
        Dim vItemNo, vMsg As String

        On Error GoTo ErrHand

        vNewQtyStr = ""
        vItemNo = ""
        If fgTmp.Row < 1 Then GoTo ExitSub
        piRow = fgTmp.Row

        If gsTableService = "Y" AndAlso CheckSendItem(piRow) = False Then GoTo ExitSub
        If CheckLockItem(piRow) Then GoTo ExitSub

        ' Cancelling the keypad leaves the row unchanged. Val returns 0 for non-numeric input, so
        ' such input deletes the line like an entered 0.
        If frmNumKey.ShowInput(vNewQtyStr, "", "") = False Then GoTo ExitSub

        lcNewQty = CType(Val(vNewQtyStr), Decimal)
        If lcNewQty = 0 Then
            AdjustS2Qty(0)
            DelItem(piRow)
            CalcTotal()
            GoTo ExitSub
        End If
        ' For OBVANEX, a points-deduction line ("點數抵扣") on a member sale cannot exceed the
        ' available points in lblVipNo.Tag. For example, 50 available and 60 entered is refused. A
        ' Tag of 0 skips the check.
        If gvCustCheckType = "OBVANEX" Then
            vItemNo = fgTmp.Item(piRow, 1)
            Call WriteLog(vItemNo & ":" & lblVipNo.Text & "/" & lblVipNo.Tag)
            If vItemNo = "點數抵扣" And lblVipNo.Text <> "" Then
                If lblVipNo.Tag > 0 And lcNewQty > lblVipNo.Tag Then
                    vMsg = "點數抵扣錯誤, 可用點數為:" & lblVipNo.Tag
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo ExitSub
                End If
            End If
        End If
        ' The amount follows the same rule as the minus button. For example, a new quantity of 4
        ' at 25 gives 100, unless the line is free.
        lcOrgItemPrice = CType(fgTmp.Item(piRow, 5), Decimal)

        vUCase = UCase(fgTmp.Item(piRow, FGTMP_DelMark))
        lcAmt = CType(fgTmp.Item(piRow, 4), Decimal)

        If lcOrgItemPrice <> 0 And lcAmt = 0 Then
            lcAmt = 0
        Else
            lcAmt = lcNewQty * lcOrgItemPrice
            If gAmtFmt = "#,##0" Then lcAmt = Int(lcAmt + 0.5)
        End If

        fgTmp.Item(piRow, 3) = lcNewQty
        fgTmp.Item(piRow, 4) = lcAmt

        AdjustS2Qty(lcNewQty)
        CalcTotal()


ExitSub:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc(gPOSID & "_cmdQty_Click")
        Resume ExitSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Removes one grid row, moves the selection to a neighbouring row, and renumbers the sequence
    ''' column of the rows that follow.
    ''' </summary>
    Private Sub DelItem(ByVal piRow As Integer)
        Dim vMarkId, tSite As String
        Dim i, vMenuType As Integer
        Dim iRow As Object

        On Error GoTo ErrHand
        ' Row numbers below 1 are ignored so that the header row is never removed.
        If piRow < 1 Then GoTo ExitSub

        ' write destroy Log
        vMarkId = fgTmp.Item(piRow, 7)

        Select Case vMarkId
            Case ""
        End Select

        Call WriteLog("DelItem:" & fgTmp.Item(piRow, 1) & "/" & fgTmp.Item(piRow, 4))

        iRow = fgTmp.Row
        ' When the last row is being deleted, the selection moves up one row. Otherwise it moves
        ' to the next row, which shifts into the deleted row's index after removal.
        If fgTmp.Rows - 1 = piRow Then
            fgTmp.Row = piRow - 1
        Else
            fgTmp.Row = piRow + 1
        End If

        fgTmp.RemoveItem(piRow)
        ' Column 0 holds a display sequence equal to the row index minus the numeric fgTmp.Tag.
        ' For example, with Tag 0, deleting row 2 of four item rows renumbers the later rows to 2
        ' and 3.
        For i = piRow To fgTmp.Rows - 1
            fgTmp.Item(i, 0) = i - ValFS(fgTmp.Tag)
        Next

        ' When only the header row is left, mvLogRno is reset to 0.
        If fgTmp.Rows = 1 Then
            mvLogRno = 0
        End If

ExitSub:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc(gPOSID & "_fmAP03_DelItem")
        Resume ExitSub
        Resume Next
    End Sub

End Class
