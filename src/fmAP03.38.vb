' Handles payment-screen buttons that rewrite shared checkout state. Amounts live in label Tag
' values (amount due in lblCheckAmt, cash in lblCashAmt, payment slots in lblPayAmt1 to 8, order
' total in lblOrderAmt), along with form fields such as mvCashTypeAmt and the item grid fgTmp. The
' three payment-slot handlers, the IC-card deduction and the multi-discount handler change those
' values, then leave recalculation to CalcCheckAmt or CalcTotal. Every handler uses On Error GoTo
' ErrHand, logs through ErrorProc with gPOSID plus its own name, then resumes at NextItem, where
' any UI it disabled or hid is restored.
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    '11/26加上 const
    Private f As Integer

    ''' <summary>
    ''' Records an amount in payment slot 6. Slots 1 to 4 are cleared first, so picking this slot
    ''' discards amounts already in those slots, even if the keypad is then cancelled.
    ''' </summary>
    Private Sub cmdPayAmt6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPayAmt6.Click
        On Error GoTo ErrHand
        Dim lsBuf, msg As String
        Dim lvStr As String = ""
        Dim prevCashAmt As Decimal
        ' CDec raises an error on a non-numeric Tag, which jumps to ErrHand and leaves the labels
        ' untouched.
        Dim lvCheckAmt As Decimal = CDec(lblCheckAmt.Tag)
        prevCashAmt = CDec(lblCashAmt.Tag)
        lblPayAmt1.Tag = 0
        lblPayAmt2.Tag = 0
        lblPayAmt3.Tag = 0
        lblPayAmt4.Tag = 0
        lblPayAmt1.Text = ""
        lblPayAmt2.Text = ""
        lblPayAmt3.Text = ""
        lblPayAmt4.Text = ""
        ' When cash already equals the amount due and this button is not tagged "CASH", the whole
        ' cash amount moves to this slot without a prompt. For example, with 500 due and 500 cash,
        ' cash is cleared and slot 6 gets 500.
        If prevCashAmt = lvCheckAmt And cmdPayAmt6.Tag <> "CASH" Then
            lblCashAmt.Text = ""
            lblCashAmt.Tag = 0
            lvStr = prevCashAmt
        Else
            ' The keypad is prefilled with the remaining balance. For example, with 500 due and
            ' 200 cash the default is 300. When cash already exceeds the amount due, there is no
            ' default.
            If prevCashAmt > lvCheckAmt Then
                lsBuf = ""
            Else
                lsBuf = lvCheckAmt - prevCashAmt
            End If

            ' A cancelled keypad or an empty entry exits before slot 6 is written.
            If frmNumKey.ShowInput(lvStr, "", lsBuf) = False Then
                Exit Sub
            End If
            If lvStr = "" Then Exit Sub
        End If

        ' Val yields 0 for non-numeric text, so such an entry records 0 in the slot.
        lblPayAmt6.Tag = Val(lvStr)
        lblPayAmt6.Text = Format(lblPayAmt6.Tag, gAmtFmt)

        '不印發票時
        If mvPrintInvoice = "Y" Then '列印發票=Y, 請顧客選擇
            ' mvNoInvPayType holds payment-type digits that suppress invoices. If "6" is listed
            ' and this amount equals the whole amount due, the invoice box is unchecked. A partial
            ' amount leaves the box as it was. An unlisted type forces the box checked.
            If InStr(1, mvNoInvPayType, "6") > 0 Then
                If lblCheckAmt.Tag = Val(lvStr) Then
                    chkPrintInv.Checked = False
                End If
            Else
                If chkPrintInv.Checked = False Then
                    chkPrintInv.Checked = True
                End If
            End If

        End If
        ' mvCashTypeAmt changes only for a "CASH"-tagged button; otherwise the value left by an
        ' earlier click is compared below.
        If cmdPayAmt6.Tag = "CASH" Then mvCashTypeAmt = lblPayAmt6.Tag
        ' When the cash-type amount exceeds the amount due, lblCashAmt gets due minus that amount,
        ' a negative, unformatted value. For example, 500 due and 600 entered gives -100.
        If mvCashTypeAmt > lvCheckAmt Then
            prevCashAmt = lvCheckAmt - mvCashTypeAmt
            lblCashAmt.Tag = prevCashAmt
            lblCashAmt.Text = prevCashAmt

        End If
