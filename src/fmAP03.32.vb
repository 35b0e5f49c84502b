' Handles payment slots 2–4 on a checkout form and loads order deposits and order lines into the
' fgTmp item grid. Amounts are kept as numbers in label Tags (check total, cash and four payment
' slots) and shown formatted in the label Text. Each pay button asks for an amount on a keypad
' that is pre-filled with the unpaid balance, stores it in its slot, sets the invoice-print
' checkbox, and recalculates cash as the remainder once the form field mvCashTypeAmt has been set
' by a cash-type slot. The order routines query PO_H or PO_I through goFC, add OrderItem lines
' through AddFgTmp or AddOrderPO_Item, then call CalcTotal. The shared state is the label Tags,
' mvCashTypeAmt, vSQL and lblInvBNo.
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the amount for payment slot 2. Every amount is read from a label Tag, not from its
    ''' Text, so the values are unformatted numbers. Any runtime error goes to ErrorProc with the
    ''' method name, and the handler then leaves through ExitSub.
    ''' </summary>
    Private Sub cmdPayAmt2_Click(sender As Object, e As EventArgs) Handles cmdPayAmt2.Click
        On Error GoTo ErrorHandler

        Dim lsData5 As String = "", lsAmt As String = ""
        Dim lsType1 As String
        Dim lcCheckAmt As Decimal, lcCashAmt As Decimal
        Dim lcPayAmt1 As Decimal, lcPayAmt2 As Decimal, lcPayAmt3 As Decimal, lcPayAmt4 As Decimal
        Dim lcPayAmtTot As Decimal
        Dim lsDefAmt As String

        lcCheckAmt = CDec(lblCheckAmt.Tag)
        lcCashAmt = CDec(lblCashAmt.Tag)
        lcPayAmt1 = CDec(lblPayAmt1.Tag)
        lcPayAmt2 = CDec(lblPayAmt2.Tag)
        lcPayAmt3 = CDec(lblPayAmt3.Tag)
        lcPayAmt4 = CDec(lblPayAmt4.Tag)

        ' Clears this slot's old amount before the totals below, so re-entering slot 2 replaces
        ' its amount instead of adding to it.
        lcPayAmt2 = 0

        If IsCashPayType("2") Then
            lsType1 = "CASH"
        Else
            lsType1 = ""
        End If

        ' If cash already covers the whole check and this slot is not a cash type, the cash amount
        ' moves into this slot without a prompt. Example: check 500 and cash 500 give slot 2 = 500
        ' and clear the cash label.
        If lcCashAmt = lcCheckAmt And lsType1 <> "CASH" Then
            lblCashAmt.Text = ""
            lblCashAmt.Tag = 0
            lsAmt = lcCashAmt
        Else
            ' The keypad default is the unpaid balance. Example: check 500, cash 0 and slot 1 =
            ' 200 give a total of 200, so the default is "300". If the slots already exceed the
            ' check, the default is blank.
            lcPayAmtTot = lcCashAmt + lcPayAmt1 + lcPayAmt2 + lcPayAmt3 + lcPayAmt4
            If lcPayAmtTot > 0 Then
                If lcCheckAmt < lcPayAmtTot Then
                    lsDefAmt = ""
                Else
                    lsDefAmt = lcCheckAmt - lcPayAmtTot
                End If
            ElseIf lcPayAmtTot = 0 Then
                lsDefAmt = lcCheckAmt
            End If
            ' Cancelling the keypad or entering nothing exits before any label is written, so the
            ' form stays as it was.
            If frmNumKey.ShowInput(lsAmt, "", lsDefAmt) = False Then Exit Sub
            If lsAmt = "" Then Exit Sub
        End If

        ' Val reads the leading number of the entry, so "12.5x" is stored as 12.5.
        lblPayAmt2.Tag = Val(lsAmt)
        lblPayAmt2.Text = Format(lblPayAmt2.Tag, gAmtFmt)

        ' If this slot's pay type is listed in mvNoInvPayType and the slot alone pays the whole
        ' check, the invoice is not printed. For any unlisted type, printing is switched back on.
        ' A listed type that pays only part of the check leaves the checkbox unchanged.
        If mvPrintInvoice = "Y" Then
            If InStr(1, mvNoInvPayType, "2") > 0 Then
                If lblCheckAmt.Tag = Val(lsAmt) Then
                    chkPrintInv.Checked = False
                End If
            ElseIf chkPrintInv.Checked = False Then
                chkPrintInv.Checked = True
            End If
        End If

        ' Only a cash-type slot sets mvCashTypeAmt, which turns on the remainder sum below.
        If lsType1 = "CASH" Then
            lcPayAmt2 = lblPayAmt2.Tag
            mvCashTypeAmt = lcPayAmt2
        End If

        ' Cash becomes the check minus all four slots, using this slot's new Tag. Example: check
        ' 500 with slots 100, 250, 0, 0 gives cash 150. mvCashTypeAmt is a form field, so after
        ' any cash-type slot has set it, later entries in non-cash slots also recompute cash.
        If mvCashTypeAmt > 0 Then
            lcCashAmt = lcCheckAmt - (lcPayAmt1 + CDec(lblPayAmt2.Tag) + lcPayAmt3 + lcPayAmt4)
            lblCashAmt.Tag = lcCashAmt
            ' The cash label Text gets the raw Decimal, while the slot labels are formatted with
            ' gAmtFmt.
            lblCashAmt.Text = lcCashAmt
        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ' The POS id and method name identify where the error came from. Resume ExitSub ends error
        ' handling and leaves the Sub.
        ErrorProc(gPOSID & "_cmdPayAmt2_Click")
        Resume ExitSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets the amount for payment slot 3 in the same steps as slot 2, with a tax adjustment added
    ''' at the end.
    ''' </summary>
    Private Sub cmdPayAmt3_Click(sender As Object, e As EventArgs) Handles cmdPayAmt3.Click
        On Error GoTo ErrorHandler

        Dim lsData5 As String = "", lsAmt As String = ""
        Dim lsType1 As String
        Dim lcCheckAmt As Decimal, lcCashAmt As Decimal
        Dim lcPayAmt1 As Decimal, lcPayAmt2 As Decimal, lcPayAmt3 As Decimal, lcPayAmt4 As Decimal
        Dim lcPayAmtTot As Decimal
        Dim lsDefAmt As String

        lcCheckAmt = CDec(lblCheckAmt.Tag)
        lcCashAmt = CDec(lblCashAmt.Tag)
        lcPayAmt1 = CDec(lblPayAmt1.Tag)
        lcPayAmt2 = CDec(lblPayAmt2.Tag)
        lcPayAmt3 = CDec(lblPayAmt3.Tag)
        lcPayAmt4 = CDec(lblPayAmt4.Tag)

        ' Zeroing slot 3 here keeps its old value out of the balance used as the keypad default.
        lcPayAmt3 = 0

        If IsCashPayType("3") Then
            lsType1 = "CASH"
        Else
            lsType1 = ""
        End If

        If lcCashAmt = lcCheckAmt And lsType1 <> "CASH" Then
            lblCashAmt.Text = ""
            lblCashAmt.Tag = 0
            lsAmt = lcCashAmt
        Else
            lcPayAmtTot = lcCashAmt + lcPayAmt1 + lcPayAmt2 + lcPayAmt3 + lcPayAmt4
            If lcPayAmtTot > 0 Then
                If lcCheckAmt < lcPayAmtTot Then
                    lsDefAmt = ""
                Else
                    lsDefAmt = lcCheckAmt - lcPayAmtTot
                End If
            ElseIf lcPayAmtTot = 0 Then
                lsDefAmt = lcCheckAmt
            End If
            If frmNumKey.ShowInput(lsAmt, "", lsDefAmt) = False Then Exit Sub
            If lsAmt = "" Then Exit Sub
        End If

        lblPayAmt3.Tag = Val(lsAmt)
        lblPayAmt3.Text = Format(lblPayAmt3.Tag, gAmtFmt)

        If mvPrintInvoice = "Y" Then
            If InStr(1, mvNoInvPayType, "3") > 0 Then
                If lblCheckAmt.Tag = Val(lsAmt) Then
                    chkPrintInv.Checked = False
                End If
            ElseIf chkPrintInv.Checked = False Then
                chkPrintInv.Checked = True
            End If
        End If

        If lsType1 = "CASH" Then
            lcPayAmt3 = lblPayAmt3.Tag
            mvCashTypeAmt = lcPayAmt3
        End If

        If mvCashTypeAmt > 0 Then
            lcCashAmt = lcCheckAmt - (lcPayAmt1 + lcPayAmt2 + CDec(lblPayAmt3.Tag) + lcPayAmt4)
            lblCashAmt.Tag = lcCashAmt
            lblCashAmt.Text = lcCashAmt
        End If

        ' Runs last, so adjustTax_TK receives slot 3's final stored amount and the button caption,
        ' and only for the CYT application setting.
        If gvCustApp = "CYT" Then
            adjustTax_TK(cmdPayAmt3.Text, lblPayAmt3.Tag)
        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(gPOSID & "_cmdPayAmt3_Click")
        Resume ExitSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets the amount for payment slot 4 in the same steps as slot 2. Unlike slot 3, there is no
    ''' tax step.
    ''' </summary>
    Private Sub cmdPayAmt4_Click(sender As Object, e As EventArgs) Handles cmdPayAmt4.Click
        On Error GoTo ErrorHandler

        Dim lsData5 As String = "", lsAmt As String = ""
        Dim lsType1 As String
        Dim lcCheckAmt As Decimal, lcCashAmt As Decimal
        Dim lcPayAmt1 As Decimal, lcPayAmt2 As Decimal, lcPayAmt3 As Decimal, lcPayAmt4 As Decimal
        Dim lcPayAmtTot As Decimal
        Dim lsDefAmt As String

        lcCheckAmt = CDec(lblCheckAmt.Tag)
        lcCashAmt = CDec(lblCashAmt.Tag)
        lcPayAmt1 = CDec(lblPayAmt1.Tag)
        lcPayAmt2 = CDec(lblPayAmt2.Tag)
        lcPayAmt3 = CDec(lblPayAmt3.Tag)
        lcPayAmt4 = CDec(lblPayAmt4.Tag)

        ' Zeroing slot 4 keeps its old amount out of the default balance, so a new entry replaces
        ' it.
        lcPayAmt4 = 0

        If IsCashPayType("4") Then
            lsType1 = "CASH"
        Else
            lsType1 = ""
        End If

        If lcCashAmt = lcCheckAmt And lsType1 <> "CASH" Then
            lblCashAmt.Text = ""
            lblCashAmt.Tag = 0
            lsAmt = lcCashAmt
        Else
            lcPayAmtTot = lcCashAmt + lcPayAmt1 + lcPayAmt2 + lcPayAmt3 + lcPayAmt4
            If lcPayAmtTot > 0 Then
                If lcCheckAmt < lcPayAmtTot Then
                    lsDefAmt = ""
                Else
                    lsDefAmt = lcCheckAmt - lcPayAmtTot
                End If
            ElseIf lcPayAmtTot = 0 Then
                lsDefAmt = lcCheckAmt
            End If
            If frmNumKey.ShowInput(lsAmt, "", lsDefAmt) = False Then Exit Sub
            If lsAmt = "" Then Exit Sub
        End If

        lblPayAmt4.Tag = Val(lsAmt)
        lblPayAmt4.Text = Format(lblPayAmt4.Tag, gAmtFmt)

        If mvPrintInvoice = "Y" Then
            If InStr(1, mvNoInvPayType, "4") > 0 Then
                If lblCheckAmt.Tag = Val(lsAmt) Then
                    chkPrintInv.Checked = False
                End If
            ElseIf chkPrintInv.Checked = False Then
                chkPrintInv.Checked = True
            End If
        End If

        If lsType1 = "CASH" Then
            lcPayAmt4 = lblPayAmt4.Tag
            mvCashTypeAmt = lcPayAmt4
        End If

        If mvCashTypeAmt > 0 Then
            ' The remainder uses slot 4's new Tag and the other slots as read on entry.
            lcCashAmt = lcCheckAmt - (lcPayAmt1 + lcPayAmt2 + lcPayAmt3 + CDec(lblPayAmt4.Tag))
            lblCashAmt.Tag = lcCashAmt
            lblCashAmt.Text = lcCashAmt
        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(gPOSID & "_cmdPayAmt4_Click")
        Resume ExitSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Adds a deposit line for an amount the user types against an open order chosen by a free-text
    ''' search. The new line's price is capped by the order total minus what has already been paid.
    ''' </summary>
    Private Sub AddOrderPayedAmt_IXLATO(piTypeNO As Integer, psItemName As String)
        On Error GoTo ErrorHandler

        Dim lsOrder_Cond As String = "", lsOrderNo As String
        Dim lsItemAmt1 As String
        Dim lcItemAmt As Decimal
        Dim lcOrderAmt As Decimal
        Dim lcOrderPayed As Decimal

        Dim lrRST As FitsRS

        lsOrder_Cond = _T("請輸入訂單查詢條件", "")

        ' A blank search text adds no LIKE filter, so every open order matching the fixed
        ' conditions is listed.
        If frmANumKey.ShowInput2(lsOrderNo, lsOrder_Cond, "") = False Then
            Exit Sub
        End If

        ' Lists orders that ship on or after the operating date or have no ship date. Cancelled,
        ' voided, picked-up and already-deposited statuses and OrderType '1' are excluded.
        vSQL = "Select OrderNo, CustName, payedamt, Status, Tel1, Tel2 , Amt, ShipCustName, Remark "
        vSQL += " From PO_H"
        vSQL += " Where  ( ShipDate >= " & goFC.QuotDate(gOPDate)
        vSQL += "   or shipdate = '' or shipdate is null ) "

        vSQL += "   And Status <> '已作廢' "
        vSQL += "   And Status <> '已取消' "
        vSQL += "   And Status <> '取消' "
        vSQL += "   And Status <> '已取貨' "
        vSQL += "   And OrderType <> '1' "
        vSQL += "   And Status <> '已付訂' "
        If lsOrderNo <> "" Then
            ' The search text is wrapped in % and matched as a substring against the customer
            ' name, both phones, the receiver name and the order number.
            vSQL += "   And ( CustName Like " & QuotStr("%" & lsOrderNo & "%", False)
            vSQL += "   or Tel1 Like " & QuotStr("%" & lsOrderNo & "%", False)
            vSQL += "   or Tel2 Like " & QuotStr("%" & lsOrderNo & "%", False)
            vSQL += "   or ShipCustName Like " & QuotStr("%" & lsOrderNo & "%", False)
            vSQL += "   or OrderNo Like " & QuotStr("%" & lsOrderNo & "%", False) & ")"
        End If
        vSQL += " Order By Status, OrderNo "
        lrRST = goFC.Execute(vSQL, 0)

        If lrRST.EOF Then
            lsOrder_Cond = _T("沒有找到符合當天訂單的資料", "")
            frmMsg.ShowMsg(lsOrder_Cond, "", False)
            Exit Sub
        End If

        ' The column titles follow the SELECT column order. Cancelling the picker ends the routine
        ' with nothing added.
        If frmSelect.PickRST(lrRST, _T("編號|客戶|訂金|狀態|電話|手機|總金額|取貨人|備註", ""), "title..", False, 0) = False Then
            Exit Sub
        End If

        ' PickCode is used as the order number for the detail query below.
        lsOrderNo = frmSelect.PickCode
        vSQL = "Select OrderNo, CustName,ShipCustName, Tel1, Tel2, payedamt , Amt, remark, UBNo "
        vSQL += " From PO_H"
        vSQL += " Where OrderNo = " & QuotStr(lsOrderNo, False)
        lrRST = goFC.Execute(vSQL, 0)

        ' Appending "" before ValFS turns a NULL paid amount or total into an empty string rather
        ' than failing.
        lcOrderPayed = ValFS(lrRST("Payedamt") & "")
        lcOrderAmt = ValFS(lrRST("amt") & "")

        Dim r As String = lrRST("UBNo") & ""
        Dim d As Object = lrRST("Remark") & ""

        If frmNumKey.ShowInput(lsItemAmt1, "請輸入付訂金額", "") = False Then
            Exit Sub
        End If
        ' A zero or negative amount exits without a message.
        If ValFS(lsItemAmt1) <= 0 Then Exit Sub

        lcItemAmt = ValFS(lsItemAmt1)
        ' Example: an order total of 1000 with 300 already paid rejects an entry of 800 (1100 >
        ' 1000) and accepts 700.
        If lcItemAmt + lcOrderPayed > lcOrderAmt Then
            lsOrder_Cond = "超過訂單總金額"
            frmMsg.ShowMsg(lsOrder_Cond, "", False)
            Exit Sub
        End If

        ' The menu item is looked up by type number and name. If none is found, the line gets a
        ' blank code and KPType "NI".
        Dim uOrderItem As New OrderItem
        vSQL = "SELECT i.*"
        vSQL += " FROM MENUITEM i "
        vSQL += " WHERE i.TypeNo = " & piTypeNO
        vSQL += "   AND i.ItemName = " & QuotStr(psItemName, False)
        lrRST = goFC.Execute(vSQL, 0)
        If lrRST.EOF Then
            uOrderItem.ItemCode = ""
            uOrderItem.CtrlFlag = ""
            uOrderItem.KPType = "NI"
            uOrderItem.ItemType = ""
        Else
            uOrderItem.ItemCode = lrRST("ItemCode")
            uOrderItem.CtrlFlag = lrRST("CtrlFlag")
            uOrderItem.KPType = lrRST("KPtype")
            uOrderItem.ItemType = lrRST("ItemType")
        End If
        uOrderItem.ItemName = psItemName
        uOrderItem.TypeNo = piTypeNO
        uOrderItem.Remark = ""

        ' The "PO:" note followed by the order number ties this grid line to the order.
        uOrderItem.ItemNote = "PO:" & lsOrderNo
        ' Price1 to Price3 are fixed at 0.01, and the real value is in Price. With Qty 1, Amt
        ' equals the deposit.
        uOrderItem.Price1 = 0.01D
        uOrderItem.Price2 = 0.01D
        uOrderItem.Price3 = 0.01D
        uOrderItem.Price1Cap = ""
        uOrderItem.Price2Cap = ""
        uOrderItem.Price3Cap = ""
        uOrderItem.Price = lcItemAmt
        uOrderItem.PriceCap = ""
        uOrderItem.PriceType = "1"

        uOrderItem.Qty = 1
        uOrderItem.Amt = uOrderItem.Price

        ' After the line is appended, the last row is selected and the totals are recalculated.
        ' The order's UBNo is shown in lblInvBNo.
        AddFgTmp(uOrderItem, 0)
        fgTmp.Row = fgTmp.Rows - 1
        lblInvBNo.Text = r
        CalcTotal()

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(gPOSID & "_fmAP03_AddOrderPayed")
        Resume ExitSub
        Resume Next
    End Sub
    ''' <summary>
    ''' Adds a line for the deposit already recorded on an order, choosing the order either from the
    ''' last saved one or from a date-filtered list.
    ''' </summary>
    Private Sub AddOrderPayed(piTypeNO As Integer, psItemName As String)
        On Error GoTo ErrorHandler

        Dim lsOrder_Cond As String = "", lsOrderNo As String
        Dim lsLastOrderDate As String
        Dim lsLastPaid As String
        Dim lcLastPaid As Decimal
        Dim lcOrderPayed As Object

        Dim lrRST As FitsRS

        Dim r As Object

        ' The last order is kept in application settings under AP601\LASTPO. It is offered only
        ' when its saved date equals gvNoByDate and its saved paid amount is above zero.
        lsLastOrderDate = GetSetting("AP601", "LASTPO", "ORDERDATE", "")
        lsOrderNo = GetSetting("AP601", "LASTPO", "ORDERNO", "")
        lsLastPaid = GetSetting("AP601", "LASTPO", "PAID", "")
        lcLastPaid = ValFS(lsLastPaid)
        If lsOrderNo <> "" And lsLastOrderDate = gvNoByDate And lcLastPaid > 0 Then
            lsOrder_Cond = "是否帶入上一筆訂單資料?" & vbCrLf
            lsOrder_Cond = lsOrder_Cond & "訂單號:" & lsOrderNo
            ' Accepting clears the saved date and number, so the same order is not offered again,
            ' and skips the search. The saved PAID value is left in place.
            If frmSure.ShowMsg(lsOrder_Cond, "", True) = True Then
                SaveSetting("AP601", "LASTPO", "ORDERDATE", "")
                SaveSetting("AP601", "LASTPO", "ORDERNO", "")
                GoTo SKIPFIND
            End If
        End If

        vSQL = "Select OrderNo, CustName, payedamt, Status, Tel1, Tel2 , Amt, ShipCustName, Remark "
        vSQL += " From PO_H"

        ' For the "補帳" table, the list covers orders from seven days before now up to, but not
        ' including, the saved last order date. Otherwise it covers orders dated today or on the
        ' operating date.
        If msTblName = "補帳" Then
            Dim dt As Date = Date.Now
            Dim m As Object = Format(dt.AddDays(-7), "yyyy/MM/dd")
            vSQL += " Where ( OrderDate >= " & goFC.QuotDate(m)
            vSQL += "    And  OrderDate < " & FitsDB.goFC.QuotDate(lsLastOrderDate) & " )"
        Else
            vSQL += " Where ( OrderDate = " & FitsDB.goFC.QuotDate(Date.Now)
            vSQL += "    OR  OrderDate = " & FitsDB.goFC.QuotDate(gOPDate) & " )"
        End If
        ' The same ship-date, status and order-type filters as the typed-amount routine, except
        ' that cancelled and voided statuses are not excluded here.
        vSQL += "   And ( ShipDate >= " & goFC.QuotDate(gOPDate)
        vSQL += "   or shipdate = '' or shipdate is null ) "
        vSQL += "   And Status <> '已取貨' "
        vSQL += "   And OrderType <> '1' "
        vSQL += "   And Status <> '已付訂' "
        vSQL += " Order By Status, OrderNo "
        lrRST = goFC.Execute(vSQL, 0)

        If lrRST.EOF Then
            lsOrder_Cond = _T("沒有找到符合當天訂單的資料", "")
            frmMsg.ShowMsg(lsOrder_Cond, "", False)
            Exit Sub
        End If

        If frmSelect.PickRST(lrRST, _T("編號|客戶|訂金|狀態|電話|手機|總金額|取貨人|備註", ""), "title..", False, 0) = False Then
            Exit Sub
        End If

        lsOrderNo = frmSelect.PickCode
SKIPFIND:
        vSQL = "Select OrderNo, CustName,ShipCustName, Tel1, Tel2, payedamt , Amt, remark, UBNo "
        vSQL += " From PO_H"
        vSQL += " Where OrderNo = " & QuotStr(lsOrderNo, False)
        lrRST = goFC.Execute(vSQL, 0)

        ' The paid amount comes from the order itself. A zero or missing deposit stops the routine
        ' with a message.
        lcOrderPayed = Val(lrRST("Payedamt") & "")
        r = lrRST("UBNo") & ""
        Dim d As Object
        d = lrRST("Remark") & ""

        If lcOrderPayed <= 0 Then
            lsOrder_Cond = "訂金金額小於0無法作業"
            frmMsg.ShowMsg(lsOrder_Cond, "", False)
            Exit Sub
        End If

        Dim uOrderItem As New OrderItem
        vSQL = "SELECT i.*"
        vSQL += " FROM MENUITEM i "
        vSQL += " WHERE i.TypeNo = " & piTypeNO
        vSQL += "   AND i.ItemName = " & QuotStr(psItemName, False)
        lrRST = goFC.Execute(vSQL, 0)
        If lrRST.EOF Then
            uOrderItem.ItemCode = ""
            uOrderItem.CtrlFlag = ""
            uOrderItem.KPType = "NI"
            uOrderItem.ItemType = ""
        Else
            uOrderItem.ItemCode = lrRST("ItemCode")
            uOrderItem.CtrlFlag = lrRST("CtrlFlag")
            uOrderItem.KPType = lrRST("KPtype")
            uOrderItem.ItemType = lrRST("ItemType")
        End If
        uOrderItem.ItemName = psItemName
        uOrderItem.TypeNo = piTypeNO
        uOrderItem.Remark = ""

        uOrderItem.ItemNote = "PO:" & lsOrderNo
        uOrderItem.Price1 = 0.01D
        uOrderItem.Price2 = 0.01D
        uOrderItem.Price3 = 0.01D
        uOrderItem.Price1Cap = ""
        uOrderItem.Price2Cap = ""
        uOrderItem.Price3Cap = ""
        ' The line's price is the order's recorded deposit, so the grid shows exactly what the
        ' order says was paid.
        uOrderItem.Price = CDec(lcOrderPayed)
        uOrderItem.PriceCap = ""
        uOrderItem.PriceType = "1"

        uOrderItem.Qty = 1
        uOrderItem.Amt = uOrderItem.Price

        AddFgTmp(uOrderItem, 0)
        fgTmp.Row = fgTmp.Rows - 1
        lblInvBNo.Text = r
        CalcTotal()

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(gPOSID & "_fmAP03_AddOrderPayed")
        Resume ExitSub
        Resume Next
    End Sub
    ''' <summary>
    ''' Copies every PO_I line of an order into the grid in ListNo order. Returns True only when at
    ''' least one line exists and the loop and CalcTotal finish without an error.
    ''' </summary>
    Private Function AddOrderPO_2fgTmp(psOrderNo As String) As Boolean
        On Error GoTo ErrorHandler

        AddOrderPO_2fgTmp = False

        Dim lsPriceCap As String
        Dim lrRST As FitsRS, lsItemNote As String
        Dim lcAmt As Decimal, lsItemName As String, lsRemark As String, lsPriceType As String
        Dim lsItemCode As String
        Dim K1 As String
        Dim K2 As String
        Dim lcPrice As Decimal, lcQty As Decimal, lsTypeNo As String

        vSQL = "Select * from PO_I "
        vSQL += " Where OrderNo = " & QuotStr(psOrderNo, False)
        vSQL += " Order by ListNo "
        lrRST = goFC.Execute(vSQL, 0)
        ' An order with no lines returns False and leaves the grid unchanged.
        If lrRST.EOF Then Exit Function

        lsPriceCap = ""
        lsItemNote = ""
        K1 = ""
        K2 = ""
        lsItemCode = ""
        Do While lrRST.EOF = False
            ' Each field is concatenated with "" so that NULL columns become empty strings before
            ' parsing.
            lsTypeNo = "" & lrRST("TypeNo")
            lsItemName = "" & lrRST("ItemName")
            lcQty = ValFS(lrRST("Qty") & "")
            lcPrice = ValFS(lrRST("Price") & "")
            lcAmt = ValFS(lrRST("Amt") & "")
            lsRemark = "" & lrRST("Remark")
            If Len(lsRemark) > 40 Then lsRemark = Mid(lsRemark, 1, 40)
            lsPriceType = "" & lrRST("PriceType")
            lsPriceCap = "" & lrRST("PriceCap")
            lsItemCode = "" & lrRST("ItemCode")
            K1 = "" & lrRST("KPType")
            K2 = "" & lrRST("ItemType")

            ' A quantity of zero is treated as 1, which also keeps the divisions below from
            ' dividing by zero.
            If lcQty = 0 Then
                lcQty = 1
            End If
            If lcPrice = 0 And lcAmt <> 0 Then
                lcPrice = lcAmt / lcQty
            End If

            ' The stored amount takes priority: the price is derived from it whenever price × qty
            ' does not match. Example: Qty 3, Price 10, Amt 27 gives price 9.
            If lcPrice * lcQty <> lcAmt Then
                lcPrice = lcAmt / lcQty
            End If
            ' The item note passed here is always empty, and the final argument is an empty
            ' string.
            AddOrderPO_Item(lsTypeNo, lsItemName, lcQty, lcPrice, lcAmt, lsItemNote, lsPriceType, lsPriceCap, K1, K2, lsItemCode, "")
            lrRST.MoveNext()
        Loop

        ' Totals are recalculated once, after all lines have been added.
        CalcTotal()

        AddOrderPO_2fgTmp = True

ExitFunction:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorProc(gPOSID & "_AddOrderPO_2fgTmp")
        Resume ExitFunction
        Resume Next
    End Function
End Class
