' Adds one menu item to the pending order grid fgTmp. It first reads the item and its type by type
' number and item name. It then builds an OrderItem and prices it: type discount, a fallback price
' slot, a typed-in open price, and the take-out or delivery slot. Next it branches on the first
' two letters of CtrlFlag, on ItemType, on the fixed-note markers and on item names, running
' prompts and the ticket, scale, points and voucher handlers. Most paths end at DoNothing, which
' recalculates totals and scrolls the grid, but many early Exit Sub paths skip that step.
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------
    Private Sub AddOrderTmp(ByVal piTypeNo As Integer, psItemName As String, psBarCode As String)
        ' Any runtime error jumps to Err_Handle, which logs it and leaves without adding the item.
        On Error GoTo Err_Handle
        Dim li_i As Integer, li_Idx As Integer, ls_sql As String, ls_ItemType As String = ""
        Dim ls_AvailTime As String, ls_openCode As String, ls_RespMsg As String = ""
        Dim ls_note As String = "", ls_ServType As String, li_Disc As Integer
        Dim loRs As FitsRS
        Dim lo As OrderItem = New OrderItem()
        Dim llistNo As Integer, lb_FixNote As Boolean
        Dim ls_userNoteInput As String = "", li_count As Integer, lo_menuType As String
        Dim ls_EDC As String, ls_Method As String
        Dim lo_VoucherData As Object, lo_EDCData As Object, lsListNo As String, lsSeq As String


        ' Clears the last message so a failure shown later in this call is not mixed with an older
        ' one.
        lblMsg.Text = ""
        ' The type number goes in as an integer and the item name goes through QuotStr. Because of
        ' the LEFT JOIN, an item row is still returned when no matching type row exists.
        FitsDB.goFC.SQL = "SELECT t.TypeName, t.Price1Cap,t.Price2Cap,t.Price3Cap, t.Discount, i.* " &
            " From MENUITEM i" & _
            " LEFT JOIN MENUTYPE t" & _
            " On  i.TypeNo = t.TypeNo " &
           " WHERE i.TypeNo = " & piTypeNo & " and i.Itemname = " & bmBase.QuotStr(psItemName)

        loRs = FitsDB.goFC.Execute
        ' No row means the item no longer exists for this type. The cashier sees a message and the
        ' sub leaves before CalcTotal runs.
        If loRs.EOF Then
            ls_RespMsg = bmBase._T("本品項已經被刪除了,請跳出POS收銀作業,重新進入!")
            WriteLog("AddOrderTmp Fail:" & FitsDB.goFC.SQL)
            frmMsg.ShowMsg(ls_RespMsg)
            Exit Sub
        End If
        ls_AvailTime = loRs("AvailTime")
        ls_openCode = UCase(loRs("OpenCode"))
        li_Disc = CInt(Val(loRs("Discount")))
        lo.ItemName = loRs("ItemName")
        lo.TypeNo = CInt(loRs("TypeNo"))
        lo.Remark = loRs("Remark")
        lo.ItemCode = loRs("ItemCode")
        lo.CtrlFlag = loRs("CtrlFlag")
        lo.KPType = loRs("KPtype")
        lo.ItemType = loRs("ItemType")
        lo.Price1 = loRs("Price1")
        lo.Price2 = loRs("Price2")
        lo.Price3 = loRs("Price3")
        lo.Price1Cap = loRs("Price1Cap")
        lo.Price2Cap = loRs("Price2Cap")
        lo.Price3Cap = loRs("Price3Cap")
        lo.DelMark = ""
        ' Every item starts on price slot 1 with quantity 1. Later steps may replace the price,
        ' slot type and caption.
        lo.Price = lo.Price1
        lo.PriceCap = lo.Price1Cap
        lo.PriceType = "1"
        lo.Qty = 1
        lo.AvailQty = ValFS(loRs("AvailQty"))
        '可販售時段現在未開放 (可販售時段DV供電食品用)
        If ls_AvailTime.Length > 4 Then
            ' The time window is checked only when AvailTime is longer than 4 characters. Shorter
            ' values put no time limit on the item.
            If OrderTimeCheck(ls_AvailTime) = False Then Exit Sub
        End If
        '折扣價及DV時段控制(折扣價 DV用)
        Select Case bmBase.LeftFS(lo.Remark, 4)
            ' A Remark beginning with "[DC]" is passed whole to OrderTimeCheck, so the remark
            ' itself carries the time rule.
            Case "[DC]"
                If OrderTimeCheck(lo.Remark) = False Then Exit Sub
        End Select
        ' A KPType whose first character is "-" marks the item as suspended. It is refused before
        ' any price work is done.
        If Mid(lo.KPType, 1, 1) = "-" Then
            ls_RespMsg = bmBase._T("本品項已暫停出售...")
            frmMsg.ShowMsg(ls_RespMsg)
            Exit Sub
        End If
        '折扣價計算
        If li_Disc > 0 And li_Disc < 100 Then
            ' The discount applies only when the value is 1 to 99, and any slot holding exactly
            ' 0.01 is left alone. Each price is rounded half up, so a price of 85 at discount 90
            ' gives Int(76.5 + 0.5) = 77.
            If lo.Price1 <> 0.01D Then
                lo.Price1 = Int(CDbl(lo.Price1) * (li_Disc / 100) + 0.5)
                lo.Price = lo.Price1
            End If
            If lo.Price2 <> 0.01D Then lo.Price2 = Int(CDbl(lo.Price2) * (li_Disc / 100) + 0.5)
            If lo.Price3 <> 0.01D Then lo.Price3 = Int(CDbl(lo.Price3) * (li_Disc / 100) + 0.5)
        End If
        ' When slot 1 holds 0.01, the price moves to slot 2, or to slot 3 if slot 2 also holds
        ' 0.01. If all three hold 0.01, slot 1 stays in use.
        If lo.Price1 = 0.01D Then
            If lo.Price2 <> 0.01D Then
                lo.Price = lo.Price2
                lo.PriceType = "2"
                lo.PriceCap = lo.Price2Cap
            ElseIf lo.Price3 <> 0.01D Then
                lo.Price = lo.Price3
                lo.PriceType = "3"
                lo.PriceCap = lo.Price3Cap
            End If
        End If

        '判斷是否時價 open_code
        If ls_openCode = "Y" Then
            ' A negative base price marks a deduction item, so the prompt asks for a deduction
            ' amount instead of a price.
            If lo.Price < 0 Then ls_RespMsg = bmBase._T("請輸入抵扣金額") Else ls_RespMsg = bmBase._T("請輸入價格")
            If frmNumKey.ShowInput(ls_userNoteInput, ls_RespMsg, "") = False Then Exit Sub
            '圓餅加值金 100的倍數,最大金額6000
            If gvCustApp = "CYT" Then
                ' Only for this gvCustApp value and for item names that start with the given three
                ' characters, the amount must be a multiple of 100 and no more than 6000. For
                ' example, 6000 passes, while 6050 and 6100 are rejected.
                If Mid(lo.ItemName, 1, 3) = "加值金" Then
                    If ValFS(ls_userNoteInput) Mod 100 > 0 Then
                        ls_RespMsg = "金額必須為100的倍數"
                        frmMsg.ShowMsg(ls_RespMsg)
                        Exit Sub
                    End If
                    If ValFS(ls_userNoteInput) > 6000 Then
                        ls_RespMsg = "金額必須小於6000"
                        frmMsg.ShowMsg(ls_RespMsg)
                        Exit Sub
                    End If
                End If
            End If
            If lo.Price < 0 Then
                ' The sign of the base price is kept. With a base of -1 and an input of 50, the
                ' price becomes -50.
                lo.Price = Val(ls_userNoteInput) * -1
            Else
                lo.Price = Val(ls_userNoteInput)
            End If
            lo.Amt = lo.Price
            ' Price type "N" tags the row as an entered price instead of one of the three slots.
            lo.PriceType = "N"
            lo.PriceCap = bmBase._T("時價")
        End If

        ' For take-out or delivery tables, msTakeOutPriceType can switch the item to slot 2 or 3.
        ' This happens only when that slot has a caption, is not 0.01, and the item is not an
        ' open-price item.
        Select Case mvTblGroup
            Case bmBase._T("外帶"), bmBase._T("外送")
                Select Case msTakeOutPriceType
                    Case "2"
                        If lo.Price2Cap <> "" And lo.Price2 <> 0.01D And ls_openCode <> "Y" Then
                            lo.Price = lo.Price2
                            lo.PriceType = "2"
                            lo.PriceCap = lo.Price2Cap
                        End If
                    Case "3"
                        If lo.Price3Cap <> "" And lo.Price3 <> 0.01D And ls_openCode <> "Y" Then
                            lo.Price = lo.Price3
                            lo.PriceType = "3"
                            lo.PriceCap = lo.Price3Cap
                        End If
                End Select
        End Select

        ' Amt is reset from the final unit price at quantity 1. The branches below scale it when
        ' they change the quantity.
        lo.Amt = lo.Price

        '重量是否有條碼須取出?
        If psBarCode <> "" Then
            Select Case gvCustApp
                Case "YLERP"
                    Dim lg  As Decimal
                    ' For this gvCustApp value, the barcode digits from position FGTMP_Price3Cap
                    ' onward are read as grams. For example, "01250" gives 1.25, and at a price of
                    ' 200 the amount is Int(250 + 0.5) = 250.
                    lg = ValFS(Mid(psBarCode, FGTMP_Price3Cap)) / 1000
                    lo.Amt = Int(lo.Price * lg + 0.5)
                    lo.ItemNote = psBarCode
            End Select
        End If

        ' ls_sql is reused here as a "table-seq" label that the ticket forms receive.
        ls_sql = msTblName & "-" & miTblSeq
        ' The first two characters of CtrlFlag, uppercased, decide which special entry flow runs.
        ' Any other value falls through with no prompt.
        ls_ServType = UCase(bmBase.LeftFS(lo.CtrlFlag, 2))
        Select Case ls_ServType
            Case "TS"    'SINGLE
                Dim lo_tks1, lo_tks2 As String
                Dim is_Single1 As Integer, is_Single2 As Integer, li_qty As Integer
                li_qty = 0
                lo_tks1 = ""
                lo_tks2 = ""
                If fmTK2.ShowFormTS(ls_sql, lo.ItemName, lo.Price, li_qty, lo_tks1, lo_tks2) = False Then Exit Sub
                ' When the TKSingleCount parameter is "Y", each ticket number in the entered range
                ' becomes its own row. Otherwise one row carries the whole quantity.
                Dim ls_tkssCount As String = FitsDB.goFC.Param("TKSingleCount")
                If ls_tkssCount = "Y" Then
                    ' The last five characters of the first and last ticket give the numeric
                    ' range. For example, "AB00012" to "AB00014" gives 12 to 14, and so three
                    ' rows.
                    is_Single1 = ValFS(bmBase.RightFS(lo_tks1, 5))
                    is_Single2 = ValFS(bmBase.RightFS(lo_tks2, 5))
                    For llistNo = is_Single1 To is_Single2
                        ' Any prefix before the last five characters is kept, so the rows get the
                        ' notes AB00012, AB00013 and AB00014.
                        If Len(lo_tks1) > 5 Then
                            ls_EDC = Mid(lo_tks1, 1, Len(lo_tks1) - 5) & Format(llistNo, "00000")
                        Else
                            ls_EDC = Format(llistNo, "00000")
                        End If
                        lo.Qty = 1
                        lo.Amt = lo.Price
                        lo.ItemNote = ls_EDC
                        lo.RowData = "LK"
                        AddFgTmp(lo)
                        fgTmp.Row = fgTmp.Rows - 1
                    Next
                    ' These rows were already added inside the loop, so the name checks and the
                    ' DoItem insertion are skipped.
                    GoTo DoNothing
                Else
                    ' Here a single row takes the quantity from the form. Its note is the first
                    ' ticket, or "first-last" when both are given.
                    lo.Qty = li_qty
                    lo.Amt = lo.Price * lo.Qty
                    ls_note = ""
                    If lo_tks1 <> "" Then
                        ls_note = lo_tks1
                        If lo_tks2 <> "" Then
                            ls_note = ls_note & "-" & lo_tks2
                        End If
                        lo.ItemNote = ls_note
                    End If
                    lo.RowData = "LK"
                End If
            Case "TU"    'TYPE
                Dim lo_tks1, lo_tks2 As String
                Dim is_Single1 As Integer, is_Single2 As Integer, li_qty As Integer
                li_qty = 0
                lo_tks1 = ""
                lo_tks2 = ""
                ' The TU form receives no price and returns the quantity and a ticket range. The
                ' amount and note are built the same way as in the TS branch.
                If fmTK2.ShowFormTU(ls_sql, lo.ItemName, li_qty, lo_tks1, lo_tks2) = False Then Exit Sub
                lo.Qty = li_qty
                lo.Amt = lo.Price * lo.Qty
                ls_note = ""
                If lo_tks1 <> "" Then
                    ls_note = lo_tks1
                    If lo_tks2 <> "" Then
                        ls_note = ls_note & "-" & lo_tks2
                    End If
                    lo.ItemNote = ls_note
                End If
                lo.RowData = "LK"
            Case "TK"    '數量 服務 備註 數量
                If ProcItem_TK(lo) = False Then Exit Sub
                lo.RowData = "LK"
            Case "QQ"   '客人輸入數量
                ' Cancelling the input abandons the item. An entry of zero or less keeps quantity
                ' 1, and a positive entry sets the quantity with the amount rounded half up.
                If frmNumKey.ShowInput(ls_userNoteInput) Then
                    If Val(ls_userNoteInput) > 0 Then
                        lo.Qty = Val(ls_userNoteInput)
                        lo.Amt = lo.Qty * lo.Price
                        lo.Amt = Int(lo.Amt + 0.5)
                    End If
                    Select Case gvCustCheckType
                        Case "TFM"
                            WriteLog(lo.ItemName & ":" & lblVipNo.Text)
                            If lo.ItemName = "點數抵扣" And lblVipNo.Text <> "" Then
                                ' lblVipNo.Tag holds the member's available points, as the message
                                ' shows. The limit is checked only when Tag is above zero, so a
                                ' zero Tag places no cap on the quantity.
                                If lblVipNo.Tag > 0 And lo.Qty > lblVipNo.Tag Then
                                    ls_RespMsg = "點數抵扣錯誤, 可用點數為:" & lblVipNo.Tag
                                    frmMsg.ShowMsg(ls_RespMsg)
                                    Exit Sub
                                End If
                            End If
                    End Select
                Else
                    Exit Sub
                End If
            Case "P+", "P-" '會員卡 點數
                ' gsBatchKey picks the handler: VIP_PointProc when it is empty, IC_PointProc
                ' otherwise. A False result from either drops the item.
                If gsBatchKey = "" Then
                    If VIP_PointProc(lo) = False Then Exit Sub '儲值or點數
                Else
                    If IC_PointProc(lo) = False Then Exit Sub
                End If
                lo.RowData = "LK"
            Case "WS", "WI"   '秤重機 不含稅 秤重機 含稅
                Dim lb_b As Boolean, ln_unitPrice As Decimal, ln_Weight As Decimal, ls_ScaleCap As String
                ln_unitPrice = lo.Price
                ' The scale read starts from the unit price. A positive weight becomes the
                ' quantity, with Amt taken from the returned value. A zero weight means the
                ' returned value is the total price, so price and amount both become that value.
                If getWeightScale(ln_unitPrice, lo.ItemNote, ln_Weight, ls_ScaleCap) = False Then
                    ls_RespMsg = bmBase._T("讀取秤重機失敗")
                    bmBase.DisplblMsg(Me.lblMsg, ls_RespMsg)
                    Exit Sub
                Else
                    If ln_Weight > 0 Then
                        lo.Qty = ln_Weight
                        lo.Amt = ln_unitPrice
                        If ls_ScaleCap <> "" Then lo.PriceCap = ls_ScaleCap
                    Else
                        lo.Price = ln_unitPrice '台重為總價
                        lo.Amt = ln_unitPrice
                    End If
                End If
            Case "BR"  '圓餅折

            Case "TM"  '兌換品
                lo.RowData = "LK"
        End Select

        Select Case lo.ItemType
            Case "WS", "WI"   '秤重機 不含稅 秤重機 含稅
                Dim lb_b As Boolean, ln_unitPrice As Decimal, ln_Weight As Decimal
                ln_unitPrice = lo.Price
                ' The same scale read is keyed by ItemType. Here the returned caption is stored in
                ' ls_ItemType and then used as the price caption.
                If getWeightScale(ln_unitPrice, lo.ItemNote, ln_Weight, ls_ItemType) = False Then
                    ls_RespMsg = bmBase._T("讀取秤重機失敗")
                    bmBase.DisplblMsg(Me.lblMsg, ls_RespMsg)
                    Exit Sub
                Else
                    If ln_Weight > 0 Then
                        lo.Qty = ln_Weight
                        lo.Amt = ln_unitPrice
                        If ls_ItemType <> "" Then lo.PriceCap = ls_ItemType
                    Else
                        lo.Price = ln_unitPrice '台重為總價
                        lo.Amt = ln_unitPrice
                    End If
                End If
        End Select

        Select Case lo.Remark
            ' A Remark of "TO" or the take-out text puts the take-out marker into the item note.
            Case "TO", bmBase._T("外帶")
                lo.ItemNote = bmBase._T("外帶")
        End Select

        Dim lb_FixItem As Boolean = False
        ' A fixed-note item is flagged by CtrlFlag "AN", by Remark "AN", or by a Remark starting
        ' with "AN/".
        If lo.CtrlFlag = "AN" Then
            lb_FixItem = True
        ElseIf lo.Remark = "AN" Then
            lb_FixItem = True
        ElseIf Mid(lo.Remark, 1, 3) = "AN/" Then
            lb_FixItem = True
        End If
        If pnlMenuNote.Tag = "AN" And lb_FixItem = False Then
        End If
        If lb_FixItem Then
            ' Note group 1001 entries whose Remark equals the item name take priority. Only when
            ' none exist does the note form use the item's own type group.
            vSQL = "SELECT ItemNote, '' as Remark "
            vSQL = vSQL & " From MENUNOTE"
            vSQL = vSQL & " Where TypeNo = 1001 "
            vSQL = vSQL & "   And Remark = " & bmBase.QuotStr(lo.ItemName)
            vSQL = vSQL & " ORDER BY ListNo"
            loRs = FitsDB.goFC.Execute(vSQL)
            If loRs.EOF = False Then
                If fmItemNote.ShowForm("1001", ls_note, ls_userNoteInput, lo.ItemName) Then
                    lo.ItemNote = ls_note
                    ' Any extra price entered with the note is added to the unit price, and the
                    ' amount is then recomputed for the current quantity.
                    lo.Price = lo.Price + ValFS(ls_userNoteInput)
                    lo.Amt = lo.Price * lo.Qty
                End If
            Else
                If fmItemNote.ShowForm(lo.TypeNo, ls_note, ls_userNoteInput) Then
                    lo.ItemNote = ls_note
                    lo.Price = lo.Price + ValFS(ls_userNoteInput)
                    lo.Amt = lo.Price * lo.Qty
                End If
            End If
            ' When the AutoNoteItem parameter is "Y", the note is handled by ProcAutoNoteItem and
            ' then cleared from this item.
            If FitsDB.goFC.Param("AutoNoteItem") = "Y" Then
                ProcAutoNoteItem(lo)
                lo.ItemNote = ""
            End If
        End If
        '客戶流程
        If gvCustApp = "DRADAVEX" Then
            ' For this gvCustApp value, these deduction items are refused here and sent to the
            ' checkout screen. Jumping to DoNothing adds nothing to the grid.
            If lo.ItemName = "墨攻禮券抵扣" Then
                ls_RespMsg = "墨攻禮券抵扣請至結帳畫面右下方抵扣"
                frmMsg.ShowMsg(ls_RespMsg)
                GoTo DoNothing
            Else
                If lo.ItemName = "健康幣抵扣" Or lo.ItemName = "健康幣沖正" Then
                    ls_RespMsg = "健康幣抵扣作業請至結帳畫面右下方抵扣"
                    frmMsg.ShowMsg(ls_RespMsg)
                    GoTo DoNothing
                End If
            End If
        End If
        'OCBS點數折抵
        lo_menuType = lo.ItemName
        ' Names beginning with the 8-character prefix are folded into one case label, whatever
        ' follows the prefix.
        If Mid(lo_menuType, 1, 8) = "OCBS點數抵扣" Then lo_menuType = "OCBS點數抵扣"
        Select Case lo_menuType
            Case "OCBS點數折抵", "OCBS儲值折抵", "OCBS儲值累點", "OCBS點數抵扣"
                ' These items get the special handling only when mvTKAPID matches. Otherwise the
                ' Select ends and the item is added at DoItem as an ordinary row.
                Select Case mvTKAPID
                    Case "OCBS", "OCBS2"
                        If ProcItem_OCBS(lo) = False Then Exit Sub
                        lo.RowData = "LK"
                End Select
            Case "墨攻禮券銷售", "墨攻餘額券補登", "墨攻餘額券補登[開]"
                '輸入票號資料
                Dim lo_FN As New frmANumKey, ls_vouNo As String
                Dim ls_returnstr() As String, ls_RetCode As String, ls_TransAmt As String, ls_voutype As String, ls_ReferNo As String, ls_RetMsg As String, ls_itemName As String


                ls_vouNo = ""
