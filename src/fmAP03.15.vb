' Handles the menu buttons of a POS order form and adds their items to the order grid fgTmp.
' cmdMenuItem_Click chooses an action from the clicked button's caption: coupon and member actions
' for one customer app, pickup of pre-orders through AddOrder_MPO, invoice void mode, order
' deposits, order pickup or creation, and IC card setup or query. Any other caption adds the item
' to fgTmp. When gsBatchKey or gvSVCTYPE is set, a card or service step then runs against the
' current grid row, and a failed step deletes that row. AddOrder_MPO finds an open PO_H order,
' marks it picked up and copies its PO_I lines into the grid.
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


    Private Sub AddOrder_MPO(piTypeNO As Integer, psItemName As String)
        On Error GoTo ErrHandler
        Dim RS As FitsRS, Msg As String, vOrderNo As String
        Dim vPayedAmt As Decimal, vAmt As Decimal
        Dim oldTypeNo As String, oldPriceCap As String, oldItemName As String
        Dim oldQty As Decimal, oldPrice As Decimal, oldAmt As Decimal
        Dim oldKPType As String, oldItemType As String
        Dim oldItemCode As String
        Dim oldNote As String, sPriceType As String '20131107   
        Dim SumAmt As Decimal
        Dim vStatus As String

        Dim vCustName As String, vRemark As String
        Msg = _T("請輸入訂單編號或電話. (或 %查詢條件% ) ")
        Dim vNo As Object
        vNo = ""
        Dim iTmp As Object
        ' ShowInput2 fills vNo by reference and returns False when the operator cancels.
        iTmp = frmANumKey.ShowInput2(vNo, Msg)
        If iTmp = False Then Exit Sub
        ' Input longer than FGTMP_Price2Cap is rejected before any query runs.
        If Len(vNo) > FGTMP_Price2Cap Then
            Msg = _T("最多輸入20碼")
            frmMsg.ShowMsg(Msg)
            Exit Sub
        End If
        ' The base query keeps orders shipping on the operating date gOPDate whose OrderType is
        ' not '1', and drops picked-up and cancelled orders (two cancel spellings).
        vSQL = "Select OrderNo, Status, Amt, CustName, PayType, shiptime, Tel1, Remark  "
        vSQL = vSQL & " From PO_H"
        vSQL = vSQL & " Where ShipDate = " & goFC.QuotDate(gOPDate)
        vSQL = vSQL & "   And OrderType <> '1' "
        vSQL = vSQL & "   And Status <>  " & QuotStr("已取貨")
        vSQL = vSQL & "   And Status <>  " & QuotStr("已取消")
        vSQL = vSQL & "   And Status <>  " & QuotStr("取消")
        ' Input without % is first tried as an order number: "MP", today's date from Now via
        ' FormatFS, "-", then the input padded to four digits, so 12 becomes MP<date>-0012. A
        ' match skips the pick list.
        If vNo <> "" And InStr(1, vNo, "%", CompareMethod.Text) < 1 Then
            RS = goFC.Execute(vSQL & "   And OrderNo = " & QuotStr("MP" & FormatFS(Now, "yyyyMMDD") & "-" & FormatFS(vNo, "0000")))
            If RS.EOF = False Then
                vOrderNo = RS("OrderNo") & ""
                GoTo Pick1Rec
            End If
        End If
        ' Otherwise % signs are stripped, quotes doubled and the text wrapped as '%text%' for a
        ' LIKE on name, remark and phone, so "%Lee%" searches '%Lee%'. Empty input lists every
        ' open order for the date.
        If vNo <> "" Then
            vNo = "'%" & Replace(Replace(vNo, "%", ""), "'", "''") & "%'"
            vSQL = vSQL & " And ( custname like " & vNo
            vSQL = vSQL & "       or  remark like " & vNo
            vSQL = vSQL & "       or  tel1 like " & vNo
            vSQL = vSQL & " ) "
        End If
        vSQL = vSQL & " Order By OrderNo "
        RS = goFC.Execute(vSQL)
        If (RS.EOF) Then
            ' vNo now holds the quoted LIKE pattern, so the message shows it with its quotes and %
            ' signs.
            Msg = _T("沒有找到符合查詢條件(" & vNo & ")的資料")
            frmMsg.ShowMsg(Msg)
            Exit Sub
        End If
        Dim sOrderCap As String
        sOrderCap = _T("MPO 單號|狀態|總金額|客戶名稱|付款別|時間|電話|備註")
        ' PickRST returns False on cancel; otherwise PickCode holds the chosen OrderNo.
        If fmSelect_MPO.PickRST(RS, sOrderCap, "新訂單..") = False Then Exit Sub
        vOrderNo = fmSelect_MPO.PickCode
