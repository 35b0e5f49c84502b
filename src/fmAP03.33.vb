' Brings an open pre-order into the current on-screen order, and also handles the cash drawer,
' re-login, a few label clicks and the recalculation of an order header's total. AddOrderPO_I
' searches PO_H for orders still open, lets the user pick one, and shows a summary for
' confirmation. It then feeds a deposit line, a discount line and each PO_I row through
' AddOrderPO_Item, which fills in menu data and appends the line to fgTmp via AddFgTmp. CalcTotal
' runs once after all lines are in. Every handler shares vSQL and goFC; on error it calls
' ErrorProc or ErrorSave and leaves through its ExitSub label.
Imports ADODB

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    Private mvInvNoPrintAmt0 As String = ""
    Private mvJoinItem As String = ""
    ''' <summary>
    ''' Resolved against the program folder, so the file lives in a DAT folder beside the program's
    ''' parent folder.
    ''' </summary>
    Private msRunMsgFile As String = App.Path & "\..\DAT\RunMsg.txt"
    Private msEDC_TYPE As String = ""
    Private msLINEPAYCode As String = ""
    Private msCCardPayType As String = "" ' 信用卡Payment TYPENO
    Private msCUP_PayType As String = "" ' 銀聯卡Payment TYPENO
    Private msMenuFontName As String = ""
    Private mvDefTblName As String = ""
    Private msInCode As String = "" '前端是否主機字串
    Private mvPOS02HideS2Item As String = "Y"
    Private mvKPbyArea As String = "" ' T:台桌別, C:出單區域
    Private mvDiscountPassword As String = ""
    Private mvCountItem As String = ""
    Private mvTblHold As String = ""
    Private msOrderHSendTime As String = ""
    Private mvCCARD_PAY = 0 '是否允許刷卡
    Dim mvCashTypeAmt As Decimal = 0 'use in cashback , 金額
    Private mvPrintOrderCopy As String = ""
    Private mvPrintPackCopy As String = ""
    Private mvPrintCheckCopy As String = ""
    Private mvInitCDtext As String = ""

    Private mTypeButtonList As New List(Of Button)()
    Private mItemButtonList As New List(Of Button)()
    Private mNoteButtonList As New List(Of Button)()
    Private mPayItemList As New List(Of Button)()

    '[用途]放目前點選的主分類Index
    Private miTypeNo As Integer = 0
    Private msTypeName As String = ""
    Private mPayList As New List(Of Payment)()

    ''' <summary>
    ''' The controls are created by InitializeComponent, so it must run before initForm touches
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        initForm()
    End Sub

    ''' <summary>
    ''' 新增PO
    ''' </summary>
    Private Sub AddOrderPO_I(piTypeNO As Integer, psItemName As String)
        Dim lRs As FitsRS
        Dim lsOrderNo As Object
        Dim lsCustName As String
        Dim lsPayType As String
        Dim lsStatus As String
        Dim lsAmtPayed As String
        Dim lsTel1 As String
        Dim lsTel2 As String
        Dim lsShipCust As String
        Dim lsPONote As String
        Dim lvQty As Decimal
        Dim lvPrice As Decimal
        Dim lvAmt As Decimal
        Dim lvDisc As Decimal
        Dim lvMiscAmt As Decimal
        Dim lvDiscount As Object
        Dim lsItemNote As String
        Dim lsPriceCap As String
        Dim lsPriceType As String
        Dim lsMemberNo As String
        Dim lsItemType As String
        Dim lsKPType As String
        Dim lsUBNo As String
        Dim lsItemCode As String
        Dim lsDelMark As String

        Dim lsFastPick As String
        Dim lvRemark As Object
        Dim lsIn As String = ""
        Dim lsMsg As String = ""

        On Error GoTo ErrorHand
        ' POFastPick = "Y" skips both the search input and the confirmation dialog, so every open
        ' order is listed. The IXLATO app always turns it off.
        If GetParamValue("POFastPick", lsFastPick) = False Then
            lsFastPick = ""
        Else
            lsFastPick = UCase(lsFastPick)
        End If
        If gvCustApp = "IXLATO" Then
            lsFastPick = ""
        End If

        ' The empty Then branch is the fast-pick case: no search text is asked for, lsIn stays
        ' empty and no name filter is added below.
        If lsFastPick = "Y" Then
        Else
            lsMsg = _T("請輸入訂單查詢條件")
            ' ShowInput2 returns False when the user cancels, and nothing is imported.
            Select Case frmANumKey.ShowInput2(lsIn, lsMsg)
                Case False
                    GoTo ExitSub
            End Select
            ' The search text is limited to 20 characters; longer input aborts with a message
            ' rather than being cut.
            If Len(lsIn) > 20 Then
                lsMsg = _T("最多輸入20碼")
                frmMsg.ShowMsg(lsMsg)
                GoTo ExitSub
            End If
        End If

        '先讀取可用的訂單
        vSQL = "Select OrderNo, CustName, payedamt, Status, Tel1, Tel2 ,  Amt, PayType, ShipCustName, Remark  "
        vSQL = vSQL & " From PO_H"
        ' The ship-date cutoff is the later of the operating date and now. If gOPDate is tomorrow,
        ' orders shipping by tomorrow are listed; if gOPDate is yesterday, today is used. Orders
        ' with a blank or null ship date are always included.
        If CVDate(gOPDate) > Date.Now Then
            vSQL = vSQL & " Where ( ShipDate <= " & goFC.QuotDate(gOPDate)
            vSQL = vSQL & "    or shipdate = '' or shipdate is null ) "
        Else
            vSQL = vSQL & " Where ( ShipDate <= " & goFC.QuotDate(Date.Now)
            vSQL = vSQL & "    or shipdate = '' or shipdate is null ) "
        End If
        ' Orders of type '1' and every closed status (picked up, cancelled, voided, cancel) are
        ' left out.
        vSQL = vSQL & "   And OrderType <> '1' "
        vSQL = vSQL & "   And Status <>  " & QuotStr("已取貨")
        vSQL = vSQL & "   And Status <>  " & QuotStr("已取消")
        vSQL = vSQL & "   And Status <>  " & QuotStr("已作廢")
        vSQL = vSQL & "   And Status <>  " & QuotStr("取消")
        ' One search string is matched as a substring against customer name, both phones, receiver
        ' name and order number, so any single hit lists the order.
        If lsIn <> "" Then
            vSQL = vSQL & "   And ( CustName Like " & QuotStr("%" & lsIn & "%")
            vSQL = vSQL & "   or Tel1 Like " & QuotStr("%" & lsIn & "%")
            vSQL = vSQL & "   or Tel2 Like " & QuotStr("%" & lsIn & "%")
            vSQL = vSQL & "   or ShipCustName Like " & QuotStr("%" & lsIn & "%")
            vSQL = vSQL & "   or OrderNo Like " & QuotStr("%" & lsIn & "%") & ")"
        End If
        vSQL = vSQL & " Order By Status, OrderNo "
        lRs = goFC.Execute(vSQL)
        If lRs.EOF Then
            lsMsg = "沒有找到符合查詢條件(" & lsIn & ")的資料"
            frmMsg.ShowMsg(lsMsg)
            GoTo ExitSub
        End If

        ' The captions map one-to-one, in order, onto the ten columns of the query above. Backing
        ' out of the list aborts the import.
        If frmSelect.PickRST(lRs, "編號|客戶|訂金|狀態|電話|手機|總金額|付款別|取貨人|備註", _T("請選擇訂單..")) = False Then
            GoTo ExitSub
        End If
        ' PickCode is the OrderNo of the chosen row, the first column of the query.
        lsOrderNo = frmSelect.PickCode
        DoEvents()
        '有訂單編號，讀取該訂單的資料
        vSQL = "Select OrderNo, CustName, VIPNo, ShipCustName, Status, Tel1, Tel2, PayType, payedamt , Amt, Discount, Remark, UBNo, MiscAmt "
        vSQL = vSQL & " From PO_H"
        vSQL = vSQL & " Where OrderNo = " & QuotStr(lsOrderNo)
        lRs = goFC.Execute(vSQL)
        lsCustName = lRs.Item("CustName") & ""
        lsMemberNo = lRs.Item("VIPNo") & ""
        lsShipCust = lRs.Item("ShipCustName") & ""
        lsStatus = lRs.Item("Status") & ""
        lsTel1 = lRs.Item("Tel1") & ""
        lsTel2 = lRs.Item("Tel2") & ""
        ' lvDisc holds the paid deposit (Payedamt), and lvDiscount holds the text of the Discount
        ' column.
        lvDisc = ValFS(lRs.Item("Payedamt") & "")
        lvAmt = ValFS(lRs.Item("Amt") & "")
        lvMiscAmt = ValFS(lRs.Item("MiscAmt") & "")
        lvDiscount = lRs.Item("Discount") & ""
        lsPayType = lRs.Item("PayType") & ""
        lsUBNo = lRs.Item("UBNo") & ""
        lvRemark = lRs.Item("Remark") & ""
        lsMsg = ""
        lsMsg = lsMsg & "客戶:" & lsCustName & vbCrLf
        If lsShipCust <> "" Then
            lsMsg = lsMsg & "收貨人:" & lsShipCust & vbCrLf
        End If
        If lsMemberNo <> "" Then
            lsMsg = lsMsg & "會員編號:" & lsMemberNo & vbCrLf
        End If
        lsMsg = lsMsg & "電話:" & lsTel1 & vbCrLf
        lsMsg = lsMsg & "手機:" & lsTel2 & vbCrLf

        If lvDisc <> 0 Then
            lsMsg = lsMsg & _T("訂金:") & lvDisc & " " & lsStatus & vbCrLf
        End If
        If lvDiscount <> "" Then
            lsMsg = lsMsg & _T("折扣:") & lvDiscount & vbCrLf
        End If
        lsMsg = lsMsg & _T("金額:") & lvAmt
        If lsPayType <> "" Then
            lsMsg = lsMsg & "[" & lsPayType & "]"
        End If
        If lsUBNo <> "" Then
            lsMsg = lsMsg & vbCrLf & _T("統編:") & lsUBNo
        End If

        If lsFastPick = "Y" Then
        Else
            If frmSure.ShowMsg(lsMsg, _T("訂單確認"), True) = False Then
                GoTo ExitSub
            End If
        End If
        ' The member number and tax ID go onto the form before any line is added.
        lblVipNo.Text = lsMemberNo
        lblInvBNo.Text = lsUBNo

        Dim lvOrderAmt As Object
        ' The total of the order's item rows is used below to find the order-level discount.
        vSQL = "Select sum(Amt) as SumAmt from PO_I "
        vSQL = vSQL & " Where OrderNo = " & QuotStr(lsOrderNo)
        lRs = goFC.Execute(vSQL)
        If lRs.EOF Then
            lvOrderAmt = 0
        Else
            lvOrderAmt = Val(lRs.Item("SumAmt") & "")
        End If

        ' The deposit goes in as a negative line, quantity 1, with note "PO:" plus the order
        ' number. A deposit of 300 adds a line priced -300. The test is >= 0, so a zero deposit
        ' still adds a zero line.
        If lvDisc >= 0 Then
            AddOrderPO_Item(piTypeNO, psItemName, 1, -lvDisc, -lvDisc, "PO:" & lsOrderNo, "1")
        End If
        ' The order discount is item total minus (header Amt minus MiscAmt). With items of 1000,
        ' Amt 950 and MiscAmt 50, that is 1000 - 900 = 100, so a -100 discount line is added. A
        ' result of zero adds no line.
        Dim lvAmtOrderDiscIsZero As Object = lvOrderAmt - (lvAmt - lvMiscAmt)
        If lvAmtOrderDiscIsZero <> 0 Then
            '訂單折扣
            AddOrderPO_Item(piTypeNO, _T("訂單折扣"), 1, lvAmtOrderDiscIsZero * (-1), lvAmtOrderDiscIsZero * (-1), "PO:" & lsOrderNo, "1")
        End If

        '讀取訂單的明細資料
        vSQL = "Select * from PO_I "
        vSQL = vSQL & " Where OrderNo = " & QuotStr(lsOrderNo)
        vSQL = vSQL & " Order by ListNo "
        lRs = goFC.Execute(vSQL)
        ' With no item rows the item loop is skipped. The deposit and discount lines already added
        ' stay, and CalcTotal and the remark step below still run.
        If lRs.EOF Then
            GoTo ItemsDone
        End If

        lsPriceCap = ""
        lsItemType = ""
        lsKPType = ""
        lsItemCode = ""
        lsDelMark = ""
        Do While Not lRs.EOF
            ' lsPONote carries the item's TypeNo and lsMemberNo is reused for its ItemName. The
            ' member number was already shown and put on lblVipNo.
            lsPONote = lRs.Item("TypeNo") & ""
            lsMemberNo = lRs.Item("ItemName") & ""
            lvQty = ValFS(lRs.Item("Qty") & "")
            lvPrice = ValFS(lRs.Item("Price") & "")
            lvAmt = ValFS(lRs.Item("Amt") & "")
            lsItemNote = lRs.Item("Remark") & ""
            ' Item remarks are cut to their first 40 characters.
            If Len(lsItemNote) > 40 Then lsItemNote = Mid(lsItemNote, 1, 40)
            lsPriceType = lRs.Item("PriceType") & ""
            lsPriceCap = lRs.Item("PriceCap") & ""
            lsKPType = lRs.Item("KPType") & ""
            lsItemType = lRs.Item("ItemType") & ""
            lsItemCode = lRs.Item("ItemCode") & ""
            lsDelMark = lRs.Item("DelMark") & ""
            ' A zero quantity becomes 1, so the divisions below never divide by zero.
            If lvQty = 0 Then lvQty = 1
            ' The amount wins over the stored price. With quantity 3, price 100 and amount 270,
            ' the price becomes 90. With a zero amount, the price is kept as stored.
            If lvPrice = 0 And lvAmt <> 0 Then lvPrice = lvAmt / lvQty
            If lvAmt <> 0 Then
                If lvPrice * lvQty <> lvAmt Then
                    lvPrice = lvAmt / lvQty
                End If
            End If
            AddOrderPO_Item(lsPONote, lsMemberNo, lvQty, lvPrice, lvAmt, lsItemNote, lsPriceType, lsPriceCap, lsKPType, lsItemType, lsItemCode, lsDelMark)
            lRs.MoveNext()
        Loop
ItemsDone:
        ' Totals are recalculated once, after the deposit, discount and item lines are all in the
        ' grid.
        CalcTotal()

        ' A header remark is saved on the open ORDERH row of the current table (cmdTbl.Text) only
        ' when miTblSeq is above 0. Any other row count than exactly one is reported and logged.
        ' With no table, the title shows the remark, or the tax ID if one is set, and keeps it in
        ' Tag.
        If lvRemark <> "" Then
            lsMsg = "帶入桌次備註:" & lvRemark & "=>" & CStr(miTblSeq)
            WriteLog(lsMsg)
            If miTblSeq > 0 Then
                '寫回ORDERH
                vSQL = "UPDATE ORDERH SET Remark = " & QuotStr(lvRemark)
                vSQL = vSQL & " WHERE OrderPID = " & QuotStr(cmdTbl.Text)
                vSQL = vSQL & "   AND OPDate IS NULL"
                goFC.Execute(vSQL, vRecAffected)
                If vRecAffected <> 1 Then
                    lsMsg = "無法將備註寫入"
                    DisplblMsg(lblMsg, lsMsg, 0)
                    WriteLog(lsMsg)
                End If
                lblTitle.Text = lvRemark

            Else
                lblTitle.Text = lvRemark
                lblTitle.Tag = lvRemark
                If lsUBNo <> "" Then
                    lblTitle.Text = lsUBNo
                    lblTitle.Tag = lsUBNo
                End If
            End If
        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHand:
        ErrorProc(gPOSID & "_fmAP03_AddOrderPO_I")
        Resume ExitSub
    End Sub


    ''' <summary>
    ''' Builds one OrderItem from the caller's values and menu data and appends it to fgTmp.
    ''' AddOrderPO_I uses it for the deposit, discount and item lines.
    ''' </summary>
    Private Sub AddOrderPO_Item(piTypeNo As Integer, psItemName As String, pvQty As Decimal, pvPrice As Decimal, pvAmt As Decimal, psItemNote As String, Optional psPriceType As String = "1", Optional psPriceCap As String = "", Optional psKPType As String = "", Optional psItemType As String = "", Optional psItemCode As String = "", Optional psDelMark As String = "")
        Dim lRs As FitsRS
        Dim aOrderItem As New OrderItem
        On Error GoTo ErrorHand
        aOrderItem.CtrlFlag = ""
        aOrderItem.ItemCode = psItemCode
        aOrderItem.KPType = psKPType
        aOrderItem.ItemType = psItemType
        aOrderItem.PriceType = psPriceType
        aOrderItem.PriceCap = psPriceCap
        ' A numeric delete mark such as "1" is stored as "F". Anything else, including an empty
        ' string, is kept as given.
        If IsNumeric(psDelMark) = True Then
            aOrderItem.DelMark = "F"
        Else
            aOrderItem.DelMark = psDelMark
        End If

        ' The menu item is looked up by type number and exact name. On a match, ItemCode, CtrlFlag
        ' and KPType come from the menu, and ItemType does only when the caller passed none. With
        ' no match, the caller's values stay.
        vSQL = "SELECT i.*"
        vSQL = vSQL & " FROM MENUITEM i "
        vSQL = vSQL & " WHERE i.TypeNo = " & piTypeNo
        vSQL = vSQL & "   AND i.ItemName = " & QuotStr(psItemName)
        lRs = goFC.Execute(vSQL)
        If lRs.EOF = False Then
            aOrderItem.ItemCode = lRs.Item("ItemCode")
            aOrderItem.CtrlFlag = lRs.Item("CtrlFlag")
            aOrderItem.KPType = lRs.Item("KPtype")
            If psItemType = "" Then
                aOrderItem.ItemType = lRs.Item("ItemType")
            End If
            If psItemCode = "" Then
                aOrderItem.ItemCode = lRs.Item("ItemCode")
            End If
        End If

        aOrderItem.ItemName = psItemName
        aOrderItem.TypeNo = piTypeNo
        aOrderItem.Price = pvPrice
        aOrderItem.Qty = pvQty
        aOrderItem.Amt = pvAmt
        aOrderItem.ItemNote = psItemNote
        ' All three alternate prices are set to 0.01 with blank captions, whatever the menu row
        ' holds.
        aOrderItem.Price1 = 0.01D
        aOrderItem.Price2 = 0.01D
        aOrderItem.Price3 = 0.01D
        aOrderItem.Price1Cap = ""
        aOrderItem.Price2Cap = ""
        aOrderItem.Price3Cap = ""
        aOrderItem.Remark = ""
        AddFgTmp(aOrderItem)

        ' After the append, the grid's current row is moved to its last row.
        fgTmp.Row = fgTmp.Rows - 1

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHand:
        ErrorProc(gPOSID & "_fmAP03_AddOrderPO_Item")
        Resume ExitSub
    End Sub

    Public Sub KickCashDrawer()
        Dim lsMsg As String = ""
        Dim lsAnswer As String = ""

        On Error GoTo ErrorHand

        ' Nothing happens unless both a drawer port and a drawer type are set. The port is shown
        ' in lblMsg before the drawer is opened.
        If mvCashDrawerPort = "" Then Exit Sub
        If mvCashDrawerType = "" Then Exit Sub
        lsMsg = "錢箱連接埠:" & mvCashDrawerPort
        DisplblMsg(lblMsg, lsMsg, 0)
        Call OPENCASHDRAWER(mvCashDrawerType, mvCashDrawerPort)
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHand:
        ErrorProc(gPOSID & "_KickCashDrawer")
        Resume ExitSub
    End Sub

    Private Sub cmdCashDrawer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCashDrawer.Click
        Dim lsMsg As String
        Dim lsAnswer As Object

        On Error Resume Next
        On Error GoTo ErrorHand

        ' The password mode is set by gvCashDrawerPassword. An empty value needs no password.
        ' "USER" or "CARD" compares IDCryptB of the entry with gUserPwd. Any other value is itself
        ' the password and is compared as typed. A cancelled entry or a mismatch leaves the drawer
        ' closed.
        Select Case gvCashDrawerPassword
            Case ""
            Case "USER", "CARD"
                Select Case frmANumKey.EnterPWD(lsAnswer)
                    Case False
                        GoTo ExitSub
                End Select
                If gUserPwd <> IDCryptB(lsAnswer) Then
                    lsMsg = _T("密碼檢查錯誤")
                    frmMsg.ShowMsg(lsMsg)
                    GoTo ExitSub
                End If
            Case Else
                Select Case frmANumKey.EnterPWD(lsAnswer)
                    Case False
                        GoTo ExitSub
                End Select
                If lsAnswer <> gvCashDrawerPassword Then
                    lsMsg = _T("開錢箱密碼錯誤")
                    frmMsg.ShowMsg(lsMsg)
                    GoTo ExitSub
                End If
        End Select
        Call KickCashDrawer()

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHand:
        ErrorProc(gPOSID & "_cmdCashDrawer_Click")
        Resume ExitSub
    End Sub

    Private Sub lblMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.Click
        On Error GoTo ErrorHand

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHand:
        ErrorProc(gPOSID & "_lblMode_Click")
        Resume ExitSub
    End Sub

    Private Sub lblUserID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUserID.Click
        On Error GoTo ErrorHand

        ' The log file opens only for users whose group ID is ADMIN, in any letter case.
        Select Case UCase(gGrpID)
            Case "ADMIN"
                OpenTxtFile(gLOGFile)
        End Select

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHand:
        ErrorProc(gPOSID & "_lblUserID_Click")
        Resume ExitSub
    End Sub

    Private Sub lblTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.Click
        Dim lsFilename As String

        On Error GoTo ErrorHand
        CheckIDE()

        ' The kitchen-print query opens only when that day's KP_ERR file exists in gBK35EXEPATH;
        ' otherwise the click does nothing.
        lsFilename = gBK35EXEPATH & "\KP_ERR_" & gvNoByDate & ".TXT"
        If FileExists(lsFilename) Then
            fmKPQuery.ShowQry()
            Exit Sub
        End If
        Exit Sub

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHand:
        ErrorProc(gPOSID & "_lblTitle_Click")
        Resume ExitSub
    End Sub

    Private Sub cmdLogOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLogOut.Click
        On Error GoTo ErrorHand

        ' Under the BHQ menu title the button does nothing.
        If gIDMENUTitle = "BHQ" Then
        Else
            ' A failed or cancelled login ends the program at once through End. After a login, the
            ' user label is refreshed and SetDefaultGrpRight runs before ChkGrpRightCode.
            If fmAPLogin.ShowLogin(goFC_IDMENU, "") = False Then
                End
            End If
            lblUserID.Text = gUserID
            SetDefaultGrpRight()
            ChkGrpRightCode()
        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHand:
        ErrorProc(gPOSID & "_cmdLogOut_Click")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Writes the sum of the open (OPDate null) ORDERI amounts, passed through TrimAmtFS, into the
    ''' open ORDERH row of psOrderPID; no rows gives 0. If any other row count than exactly one is
    ''' updated, it goes both to the local log with the SQL and to the AP log under "ItemReturn".
    ''' Errors go to ErrorSave, not ErrorProc.
    ''' </summary>
    Private Sub UpdateOrderHAmt(psOrderPID As String)
        Dim lRs As FitsRS
        Dim lvOrderAmt As Decimal
        Dim lsMsg As String
        Dim liRecAffected As Integer
        On Error GoTo ErrorHand

        WriteLog("UpdateOrderHAmt" & psOrderPID)
        vSQL = " Select Sum(Amt) as OrderAmt From ORDERI "
        vSQL = vSQL & " Where OPDate is NULL "
        vSQL = vSQL & "   AND OrderPID = " & QuotStr(psOrderPID)
        lRs = goFC.Execute(vSQL)
        If lRs.EOF = False Then
            lvOrderAmt = ValFS(lRs.Item("OrderAmt") & "")
            lvOrderAmt = TrimAmtFS(lvOrderAmt)
        Else
            lvOrderAmt = 0
        End If
        vSQL = "UPDATE ORDERH SET OrderAmt = " & lvOrderAmt
        vSQL = vSQL & " WHERE OrderPID = " & QuotStr(psOrderPID)
        vSQL = vSQL & "   AND OPDate is NULL"
        goFC.Execute(vSQL, liRecAffected)
        If liRecAffected <> 1 Then
            lsMsg = _T("更新點單主檔失敗") & psOrderPID
            WriteLog(lsMsg & ":" & vSQL)
            Call WriteAPLog(App.EXEName, "ItemReturn", lsMsg)
        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHand:
        ErrorSave(gPOSID & ":UpdateOrderHAmt")
        Resume ExitSub
    End Sub

End Class
