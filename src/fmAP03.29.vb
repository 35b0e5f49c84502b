' Handles the checkout stage of an order form. cmdShowCheck_Click validates the order in grid
' fgTmp, applies promotions and coupon rows, and saves the order in table-service mode. It then
' recalculates through CalcForCheck, may restore stored OCHECK service and discount values when
' IsOCheckDataOK finds no newer order rows, and shows pnlCheck. cmdCheck_Click then applies amount
' limits and member-point checks, saves through SaveOrderCheck and returns the form to the menu
' panel. State passes between these steps in the Tag properties of lblOrderAmt, lblDiscount,
' lblService, lblCheckAmt and lblVipNo, and cmdCheck.Tag holds an existing check number.
Imports System.Drawing.Text
Imports VB = Microsoft.VisualBasic

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only for an exact match on the stored-value deduction description; any other
    ''' string, including an empty one, gives False. Errors are logged through ErrorProc and
    ''' execution resumes at the next line.
    ''' </summary>
    Private Function IsExtPayType(ByVal psPayTypeDscp As String) As Boolean
        On Error GoTo PROC_ERR

        Dim lbTmp As Boolean
        IsExtPayType = False
        lbTmp = False
        Select Case psPayTypeDscp
            Case "儲值抵扣"
                lbTmp = True
        End Select
        IsExtPayType = lbTmp
        Exit Function
PROC_ERR:
        ErrorProc(gPOSID & "_IsExtPayType")
        Resume Next

    End Function
    Private Sub cmdCheck_Click(sender As System.Object, e As System.EventArgs) Handles cmdCheck.Click
        On Error GoTo PROC_ERR

        Dim lsMsg As String
        Dim lvTtlAmt As Decimal
        ' lblCheckAmt.Tag holds the numeric total, and the Tag value is converted implicitly to
        ' Decimal.
        lvTtlAmt = lblCheckAmt.Tag
        '結帳開發票時檢查如果金額是否超過 vMax_CheckAmt_alert,要秀超過..訊息
        If mvCheckAlertAmtA > 0 Then
            ' Two limits apply. Above mvCheckAlertAmtA, a non-ADMIN user must log in; otherwise
            ' the code falls to the mvCheckAlertAmt confirmation. With A=10000, a soft limit of
            ' 5000 and a total of 7000, the A test fails and a yes/no confirmation is shown. An
            ' ADMIN user above A also reaches that confirmation.
            If lvTtlAmt > mvCheckAlertAmtA And gGrpID <> "ADMIN" Then
                ' A failed login blocks checkout. After a successful login gGrpID is tested again,
                ' and only ADMIN or CASHER may continue.
                If fmAPLogin.ShowLogin(goFC_IDMENU, "") = False Then
                    lsMsg = _T("本張發票將開出超過", "") & mvCheckAlertAmtA & _T("元金額, 需管理組才能結帳", "")
                    frmMsg.ShowMsg(lsMsg, "", False)
                    GoTo PROC_EXIT
                Else
                    Select Case gGrpID
                        Case "ADMIN" 'OK
                        Case "CASHER" 'OK
                        Case Else
                            lsMsg = _T("本張發票將開出超過", "") & mvCheckAlertAmtA & _T("元金額, 需管理組才能結帳", "")
                            frmMsg.ShowMsg(lsMsg, "", False)
                            GoTo PROC_EXIT
                    End Select
                End If
            ElseIf (mvCheckAlertAmt > 0) And lvTtlAmt > mvCheckAlertAmt Then
                lsMsg = _T("本張發票將開出超過", "") & mvCheckAlertAmt & _T("元金額", "")
                If frmSure.ShowMsg(lsMsg, "", True) = False Then GoTo PROC_EXIT
                WriteLog(gPOSID & ":" & lsMsg)
            End If
        ElseIf (mvCheckAlertAmt > 0) And lvTtlAmt > mvCheckAlertAmt Then
            lsMsg = _T("本張發票將開出超過", "") & mvCheckAlertAmt & _T("元金額", "")
            If frmSure.ShowMsg(lsMsg, "", True) = False Then GoTo PROC_EXIT
            WriteLog(gPOSID & ":" & lsMsg)
        End If
        ' Disabling the form and hiding the button stops a second checkout click while saving.
        ' PROC_EXIT restores both on every exit path, including errors.
        Me.Enabled = False
        cmdCheck.Visible = False
        Dim lvRedeem As Integer
        Dim lvFullCoinUse As String
        lvRedeem = 0
        lvFullCoinUse = "N"
        Dim liRow As Integer
        Dim lsItemName As String
        ' Only for DRADAVEX: each grid row after header row 0 is scanned, with column 1 as the
        ' item name and column 3 as the quantity.
        If gvCustApp = "DRADAVEX" Then
            Dim liQty As Integer
            For liRow = 1 To fgTmp.Rows - 1
                lsItemName = fgTmp.Item(liRow, 1)
                liQty = fgTmp.Item(liRow, 3)
                ' A deduction row needs a member number only when its quantity is nonzero, but an
                ' exchange row needs one whatever its quantity.
                If lsItemName = "健康幣抵扣" And lblVipNo.Text = "" And liQty <> 0 Then
                    lsMsg = "有健康幣抵扣但是沒有輸入會員資料, 請輸入會員編號"
                    frmMsg.ShowMsg(lsMsg, "", False)
                    GoTo PROC_EXIT
                End If
                If lsItemName = "健康幣兌換" And lblVipNo.Text = "" Then
                    lsMsg = "有健康幣兌換, 請輸入會員編號,  " & vbCrLf
                    frmMsg.ShowMsg(lsMsg, "", False)
                    GoTo PROC_EXIT
                End If
                If lsItemName = "健康幣兌換" Then
                    lvFullCoinUse = "Y"
                    ' Exchange rows add quantity times column 5. Quantity 2 with column 5 at -50
                    ' gives -100, which the negation below turns into 100 points.
                    lvRedeem = CType(lvRedeem + ValFS(liQty) * ValFS(fgTmp.Item(liRow, 5)), Integer)
                End If
            Next
        End If

        If lvFullCoinUse = "Y" Then
            lvRedeem = -1 * lvRedeem
            ' lblVipNo.Tag holds the member's remaining points, and the same value is shown in the
            ' message.
            If lvRedeem > lblVipNo.Tag Then
                lsMsg = vbCrLf & _T("點數餘額不足, 無法進行抵扣作業", "") & vbCrLf & vbCrLf
                lsMsg = lsMsg & _T("剩餘點數為 : ", "") & lblVipNo.Tag
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo PROC_EXIT
            End If
            ' A failed redemption shows a message and stops the checkout before the save
            ' below.
            If HIQbm_FullCoinRedeem(lblVipNo.Text, lvRedeem) = False Then
                lsMsg = "全額抵扣失敗"
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo PROC_EXIT
            End If
        End If
        WriteLog("SaveorderCheck...")
        ' Lets the UI process pending messages before the save.
        DoEvents()

        ' On failure nothing is reset, so the order stays on screen, and PROC_EXIT re-enables the
        ' form.
        If SaveOrderCheck(True, False, "") = False Then
        Else
            If gsTableService = "Y" Then
                ' Releases the table status after a successful save.
                fmTblInfo.ClearTblStatus(msTblName)
            End If
            WriteLog("SaveorderCheck Done.")

            ' The steps after clearing the work data repeat SetOrderMode: hide the customer
            ' display, switch back to the menu panel and pick focus or hide the form.
            ClearWorkData()
            Select Case gvCDType
                Case "SCREENFS"
                    fmCustDispFS.HideForm()
            End Select
            pnlCheck.Visible = False
            pnlMenu.Visible = True
            If gsTableService = "Y" Then
                ' In POS02 mode with a default table number and name, the form stays open for the
                ' next order; otherwise it is hidden.
                If msPOS02Mode = "Y" And mvDefTblNo <> "" And mvDefTblName <> "" Then
                    fgTmp.Focus()
                Else
                    Me.Hide()
                End If
            Else
                fgTmp.Focus()
            End If
            If gsTableService <> "Y" Then
                '結帳完成後且非點餐模式, 要可再選桌台號
                If mvDefTblName = "" Then
                    SelectTable() 'Run Sub Only
                End If
            End If
        End If

PROC_EXIT:
        On Error Resume Next
        cmdCheck.Visible = True
        Me.Enabled = True
        Exit Sub
PROC_ERR:
        ErrorProc(gPOSID & "_cmdCheck_Click")
        Resume PROC_EXIT
    End Sub
    ''' <summary>
    ''' Returns the form to the menu panel. The table selection sits after PROC_EXIT, so it also
    ''' runs after an error in the earlier steps.
    ''' </summary>
    Private Sub SetOrderMode()
        On Error GoTo PROC_ERR

        Select Case gvCDType
            Case "SCREENFS"
                fmCustDispFS.HideForm()
        End Select
        pnlCheck.Visible = False
        pnlMenu.Visible = True
        If gsTableService = "Y" Then
            If msPOS02Mode = "Y" And mvDefTblNo <> "" And mvDefTblName <> "" Then
                fgTmp.Focus()
            Else
                Me.Hide()
            End If
        Else
            fgTmp.Focus()
        End If

PROC_EXIT:
        On Error Resume Next
        If gsTableService <> "Y" Then
            '結帳完成後且非點餐模式, 要可再選桌台號
            If mvDefTblName = "" Then
                SelectTable() 'Run Sub Only
            End If
        End If
        Exit Sub
PROC_ERR:
        ErrorProc(gPOSID & "_SetOrderMode")
        Resume PROC_EXIT
    End Sub

    ''' <summary>
    ''' A non-empty psNSNDFlag skips CalcService and keeps an existing manual discount. The result
    ''' is False when CheckOrderData fails, or when an existing discount is kept through the flag or
    ''' the order amount equals cmdOrder.Tag. Callers treat False as a reason to stop.
    ''' </summary>
    Private Function CalcForCheck(Optional ByVal psNSNDFlag As String = "") As Boolean
        On Error GoTo PROC_ERR
        Dim lvTtlAmt As Decimal
        Dim lvSvc, lvDiscount, lvTax As Decimal
        Dim liTmp As Integer
        Dim lsMsg As String
        lsMsg = ""
        CalcForCheck = False
        If CheckOrderData(lvTtlAmt, lvSvc, lvDiscount, lvTax) = False Then Exit Function
        If psNSNDFlag = "" Then
            CalcService(lvDiscount)
        End If

        liTmp = 0
        If lblVipNo.Text <> "" Then
            ' Member discount source: a positive cmdVipNo.Tag wins; otherwise miVIPDiscount is
            ' used when positive. With no member number nothing applies.
            If ValFS(cmdVipNo.Tag) > 0 Then
                liTmp = CType(ValFS(cmdVipNo.Tag), Integer)
            ElseIf miVIPDiscount > 0 Then
                liTmp = miVIPDiscount
            End If
        End If
        If liTmp > 0 Then '有會員自動折扣或自動累計
            CalcAutoDiscount(liTmp)
        Else
            ' Without a member discount, a manual discount is cleared and the user is asked to
            ' recalculate. It is kept only when the flag is set or lblOrderAmt.Tag equals
            ' cmdOrder.Tag.
            If lblDiscount.Tag <> 0 Then
                If psNSNDFlag <> "" Then Exit Function
                If lblOrderAmt.Tag = cmdOrder.Tag Then Exit Function '第二次呼叫
                lblDiscount.Tag = 0
                lblDiscount.Text = ""
                cmdDiscount.Tag = ""
                lsMsg = _T("原折扣已清除, 請重算", "")
                DisplblMsg(lblMsg, lsMsg, 0)
            End If
        End If
        CalcForCheck = True

        Exit Function