Pick1Rec:
        DoEvents()
        vSQL = "Select * "
        vSQL = vSQL & " From PO_H"
        vSQL = vSQL & " Where OrderNo = " & QuotStr(vOrderNo)
        ' Reloads the full header row for the order number found by either path.
        RS = goFC.Execute(vSQL)
        vStatus = RS("Status") & ""
        vPayedAmt = ValFS(RS("PayedAmt") & "")
        vAmt = ValFS(RS("Amt") & "")
        vRemark = RS("Remark") & ""
        vCustName = RS("Remark") & ""
        Msg = _T("單號:") & (vOrderNo) & vbCrLf
        Msg = Msg & _T("金額:") & vAmt
        ' Declining the confirmation exits before anything is written.
        If frmMsg.ShowMsg(Msg, _T("訂單確認")) = False Then Exit Sub
        vSQL = "Select sum(Amt) as SumAmt from PO_I "
        vSQL = vSQL & " Where OrderNo = " & QuotStr(vOrderNo)
        RS = goFC.Execute(vSQL)
        If RS.EOF Then
            SumAmt = 0
        Else
            SumAmt = ValFS(RS("SumAmt") & "")
        End If
        ' The status is set to picked up before the lines are loaded, so the base query above no
        ' longer finds this order.
        vSQL = "Update PO_H set status =" & QuotStr("已取貨")
        vSQL = vSQL & " , UpdUserID = " & QuotStr(gUserID)
        vSQL = vSQL & " , UpdDate = " & gGetDate
        vSQL = vSQL & " Where OrderNo = " & QuotStr(vOrderNo)
        goFC.Execute(vSQL)

        WriteAPLog("AP03", _T("MPO點單取貨"), _T("訂單號:") & vOrderNo)

        Dim PayedAmt As Object
        PayedAmt = SumAmt - vAmt
        vSQL = "Select * from PO_I "
        vSQL = vSQL & " Where OrderNo = " & QuotStr(vOrderNo)
        vSQL = vSQL & " Order by ListNo "
        RS = goFC.Execute(vSQL)
        ' An order with no lines exits here after its header was already updated, and CalcTotal is
        ' not run.
        If (RS.EOF) Then Exit Sub
        oldPriceCap = ""
        oldKPType = ""
        oldItemType = ""
        oldItemCode = ""
        While RS.EOF = False
            oldTypeNo = RS("TypeNo") & ""
            oldItemName = RS("ItemName") & ""
            oldQty = ValFS(RS("Qty") & "")
            oldPrice = ValFS(RS("Price") & "")
            oldAmt = ValFS(RS("Amt") & "")
            oldKPType = RS("KPType") & ""
            oldItemType = RS("ItemType") & ""
            oldNote = RS("Remark") & ""
            ' Line notes are cut to their first 40 characters before being added.
            If Len(oldNote) > 40 Then oldNote = Mid(oldNote, 1, 40)
            sPriceType = RS("PriceType") & ""
            oldPriceCap = RS("PriceCap") & ""
            oldItemCode = RS("ItemCode") & ""
            '2013.04.27
            '-------加的  OLDITEMCODE -------
            If oldQty = 0 Then oldQty = 1
            ' Quantity 0 was just treated as 1. A zero price is derived from the amount: Qty 3,
            ' Price 0, Amt 90 gives Price 30.
            If oldPrice = 0 And oldAmt <> 0 Then
                oldPrice = oldAmt / oldQty
            End If
            ' Amt is kept and the price is recomputed to match it: Qty 2, Price 45, Amt 80 gives
            ' Price 40.
            If (oldPrice * oldQty) <> (oldAmt) Then
                oldPrice = oldAmt / oldQty
            End If
            AddOrderPO_Item(oldTypeNo, oldItemName, oldQty, oldPrice, oldAmt, oldNote, sPriceType, oldPriceCap, oldKPType, oldItemType, oldItemCode, "")  '20131107   
            RS.MoveNext()
        End While
        ' Totals are recalculated once, after every line has been added.
        CalcTotal()