' Shared exit point; On Error Resume Next keeps the exit itself from raising.
NextItem:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdPayAmt6_Click")
        Resume NextItem
    End Sub

    ''' <summary>
    ''' Same flow as cmdPayAmt6_Click, but writes slot 7 and checks digit "7" in mvNoInvPayType.
    ''' </summary>
    Private Sub cmdPayAmt7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPayAmt7.Click
        On Error GoTo ErrHand
        Dim lsBuf, msg As String
        Dim lvStr As String = ""
        Dim prevCashAmt As Decimal
        Dim lvCheckAmt As Decimal = CDec(lblCheckAmt.Tag)
        prevCashAmt = CDec(lblCashAmt.Tag)
        lblPayAmt1.Tag = 0
        lblPayAmt2.Tag = 0
        lblPayAmt3.Tag = 0
        lblPayAmt4.Tag = 0
        lblPayAmt1.Text = ""
        lblPayAmt2.Text = ""
        lblPayAmt3.Text = ""
        lblPayAmt4.Text = ""
        If prevCashAmt = lvCheckAmt And cmdPayAmt7.Tag <> "CASH" Then
            lblCashAmt.Text = ""
            lblCashAmt.Tag = 0
            lvStr = prevCashAmt
        Else
            If prevCashAmt > lvCheckAmt Then
                lsBuf = ""
            Else
                lsBuf = lvCheckAmt - prevCashAmt
            End If

            If frmNumKey.ShowInput(lvStr, "", lsBuf) = False Then
                Exit Sub
            End If
            If lvStr = "" Then Exit Sub
        End If

        lblPayAmt7.Tag = Val(lvStr)
        lblPayAmt7.Text = Format(lblPayAmt7.Tag, gAmtFmt)

        '不印發票時
        If mvPrintInvoice = "Y" Then '列印發票=Y, 請顧客選擇
            If InStr(1, mvNoInvPayType, "7") > 0 Then
                If lblCheckAmt.Tag = Val(lvStr) Then
                    chkPrintInv.Checked = False
                End If
            Else
                If chkPrintInv.Checked = False Then
                    chkPrintInv.Checked = True
                End If
            End If

        End If
        If cmdPayAmt7.Tag = "CASH" Then mvCashTypeAmt = lblPayAmt7.Tag
        ' As in slot 6, an over-tender leaves a negative amount in lblCashAmt.
        If mvCashTypeAmt > lvCheckAmt Then
            prevCashAmt = lvCheckAmt - mvCashTypeAmt
            lblCashAmt.Tag = prevCashAmt
            lblCashAmt.Text = prevCashAmt

        End If
NextItem:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdPayAmt7_Click")
        Resume NextItem
    End Sub

    ''' <summary>
    ''' Same flow as cmdPayAmt6_Click, but writes slot 8 and checks digit "8" in mvNoInvPayType.
    ''' </summary>
    Private Sub cmdPayAmt8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPayAmt8.Click
        On Error GoTo ErrHand
        Dim lsBuf, msg As String
        Dim lvStr As String = ""
        Dim prevCashAmt As Decimal
        Dim lvCheckAmt As Decimal = CDec(lblCheckAmt.Tag)
        prevCashAmt = CDec(lblCashAmt.Tag)
        lblPayAmt1.Tag = 0
        lblPayAmt2.Tag = 0
        lblPayAmt3.Tag = 0
        lblPayAmt4.Tag = 0
        lblPayAmt1.Text = ""
        lblPayAmt2.Text = ""
        lblPayAmt3.Text = ""
        lblPayAmt4.Text = ""
        If prevCashAmt = lvCheckAmt And cmdPayAmt8.Tag <> "CASH" Then
            lblCashAmt.Text = ""
            lblCashAmt.Tag = 0
            lvStr = prevCashAmt
        Else
            If prevCashAmt > lvCheckAmt Then
                lsBuf = ""
            Else
                lsBuf = lvCheckAmt - prevCashAmt
            End If

            If frmNumKey.ShowInput(lvStr, "", lsBuf) = False Then
                Exit Sub
            End If
            If lvStr = "" Then Exit Sub
        End If

        lblPayAmt8.Tag = Val(lvStr)
        lblPayAmt8.Text = Format(lblPayAmt8.Tag, gAmtFmt)

        '不印發票時
        If mvPrintInvoice = "Y" Then '列印發票=Y, 請顧客選擇
            If InStr(1, mvNoInvPayType, "8") > 0 Then
                If lblCheckAmt.Tag = Val(lvStr) Then
                    chkPrintInv.Checked = False
                End If
            Else
                If chkPrintInv.Checked = False Then
                    chkPrintInv.Checked = True
                End If
            End If

        End If
        If cmdPayAmt8.Tag = "CASH" Then mvCashTypeAmt = lblPayAmt8.Tag
        ' As in slot 6, an over-tender leaves a negative amount in lblCashAmt.
        If mvCashTypeAmt > lvCheckAmt Then
            prevCashAmt = lvCheckAmt - mvCashTypeAmt
            lblCashAmt.Tag = prevCashAmt
            lblCashAmt.Text = prevCashAmt

        End If