' Each pass through this label reads one voucher barcode. Cancelling or entering a blank code ends
' the loop without adding a row.
Again:
                If lo.ItemName = "墨攻禮券銷售" Then ls_RespMsg = "請輸入禮券條碼" Else ls_RespMsg = "請輸入餘額券條碼"
                If lo_FN.ShowInput2(ls_vouNo, ls_RespMsg) = False Then GoTo DoNothing
                If ls_vouNo = "" Then GoTo DoNothing
                '檢核票號資料
                If DRADAVEX_TK_Exists(ls_vouNo, "S") = True Then
                    ls_RespMsg = "本票券重複入帳"
                    frmMsg.ShowMsg(ls_RespMsg)
                    GoTo DoNothing
                End If
                Dim loCtk As New bmCTK.UDT_CTK
                With loCtk
                    .TKAPID = "HIQT" '交易卡種AP
                    .TxnType = "QUERYTK" '交易類別
                    .CTK_Request = ls_vouNo & ",0,S" '銷售帳務時 0:不折抵 N:折抵
                    .CALL_TIME_OUT = 30
                End With
                ' A failed call shows its message and falls through to DoNothing at the end of the
                ' case. A reply code other than "0000" does the same.
                If bmCTK.ProcCTK(loCtk, False) = False Then
                    frmMsg.ShowMsg(loCtk.RMSG)
                Else
                    If loCtk.CTK_RCode <> "0000" Then
                        frmMsg.ShowMsg(loCtk.RMSG)
                        GoTo DoNothing
                    Else
                        ' The reply is read as five comma-separated fields. A shorter reply raises
                        ' an index error, which sends control to Err_Handle.
                        ls_returnstr = Split(loCtk.RMSG, ",")
                        ls_RetCode = ls_returnstr(0)
                        ls_TransAmt = ls_returnstr(1)
                        ls_ReferNo = ls_returnstr(2)
                        ls_voutype = ls_returnstr(3)
                        ls_RetMsg = ls_returnstr(4)
                        If lo.ItemName = "墨攻禮券銷售" Then
                            ' A sale accepts the voucher only when the type field equals the
                            ' reference number. The other two items require the two fields to
                            ' differ.
                            If ls_voutype <> ls_ReferNo Then
                                ls_RespMsg = "票號：" & ls_ReferNo & "是餘額券"
                                frmMsg.ShowMsg(ls_RespMsg)
                                GoTo DoNothing
                            End If
                        Else
                            If ls_voutype = ls_ReferNo Then
                                ls_RespMsg = "票號：" & ls_ReferNo & "非餘額券"
                                frmMsg.ShowMsg(ls_RespMsg)
                                Exit Sub
                            End If
                        End If
                        lo.ItemType = "IA"
                        ' The first six characters of the return code choose the row's item name.
                        ' A code that matches no case keeps those six characters as the name.
                        ls_itemName = bmBase.LeftFS(ls_RetCode, 6)
                        Select Case ls_itemName
                            Case "Hi-Q健康"
                                ls_itemName = "Hi-Q健康銷售"
                            Case "Hi-Q厚道"
                                ls_itemName = "Hi-Q厚道銷售"
                            Case "Hi-Q禮券"
                                ls_RespMsg = "是否為 健康餘額券?"
                                If frmSure.ShowMsg(ls_RespMsg, "", True) = True Then
                                    ls_itemName = "Hi-Q餘額券健康"
                                Else
                                    ls_itemName = "Hi-Q餘額券厚道"
                                End If
                                ' The item type becomes "NS" if any grid row starts with the given
                                ' three-character method and has non-zero values in columns 3 and
                                ' 4.
                                For li_i = 1 To fgTmp.Rows - 1
                                    ls_Method = Mid(fgTmp(li_i, 1), 1, 3)
                                    lo_EDCData = fgTmp(li_i, 3)
                                    lo_VoucherData = fgTmp(li_i, 4)
                                    If ls_Method = "振興券" And lo_EDCData <> 0 And lo_VoucherData <> 0 Then
                                        lo.ItemType = "NS"
                                    End If
                                Next

                        End Select
                        ' An empty fifth reply field gives service type "T00N", and any text gives
                        ' "T00Y".
                        If ls_RetMsg = "" Then
                            ls_ServType = "T00N"
                        Else
                            ls_ServType = "T00Y"
                        End If
                        lo.ServType = ls_ServType
                        lo.ItemName = ls_itemName
                        lo.Price = ValFS(ls_TransAmt)
                        lo.Amt = ValFS(ls_TransAmt)
                        lo.Qty = 1
                        lo.ItemNote = ls_ReferNo & "/" & ls_voutype
                        lo.RowData = "LK"
                        ' The voucher row is added here at once, not at DoItem, and becomes the
                        ' selected row.
                        AddFgTmp(lo)
                        fgTmp.Row = fgTmp.Rows - 1
                        If psItemName = "墨攻禮券銷售" Then
                            ' For a sale, the menu item is reloaded through getMenuItem, and
                            ' control returns to Again to scan the next voucher into a fresh row.
                            If getMenuItem(piTypeNo, psItemName, lo) Then GoTo Again

                        End If
                    End If
                End If
                GoTo DoNothing


            Case "米哥APP兌換券"
                ' The redeem call returns a list number and a sequence. On success,
                ' MILK_writecouponitem writes the items for them, and the coupon name itself is
                ' never added as a row.
                If bmDRADAVEX.HIQbm_MilkCouponRedeem(lsListNo, lsSeq) = False Then
                    ls_RespMsg = vbCrLf & bmBase._T("快一點票券核對失敗,請重新核銷")
                    frmMsg.ShowMsg(ls_RespMsg)
                    Exit Sub
                End If
                MILK_writecouponitem(lsListNo, lsSeq)

                GoTo DoNothing
        End Select