Exit0:
        On Error Resume Next
        Exit Sub

ErrHandler:
        ' Errors are reported with the POS id and routine name, then the routine leaves through
        ' Exit0.
        ErrorProc(gPOSID & "_fmAP03_AddOrder_MPO")
        GoTo Exit0
        Resume Next
    End Sub
    Private Sub cmdMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles cmdMenuItem.Click
        On Error GoTo ErrHandler
        ' The timer is stopped first. A negative miTypeNo exits before the button is hidden.
        Timer1.Enabled = False
        If miTypeNo < 0 Then Exit Sub
        Dim oButton As System.Windows.Forms.Button, oldCaption As String
        oButton = TryCast(sender, System.Windows.Forms.Button)
        oldCaption = oButton.Text
        ' The button stays hidden while its action runs and is shown again at Exit0, so it cannot
        ' be clicked twice.
        oButton.Visible = False
        '-------短接功能
        Dim sPOS As String, sICKey As String, sCardName As String, sNo As String
        Dim iStatus As Integer, Msg As String
        Dim miAmt As Decimal, miDisc As Decimal, miPoint As Decimal, dAddAmt As Decimal
        '2016.05.13 直接銷售票卷
        If gvCustApp = "DRADAVEX" Then
            If miTypeNo = 119 Then
                If oldCaption = "銷售票券沖正" Then
                    DRADAVEX_CanceCouponSend()
                    fgTmp.Focus()
                    GoTo Exit0
                Else
                    If HIQbm_CouponSend(oldCaption, "1", sCardName, sNo, sPOS) = False Then
                        Msg = vbCrLf & "銷售票券失敗"
                        frmMsg.ShowMsg(Msg)
                    Else
                        Call DRADAVEX_FGTMPADD(oldCaption, "1", sPOS, sNo)  '票號卡號
                    End If
                    fgTmp.Focus()
                    GoTo Exit0
                End If
            End If
        End If
        '---------------------
        Select Case oldCaption
            Case _T("墨攻銷售取消")
                Call void_HIQT()
                GoTo Exit0
            Case _T("取消墨攻抵扣")
                Call void_HIQTD()
                GoTo Exit0
            Case _T("取消墨攻餘額券補登")
                Call void_HIQTU()
                GoTo Exit0
            Case _T("HIQ票券抵扣")
                ' Redemption needs a member number first. SKIP0 bypasses the dispatch but still
                ' runs the card and service steps.
                If (lblVipNo.Text = "") Then
                    Msg = "請先輸入會員資料"
                    frmMsg.ShowMsg(Msg)
                    GoTo SKIP0
                End If
                DRADAVEX_RedemT()
                fgTmp.Focus()
            Case _T("HIQ票券沖正")
                DRADAVEX_CancelT()
                fgTmp.Focus()
            Case _T("HIQ清除會員號碼")
                ' Clears the member remark on this table's open order, where OPDate is null, and
                ' resets the member label and tags.
                vSQL = "UPDATE ORDERH SET REMARK = ''"
                vSQL = vSQL & " WHERE OrderPID = " & QuotStr(cmdTbl.Text)
                vSQL = vSQL & "   AND OPDate is NULL"
                goFC.Execute(vSQL)
                Me.lblVipNo.Text = ""
                Me.lblVipNo.Tag = 0
                Me.cmdVipNo.Tag = 0
                fgTmp.Focus()
            Case _T("HIQ我的會員卡")
                Dim sqrcode As String
                If frmANumKey.ShowInput2(sqrcode, _T("請掃描手機QRCODE")) = False Then
                    Msg = "手機QRCODE錯誤, 請重新掃描抵用券的二維條碼"
                    MsgBox(Msg)
                    GoTo Exit0
                End If
                Dim sCustno As String, sNote As String
                ' The scanned JSON must give a customer number; if it does not, the label is left
                ' unchanged.
                If DRADAVEX_ParseJSON(sqrcode, sCustno, sNote) = False Then
                    GoTo SKIP0
                End If
                Me.lblVipNo.Text = sCustno
            Case _T("促銷設定")
                fmPromo.ShowForm()
                GoTo Exit0
            Case _T("MPO點單"), _T("預點單")
                AddOrder_MPO(miTypeNo, oldCaption)
            Case _T("發票重開"), _T("退貨退款")
                ' Void mode starts only when InvVoidSet succeeds; the coral title marks the mode.
                If InvVoidSet() = False Then GoTo Exit0
                mbInvVoidMode = True
                lblTitle.BackColor = Color.Coral
            Case _T("訂單訂金")
                ' IXLATO uses its own deposit routine, and every other app uses AddOrderPayed.
                Select Case gvCustApp
                    Case "IXLATO"
                        AddOrderPayedAmt_IXLATO(miTypeNo, oldCaption)
                    Case Else
                        AddOrderPayed(miTypeNo, oldCaption)
                End Select
            Case _T("訂單提貨")
                AddOrderPO_I(miTypeNo, oldCaption)
            Case _T("訂單新增"), _T("轉訂單")
                CallToPO()
            Case _T("IC設定")
                DoICCard("", msTblName, 0, 0, sICKey, iStatus, 0)
            Case _T("IC查詢")
                DoICCard("Query", msTblName, 0, 0, sICKey, iStatus, 0)
            Case Else
                ' With the change box ticked the item replaces one via AddOrderChange, and the box
                ' is cleared so only one item is changed.
                If chkChangeItem.Checked Then
                    AddOrderChange(miTypeNo, oldCaption)
                    chkChangeItem.Checked = False
                Else
                    AddOrderTmp(miTypeNo, oldCaption, "")
                End If
        End Select