NextItem:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdPayAmt8_Click")
        Resume NextItem
    End Sub

    Private Sub cmdICDeduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdICDeduct.Click
        '2012/10/20(共用修改)
        '按下ic扣款執行
        '1, 判斷若是 補帳檔不可執行ic抵扣動作
        '2, 如果有插入ic卡則自動抓出ic卡餘額, 作業前扣抵金額=應付現金總計.
        On Error GoTo ErrHand
        Dim lvStr As String = ""
        Dim msg As String
        Dim lvAmt, lvOrgAmt, lvPayAmt, lvDAmt As Decimal
        Dim lvRno As Integer
        Dim lvCardNo As String
        Dim lsBuf, sql As String
        Dim lvItemInfo As OrderItem
        Dim mvRS As FitsRS
        If msTblName = _T("補帳", "") Then
            lvStr = _T("補帳作業不能使用IC卡收款", "")
            frmMsg.ShowMsg(lvStr, "", False)
            GoTo NextItem
        End If

        ' The form stays disabled and the button hidden during the card call and recalculation,
        ' which blocks a second deduction. NextItem restores both, including after an error.
        Enabled = False
        cmdICDeduct.Visible = False
        Pause(0.1)
        '先找出金額再執行ic扣款

        'LogMsg
        lvCardNo = ""
        lvRno = 0
        ' The full amount due is the requested deduction. DoICCard fills the card number, the
        ' record number and the amount actually deducted (lvDAmt) by reference.
        lvAmt = CDec(lblCheckAmt.Tag)
        lvStr = _T("結帳IC抵扣, 結帳金額", "") & lvAmt
        WriteLog(lvStr)

        '先用舊卡號作ic抵扣
        If DoICCard("DAmt", msTblName, lvAmt, 0, lvCardNo, lvRno, lvDAmt) = False Then

            'LogMsg
            lvStr = _T("結帳IC抵扣, IC卡作業失敗", "") & lvDAmt
            WriteLog(lvStr)
            frmMsg.ShowMsg(lvStr, "", False)
            GoTo NextItem
        Else
            ' A reported deduction of zero ends the handler with nothing changed. A non-zero one
            ' replaces lvAmt, so every later step uses the deducted figure rather than the amount
            ' due.
            If lvDAmt <> 0 Then
                lvAmt = lvDAmt
            Else
                'LogMsg
                lvStr = _T("結帳IC抵扣, 抵扣金額:", "") & lvDAmt
                WriteLog(lvStr)
                GoTo NextItem
            End If
        End If

        ' mvLogRno is taken only from the first deduction; later deductions keep that record
        ' number.
        msICCardNo = lvCardNo
        If mvLogRno = 0 Then
            mvLogRno = lvRno
        End If

        '載入點item
        lvItemInfo = Nothing
        ' Builds a non-sale ("NS") order line. The card number goes in its note, and price and
        ' amount equal the negated deduction with quantity 1.
        lvItemInfo.ItemCode = ""
        lvItemInfo.CtrlFlag = ""
        lvItemInfo.KPType = ""
        lvItemInfo.ItemType = "NS"
        lvItemInfo.ItemName = _T("IC抵扣", "")
        lvItemInfo.TypeNo = 0
        lvItemInfo.Remark = ""
        lvItemInfo.ItemNote = msICCardNo
        lvItemInfo.Price1 = 0.01
        lvItemInfo.Price2 = 0.01
        lvItemInfo.Price3 = 0.01
        lvItemInfo.Price1Cap = ""
        lvItemInfo.Price2Cap = ""
        lvItemInfo.Price3Cap = ""
        ' For example, a deduction of 120 gives a price and amount of -120.
        lvItemInfo.Price = -1 * lvAmt
        lvItemInfo.PriceCap = ""
        lvItemInfo.PriceType = "1"
        lvItemInfo.Qty = 1
        lvItemInfo.Amt = lvItemInfo.Price
        '20090305增加typeno
        lsBuf = "Select * From MenuItem Where ItemName = " & QuotStr(_T("IC抵扣", ""), False)
        mvRS = goFC.Execute(lsBuf, 0)
        If mvRS.EOF = False Then
            lvItemInfo.TypeNo = CInt(mvRS("TypeNO") & "")
            lvItemInfo.ItemCode = mvRS("ItemCode") & ""
        End If

        ' The new line is appended to the grid and selected.
        AddFgTmp(lvItemInfo, 0)
        fgTmp.Row = fgTmp.Rows - 1

        '金額計算
        lvOrgAmt = ValFS(lblOrderAmt.Tag())
        ' For example, an order total of 1000 with 120 deducted gives 880 on the order and
        ' subtotal labels. CalcCheckAmt then derives the new amount due from that total.
        lvPayAmt = lvOrgAmt - lvAmt
        lblOrderAmt.Tag = lvPayAmt
        lblOrderAmt.Text = Format(lvPayAmt, gAmtFmt)
        lblSubTotal.Text = Format(lvPayAmt, gAmtFmt)
        '減去ic扣抵金額刷新應收金額.
        Call CalcCheckAmt()
        ' DoEvents lets the labels repaint before the new amount due is logged.
        DoEvents()
        'LogMsg
        lvStr = _T("結帳IC抵扣, 完成重新計算:", "") & lblCheckAmt.Tag
        WriteLog(lvStr)

        ' Only with table service on is the order saved and checkout possibly triggered; otherwise
        ' the grid and totals change only in memory.
        If gsTableService = "Y" Then
            If SaveNewOrder(gOPDate, miTblSeq, "", "") = False Then
                lvStr = _T("存入點單資料錯誤", "")
                frmMsg.ShowMsg(lvStr, "", False) : GoTo NextItem
            End If

            'LogMsg
            lvStr = _T("結帳IC抵扣完成. 抵扣:", "") & lvAmt
            WriteLog(lvStr)

            '全額扣抵時自動執行結帳
            If lblCheckAmt.Tag = 0 Then
                ' Runs the checkout handler while this form is still disabled; NextItem re-enables
                ' it afterwards.
                cmdCheck.PerformClick()
            Else
                'LogMsg
                lvStr = _T("結帳IC抵扣, 未抵扣全額:", "") & lblCheckAmt.Tag
                WriteLog(lvStr)
            End If

        End If

