' Handles four buttons of a point-of-sale order form: item discount, item note, cash amount and
' payment 1. The first two work on the current row of the fgTmp grid, whose numbered columns hold
' the item data. After any change to a price or an amount they call CalcTotal. The two payment
' handlers keep each amount in the Tag of a label (lblCheckAmt, lblCashAmt, lblPayAmt1 to
' lblPayAmt4) and show it formatted in Text. Each handler sends errors to ErrorProc and then
' leaves through its exit label.
Option Explicit On
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Discounts the current row. A row with an RNo above zero is passed to SendItemDiscount. Any
    ''' other row is checked, given a discount code picked by the operator, and then has its unit
    ''' price, amount and discount marks rewritten. The form is disabled during the work and
    ''' re-enabled at ExitSub on every path.
    ''' </summary>
    Private Sub cmdItemDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdItemDiscount.Click

        On Error GoTo Err_Renamed
        Dim DiscountAmt As Decimal, DiscountPrice As Decimal, DiscountRate As Decimal
        Dim ItemQty As Integer, RowNo As Integer, RNo As Integer, DiscountTypeCode As String, MinQty As Integer
        Dim vMsg As String = "", DiscountPrice1 As String, Price As Decimal, ItemNo As String
        Dim vPassword As String = "", PriceCtrl As String, Unit As String = ""

        ' Row 0 is the header, so a grid with fewer than two rows has no items.
        If fgTmp.Rows <= 1 Then GoTo ExitSub
        RowNo = fgTmp.Row
        If RowNo < 1 Then GoTo ExitSub
        If CheckLockItem(RowNo) = True Then
            GoTo ExitSub
        End If
        ' When a discount password is set, cancelling the keypad or entering a different value
        ' ends the handler before anything changes.
        If mvDiscountPassword <> "" Then
            If frmANumKey.ShowInput(vPassword, "") = False Then GoTo ExitSub
            If vPassword <> mvDiscountPassword Then
                vMsg = bmBase._T("折扣密碼錯誤", "") & "(DiscountPassword)"
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo ExitSub
            End If
        End If

        lblMsg.Text = ""
        RNo = CInt(bmBase.ValFS(fgTmp.Item(RowNo, FGTMP_RNo)))
        Me.Enabled = False
        cmdItemDiscount.Visible = False
        Call Pause(0.1)
        If pnlCheck.Visible Then
            pnlCheck.Visible = False
            pnlMenu.Visible = True
        End If
        ' A row with an RNo above zero goes to SendItemDiscount. All other rows are discounted
        ' here in the grid.
        If RNo > 0 Then
            SendItemDiscount(RowNo, RNo)
        Else
            PriceCtrl = fgTmp.Item(RowNo, 8)
            ItemNo = fgTmp.Item(RowNo, 1)
            ItemQty = Val(fgTmp.Item(RowNo, 3))
            Price = Val(fgTmp.Item(RowNo, 5))
            Unit = fgTmp.Item(RowNo, 6)
            DiscountPrice1 = fgTmp.Item(RowNo, 2)
            ' Free and negative-priced rows are never discounted.
            If Price <= 0 Then GoTo ExitSub
            DiscountTypeCode = fgTmp.Item(RowNo, 7)
            ' A price control of 100 or more, or type code "ND", marks an item as not
            ' discountable. Only mvDiscountNDItem = "Y" lets such items through. Item numbers
            ' ending in "*ND" are handled the same way below.
            If Val(PriceCtrl) >= 100 Or DiscountTypeCode = "ND" Then
                If mvDiscountNDItem = "Y" Then
                Else
                    vMsg = bmBase._T("本品項已設定不能折扣", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo ExitSub
                End If
            End If
            If RightFS(ItemNo, 3) = "*ND" Then
                If mvDiscountNDItem = "Y" Then
                Else
                    vMsg = bmBase._T("本品項已設定不能折扣", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo ExitSub
                End If
            End If
            ' A unit starting with "D" is the mark this routine writes into column 6. A row is
            ' therefore discounted only once until its original price is restored. Discount text
            ' containing "ND" blocks the discount too.
            If Mid(Unit, 1, 1) = "D" Then
                vMsg = bmBase._T("本品項已折扣過,請先恢復原價再折扣", "")
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo ExitSub
            ElseIf InStr(1, DiscountPrice1, "ND") <> 0 Then
                vMsg = bmBase._T("本品項已折價過.", "")
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo ExitSub
            End If
            vSQL = "Select Code, Dscp"
            vSQL = vSQL & " From xxCODE"
            vSQL = vSQL & " WHERE CodeType = 'Discount' "
            vSQL = vSQL & " Order By Code Desc"
            ' Cleared so that PickItem can return the picked Code. Codes are listed in descending
            ' order.
            DiscountTypeCode = ""
            If frmCombo.PickItem(vSQL, DiscountTypeCode, "", "", "") = False Then GoTo ExitSub
            ' Code "S" means the operator types the new unit price directly. DiscountRate then
            ' holds a price, not a rate.
            If DiscountTypeCode = "S" Then
                If frmNumKey.ShowInput(vPassword, bmBase._T("輸入要設定的單價", ""), "") = False Then GoTo ExitSub
                DiscountRate = bmBase.ValFS(vPassword)
            Else
                ' Any other code is a percentage of the price to keep. With code "80%" and price
                ' 150, MinQty is 80 and the new unit price is 150*80/100 = 120.
                DiscountTypeCode = Replace(DiscountTypeCode, "%", "")
                MinQty = Val(DiscountTypeCode)
                DiscountRate = Price * MinQty / 100
            End If
            ' The unit price is rounded by mvDiscountRound before it is multiplied. For example,
            ' 120 at quantity 3 gives an amount of 360.
            DiscountRate = RoundDiscount(DiscountRate, mvDiscountRound)
            DiscountPrice = DiscountRate * ItemQty
            fgTmp.Item(RowNo, 5) = DiscountRate
            fgTmp.Item(RowNo, 6) = "D"
            ' The "%" stripped earlier is added back to the discount text. Code "S" is recorded as
            ' "S%".
            fgTmp.Item(RowNo, 2) = DiscountPrice1 & DiscountTypeCode & "%"
            fgTmp.Item(RowNo, 4) = DiscountPrice
            Call CalcTotal()
        End If
' On Error Resume Next stops a failure while the UI is being restored from re-entering the error
' handler.
ExitSub:
        On Error Resume Next
        Me.Enabled = True
        cmdItemDiscount.Visible = True
        fgTmp.Focus()
        Exit Sub

Err_Renamed:
        Call ErrorProc(gPOSID & "_cmdItemDiscount_Click")
        GoTo ExitSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets the note on the current row, according to the kind of row. Electronic tickets are
    ''' refused. Returned rows pick a return reason and free items pick a free type. Some rows take
    ''' typed text. All other rows use the fmItemNote picker, which can also add or clear a
    ''' surcharge.
    ''' </summary>
    Private Sub cmdItemNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdItemNote.Click
        On Error GoTo Err_Renamed

        Dim iMinus1 As Decimal
        Dim intPrice As Decimal
        Dim Price As Decimal
        Dim Amount As Decimal
        Dim RowNo As Integer
        Dim vMsg As String = ""
        Dim ItemNote As String = "", ItemNote2 As String = ""
        Dim tmpWork As String '20120207
        Dim intPriceCtrl As Integer
        Dim intPriceKind As String
        Dim PriceFromTo As Decimal
        RowNo = fgTmp.Row
        If RowNo < 1 Then GoTo ExitSub
        ' The row is handled only when CheckSendItem returns True.
        If CheckSendItem(RowNo) = False Then
            GoTo ExitSub
        End If
        If fgTmp.Item(fgTmp.Row, 7) = "EV" Then '20150903
            vMsg = bmBase._T("電子票券不可以設定口味", "") '20150903
            frmMsg.ShowMsg(vMsg, "", False)
        Else
            ' The existing note is loaded first, so new text is offered for editing or appended to
            ' it.
            tmpWork = fgTmp.Item(fgTmp.Row, FGTMP_ItemNote)
            PriceFromTo = Val(fgTmp.Item(fgTmp.Row, 5))
            ItemNote = fgTmp.Item(fgTmp.Row, 1)
            ' intPrice holds column 3, the column the discount handler reads as quantity.
            intPrice = Val(fgTmp.Item(fgTmp.Row, 3))
            Amount = Val(fgTmp.Item(fgTmp.Row, 4))
            Price = Val(fgTmp.Item(fgTmp.Row, 5))
            ' A negative quantity marks a returned row. The picked reason's description replaces
            ' the note. Cancelling, or picking an entry with no description, keeps the old note.
            If intPrice < 0 Then '20090104M
                Dim ReturnCode As String = ""
                Dim ReturnNote As String = ""
                vSQL = "SELECT Code, Dscp "
                vSQL = vSQL & " From xxCODE "
                vSQL = vSQL & " Where CodeType = 'RETURNCODE' "
                vSQL = vSQL & " ORDER BY CODE "
                If frmCombo.PickItem(vSQL, ReturnCode, ReturnNote, "", bmBase._T("退菜原因", "")) = False Then GoTo ExitSub
                If ReturnNote <> "" Then '20120207
                    fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = ReturnNote       '20120207
                End If
                GoTo ExitSub
            ElseIf Price > 0 And Amount = 0 Then
                Dim TypeCode As String
                Dim TypeDesc As String
                TypeCode = ""
                TypeDesc = ""
                vSQL = "SELECT Code, Dscp "
                vSQL = vSQL & " From xxCODE "
                vSQL = vSQL & " Where CodeType = 'FreeTypeCode' "
                vSQL = vSQL & " ORDER BY CODE "
                If frmCombo.PickItem(vSQL, TypeCode, TypeDesc, "", "") = False Then
                    GoTo PickNote
                Else
                    If TypeDesc <> "" Then
                        fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = TypeDesc
                        GoTo ExitSub
                    Else
                        GoTo ExitSub
                    End If
                End If
            ElseIf PriceFromTo < 0 And ItemNote <> bmBase._T("支出", "") Then
                If frmANumKey.ShowInput(tmpWork, "") = True Then
                    If Len(tmpWork) > 30 Then
                        vMsg = bmBase._T("最多輸入30碼", "")
                        Call bmBase.DisplblMsg(lblMsg, vMsg, 0)
                    Else
                        fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = tmpWork
                    End If
                End If
                GoTo ExitSub
            ElseIf fgTmp.Item(fgTmp.Row, 9) = "NI" And PriceFromTo >= 0 Then
                If frmANumKey.ShowInput(tmpWork, "") = True Then
                    If Len(tmpWork) > 30 Then
                        vMsg = bmBase._T("最多輸入30碼", "")
                        Call bmBase.DisplblMsg(lblMsg, vMsg, 0)
                    Else
                        fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = tmpWork
                    End If
                End If
                GoTo ExitSub
            Else
                ' Items named 訂金抵扣 or 簽帳回款 take typed text. Any other name falls through to
                ' PickNote.
                Select Case ItemNote
                    Case bmBase._T("訂金抵扣", ""), bmBase._T("簽帳回款", "")
                        If frmANumKey.ShowInput(tmpWork, "") = True Then
                            If Len(tmpWork) > 30 Then
                                vMsg = bmBase._T("最多輸入30碼", "")
                                Call bmBase.DisplblMsg(lblMsg, vMsg, 0)
                            Else
                                fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = tmpWork
                            End If
                        End If
                        GoTo ExitSub
                End Select
            End If

PickNote:
            vSQL = "SELECT ItemNote, Remark, ListNo "
            vSQL = vSQL & " From MENUNOTE"
            vSQL = vSQL & " Where TypeNo = " & miTypeNo
            vSQL = vSQL & " ORDER BY ListNo"

            ItemNote2 = ""
            ItemNote = ""
            ' The price control from column 8 is passed to fmItemNote, which returns the picked
            ' note and a surcharge.
            intPriceCtrl = Val(fgTmp.Item(fgTmp.Row, 8))
            intPriceKind = fgTmp.Item(fgTmp.Row, 6)
            If fmItemNote.ShowForm(CStr(intPriceCtrl), ItemNote, ItemNote2, "") = False Then GoTo ExitSub
            ' A numeric ItemNote2 is a surcharge per unit. With price 100, quantity 2 and a
            ' surcharge of 10, the price becomes 110 and the amount rises by 20.
            If IsNumeric(ItemNote2) Then
                iMinus1 = Val(ItemNote2)
                If iMinus1 <> 0 Then
                    Amount = Amount + intPrice * iMinus1
                    fgTmp.Item(fgTmp.Row, 5) = Price + iMinus1
                    fgTmp.Item(fgTmp.Row, 4) = Amount
                    vMsg = bmBase._T("口味備註:", "") & tmpWork & bmBase._T(" 加價:", "") & CStr(intPrice * iMinus1)
                    Call CalcTotal()
                End If
            End If
            ' A "-" pick is put in front of the existing note, so that the note is applied to the
            ' following rows further down.
            If ItemNote = "-" Then
                tmpWork = ItemNote & tmpWork '20120207
            ElseIf ItemNote = "" Then
                tmpWork = ""
                iMinus1 = 0
                Select Case intPriceKind '價錢種類
                    Case "1"
                        PriceFromTo = bmBase.ValFS(fgTmp.Item(RowNo, 16))
                        iMinus1 = Price - PriceFromTo
                    Case "2"
                        PriceFromTo = bmBase.ValFS(fgTmp.Item(RowNo, FGTMP_Price2))
                        iMinus1 = Price - PriceFromTo
                    Case "3"
                        PriceFromTo = bmBase.ValFS(fgTmp.Item(RowNo, FGTMP_Price3))
                        iMinus1 = Price - PriceFromTo
                End Select
                If iMinus1 > 0 Then
                    fgTmp.Item(fgTmp.Row, 5) = PriceFromTo
                    fgTmp.Item(fgTmp.Row, 4) = intPrice * PriceFromTo
                    Call WriteLog("cmdItemNote_click:" & bmBase._T("清除加價", ""))
                End If
            Else
                ' Other picks are appended to the existing note after a dot.
                If tmpWork = "" Then
                    tmpWork = ItemNote
                Else
                    tmpWork = tmpWork & "." & ItemNote
                End If
            End If
            ' Notes are capped at 40 characters.
            tmpWork = Mid(tmpWork, 1, 40)
            ' A leading "-" writes the rest of the note to the current row and every row below it.
            ' When that text is 退項, each of those rows also has its quantity and amount negated.
            ' Otherwise only the current row changes, mirrored to the customer display grid when
            ' gvCDType is "SCREEN".
            Select Case Mid(tmpWork, 1, 1)
                Case "-"
                    For RowNo = fgTmp.Row To fgTmp.Rows - 1
                        fgTmp.Item(RowNo, FGTMP_ItemNote) = Mid(tmpWork, 2)
                        If Mid(tmpWork, 2) = bmBase._T("退項", "") Then
                            fgTmp.Item(RowNo, 3) = bmBase.ValFS(fgTmp.Item(RowNo, 3)) * -1
                            fgTmp.Item(RowNo, 4) = bmBase.ValFS(fgTmp.Item(RowNo, 4)) * -1
                            Call CalcTotal()
                        End If
                    Next
                Case Else
                    fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = tmpWork
                    If gvCDType = "SCREEN" Then fmCustDisp2L.fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = tmpWork
                    If tmpWork = bmBase._T("退項", "") Then
                        fgTmp.Item(fgTmp.Row, 3) = bmBase.ValFS(fgTmp.Item(fgTmp.Row, 3)) * -1
                        fgTmp.Item(fgTmp.Row, 4) = bmBase.ValFS(fgTmp.Item(fgTmp.Row, 4)) * -1
                        Call CalcTotal()
                    End If
            End Select
            If tmpWork <> "" Then
                vMsg = bmBase._T("口味備註", "") & ":" & tmpWork
                Call bmBase.DisplblMsg(lblMsg, vMsg, 0)
            End If

        End If
ExitSub:
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub

Err_Renamed:
        Call bmBase.ErrorProc(bmBK3.gPOSID & "_cmdItemNote_Click")
        GoTo ExitSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Takes the cash amount, offering the remaining balance as the default. Entries above the
    ''' check total are rejected. The result is stored in lblCashAmt.Tag.
    ''' </summary>
    Private Sub cmdCashAmt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCashAmt.Click

        On Error GoTo Err_Renamed
        Dim tmpWork As String = "", tmpMsg As String = ""
        Dim CheckAmt As Decimal
        Dim CashAmt As Decimal
        Dim Pay1, Pay2, Pay3, Pay4 As Decimal
        Dim DueAmt As Decimal, PayAmt As Decimal, tmpChange As String

        CheckAmt = CDec(lblCheckAmt.Tag)
        CashAmt = CDec(lblCashAmt.Tag)
        Pay1 = CDec(lblPayAmt1.Tag)
        Pay2 = CDec(lblPayAmt2.Tag)
        Pay3 = CDec(lblPayAmt3.Tag)
        Pay4 = CDec(lblPayAmt4.Tag)
        ' The current cash is zeroed before summing, so the suggestion ignores the cash being
        ' replaced. With a check of 1000 and payment 1 of 300, the suggestion is 700. With no
        ' payments it is the full 1000. When payments exceed the check, it is empty.
        CashAmt = 0
        PayAmt = CashAmt + Pay1 + Pay2 + Pay3 + Pay4

        If PayAmt > 0 Then
            If CheckAmt < PayAmt Then
                tmpChange = ""
            Else
                tmpChange = CheckAmt - PayAmt
            End If
        ElseIf PayAmt = 0 Then
            tmpChange = CheckAmt
        End If
        ' Cancelling the keypad or leaving it empty keeps the cash unchanged.
        If frmNumKey.ShowInput(tmpMsg, "", tmpChange) = False Then Exit Sub
        If tmpMsg = "" Then GoTo NextStep
        If Val(tmpMsg) > lblCheckAmt.Tag Then
            tmpWork = bmBase._T("超過結帳金額", "")
            Call frmMsg.ShowMsg(tmpWork, "", False)
            Exit Sub
        End If
        lblCashAmt.Tag = Val(tmpMsg)
        lblCashAmt.Text = Format(lblCashAmt.Tag, gAmtFmt)
        ' Entering cash turns on invoice printing when mvPrintInvoice is "Y".
        If mvPrintInvoice = "Y" And chkPrintInv.Checked = False Then
            chkPrintInv.Checked = True
        End If
NextStep:

        On Error Resume Next
        Exit Sub
Err_Renamed:
        Call ErrorProc(gPOSID & "_cmdCashAmt_Click")
        GoTo NextStep
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets payment 1 and then keeps the cash amount consistent with it.
    ''' </summary>
    Private Sub cmdPayAmt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPayAmt1.Click
        On Error GoTo Err_Renamed
        Dim tmpWork As String = "", tmpPayData As String = ""
        Dim CheckAmt, CashAmt As Decimal
        Dim Pay1, Pay2, Pay3, Pay4 As Decimal
        Dim DueAmt As Decimal, PayAmt As Decimal
        Dim tmpMsg As String, strPayType As String
        Dim tmpChange As String
        CheckAmt = CDec(lblCheckAmt.Tag)
        CashAmt = CDec(lblCashAmt.Tag)
        Pay1 = CDec(lblPayAmt1.Tag)
        Pay2 = CDec(lblPayAmt2.Tag)
        Pay3 = CDec(lblPayAmt3.Tag)
        Pay4 = CDec(lblPayAmt4.Tag)
        ' Payment 1's old value is zeroed so that the suggested amount excludes it.
        Pay1 = 0
        ' IsCashPayType("1") decides whether payment 1 is treated as cash, which changes the
        ' branch below and the cash recomputation at the end.
        If IsCashPayType("1") = True Then
            strPayType = "CASH"
        Else
            strPayType = ""
        End If

        ' When the whole check sits in cash and payment 1 is not cash, the cash moves to payment 1
        ' without a prompt.
        If CashAmt = CheckAmt And strPayType <> "CASH" Then
            lblCashAmt.Text = ""
            lblCashAmt.Tag = 0
            tmpPayData = CashAmt
        Else
            PayAmt = CashAmt + Pay1 + Pay2 + Pay3 + Pay4
            If PayAmt > 0 Then
                If CheckAmt < PayAmt Then
                    tmpChange = ""
                Else
                    tmpChange = CheckAmt - PayAmt
                End If
            ElseIf PayAmt = 0 Then
                tmpChange = CheckAmt
            End If
            If frmNumKey.ShowInput(tmpPayData, "", tmpChange) = False Then GoTo NextStep
            If tmpPayData = "" Then GoTo NextStep
        End If
        lblPayAmt1.Tag = Val(tmpPayData)
        lblPayAmt1.Text = Format(lblPayAmt1.Tag, gAmtFmt)
        ' When payment type 1 is listed in mvNoInvPayType and covers the full check, the invoice
        ' is unticked. Otherwise a payment ticks the invoice.
        If mvPrintInvoice = "Y" Then '20110412
            If InStr(1, mvNoInvPayType, "1") > 0 Then '2012_0515
                If lblCheckAmt.Tag = Val(tmpPayData) Then
                    chkPrintInv.Checked = False
                End If
            Else
                If chkPrintInv.Checked = False Then
                    chkPrintInv.Checked = True
                End If
            End If
        End If

        ' mvCashTypeAmt is a form field, so a value recorded by an earlier cash-type entry still
        ' starts the recomputation below.
        If strPayType = "CASH" Then
            Pay1 = CDec(lblPayAmt1.Tag)
            mvCashTypeAmt = Pay1
        End If
        If mvCashTypeAmt > 0 Then '200812
            ' Recomputes cash as whatever the payment columns leave of the check total. For
            ' example, a check of 1000 with 600 on payment 1 leaves 400 cash. Payment 1's new
            ' entry counts whatever its type.
            CashAmt = CheckAmt - (CDec(lblPayAmt1.Tag) + Pay2 + Pay3 + Pay4)
            lblCashAmt.Tag = CashAmt
            lblCashAmt.Text = CashAmt
        End If
NextStep:

        On Error Resume Next
        Exit Sub
Err_Renamed:
        Call bmBase.ErrorProc(bmBK3.gPOSID & "_cmdPayAmt1_Click")
        GoTo NextStep
        Resume Next
    End Sub

End Class