PROC_ERR:
        ErrorProc(gPOSID & "_CalcForCheck")
        Resume Next
    End Function
    ''' <summary>
    ''' Loads Service, Discount and Tax for one check from OCHECK into the labels. Tag gets the
    ''' number and Text the formatted value, shown blank when zero. When no row is found, all three
    ''' become zero and the result is still True.
    ''' </summary>
    Private Function getCheckData(ByVal psCheckNo As String) As Boolean
        On Error GoTo PROC_ERR

        Dim lvSvc, lvDiscount, lvTax As Decimal
        getCheckData = False
        lvSvc = 0
        lvDiscount = 0
        lvTax = 0
        vSQL = "Select * From OCHECK"

        vSQL = vSQL & " WHERE CheckNo = " & QuotStr(psCheckNo, False)

        Dim rs As FitsRS = goFC.Execute(vSQL, 0)
        If Not rs.EOF Then
            lvSvc = rs("Service")
            lvDiscount = rs("Discount")
            lvTax = rs("Tax")
        End If

        lblService.Tag = lvSvc
        If lblService.Tag = 0 Then
            lblService.Text = ""
        Else
            lblService.Text = FormatFS(lblService.Tag, gAmtFmt)
        End If
        lblDiscount.Tag = lvDiscount
        If lvDiscount = 0 Then
            lblDiscount.Text = ""
        Else
            lblDiscount.Text = Format(lvDiscount, gAmtFmt)
            ' The discount remark is copied only when the discount is nonzero.
            cmdDiscount.Tag = rs("Remark")
        End If
        lblTax.Tag = lvTax
        If lvTax = 0 Then
            lblTax.Text = ""
        Else
            lblTax.Text = Format(lvTax, gAmtFmt)
        End If
        getCheckData = True
PROC_EXIT:
        On Error Resume Next
        Exit Function
PROC_ERR:
        ErrorProc(gPOSID & "_getCheckData")
        Resume PROC_EXIT
    End Function
    Private Sub cmdShowCheck_Click(sender As System.Object, e As System.EventArgs) Handles cmdShowCheck.Click

        On Error GoTo PROC_ERR

        Dim lsMsg As String
        ' The pre-issue invoice table allows only one item row, since Rows includes header row 0.
        ' After confirmation it calls genInvoiceTxnS once per unit of quantity, so a quantity of
        ' "3" makes three calls, and the first failure stops the loop.
        If msTblName = "預開發票" Then
            If fgTmp.Rows > 2 Then
                lsMsg = _T("預開發票只能點選單一品項..", "")
                frmMsg.ShowMsg(lsMsg, "", False)
            Else
                Dim iLoop, liRow As Integer
                Dim lsItemName, lsQty As String
                liRow = 1
                lsQty = fgTmp.Item(liRow, 3)
                lsItemName = fgTmp.Item(liRow, 1)
                lsMsg = "請確認要預開" & lsQty & "張發票,"
                lsMsg = lsMsg & vbCrLf & "品項: " & lsItemName
                If frmSure.ShowMsg(lsMsg, "", True) = False Then GoTo PROC_EXIT
                For iLoop = 1 To ValFS(lsQty)
                    If genInvoiceTxnS() = False Then GoTo PROC_EXIT
                Next
                ClearWorkData()
                If gsTableService = "Y" Then
                Else
                    '結帳完成後且非點餐模式, 要可再選桌台號
                    If mvDefTblName = "" Then
                        SelectTable() 'Run Sub Only
                    End If
                End If
                fgTmp.Focus()
            End If
            GoTo PROC_EXIT
        End If
        ' Input validation runs before the button is hidden, so a failure leaves the form
        ' unchanged.
        If CheckInputData() = False Then
            GoTo PROC_EXIT
        End If

        cmdShowCheck.Visible = False
        DoEvents()

        '  點餐模式才檢查餐桌是否仍被選定, 如果選定 == 桌號 = 選餐桌
        If (gsTableService = "Y") Then
            If fmTblInfo.CheckTblStatus(msTblName, "C") = False Then GoTo PROC_EXIT
            ' For LANRAREL with no member entered, a yes answer sets a fixed member number.
            If (gvCustApp = "LANRAREL" And lblVipNo.Text = "") Then
                lsMsg = "是否為家族卡?"
                If frmSure.ShowMsg(lsMsg, "", True) Then
                    lblVipNo.Text = "VIP888"
                End If
            End If
        End If

        Timer1.Enabled = False
        ' lvAmt keeps the amount from before CalcTotal, so the message can show the change. A
        ' total going from 500 to 450 reports -50.
        If msCalcPromo = "Y" Then
            Dim lbChgFG As Boolean
            Dim lvAmt As Decimal
            If fmPromo.CalcPromo(fgTmp, lbChgFG, lblVipNo.Text) = True Then
                fgTmp.Row = fgTmp.Rows - 1
                lvAmt = lblOrderAmt.Tag
                lsMsg = _T("原消費額", "") & ": " & lblOrderAmt.Text
                WriteLog("CalcPromo_ShowCheck:" & lblOrderAmt.Tag)
                CalcTotal() 'Summary 後再計算考慮分類打折的商品金額
                If lbChgFG = True And lblOrderAmt.Tag - lvAmt <> 0 Then
                    WriteLog("CalcPromo => " & lblOrderAmt.Tag)
                    lsMsg = lsMsg & vbCrLf & _T("促銷折價", "") & ": " & lblOrderAmt.Tag - lvAmt
                    lsMsg = lsMsg & vbCrLf & _T("優惠金額", "") & ": " & lblOrderAmt.Text
                    frmMsg.ShowMsg(lsMsg, "", False)
                End If
            End If
        End If

        If gvCustApp = "DRADAVEX" Then
            Call HIQbm_DiscountItemCheck()
            Dim liRow As Integer
            Dim liChkAmt As String
            Dim lsChkDscp As String
            Dim lsChkTaxID As String
            For liRow = 1 To fgTmp.Rows - 1
                '沖正票券品項
                If fgTmp.Item(liRow, 8) = "800" And fgTmp.Item(liRow, 3) > 0 And fgTmp.Item(liRow, 4) < 0 Then
                    vSQL = "UPDATE ORDERI set Remark = '重新計算'"
                    vSQL = vSQL & ",Qty=0"
                    vSQL = vSQL & ",Amt=0"
                    vSQL = vSQL & " WHERE RNO =" & QuotStr(fgTmp.Item(liRow, FGTMP_RNo), False)
                    '沒開帳單才刪除
                    vSQL = vSQL & " AND OPDate is NULL"
                    goFC.Execute(vSQL, 0)
                    fgTmp.Item(liRow, 3) = 0
                    fgTmp.Item(liRow, 4) = 0
                    fgTmp.Item(liRow, FGTMP_ItemNote) = "操作取消"
                    CalcTotal()
                    If SaveNewOrder(gOPDate, miTblSeq, "", "") = False Then
                        lsMsg = _T("沖正票券完成, 但是更新點單資料錯誤", "")
                        frmMsg.ShowMsg(lsMsg, "", False)
                        Call WriteAPLog(App.EXEName, "沖正票券完成但是更新清單錯誤", "SaveNewOrder Error", Nothing)
                        GoTo PROC_EXIT
                    End If
                End If
            Next
            '計算折扣優惠票卷
            If HIQbm_TotalDiscountCoupon(lsChkDscp, liChkAmt, lsChkTaxID) Then
                Dim tmp As OrderItem
                tmp.ItemName = lsChkDscp & "折扣金額"
                tmp.Price = liChkAmt
                tmp.PriceType = "H"
                tmp.ItemNote = lsChkTaxID
                tmp.TypeNo = "800"
                tmp.Amt = liChkAmt
                tmp.ItemType = "NS"
                tmp.Qty = 1
                AddFgTmp(tmp, 0)
                fgTmp.Row = fgTmp.Rows - 1
                CalcTotal()
                If gsTableService = "Y" Then
                    If SaveNewOrder(gOPDate, miTblSeq, "", "") = False Then
                        lsMsg = _T("點單資料錯誤", "")
                        frmMsg.ShowMsg(lsMsg, "", False)
                        GoTo PROC_EXIT
                    Else
                        CalcForCheck("")
                    End If
                End If

            End If
        End If
        If mbCalcMinAmt Then
            CheckMinAmt()
        End If
        Dim rs As FitsRS
        ' In table service the order is saved before CalcForCheck, so the recalculation and the
        ' OCHECK comparison below work on stored data.
        If gsTableService = "Y" Then
            If SaveNewOrder(gOPDate, miTblSeq, "", "") = False Then
                lsMsg = _T("點單資料錯誤", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo PROC_EXIT
            End If
            If CalcForCheck("") = False Then GoTo PROC_EXIT
            Dim lvAmt, lvService, lvDiscount, lvTax, lvFeedBackAmt As Decimal
            Dim lsUpdDate, lsChkFileDate As String
            ' cmdCheck.Tag holds the number of a check already opened for this table; when it is
            ' empty, the stored values are not consulted.
            If cmdCheck.Tag <> "" Then
                vSQL = "Select * From OCHECK"
                vSQL = vSQL & " WHERE CheckNo = " & QuotStr(cmdCheck.Tag, False)
                rs = goFC.Execute(vSQL, 0)
                If Not rs.EOF Then
                    lvAmt = rs("OrderAmt")
                    lvService = rs("Service")
                    lvDiscount = rs("Discount")
                    lvTax = rs("Tax")
                    lvFeedBackAmt = rs("CheckAmt")
                    lsUpdDate = rs("UpdDate") & ""
                    ' UpdDate is preferred as the check's last change time, with FileDate as
                    ' fallback when it is empty.
                    If lsUpdDate <> "" Then
                        lsChkFileDate = lsUpdDate
                    Else
                        lsChkFileDate = rs("FileDate") & ""
                    End If
                    ' A changed order amount is only logged. When just service or discount differ
                    ' and no order rows are newer than the check, the stored values replace the
                    ' calculated ones.
                    If lvAmt <> lblOrderAmt.Tag Then
                        '處理中單主檔已開立, 又進來續點新單情況
                        WriteLog("Order Changed:" & lblOrderAmt.Tag & "=>" & lvAmt)
                    ElseIf lvService <> lblService.Tag Or lvDiscount <> lblDiscount.Tag Then
                        If IsOCheckDataOK(lsChkFileDate, cmdCheck.Tag) = True Then
                            lblDiscount.Tag = lvDiscount
                            lblDiscount.Text = Format(lvDiscount, gAmtFmt)
                            cmdDiscount.Tag = rs("Remark")
                            lblService.Tag = lvService
                            lblService.Text = Format(lvService, gAmtFmt)
                        End If
                    End If
                End If
            End If
        Else
            If CalcForCheck("") = False Then
                GoTo PROC_EXIT
            End If
        End If

        ' The final check amount is computed only after promotions, coupons and discounts are
        ' settled.
        CalcCheckAmt()
        Select Case gvCDType
            Case "SCREENFS"
                ' The file at this path is written before the customer display shows the total.
                WriteText("S", "C:\Image\POS.ON", Nothing)

                Dim lsLine1, lsLine2, lsLine3 As String
                lsLine1 = ""
                lsLine2 = ""
                lsLine3 = ""
                lsLine1 = _T("合計", "") & ":" & lblCheckAmt.Text
                lsLine2 = ""
                lsLine3 = _T("Thank_U", "")
                fmCustDispFS.ShowForm(lsLine1, lsLine2, lsLine3)
        End Select
        pnlCheck.Visible = True
        pnlCheck.BringToFront()
        fgTmp.Focus()

PROC_EXIT:
        On Error Resume Next
        cmdShowCheck.Visible = True
        Exit Sub
PROC_ERR:
        ErrorProc(gPOSID & "_cmdShowCheck_Click")
        Resume PROC_EXIT
    End Sub
    ''' <summary>
    ''' Returns True only when the newest unbilled ORDERI row for the check is not later than
    ''' pvCheckLastUpdate. If the check was updated at 10:00 and a row is dated 10:05, the result is
    ''' False. When no such rows exist the maximum is empty and the result is True; an EOF result
    ''' gives False.
    ''' </summary>
    Private Function IsOCheckDataOK(ByVal pvCheckLastUpdate As String, ByVal pvCheckNo As String) As Boolean
        On Error GoTo PROC_ERR

        Dim lvTmp
        IsOCheckDataOK = False
        vSQL = "SELECT max(FileDate) as filedate  From ORDERI "
        '未開帳單才算增減筆數, 未開時OPDate: null
        vSQL = vSQL & " WHERE OPDate is NULL"
        vSQL = vSQL & "   AND RefCheckNo = " & QuotStr(pvCheckNo, False)
        Dim rs As FitsRS = goFC.Execute(vSQL, 0)
        If rs.EOF Then
        Else
            lvTmp = rs("FileDate") & ""
            If lvTmp <> "" AndAlso CVDate(lvTmp) > CVDate(pvCheckLastUpdate) Then
                Exit Function
            End If
            IsOCheckDataOK = True
        End If

PROC_EXIT:
        On Error Resume Next
        Exit Function
PROC_ERR:
        ErrorProc(gPOSID & "_fmAP03_IsOCheckDataOK")
        Resume PROC_EXIT
    End Function


End Class