NextItem:
        On Error Resume Next
        cmdICDeduct.Visible = True
        Enabled = True
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdICDeduct_Click")
        Resume NextItem
    End Sub

    ''' <summary>
    ''' Toggles the translated take-out prefix on the selected row's note. Row 0 is the grid header.
    ''' An unsendable or locked row leaves the note unchanged.
    ''' </summary>
    Private Sub cmdTakeOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTakeOut.Click
        'DataScreenProc: 内用/外帶註記
        'Mar 2009-使用文字, 不分類
        On Error GoTo ErrHand
        Dim s
        Dim lvErr As String = ""
        Dim lsBuf As String = ""
        s = fgTmp.Row
        If s < 1 Then Exit Sub '使用者點到title
        If CheckSendItem(s) = False Then
            GoTo NextItem
        End If
        '檢查是否已點餐/已上菜/已結帳
        If CheckLockItem(s) Then
            GoTo NextItem
        End If

        Dim lvItemNote
        lvItemNote = fgTmp.Item(fgTmp.Row, FGTMP_ItemNote)
        ' For example, "外帶/少冰" becomes "少冰", "外帶" becomes empty, "少冰" becomes "外帶/少冰", and an
        ' empty note becomes "外帶". The Mid positions assume a two-character prefix.
        If LeftFS(lvItemNote, 2) = _T("外帶", "") Then
            If Mid(lvItemNote, 3, 1) = "/" Then
                lvItemNote = Mid(lvItemNote, 4)
            Else
                lvItemNote = Mid(lvItemNote, 3)
            End If
            fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = lvItemNote
        Else
            If Len(lvItemNote) > 0 Then
                lvItemNote = _T("外帶/", "") & lvItemNote
            Else
                lvItemNote = _T("外帶", "")
            End If
            fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = lvItemNote
        End If


