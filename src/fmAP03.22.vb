' Saves or settles a table's bill. It builds an OCHECK from the on-screen payment, runs card and
' external payments, assigns or reuses a check number, and writes the order and check records. It
' then handles the invoice, the bill slip and the delivery slip. pvBillFlag separates a full
' settlement (payments run, bill time stamped, slips printed) from a save that stores the check
' with an empty BillTime. When the table name is 補帳, the card and payment steps are replaced by
' picking a past date and numbering the check separately. Form fields such as mPayList, mvLogRno,
' cmdCheck.Tag and lblInvBNo carry state from earlier steps to later ones. Any runtime error goes
' to ErrHand and leaves the result False.
Imports ADODB
Imports VB = Microsoft.VisualBasic

Partial Public Class fmAP03
    Inherits Form

    ''' <summary>
    ''' The result starts False and is set True only at the very end of the settlement path, so
    ''' every early exit reports False. pbCashCheck and psPayType are only passed on to
    ''' SetCheckPayAmt.
    ''' </summary>
    Private Function SaveOrderCheck(ByVal pvBillFlag As Boolean, Optional ByVal pbCashCheck As Boolean = False, Optional ByVal psPayType As String = "") As Boolean
        Dim vRS As FitsRS
        Dim vBillNo As Integer
        Dim vInvMsg As String
        Dim oBKInvoice As BKInvoice
        Dim vCardNo As String, vBuyerNo As String, vCardType As String
        Dim vDteStr As String
        Dim vPayCode As String
        Dim vEDCData_EXT As fmEDC.UDT_EDCData_EXT
        Dim I As Integer
        Dim vNextInvNo As String, vRemainINV As Integer
        Dim vInvVoidAmt As Decimal

        ' Any runtime error below jumps to ErrHand, which reports it and leaves through ExitProc
        ' without setting the result True.
        On Error GoTo ErrHand
        Dim sMsg As String = ""
        Dim vBarCode As String = ""
        SaveOrderCheck = False

        Dim oCheck As New OCHECK
        ' SetCheckPayAmt fills the amounts and PayType on oCheck; if it fails, nothing has been
        ' written yet, so the function simply returns.
        If SetCheckPayAmt(oCheck, pbCashCheck, psPayType) = False Then
            sMsg = _T("請檢查金額設定後重試")
            frmMsg.ShowMsg(sMsg)
            Exit Function
        End If

        ' For LANRAREL, the stored-value table accepts only an empty PayType or "1"; any other pay
        ' type shows the cash-or-card message and aborts.
        If gvCustApp = "LANRAREL" Then
            If msTblName = _T("儲值") Then
                Select Case oCheck.PayType
                    Case ""
                    Case "1"
                    Case Else
                        sMsg = msTblName & "只能使用現金或信用卡付款"
                        frmMsg.ShowMsg(sMsg)
                        GoTo ExitProc
                End Select
            End If
        End If

        ' The amount check runs only when table service is on, mvCheckAmtCheck is "Y" and CheckIDE
        ' passes; a failed check returns before any payment is taken.
        If gsTableService = "Y" And mvCheckAmtCheck = "Y" Then
            If CheckIDE() Then
                If CheckAmtCheck(oCheck) = False Then
                    Exit Function
                End If
            End If
        End If

        vInvMsg = ""
        vCardNo = ""
        vBuyerNo = ""
        vCardType = ""

        '補帳
        If msTblName = _T("補帳") Then
            Dim vDate As Object
            If frmDate.PickDate() = False Then
                Exit Function
            End If
            vDate = frmDate.DatePicked
            ' Takes characters 1-4, 6-7 and 9-10 of the picked value, so a date in yyyy/MM/dd form
            ' becomes the eight-digit yyyyMMdd string used for numbering.
            vDteStr = Mid(vDate, 1, 4) & Mid(vDate, 6, 2) & Mid(vDate, 9, 2)
            '補帳日期應比開帳日期小於一天
            If CVDate(vDate) >= CVDate(gOPDate) Then
                sMsg = _T("補帳日期錯誤")
                frmMsg.ShowMsg(sMsg)
                Exit Function
            End If

            '選擇班別
            Dim vShiftID As String, vShiftName As String
            vShiftID = ""
            vShiftName = ""
            vSQL = "SELECT ShiftID, ShiftName"
            vSQL = vSQL & " FROM SHIFT Order By ShiftID"
            ' If the operator cancels the shift pick, oCheck keeps whatever ShiftID and ShiftName
            ' it already had.
            If frmCombo.PickItem(vSQL, vShiftID, vShiftName) = True Then
                oCheck.ShiftID = vShiftID
                oCheck.ShiftName = vShiftName
            End If

            ' Draws the next "CK" sequence number for the make-up date into vBillNo; the bill
            ' number is later passed to SaveNewOrder.
            If goFC.GetNextXXNo("CK", vDteStr, vBillNo, vBarCode) = False Then
                sMsg = _T("取號錯誤")
                frmMsg.ShowMsg(sMsg)
                Exit Function
            End If

            oCheck.OPDate = vDate
            oCheck.CheckDate = vDate
            ' Drops the first two characters of the date string. For example, an eight-digit date
            ' string and vBillNo 12 give its last six digits, then "AB", then "0012".
            oCheck.CheckNo = Mid(vDteStr, 3) & "AB" & FormatFS(vBillNo, "0000")
            chkNoPrintKB.Checked = True
        Else
            oCheck.CheckDate = gOPDate

            '檢查刷卡交易 -- 計算已付金額
            If mdCCardPayAmt > 0 And pvBillFlag Then
                Select Case msEDC_TYPE
                    Case ""
                    Case "聯信電票"
                        ' On success the first terminal log row number is kept in mvLogRno, and
                        ' only when it is still 0. It is used later to tie the VCardLog rows to
                        ' this check.
                        If fmEDC.ProcEDC_EXT(msEDC_TYPE, fmEDC.EXT_TxnType.CreditCard, mdCCardPayAmt, vEDCData_EXT) Then
                            If mvLogRno = 0 Then mvLogRno = CLng(ValFS(vEDCData_EXT.VCardLog_RNo))
                            If gvInvE <> "" And vEDCData_EXT.HasCarrierCode = "1" Then
                                sMsg = "是否開立發票或存入載具?"
                                ' A False answer means the second button was chosen. The carrier
                                ' code and type then go into fmInvE, where the invoice step reads
                                ' them.
                                If frmSure.ShowMsg(sMsg, "", True, "開立", "存入") = False Then
                                    fmInvE.txtCarrierCode.Text = vEDCData_EXT.CarrierCode
                                    fmInvE.mvCarrierType = vEDCData_EXT.CarrierType
                                    WriteLog("INVE_CARRIER_ID:" & fmInvE.txtCarrierCode.Text & "/" & fmInvE.mvCarrierType)
                                End If
                            End If
                        Else
                            sMsg = "交易失敗. 錯誤訊息" & vEDCData_EXT.ErrorMsg
                            frmMsg.ShowMsg(sMsg)
                            Exit Function
                        End If
                    Case Else
                        vPayCode = ""
                        ' If authorization fails, the operator may still continue; declining exits
                        ' through ExitProc with nothing saved.
                        If fmEDC.ProcCardPay(msEDC_TYPE, mdCCardPayAmt, vBuyerNo, "", vPayCode) = False Then
                            Call WriteLog("ProcCardPay Fail:" & msEDC_TYPE)
                            sMsg = _T("刷卡機連線授權失敗,是否確定要繼續作業?") & vbCrLf
                            sMsg = sMsg & _T("錯誤代碼") & ":" & vPayCode
                            If frmSure.ShowMsg(sMsg, , True) = False Then
                                GoTo ExitProc
                            End If
                        End If
                End Select

                If gvInputCardNo = "Y" And vBuyerNo = "" Then
                    ' Repeats the prompt until a card number of acceptable length is entered;
                    ' cancelling the input returns without saving.
                    Do
                        If frmANumKey.ShowInput2(vBuyerNo, _T("請輸入信用卡號")) = False Then
                            Exit Function
                        End If
                        ' 比對字串中是否含有子字串，傳回字串 (第 1 個子字串的第一個字元的位置)
                        Dim x1 As Integer = 0
                        ' Keeps only the text before the first "=". For example, "1234=5678"
                        ' becomes "1234". An "=" in the first position is left as is.
                        x1 = InStr(1, vBuyerNo, "=", CompareMethod.Binary)

                        If x1 > 1 Then
                            vBuyerNo = LeftFS(vBuyerNo, x1 - 1)
                        End If
                        ' The length limit is FGTMP_Price1Cap, and the message shown cites 19
                        ' digits.
                        If vBuyerNo.Length > FGTMP_Price1Cap Then
                            sMsg = _T("最多輸入19碼")
                            frmMsg.ShowMsg(sMsg)
                        ElseIf vBuyerNo.Length < 1 Then
                            sMsg = _T("必須輸入信用卡號")
                            frmMsg.ShowMsg(sMsg)
                        Else
                            Exit Do
                        End If
                    Loop
                End If
                ' If no card types are defined, the message is shown but processing continues with
                ' an empty vCardType; cancelling the pick aborts.
                If gvInputCardType = "Y" Then
                    vSQL = "Select Code From xxCODE "
                    vSQL = vSQL & " WHERE CodeType = 'CardType' Order BY Code "
                    vRS = goFC.Execute(vSQL)
                    If vRS.EOF Then
                        sMsg = _T("卡別代碼未建檔")
                        frmMsg.ShowMsg(sMsg)
                    Else
                        If frmCombo.PickRST(vRS, vCardType) = False Then Exit Function
                    End If
                End If
            End If

            If mdCUP_PayAmt > 0 And pvBillFlag Then '檢查聯名卡刷卡結果 
            End If

            For I = 0 To mPayList.Count - 1
                ' Skips entries already paid or with a zero amount. Marking Paid only after
                ' success means a later call will not charge the same entry twice.
                If mPayList(I).Paid = True Or mPayList(I).PayAmt = 0 Then Continue For
                If ProcExtPayment(mPayList(I).PayDscp, mPayList(I).PayAmt) = False Then Exit Function
                mPayList(I).Paid = True
            Next

            If msUsePayExt = "Y" Then
                If lblPayExt.Text <> "" Then
                    ' A single extra external payment covers the whole check amount when one is
                    ' named in lblPayExt.
                    If ProcExtPayment(lblPayExt.Text, oCheck.CheckAmt) = False Then Exit Function
                End If
            End If

            If pvBillFlag Then
                If oCheck.CashAmt <> 0 Then
                    ' CalcCashChange may write the change text into vInvMsg, which is shown and
                    ' printed later. The drawer is kicked separately only when no cash was paid.
                    If CalcCashChange(oCheck.CashAmt, vInvMsg) = False Then Exit Function
                ElseIf mvCashDrawerOpen = "Y" Then
                    Call KickCashDrawer()
                End If
            End If
            '有點擊[結帳紀錄]
            If cmdCheck.Tag = "" Then
                ' No earlier record is loaded, so a fresh check number and bill number are drawn.
                If getNextCheckNo(oCheck.CheckNo, vBillNo) = False Then Exit Function
            Else
                oCheck.CheckNo = cmdCheck.Tag
                vSQL = "SELECT * From OCHECK"
                vSQL = vSQL & " WHERE CheckNo = " & QuotStr(oCheck.CheckNo)
                ' An empty BillTime marks a saved but unsettled check. If no such row exists, the
                ' check is treated as already paid and the function stops.
                vSQL = vSQL & "   AND BillTime = ''"
                vRS = goFC.Execute(vSQL)
                If vRS.EOF Then
                    sMsg = _T("本單已收款!!") & oCheck.CheckNo
                    frmMsg.ShowMsg(sMsg)
                    GoTo ExitProc
                End If
                ' Copies the stored row number, server and shift, so the later Update targets the
                ' same row and keeps its original server and shift.
                oCheck.RNo = Val(vRS("RNo") & "")
                oCheck.ServID = vRS("ServID") & ""
                oCheck.ShiftID = vRS("ShiftID") & ""
                oCheck.ShiftName = vRS("ShiftName") & ""
            End If
        End If

        If pvBillFlag Then
            ' A settled check gets an HH:mm bill time. A plain save keeps it empty, which is the
            ' condition the reload query above looks for.
            oCheck.BillTime = Format(Now, "HH:mm")
        Else
            oCheck.BillTime = ""
        End If

        lblMsg.Text = _T("單號") & ":" & oCheck.CheckNo

        oCheck.VIPNO = lblVipNo.Text
        oCheck.CustNo = lblInvBNo.Text
        ' A card number, when one was obtained, replaces the buyer number as the check's customer
        ' number.
        If vBuyerNo <> "" Then
            oCheck.CustNo = vBuyerNo
        End If
        oCheck.CustTotal = cmdCustTotal.Tag
        oCheck.CustCount01 = mvCustCount01
        oCheck.CustCount02 = mvCustCount02
        oCheck.CustCount03 = mvCustCount03
        oCheck.CustCount04 = mvCustCount04
        oCheck.Remark = cmdDiscount.Tag
        oCheck.UserID = gUserID
        oCheck.POSID = gPOSID
        oCheck.StoreID = gStoreID

        If gsTableService = "Y" Then
            ' With table service, the existing orders are stamped with the check number and bill
            ' time. Otherwise SaveNewOrder creates the order records for this check.
            If UpdateOrderCheckNo(oCheck.CheckNo, oCheck.BillTime) = False Then
                Call WriteAPLog(App.EXEName, "SaveOrderCheck", "UpdateOrderCheckNo Error")
                Exit Function
            End If

            '更新TBLINFO, SeqCount -1
            If pvBillFlag Then
                ' On settlement the table's SeqCount is decreased by one and its room and misc fee
                ' totals are zeroed.
                vSQL = "UPDATE TBLINFO SET "
                vSQL = vSQL & " SeqCount =  (SeqCount - 1) , RoomPriceS = 0 , MiscFeeS = 0 "
                vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
                vSQL = vSQL & " Where TblName = " & QuotStr(msTblName)
                goFC.Execute(vSQL)
            End If
        Else
            If SaveNewOrder(oCheck.CheckDate, vBillNo, oCheck.CheckNo, oCheck.BillTime) = False Then
                sMsg = _T("點單資料錯誤")
                frmMsg.ShowMsg(sMsg)
                Call WriteAPLog(App.EXEName, "SaveOrderCheck", "SaveNewOrder Error")
                Exit Function
            End If
        End If

        If gvCustApp = "DRADAVEX" Then
            If pnlPayItem.Tag <> "" Then
                ' Only order headers not yet posted (OPDate NULL) for this check receive the
                ' server id held in pnlPayItem.Tag.
                vSQL = "Update OrderH set ServID = " & QuotStr(pnlPayItem.Tag)
                vSQL = vSQL & " Where OPDate Is NULL "
                vSQL = vSQL & "   AND CheckNo = " & QuotStr(oCheck.CheckNo)
                goFC.Execute(vSQL)
                WriteLog("SVC CardNo:" & pnlPayItem.Tag)
            End If
' Each pay-type branch below jumps back here until its selections are complete, so the prompts
' repeat until the operator finishes them.
NextPaytype:
            Select Case oCheck.PayType
                Case "B"
                    sMsg = _T("付款方式為: 跨部門招待, 請選擇部門代碼與人員代碼")
                    frmMsg.ShowMsg(sMsg)
                    oCheck.ServID = DRADAVEX_getOCheckServID(oCheck.PayType)
                    If oCheck.ServID = "" Then
                        sMsg = _T("部門或是人員未選擇完全, 請重新選擇")
                        frmMsg.ShowMsg(sMsg)
                        GoTo NextPaytype
                    Else
                        ' Sets the fixed buyer number that the invoice step later reads from
                        ' lblInvBNo.
                        lblInvBNo.Text = "16301376"          '先設定公司統編
                    End If
                Case "E"
                    sMsg = _T("付款方式為: 關係人企業, 請先選擇公司統編, 然後再選擇部門代碼與人員代碼")
                    frmMsg.ShowMsg(sMsg)
                    ' The company number is chosen first. If the department or staff pick then
                    ' fails, the number is cleared and both picks start over.
                    lblInvBNo.Text = DRADAVEX_getCompanyID(oCheck.PayType)
                    If lblInvBNo.Text = "" Then
                        sMsg = _T("公司統編未選擇, 請重新選擇")
                        frmMsg.ShowMsg(sMsg)
                        GoTo NextPaytype
                    Else
                        oCheck.ServID = DRADAVEX_getOCheckServID(oCheck.PayType)
                        If oCheck.ServID = "" Then
                            sMsg = _T("部門或是人員未選擇完全, 系統將會從統編開始重新選擇")
                            frmMsg.ShowMsg(sMsg)
                            lblInvBNo.Text = ""
                            GoTo NextPaytype
                        End If
                    End If
                Case "F"
                    sMsg = _T("付款方式為: 交際費/交際費全折, 請選擇部門代碼與人員代碼")
                    frmMsg.ShowMsg(sMsg)
                    oCheck.ServID = DRADAVEX_getOCheckServID(oCheck.PayType)
                    If oCheck.ServID = "" Then
                        sMsg = _T("部門或是人員未選擇完全, 請重新選擇")
                        frmMsg.ShowMsg(sMsg)
                        GoTo NextPaytype
                    End If
                    ' This pay type unchecks invoice printing, so the invoice block below issues
                    ' nothing.
                    chkPrintInv.Checked = False
                Case "C"
                    sMsg = _T("付款方式為: 內部公關/展銷公關, 請選擇部門代碼與人員代碼")
                    frmMsg.ShowMsg(sMsg)
                    oCheck.ServID = DRADAVEX_getOCheckServID(oCheck.PayType)
                    If oCheck.ServID = "" Then
                        sMsg = _T("部門或是人員未選擇完全, 請重新選擇")
                        frmMsg.ShowMsg(sMsg)
                        GoTo NextPaytype
                    End If
                    chkPrintInv.Checked = False
            End Select
        End If

        ' Make-up settlement moves the still unposted order header and item rows of this check
        ' onto the picked date and tags the header remark.
        If pvBillFlag And msTblName = _T("補帳") Then
            vSQL = "UPDATE ORDERH SET "
            vSQL = vSQL & " Remark = " & QuotStr(_T("補帳"))
            vSQL = vSQL & " , OPDate = " & FitsDB.goFC.QuotDate(oCheck.CheckDate)
            vSQL = vSQL & " , OrderDate = " & FitsDB.goFC.QuotDate(oCheck.CheckDate)
            vSQL = vSQL & " Where OPDate Is NULL "
            vSQL = vSQL & "   AND CheckNo = " & QuotStr(oCheck.CheckNo)
            goFC.Execute(vSQL)
            vSQL = "UPDATE ORDERI SET "
            vSQL = vSQL & " OPDate = " & FitsDB.goFC.QuotDate(oCheck.CheckDate)
            vSQL = vSQL & " , OrderDate = " & FitsDB.goFC.QuotDate(oCheck.CheckDate)
            vSQL = vSQL & " Where OPDate Is NULL "
            vSQL = vSQL & "   AND RefCheckNo = " & QuotStr(oCheck.CheckNo)
            goFC.Execute(vSQL)
        End If

        ' Links terminal log rows from mvLogRno onward on today's operating date, but only those
        ' whose RefCheckNo still equals gPOSID.
        If mvLogRno > 0 Then
            vSQL = "Update VCardLog set RefCheckNo = " & QuotStr(oCheck.CheckNo)
            vSQL = vSQL & " Where txnDate = " & FitsDB.goFC.QuotDate(gOPDate)
            vSQL = vSQL & "   and RNo >= " & mvLogRno
            vSQL = vSQL & "   and RefCheckNo = " & QuotStr(gPOSID)
            goFC.Execute(vSQL)
        End If

        ' An empty cmdCheck.Tag means the check was never stored, so it is inserted; otherwise the
        ' reloaded row is updated.
        If cmdCheck.Tag = "" Then
            If oCheck.AddNew(goFC) = False Then
                sMsg = _T("新增帳單失敗")
                frmMsg.ShowMsg(sMsg)
                GoTo ExitProc
            End If
        Else
            If oCheck.Update(goFC) = False Then
                sMsg = _T("帳單更新失敗")
                frmMsg.ShowMsg(sMsg)
                GoTo ExitProc
            End If
        End If

        WriteLog(gPOSID & "_Check_Write:" & oCheck.CheckNo)

        If gsTableService = "Y" Then
            ' Keeping the check number in cmdCheck.Tag makes the next call for this table reload
            ' and update the check instead of inserting a new one.
            cmdCheck.Tag = oCheck.CheckNo
        End If

        If pvBillFlag Then      '結帳時才印發票
            ' An unchecked invoice box is only logged, and only when invoice printing is
            ' configured on.
            If chkPrintInv.Checked = False Then
                If mvPrintInvoice = "Y" Then
                    sMsg = _T("未勾選列印發票")
                    WriteLog(sMsg)
                End If
            Else    '勾選列印發票
                Select Case msTblName                                                  '墨攻桌
                    ' Sales at this table name never issue an invoice, even when the box is
                    ' checked.
                    Case "墨攻銷售"
                        sMsg = _T("墨攻銷售桌強制不開發票")
                        WriteLog(sMsg)
                    Case Else
                        ' This path issues the invoice through ProcInvoice, refreshes the
                        ' next-number display, and then uses Exit Select to skip the BKInvoice
                        ' path below.
                        If mbInvE_AP7 = True Then
                            Call ProcInvoice(oCheck, vInvMsg, lblInvBNo.Text, vBuyerNo, vCardType, "", "", "")
                            Dim vNextNo As String
                            vNextNo = GetSetting("BK3", "IP", "NextInvNo", "")
                            ' An empty next-number setting means the numbers ran out. If
                            ' ChangeNextInvNo fails, invoice printing is switched off for this
                            ' form, and a helper program is started to fetch more numbers.
                            If vNextNo = "" Then
                                If ChangeNextInvNo() = False Then
                                    mvPrintInvoice = "N"
                                    chkPrintInv.Enabled = False
                                End If
                                Call StartProg("InvPost.exe")
                                sMsg = "發票號碼用完了, 系統取號中, 請等待20秒後再進行作業"
                                frmMsg.ShowMsg(sMsg, FGTMP_Price2Cap, True)
                            ElseIf CheckInvNOBENext() Then
                                Call StartProg("InvPost.exe")
                            End If
                            lblNextInvNo.Text = GetSetting("BK3", "IP", "NextInvNo", "")
                            Exit Select
                        End If

                        oBKInvoice = New BKInvoice
                        oBKInvoice.CheckNo = oCheck.CheckNo
                        oBKInvoice.BNo = lblInvBNo.Text
                        oBKInvoice.CardNo = vBuyerNo
                        oBKInvoice.VIPNo = lblVipNo.Text
                        oBKInvoice.ProcMsg = vInvMsg
                        oBKInvoice.INVE_CarrierCode = Trim(fmInvE.txtCarrierCode.Text)
                        oBKInvoice.INVE_CarrierType = fmInvE.mvCarrierType
                        ' A carrier type without a carrier code is cleared, so the invoice never
                        ' carries a type alone.
                        If oBKInvoice.INVE_CarrierCode = "" Then
                            oBKInvoice.INVE_CarrierType = ""
                        End If
                        oBKInvoice.INVE_LoveCode = fmInvE.txtLoveCode.Text

                        ' The preset invoice amount is read from fmInvE when gvInvE is "Y",
                        ' otherwise from fmInvSet; a blank field leaves it unset.
                        If gvInvE = "Y" Then
                            If Trim(fmInvE.txtInvAmt.Text) <> "" Then
                                oBKInvoice.INVE_SetInvAmt = fmInvE.txtInvAmt.Text
                                sMsg = _T("有設定發票金額:" & oBKInvoice.INVE_SetInvAmt)
                                WriteLog(sMsg)
                            End If
                        Else
                            If Trim(fmInvSet.txtInvAmt.Text) <> "" Then
                                oBKInvoice.INVE_SetInvAmt = fmInvSet.txtInvAmt.Text
                                sMsg = _T("有設定發票金額:" & oBKInvoice.INVE_SetInvAmt)
                                WriteLog(sMsg)
                            End If
                        End If

                        ' The connection string and user id are written to the application
                        ' settings before PrintInv runs.
                        Call SaveSetting("ID_KIT", "ADOCntStr", "AP7", gCntStr)
                        Call SaveSetting("SYS", "ID", "UserID", gUserID)
                        If oBKInvoice.PrintInv() = False Then
                            sMsg = _T("發票列印錯誤:") & oBKInvoice.ErrorMsg
                            WriteLog(sMsg)
                            Call WriteAPLog("AP03", "SaveOrderCheck", sMsg)
                            frmMsg.ShowMsg(sMsg)
                        Else
                            Select Case gvInvE
                                Case ""
                                    ' Hides the alert when CheckINVRollEnd returns True. Otherwise
                                    ' it warns when fewer than FGTMP_ItemNote invoices remain on
                                    ' the roll.
                                    If CheckINVRollEnd(vRemainINV) Then
                                        lblInvAlert.Text = ""
                                        lblInvAlert.Visible = False
                                    Else
                                        If vRemainINV < FGTMP_ItemNote Then
                                            sMsg = "發票紙卷還剩" & vRemainINV & "張"
                                            lblInvAlert.Text = sMsg
                                            lblInvAlert.Visible = True
                                        Else
                                            lblInvAlert.Text = ""
                                            lblInvAlert.Visible = False
                                        End If
                                    End If
                                Case "Y"
                                    vNextInvNo = GetSetting("BK3", "IP", "NextInvNo", "")
                                    If vNextInvNo = "" Then
                                        If ChangeNextInvNo() = False Then
                                            mvPrintInvoice = "N"
                                            chkPrintInv.Enabled = False
                                        End If
                                        Call StartProg("InvPost.exe")
                                        sMsg = "發票號碼用完了, 系統取號中, 請等待20秒後再進行作業"
                                        frmMsg.ShowMsg(sMsg, FGTMP_Price2Cap, True)
                                    ElseIf CheckInvNOBENext() Then
                                        Call StartProg("InvPost.exe")
                                    End If
                            End Select
                        End If
                        lblNextInvNo.Text = GetSetting("BK3", "IP", "NextInvNo", "")
                End Select
            End If
        End If

        Dim vBillPrinter As Object
        ' The bill slip printer comes from settings. An unchecked print box clears it, so no slip
        ' prints, and mvPrintCheckCopy "Y" prints the slip a second time.
        vBillPrinter = GetSetting("AP7", "KP", "BillPrinter", "")
        If chkPrintCheck.Checked = False Then vBillPrinter = ""
        '列印結帳單
        Select Case vBillPrinter
            Case ""
            Case Else
                frmTM88.PrintCheckS1(vBillPrinter, oCheck.CheckNo, , vInvMsg)
                If mvPrintCheckCopy = "Y" Then
                    Call frmTM88.PrintCheckS1(vBillPrinter, oCheck.CheckNo, , vInvMsg)
                End If
        End Select

        If msTblName = _T("補帳") Then
            sMsg = _T("帳單號") & ":" & oCheck.CheckNo & " " & _T("日期") & ":" & oCheck.CheckDate
            Call WriteAPLog("AP03", _T("補帳"), sMsg)
            sMsg = _T("補帳完成後,請到[帳務查詢]作業中執行[重轉DD檔]")
            frmMsg.ShowMsg(sMsg)
        End If

        ' In void mode, vInvMsg is replaced by the refund amount from InvVoidCheck, even when that
        ' check reports an error.
        If mbInvVoidMode Then
            If InvVoidCheck(oCheck.CheckNo, oCheck.CheckAmt, vInvVoidAmt) = False Then
                sMsg = _T("InvVoidCheck Error")
                Call WriteAPLog("AP03", _T("發票重開"), sMsg)
            End If
            vInvMsg = _T("退款:") & vInvVoidAmt
        End If

        ' Any change or refund text is appended to lblMsg and shown for five seconds in the format
        ' chosen by gvCustApp and msChangeMsgLF.
        If vInvMsg <> "" Then
            sMsg = lblMsg.Text & " " & vInvMsg
            lblMsg.Text = sMsg
            If gvCustApp = "TALBEMEX" Then
                frmMsg.ShowMsgLF(vInvMsg, 5)
            Else
                If msChangeMsgLF = "Y" Then
                    frmMsg.ShowMsgLF(vInvMsg, 5)
                Else
                    sMsg = _T("單號") & ":" & oCheck.CheckNo & vbCrLf & vbCrLf & vInvMsg
                    frmMsg.ShowMsg(sMsg, 5)
                End If
            End If
        End If

        '結帳時才顯示
        If pvBillFlag = False Then GoTo ExitProc

        '列印派送單
        Dim vTogoPrinter As String
        ' A delivery slip prints only when a ToGo printer is configured.
        vTogoPrinter = GetSetting("AP7", "KP", "ToGoPrinter", "")
        If vTogoPrinter <> "" Then
            Call frmTM88.PrintToGo(vTogoPrinter, oCheck.CheckNo)
        End If

        CheckExtProcess(oCheck)
        If gsTableService = "Y" And mvConfirmClearTbl = "Y" Then '餐飲顯示座位
            ' Tables whose name starts with one of these categories skip the question whether the
            ' guests have left.
            Select Case Mid(msTblName, 1, 2)
                Case _T("收支")
                Case _T("收訂")
                Case _T("補發")
                Case _T("訂金")
                Case _T("補單")
                Case _T("餐券")
                Case _T("外送")
                Case _T("外帶")
                Case Else
                    sMsg = _T("客人是否已離場?")
                    ' Answering No marks the table with SeqCount -1 and records the entry time,
                    ' plus the guest count when it is above zero. Only a table row whose SeqCount
                    ' is 0 is changed.
                    If frmSure.ShowMsg(sMsg, , True) = False Then
                        vSQL = " Update TblINFO SET SeqCount = -1 "
                        '將客人名數記錄在tblinfo的remark
                        If cmdCustTotal.Tag > 0 Then
                            vSQL = vSQL & " , Remark = " & QuotStr(_T("入場") & mvTblEnterTime & " " & cmdCustTotal.Tag & _T("人"))
                        Else
                            vSQL = vSQL & " , Remark = " & QuotStr(_T("入場") & mvTblEnterTime)
                        End If
                        vSQL = vSQL & " Where AreaNo = " & msAreaNo
                        vSQL = vSQL & " And TblNo = " & msTblNo
                        vSQL = vSQL & " And SeqCount = 0  "
                        goFC.Execute(vSQL)
                    End If
            End Select
        End If

        '印過發票後做下面的事情。
        If chkPrintInv.Checked Then
            If gvInvE = "" Then
                vNextInvNo = GetSetting("BK3", "IP", "NextInvNo", "")
                ' When the next paper invoice number ends in 250, 500, 750 or 000 (for example
                ' ...500), fmInvCheck is told the new number. This happens once every 250 numbers.
                Select Case RightFS(vNextInvNo, 3)
                    Case "250", "500", "750", "000"
                        Call fmInvCheck.SetNextInvNo(vNextInvNo)
                    Case Else
                End Select
            End If
        End If

        SaveOrderCheck = True
' Shared exit for success and failure; the result stays False unless the settlement path reached
' its end.
ExitProc:
        On Error Resume Next
        Exit Function
ErrHand:
        ' Reports the error tagged with the POS id, then leaves through ExitProc with a False
        ' result.
        Call ErrorProc(gPOSID & "_SaveOrderCheck")
        GoTo ExitProc
        Resume Next
    End Function
End Class
