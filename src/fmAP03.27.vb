' Handles the end of an order on a point-of-sale form: settling it, resetting the form for the
' next one, and raising an item's quantity. The cash-checkout handler and SetPayTypeCheck both
' disable the form and Timer1, and can update the fullscreen customer display and write the
' C:\Image\POS.ON flag file. They then call SaveOrderCheck, and only when it succeeds do they call
' ClearWorkData, which resets totals, tags, table, guest and member data and turns Timer1 back on.
' cmdQtyAdd_Click updates one grid row, lets AdjustS2Qty carry the new quantity to the attached
' rows below it, then recalculates totals.
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' lsStep records how far the reset has got, so an error is reported with a label such as
    ''' "&lt;POSID&gt;_ClearWorkData.02". If a step fails, control jumps past the end, and Timer1
    ''' stays disabled.
    ''' </summary>
    Private Sub ClearWorkData()
        On Error GoTo ErrPtr

        Dim lsMsg As String = ""
        Dim lsCashAmt As String = ""
        Dim lsStep As String = ""

        mbInvVoidMode = False

        pnlMenuNote.Tag = ""
        pnlPayItem.Tag = ""
        lsStep = ".00"

        lblTax.Visible = False
        cmdTax.Visible = False

        '清除[暫結]和[記數]
        cmdCheck.Tag = ""

        mdCCardPayAmt = 0
        mdCUP_PayAmt = 0
        mdLINEPayAmt = 0
        mvPO_PICK = ""
        fvPO_UBNo = ""

        '清除桌號和客數
        cmdHold.Tag = ""
        fgTmp.Tag = 0
        fgTmp.Rows = 1
        cmdTbl.Text = _T("桌號")
        cmdTbl.Tag = ""

        cmdCustTotal.Text = _T("客數")
        cmdCustTotal.Tag = 0
        mvCustCount01 = 0
        mvCustCount02 = 0
        mvCustCount03 = 0
        mvCustCount04 = 0
        mvTblEnterTime = ""

        lblVipNo.Text = ""
        lblVipNo.Tag = 0
        cmdVipNo.Tag = 0
        msOrderHSendTime = ""

        lblInvBNo.Text = ""

        lblSubTotal.Text = ""
        lblOrderAmt.Text = ""
        lblService.Text = ""
        lblTax.Text = ""
        lblDiscount.Text = ""
        lblCheckAmt.Text = ""
        lblCashAmt.Text = ""

        lblPayAmt1.Text = ""    '第一付款方式金額
        lblPayAmt2.Text = ""    '第二付款方式金額
        lblPayAmt3.Text = ""    '第三付款方式金額
        lblPayAmt4.Text = ""    '第四付款方式金額
        lblPayAmt5.Text = ""    '第五付款方式金額
        lblPayAmt6.Text = ""    '第6付款方式金額
        lblPayAmt7.Text = ""    '第7付款方式金額
        lblPayAmt8.Text = ""    '第8付款方式金額
        lblPayExt.Tag = ""
        lblPayExt.Text = "" '付款方式(包括實收和找零)
        cmdDiscount.Tag = ""
        cmdOrder.Tag = 0

        For i As Integer = 0 To mPayList.Count - 1
            mPayList(i).Paid = False
        Next
        lblOrderAmt.Tag = 0
        lblSubTotal.Tag = 0
        lblService.Tag = 0
        lblTax.Tag = 0
        lblDiscount.Tag = 0
        lblCheckAmt.Tag = 0
        lblCashAmt.Tag = 0
        lblPayAmt1.Tag = 0  '第一付款方式金額
        lblPayAmt2.Tag = 0  '第二付款方式金額
        lblPayAmt3.Tag = 0  '第三付款方式金額
        lblPayAmt4.Tag = 0  '第四付款方式金額
        lblPayAmt5.Tag = 0  '第五付款方式金額
        lblPayAmt6.Tag = 0  '第6付款方式金額
        lblPayAmt7.Tag = 0  '第7付款方式金額
        lblPayAmt8.Tag = 0  '第8付款方式金額

        msTblName = ""
        msAreaNo = ""
        msTblNo = ""
        miTblSeq = 0
        mvLogRno = 0

        lsStep = ".01"

        mvTblGroup = ""
        ' A default table is applied only when both its number and name are set. The form then
        ' comes back ready for that table instead of showing the blank "桌號" caption.
        If mvDefTblNo <> "" And mvDefTblName <> "" Then
            msTblNo = Val(mvDefTblNo)
            msAreaNo = mvDefAreaNo
            msTblName = mvDefTblName
            cmdTbl.Text = msTblName
            mvTblGroup = SetTblGroup(msTblName, msAreaNo)
        End If

        ' Each print checkbox is reset only when its printer is configured. A value of "Y" in the
        ' matching OFF setting starts it unchecked, and any other value starts it checked.
        If msBillPrinter <> "" Then
            If mvPrintCheckOFF = "Y" Then
                chkPrintCheck.Checked = False
            Else
                chkPrintCheck.Checked = True
            End If
        End If

        If msOrderPrinter <> "" Then
            If mvPrintOrderOFF = "Y" Then
                chkPrintOrder.Checked = False
            Else
                chkPrintOrder.Checked = True
            End If
        End If
        cmdKPDelay.Tag = ""

        If msLabelPrinter <> "" Then
            If mvPrintLabelOFF = "Y" Then
                chkPrintLabel.Checked = False
            Else
                chkPrintLabel.Checked = True
            End If
        End If

        chkNoPrintKB.Checked = False

        If mvPrintInvoice = "Y" Then
            chkPrintInv.Checked = True
        Else
            chkPrintInv.Checked = False
        End If

        lsStep = ".02"

        '是否出現金額警語
        If gvCalcCashDrawerAmt <> "" And ValFS(gvCalcCashDrawerAmt) > 0 Then
            vSQL = "Select Sum(CashAmt) as SumAmt From OCheck "
            vSQL = vSQL & "  Where ( OPdate is null or OPDate = " & goFC.QuotDate(gOPDate) & " )"
            vSQL = vSQL & "  and shiftid = '' "
            vSQL = vSQL & "  and POSID = " & QuotStr(gPOSID)

            Dim RS As FitsRS = goFC.Execute(vSQL, 0)
            If Not RS.EOF Then
                lsCashAmt = ValFS(RS("SumAmt") & "")
                If ValFS(lsCashAmt) > ValFS(gvCalcCashDrawerAmt) Then
                    lsMsg = _T("當班收銀金額") & ": " & lsCashAmt
                    lsMsg = lsMsg & vbCrLf & "(" & _T("已超過檢查金額") & ":" & gvCalcCashDrawerAmt & ")"
                    frmMsg.ShowMsg(lsMsg)
                End If
            End If
        End If

        lsStep = ".03"

        Select Case gvCDType
            Case "SCREEN"
                fmCustDisp.ClearForm()
        End Select

        ' The invoice form fields are cleared only when invoice printing is on. Which form is
        ' cleared depends on gvInvE: fmInvE, including its carrier and donation codes, when it is
        ' "Y", otherwise fmInvSet.
        If mvPrintInvoice = "Y" Then
            If gvInvE = "Y" Then
                lsStep = ".04"
                fmInvE.txtCarrierCode.Text = ""
                fmInvE.mvCarrierType = ""
                fmInvE.txtLoveCode.Text = ""
                fmInvE.txtInvAmt.Text = ""
            Else
                fmInvSet.txtInvAmt.Text = ""
            End If
        End If

        lsStep = ".05"

        lblMsg.Text = ""
        ' Timer1 is turned back on only here. The checkout routines turn it off and rely on this
        ' reset after a successful save.
        Timer1.Enabled = True

ErrExit:
        On Error Resume Next
        Exit Sub

ErrPtr:
        ErrorProc(gPOSID & "_" & "ClearWorkData" & lsStep)
        Resume ErrExit
    End Sub

    ''' <summary>
    ''' Deletes the C:\Image\POS.RUN flag file. On Error Resume Next means a failed delete is
    ''' ignored silently.
    ''' </summary>
    Private Sub ClearPOSRUNfile()
        On Error Resume Next

        WriteLog("ClearPOSRUNfile")

        If FileExists("C:\Image\POS.RUN") Then
            System.IO.File.Delete("C:\Image\POS.RUN")
        End If
    End Sub

    ''' <summary>
    ''' Deletes the C:\Image\POS.ON flag file, which the checkout routines write with "S" in
    ''' SCREENFS mode. Errors are ignored.
    ''' </summary>
    Private Sub ClearPOSONfile()
        On Error Resume Next

        If FileExists("C:\Image\POS.ON") Then
            System.IO.File.Delete("C:\Image\POS.ON")
        End If
    End Sub

    Private Sub cmdCashCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCashCheck.Click
        Dim ldTotalAmt As Decimal '應付金額
        Dim liCustCount As Integer
        Dim ldCheckAmt As Decimal '發票金額

        On Error GoTo ErrPtr

        ' The button stays hidden until ErrExit restores it, so a second click cannot start
        ' another checkout while one is running.
        cmdCashCheck.Visible = False

        If CheckInputData() = False Then
            GoTo ErrExit
        End If

        Timer1.Enabled = False
        Me.Enabled = False

        WriteLog("CashCheck_Start")

        '計算低消
        If mbCalcMinAmt Then
            CheckMinAmt()
        End If

        If msCalcPromo = "Y" Then
            Dim lsMsg As String
            Dim Amt1 As Decimal
            Dim lbCalcPromo As Boolean

            ' Keeps the order amount from before the promotion, then recalculates. The difference
            ' is shown only when CalcPromo reports a promotion and the amount changed. For
            ' example, 500 becoming 450 reports a discount of -50.
            If fmPromo.CalcPromo(fgTmp, lbCalcPromo, lblVipNo.Text) = True Then
                Amt1 = lblOrderAmt.Tag
                WriteLog("CalcPromo_CashCheck")
                lsMsg = _T("原消費額") & ": " & lblOrderAmt.Text

                CalcTotal()
                If lbCalcPromo And lblOrderAmt.Tag - Amt1 <> 0 Then
                    lsMsg = lsMsg & vbCrLf & _T("促銷折價") & ": " & lblOrderAmt.Tag - Amt1
                    lsMsg = lsMsg & vbCrLf & _T("優惠金額") & ": " & lblOrderAmt.Text
                    frmMsg.ShowMsg(lsMsg)
                End If
            End If
        End If

        If CheckOrderData(ldTotalAmt, 0, 0, ldCheckAmt) = False Then
            GoTo ErrExit
        End If

        pnlCheck.Visible = True
        pnlCheck.BringToFront()
        DoEvents()

        liCustCount = 0
        ' liCustCount holds the member discount percentage here, not a guest count. It is taken
        ' from cmdVipNo.Tag when that is positive, otherwise from miVIPDiscount, and only when a
        ' member number is shown.
        If lblVipNo.Text <> "" Then
            If ValFS(cmdVipNo.Tag) > 0 Then
                liCustCount = Convert.ToInt32(ValFS(cmdVipNo.Tag))
            ElseIf miVIPDiscount > 0 Then
                liCustCount = miVIPDiscount
            End If
        End If

        If liCustCount > 0 Then
            Dim lsMsg As String

            CalcAutoDiscount(liCustCount)
            CalcCheckAmt()

            lsMsg = "本次消費: " & lblOrderAmt.Text

            lsMsg = lsMsg & vbCrLf & vbCrLf & _T("會員折扣率:") & liCustCount & "%"
            lsMsg = lsMsg & vbCrLf & vbCrLf & _T("折扣金額為:") & lblDiscount.Text
            lsMsg = lsMsg & vbCrLf & vbCrLf & _T("應收金額為:") & lblCheckAmt.Text

            frmMsg.ShowMsg(lsMsg)
        Else
            CalcCheckAmt()
        End If

        ldCheckAmt = lblCheckAmt.Tag
        ' When the alert limit is positive and the amount due is above it, the cashier must
        ' confirm. Declining returns through ErrExit without saving. Timer1 then stays disabled
        ' because ClearWorkData is not reached.
        If mvCheckAlertAmt > 0 And ldCheckAmt > mvCheckAlertAmt Then
            Dim asMsg As String

            asMsg = _T("本張發票將開出超過") & mvCheckAlertAmt & _T("元金額")
            If frmSure.ShowMsg(asMsg) = False Then
                GoTo ErrExit
            End If
            WriteLog(gPOSID & ":" & asMsg)
        End If

        Select Case gvCDType
            Case "SCREENFS"
                WriteText("S", "C:\Image\POS.ON")

                Dim lsstr1 As String
                Dim lsstr2 As String
                Dim lsstr3 As String

                lsstr1 = ""
                lsstr2 = ""
                lsstr3 = ""

                lsstr1 = _T("合計") & ":" & lblCheckAmt.Text
                lsstr2 = ""
                lsstr3 = _T("Thank_U")
                fmCustDispFS.ShowForm(lsstr1, lsstr2, lsstr3)
        End Select

        ' The True, True, "" arguments settle the order immediately with no specific pay type.
        ' Only a successful save clears the work data and hides the customer display.
        If SaveOrderCheck(True, True, "") = True Then
            ClearWorkData()    '清除作業資料
            Select Case gvCDType
                Case "SCREENFS"
                    fmCustDispFS.HideForm()
            End Select
        End If

        ' With table service on, no new table is prompted. Otherwise SelectTable runs unless a
        ' default table name is configured.
        If gsTableService = "Y" Then
            GoTo ErrExit
        End If

        If mvDefTblName = "" Then
            SelectTable()
        End If

ErrExit:
        On Error Resume Next
        pnlCheck.SendToBack()
        cmdCashCheck.Visible = True
        Me.Enabled = True
        fgTmp.Focus()
        Exit Sub

ErrPtr:
        ErrorProc(gPOSID & "_" & "cmdCashCheck_Click")
        Resume ErrExit
    End Sub

    ''' <summary>
    ''' Settles the order with a given pay type and returns True only if SaveOrderCheck and the
    ''' reset both finish. An empty psPayType means pay now, and any other value saves with lbPayNow
    ''' False. None of the input, promotion, discount or alert checks of the cash button run here.
    ''' On failure Timer1 stays off and the form is re-enabled.
    ''' </summary>
    Public Function SetPayTypeCheck(ByVal psPayType As String) As Boolean
        On Error GoTo ErrPtr

        SetPayTypeCheck = False

        Timer1.Enabled = False
        Me.Enabled = False

        WriteLog("SetPayTypeCheck_Start:" & psPayType)

        Select Case gvCDType
            Case "SCREENFS"
                WriteText("S", "C:\Image\POS.ON")

                Dim lsstr1 As String
                Dim lsstr2 As String
                Dim lsstr3 As String

                lsstr1 = ""
                lsstr2 = ""
                lsstr3 = ""

                lsstr1 = _T("合計") & ":" & lblCheckAmt.Text
                lsstr2 = ""
                lsstr3 = _T("Thank_U")
                fmCustDispFS.ShowForm(lsstr1, lsstr2, lsstr3)
        End Select


        Dim lbPayNow As Boolean

        If psPayType = "" Then
            lbPayNow = True
        Else
            lbPayNow = False
        End If

        If SaveOrderCheck(True, lbPayNow, psPayType) = False Then
            GoTo ErrExit
        End If

        ClearWorkData()    '清除作業資料
        Select Case gvCDType
            Case "SCREENFS"
                fmCustDispFS.HideForm()
        End Select
        SetPayTypeCheck = True

ErrExit:
        On Error Resume Next

        Me.Enabled = True
        fgTmp.Focus()
        Exit Function

ErrPtr:
        ErrorProc(gPOSID & "_" & "SetPayTypeCheck")
        Resume ErrExit
    End Function

    ''' <summary>
    ''' Copies a new main-item quantity to the attached rows directly below it. This applies only
    ''' when the current row is not the last, its column 7 code is S1, SN or TK, and the next row's
    ''' code is S2, S3, SX, A1 or IA. A positive quantity needs confirmation, and declining leaves
    ''' the attached rows unchanged.
    ''' </summary>
    Private Sub AdjustS2Qty(ByVal piS1Qty As Decimal)
        On Error GoTo ErrPtr

        Dim lsMsg As String = ""
        Dim liTmp As Integer
        Dim liPurQty As Decimal, iStepQty As Integer
        Dim lsData As String

        If fgTmp.Row <> fgTmp.Rows - 1 Then
            Select Case fgTmp(fgTmp.Row, 7)
                Case "S1", "SN", "TK"
                    Select Case fgTmp(fgTmp.Row + 1, 7)
                        Case "S2", "S3", "SX", "A1", "IA"

                            liPurQty = ValFS(piS1Qty)

                            If liPurQty > 0 Then
                                lsMsg = _T("是否一併調整附餐數量?")
                                If frmSure.ShowMsg(lsMsg) = False Then
                                    GoTo ErrExit
                                End If
                            End If

                            iStepQty = fgTmp.Row + 1
                            ' A quantity of zero removes the following rows while their code is
                            ' S2, SX, S3 or A1. RemoveItem shifts the rows up, so the index stays
                            ' fixed, and the loop stops at the first other code.
                            If liPurQty = 0 Then
                                '刪除附餐
                                Do Until iStepQty > (fgTmp.Rows - 1)
                                    Select Case fgTmp(iStepQty, 7)
                                        Case "S2", "SX", "S3", "A1"
                                            fgTmp.RemoveItem(iStepQty)
                                        Case Else
                                            Exit Do
                                    End Select
                                Loop
                            Else
                                '修改附餐數量為S1的數量
                                For liTmp = iStepQty To fgTmp.Rows - 1
                                    lsData = fgTmp(liTmp, 1) & "=>"
                                    lsData = lsData & fgTmp.RowData(liTmp) & "*"
                                    Select Case fgTmp(liTmp, 7)
                                        Case "S2", "SX", "S3", "A1"
                                            '[客數] 大於 1 才是 附套餐 (份數不等於售價)
                                            If ValFS(fgTmp.RowData(liTmp)) > 1 Then
                                                fgTmp(liTmp, 3) = liPurQty * ValFS(fgTmp.RowData(liTmp))
                                                fgTmp(liTmp, 4) = liPurQty * ValFS(fgTmp.RowData(liTmp)) * ValFS(fgTmp(liTmp, 5))
                                            Else
                                                fgTmp(liTmp, 3) = liPurQty
                                                fgTmp(liTmp, 4) = liPurQty * ValFS(fgTmp(liTmp, 5))
                                            End If
                                        Case Else
                                            Exit For
                                    End Select
                                Next
                            End If
                    End Select
            End Select
        End If

ErrExit:
        On Error Resume Next
        Exit Sub

ErrPtr:
        ErrorProc(gPOSID & "_" & "AdjustS2Qty")
        Resume ErrExit
    End Sub

    Private Sub cmdQtyAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQtyAdd.Click
        Dim liNow As Integer
        Dim ldAmt, ldPrice, ldQty As Decimal
        Dim lsTmp As String
        Dim lsSendItem As String '是否已傳送至廚房

        On Error GoTo ErrPtr

        ' Row 0 is the grid header, so nothing happens when no item row is selected.
        If fgTmp.Row < 1 Then
            GoTo ErrExit
        End If

        liNow = fgTmp.Row

        ' With table service on, CheckSendItem must approve the row. A row that CheckLockItem
        ' reports as locked is never changed.
        If gsTableService = "Y" Then
            If CheckSendItem(liNow) = False Then
                GoTo ErrExit
            End If
        End If

        If CheckLockItem(liNow) = True Then
            GoTo ErrExit
        End If

        lsTmp = fgTmp(liNow, 3)
        ldQty = Val(lsTmp)
        ldPrice = fgTmp(liNow, 5)
        ldQty = ldQty + 1
        lsSendItem = UCase(fgTmp(liNow, FGTMP_DelMark))
        ldAmt = fgTmp(liNow, 4)

        ' A priced row whose amount is already zero keeps a zero amount, so a free item stays
        ' free. Otherwise the amount is quantity times price. Under the "#,##0" format it is
        ' rounded half up, so 3 × 12.5 = 37.5 becomes 38.
        If ldPrice <> 0 And ldAmt = 0 Then
            ldAmt = 0
        Else
            ldAmt = ldQty * ldPrice
            If gAmtFmt = "#,##0" Then
                ldAmt = Int(ldAmt + 0.5)
            End If
        End If

        ' The row is updated before AdjustS2Qty asks its question. Declining that prompt still
        ' keeps the new quantity on this row.
        fgTmp(liNow, 3) = ldQty
        fgTmp(liNow, 4) = ldAmt

        AdjustS2Qty(ldQty)

        CalcTotal()

ErrExit:
        On Error Resume Next
        Exit Sub

ErrPtr:
        ErrorProc(gPOSID & "_" & "cmdQtyAdd_Click")
        Resume ErrExit
    End Sub

End Class