SKIP0:
        Select Case oldCaption
            Case ""
            Case _T("促銷設定")
        End Select
        ' The card step acts on the row just added, chosen by the caption's first four characters.
        ' A failure deletes that row and exits.
        If gsBatchKey <> "" Then
            iStatus = 0
            sICKey = ""
            miPoint = 0
            Select Case LeftFS(oldCaption, 4)
                Case _T("IC開卡")
                    If DoICCard("IsuCard", msTblName, 0, 0, sICKey, iStatus, 0) = False Then
                        DelItem(fgTmp.Row)
                        GoTo Exit0
                    Else
                        GoTo NextItem
                    End If
                Case _T("IC抵扣")
                    ' The discount is the row's column 4 with its sign flipped, or lblOrderAmt.Tag
                    ' when that is zero. The card returns the amount actually deducted: a row of
                    ' -100 with 60 deducted becomes -60, and 0 removes the row.
                    miDisc = ValFS(fgTmp.Item(fgTmp.Row, 4)) * -1
                    If miDisc = 0 Then miDisc = ValFS(lblOrderAmt.Tag)
                    If DoICCard("DAmt", msTblName, miDisc, 0, sICKey, iStatus, dAddAmt) = False Then
                        Msg = _T("IC卡抵扣失敗")
                        frmMsg.ShowMsg(Msg)
                        DelItem(fgTmp.Row)
                        GoTo Exit0
                    Else
                        If dAddAmt = 0 Then
                            DelItem(fgTmp.Row)
                            GoTo Exit0
                        Else
                            fgTmp.Item(fgTmp.Row, 4) = dAddAmt * -1
                            CalcTotal()
                        End If
                    End If
                Case _T("IC加值")
                    ' When gvICType is set, top-up rows are removed without calling the card.
                    If gvICType <> "" Then
                        DelItem(fgTmp.Row)
                        GoTo Exit0
                    End If
                    ' The amount is read from character 6 of the caption, minus a closing bracket:
                    ' "IC加值(500)" gives 500. Zero falls back to column 4.
                    If RightFS(oldCaption, 1) = ")" Then
                        miAmt = ValFS(Mid(oldCaption, 6, Len(oldCaption) - 6))
                    Else
                        miAmt = ValFS(Mid(oldCaption, 6))
                    End If
                    If miAmt = 0 Then miAmt = ValFS(Format(fgTmp.Item(fgTmp.Row, 4), ""))
                    If DoICCard("AddAmt", msTblName, miAmt, 0, sICKey, iStatus, 0) = False Then
                        DelItem(fgTmp.Row)
                        Msg = _T("IC卡加值失敗")
                        frmMsg.ShowMsg(Msg)
                        GoTo Exit0
                    Else
                        GoTo NextItem
                    End If
                Case _T("ICP+")
                    ' Points are read from character 6 of the caption; zero points remove the row.
                    miPoint = ValFS(Mid(oldCaption, 6))
                    If miPoint = 0 Then
                        DelItem(fgTmp.Row)
                        GoTo Exit0
                    End If
                    If DoICCard("AddPoint", msTblName, 0, miPoint, sICKey, iStatus, 0) = False Then
                        Msg = _T("IC卡加點失敗")
                        frmMsg.ShowMsg(Msg)
                        DelItem(fgTmp.Row)
                        GoTo Exit0
                    Else
                        GoTo NextItem
                    End If
                Case _T("ICP-")
                    miPoint = ValFS(Mid(oldCaption, 6))
                    If miPoint = 0 Then
                        DelItem(fgTmp.Row)
                        GoTo Exit0
                    End If
                    If DoICCard("DPoint", msTblName, 0, miPoint, sICKey, iStatus, 0) = False Then
                        Msg = _T("IC卡扣點失敗")
                        frmMsg.ShowMsg(Msg)
                        DelItem(fgTmp.Row)
                        GoTo Exit0
                    End If
                ' Other captions exit here and skip both the card key handling and the service
                ' step.
                Case Else
                    GoTo Exit0
            End Select
NextItem:
            ' The card key becomes the form's current card number and the row's note. mvLogRno
            ' takes iStatus only if it is still 0.
            If sICKey <> "" Then
                msICCardNo = sICKey
                fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = sICKey
                If mvLogRno = 0 Then mvLogRno = iStatus
            End If
        End If
        If gvSVCTYPE <> "" Then
            iStatus = 0
            ' The service step runs on the current row for any caption that reaches here; on
            ' failure the row is deleted. A positive log number is kept only if none is set yet.
            If DoSVCItem(miTypeNo, oldCaption, fgTmp.Row, iStatus) = False Then
                DelItem(fgTmp.Row)
            End If
            If mvLogRno = 0 And iStatus > 0 Then mvLogRno = iStatus
        End If
Exit0:
        ' Cleanup runs under Resume Next, so restoring the button cannot re-enter the handler.
        On Error Resume Next
        oButton.Visible = True
        Exit Sub
ErrHandler:
        ErrorProc(gPOSID & "_cmdMenuItem_Click")
        GoTo Exit0
        Resume Next
    End Sub

End Class