NextItem:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdTakeOut_Click")
        Resume NextItem
    End Sub

    ''' <summary>
    ''' With gvInvE set to "Y" the e-invoice dialog opens; otherwise the plain invoice dialog opens.
    ''' A False result clears that dialog's entry fields: carrier code, carrier type and love code
    ''' as well as the amount for the e-invoice dialog, and only the amount for the plain one.
    ''' </summary>
    Private Sub cmdInvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInvSet.Click
        On Error GoTo ErrHand
        Dim vRet As Boolean
        Dim lsStr, msg As String
        Dim llBuf As Long

        '2017/02 新增電子發票功能
        If gvInvE = "Y" Then
            If fmInvE.ShowForm() = False Then
                fmInvE.txtCarrierCode.Text = ""
                fmInvE.mvCarrierType = ""
                fmInvE.txtLoveCode.Text = ""
                fmInvE.txtInvAmt.Text = ""
            End If
        Else
            If fmInvSet.ShowForm() = False Then
                fmInvSet.txtInvAmt.Text = ""
            End If
        End If
NextItem:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdInvSet_Click")
        Resume NextItem
    End Sub

    ''' <summary>
    ''' Applies one percentage discount code from xxCODE to every eligible row. The grid must have
    ''' data rows and the selected row must be a data row that is not locked. A password is required
    ''' when mvDiscountPassword is set.
    ''' </summary>
    Private Sub cmdMultiDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultiDiscount.Click
        On Error GoTo ErrHand
        Dim idx, rno, k As Integer
        Dim icol As Integer
        Dim msg, lsPassWord As String
        Dim lvDP, lvRate, lvQty, lvAmt As Decimal
        Dim lvKey, lvOrgPriceKey, lvDPType As String
        Dim lvDelMark, lvBuf As String
        Dim lvType, lvDPFlag As String
        'ItemList是否為空的
        If fgTmp.Rows <= 1 Then GoTo NextItem
        idx = fgTmp.Row
        If idx < 1 Then GoTo NextItem '使用者點到title
        '檢查是否已點餐/已上菜/已結帳
        If CheckLockItem(idx) Then GoTo NextItem

        '密碼檢查
        If mvDiscountPassword <> "" Then
            ' The entry must match mvDiscountPassword exactly; a cancel or mismatch ends the
            ' handler.
            If frmANumKey.ShowInput(lsPassWord, "") = False Then GoTo NextItem

            If lsPassWord <> mvDiscountPassword Then
                msg = _T("折扣密碼錯誤", "") & "(DiscountPassword)"
                frmMsg.ShowMsg(msg, "", False) : GoTo NextItem
            End If
        End If

        lblMsg.Text = ""
        ' If the check panel is showing, it is swapped back to the menu panel.
        If pnlCheck.Visible = True Then
            pnlCheck.Visible = False
            pnlMenu.Visible = True
        End If

        '執行
        vSQL = "Select Code, Dscp"
        vSQL += " From xxCODE"
        vSQL += " WHERE CodeType = 'Discount' "
        vSQL += " Order By Code Desc"
        lvDPType = ""
        ' The picked Code is returned in lvDPType; code "S" is refused, per the message, because
        ' it is a direct price change.
        If frmCombo.PickItem(vSQL, lvDPType, "", "", "") = False Then GoTo NextItem
        If lvDPType = "S" Then
            msg = _T("多項折扣無法直接變價", "")
            frmMsg.ShowMsg(msg, "", False) : GoTo NextItem
        End If

        Enabled = False
        cmdMultiDiscount.Visible = False
        Pause(0.1)
        ' Only rows whose RNo is zero or less are changed.
        For idx = 1 To fgTmp.Rows - 1
            rno = ValFS(fgTmp.Item(idx, FGTMP_RNo))
            If rno <= 0 Then
                lvOrgPriceKey = fgTmp.Item(idx, 8)
                lvBuf = fgTmp.Item(idx, 1)
                lvQty = Val(fgTmp.Item(idx, 3))
                lvDP = Val(fgTmp.Item(idx, 5)) '折扣
                lvRate = Val(fgTmp.Item(idx, 4)) '折數
                lvDPFlag = fgTmp.Item(idx, 6)
                lvKey = fgTmp.Item(idx, 2)
                lvType = fgTmp.Item(idx, 7)
                '1041224找不到price
                If lvDP <= 0 Then GoTo NextDItem
                '2014/02/27
                If Val(lvOrgPriceKey) >= 100 Then GoTo NextDItem
                ' Besides the checks just above (a non-positive column 5 value and a column 8
                ' value of 100 or more), a row is skipped for type "ND", a flag starting with "D",
                ' or a name ending in "*ND".
                If UCase(lvType) = "ND" Then GoTo NextDItem
                If Mid(lvDPFlag, 1, 1) = "D" Then GoTo NextDItem
                If RightFS(lvBuf, 3) = "*ND" Then GoTo NextDItem
                lvDelMark = fgTmp.Item(idx, FGTMP_DelMark)
                ' And binds tighter than Or, so the row is skipped when it has a positive value
                ' with a zero rate, or when its DelMark is "F".
                If lvDP > 0 And lvRate = 0 Or UCase(lvDelMark) = "F" Then
                    GoTo NextDItem
                End If
                '12/24 缺貨不參予折扣
                If lvQty < 0 Then
                    ' Rows with a negative quantity are skipped.
                    GoTo NextDItem
                End If
                ' InStr returns a position, so any non-zero result counts as True and skips keys
                ' containing "ND".
                If InStr(1, lvKey, "ND") Then
                    GoTo NextDItem
                End If

                ' For example, code "90%" gives k = 90, so a column 5 value of 200 becomes 180
                ' before rounding by mvDiscountRound. With quantity 2, column 4 gets 360. The row
                ' is then flagged "D" and its key gets the code appended, so a second run skips
                ' it.
                lvBuf = Replace(lvDPType, "%", "")
                k = ValFS(lvBuf)
                lvDP = (lvDP * k) / 100 '只算一項
                lvDP = RoundDiscount(lvDP, mvDiscountRound)
                lvAmt = lvDP * lvQty
                fgTmp.Item(idx, 5) = lvDP
                fgTmp.Item(idx, 6) = "D"
                fgTmp.Item(idx, 2) = lvKey & lvDPType
                fgTmp.Item(idx, 4) = lvAmt
NextDItem:
            End If
        Next
        ' Totals are recomputed once, after all rows have changed.
        CalcTotal()
NextItem:
        On Error Resume Next
        Enabled = True
        cmdMultiDiscount.Visible = True
        fgTmp.Focus()
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdMultiDiscount_Click")
        Resume NextItem
    End Sub

End Class