DoItem:
        '加入項目
        Select Case lo.ItemType
            ' The row is added first, so the set form opened next works on the grid with this row
            ' already selected.
            Case "S1", "SN"
                AddFgTmp(lo)
                fgTmp.Row = fgTmp.Rows - 1
                fmSetAuto.ShowForm(lo.TypeNo, lo.ItemName, lo.ItemType, fgTmp)
            Case "A1", "T1", "S2"
                ' Rows from 1 up to the count in fgTmp.Tag count as already sent, as the message
                ' shows, so a dependent item cannot attach under them.
                li_count = fgTmp.Row
                If li_count > 0 And ValFS(fgTmp.Tag) >= li_count Then
                    ls_RespMsg = bmBase._T("左邊點單區所選品項是已送點單, 請重新選取")
                    frmMsg.ShowMsg(ls_RespMsg)
                    Exit Sub
                End If
                ' With nothing selected, or with the last row selected, the row is appended.
                ' Otherwise it is inserted after the selected row.
                If li_count = fgTmp.Rows - 1 Or li_count < 1 Then
                    AddFgTmp(lo)
                    fgTmp.Row = fgTmp.Rows - 1
                    fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, 1) = AlignmentSettings.flexAlignRightCenter
                Else
                    AddFgTmp(lo, li_count + 1)
                    fgTmp.Row = fgTmp.Rows - 1
                    ' Column 0 is renumbered from the inserted row down. With 5 rows (last index
                    ' 4) and row 2 selected, the insert goes to 3, rows 3 to 5 are renumbered, and
                    ' row 3 is selected and right-aligned.
                    For li_Idx = li_count + 1 To fgTmp.Rows - 1
                        fgTmp(li_Idx, 0) = li_Idx
                    Next
                    fgTmp.Row = li_count + 1
                    fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, 1) = AlignmentSettings.flexAlignRightCenter
                End If
            Case "MM" '後續點餐
                ' Only the follow-up form is opened here. The item itself is not added as a row.
                fmSetAuto.ShowForm(lo.TypeNo, lo.ItemName, lo.ItemType, fgTmp)
            Case Else
                AddFgTmp(lo)
                fgTmp.Row = fgTmp.Rows - 1
        End Select
DoNothing:
        ' Every path that reaches this label recalculates the totals, including the paths where
        ' nothing was added.
        CalcTotal()
        ' AdjustPriceButton runs only when the first grid row is the selected one.
        If fgTmp.Row = 1 Then
            AdjustPriceButton()
        End If
        ' If the last row is out of view, it becomes the top visible row so the newest entry can
        ' be seen.
        If fgTmp.RowIsVisible(fgTmp.Rows - 1) = False Then
            fgTmp.TopRow = fgTmp.Rows - 1
        End If
        ' Error trapping is turned off so nothing after this point can jump back into the handler.
        On Error Resume Next
        Exit Sub
Err_Handle:
        ' The error is logged under the POS identifier plus the method name. The sub then leaves
        ' without recalculating totals.
        bmBase.ErrorProc(gPOSID & "_AddOrderTmp")
        Exit Sub
    End Sub

End Class
