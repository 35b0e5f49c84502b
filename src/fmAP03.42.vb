' Order-entry and payment helpers for the POS form. getMenuItem reads one menu item and its type
' into an OrderItem, checks whether it can be sold, and prompts for an open price or a quantity.
' ProcExtPayment sends one payment to a terminal, a barcode wallet or the stored-value path
' (DoSVCPay, then DoSVCCard). When the card reader cannot be reached, ProcessQCardErr records the
' transaction by hand. The form-level mvLogRno is set only while it is 0, so it keeps the card-log
' record number of the first successful payment. Each routine reports errors through ErrorProc
' with gPOSID plus its own name, and returns False on every early exit.
Option Explicit On

Imports ADODB
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Media

Imports C1.Win.C1FlexGrid.Classic


Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

#Region "1.Recall from Tmp"

    ''' <summary>
    ''' Fills puItem from MENUITEM joined with MENUTYPE on TypeNo and returns True only when the
    ''' item may be ordered. puItem can already be partly filled when the function returns False,
    ''' because the checks run after the copy.
    ''' </summary>
    Private Function getMenuItem(piTypeNo As Integer, psItemName As String, ByRef puItem As OrderItem) As Boolean
        Dim I As Integer, Rs As FitsRS, OTime As String, sOpenCode As String
        Dim vMsg As String = "", sZero As String = ""
        On Error GoTo ErrHand

        ' Set to False first, so every Exit Function and the ErrHand path return False.
        getMenuItem = False
        FitsDB.goFC.SQL = "SELECT t.TypeName, t.Price1Cap,t.Price2Cap,t.Price3Cap, t.Discount, i.* " & _
                      " From MENUITEM i LEFT JOIN MENUTYPE t On  i.TypeNo = t.TypeNo " & _
                      " WHERE i.TypeNo = " & piTypeNo & " and i.Itemname = " & QuotStr(psItemName, False)
        Rs = FitsDB.goFC.Execute("", 0)
        ' No row means the item is no longer in the table, so the SQL is logged and the operator
        ' is told to leave POS checkout and enter again.
        If Rs.EOF Then
            vMsg = _T("本品項已經被刪除了,請跳出POS收銀作業,重新進入!", "")
            WriteLog("getMenuItem Fail:" & FitsDB.goFC.SQL)
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If
        OTime = Rs.Item("AvailTime")
        sOpenCode = UCase(Rs.Item("OpenCode"))
        I = Val(Rs.Item("Discount"))
        puItem.ItemName = Rs.Item("ItemName")
        puItem.TypeNo = Rs.Item("TypeNo")
        puItem.Remark = Rs.Item("Remark")
        puItem.ItemCode = Rs.Item("ItemCode")
        puItem.CtrlFlag = Rs.Item("CtrlFlag")
        puItem.KPType = Rs.Item("KPtype")
        puItem.ItemType = Rs.Item("ItemType")
        puItem.Price1 = Rs.Item("Price1")
        puItem.Price2 = Rs.Item("Price2")
        puItem.Price3 = Rs.Item("Price3")
        puItem.Price1Cap = Rs.Item("Price1Cap")
        puItem.Price2Cap = Rs.Item("Price2Cap")
        puItem.Price3Cap = Rs.Item("Price3Cap")
        ' Defaults before any prompt: price level 1, its caption, quantity 1, and no delete mark.
        puItem.DelMark = ""
        puItem.Price = puItem.Price1
        puItem.PriceCap = puItem.Price1Cap
        puItem.PriceType = "1"
        puItem.Qty = 1
        puItem.AvailQty = ValFS(Rs!AvailQty)
        ' Only items with an AvailTime go through OrderTimeCheck. A failure returns False without
        ' a message here.
        If OTime <> "" Then
            If OrderTimeCheck(OTime) = False Then
                Exit Function
            End If
        End If
        ' A KPType that starts with "-" marks an item withdrawn from sale.
        If Mid$(puItem.KPType, 1, 1) = "-" Then
            vMsg = _T("本品項已暫停出售...", "")
            Call frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If
        puItem.Amt = puItem.Price
        ' OpenCode "Y" makes this an open-price item. The typed price replaces Price1, PriceType
        ' becomes "N", and cancelling the keypad rejects the item.
        If sOpenCode = "Y" Then
            '請營業員輸入價格
            If frmNumKey.ShowInput(sZero, _T("請輸入價格", ""), "") = False Then
                Exit Function
            End If
            ' The typed value keeps the sign of the stored price. With Price1 = -10 and "50"
            ' typed, Price becomes -50.
            If puItem.Price < 0 Then
                puItem.Price = Val(sZero) * -1
            Else
                puItem.Price = Val(sZero)
            End If
            puItem.Amt = puItem.Price
            puItem.PriceType = "N"
            puItem.PriceCap = _T("時價", "")
        End If
        ' Only the first two characters of CtrlFlag are used. "QQ" asks for a quantity. "P+",
        ' "P-", "BR" and any other prefix do nothing and go on to return True.
        Select Case LeftFS(puItem.CtrlFlag, 2)
            Case "QQ"
                If frmNumKey.ShowInput(sZero, "", "") Then
                    ' A cancelled keypad or a quantity of 0 or less keeps Qty 1 and Amt = Price.
                    If Val(sZero) > 0 Then
                        puItem.Qty = Val(sZero)
                        puItem.Amt = puItem.Qty * puItem.Price
                        ' Adding 0.5 before Int rounds positive amounts half up. Qty 3 at Price
                        ' 12.5 gives 37.5, then Int(38.0) = 38.
                        puItem.Amt = Int(puItem.Amt + 0.5)
                    End If
                End If

            Case "P+"
            Case "P-"
            Case "BR"


        End Select
        getMenuItem = True

        Exit Function
ErrHand:
        Call ErrorProc(gPOSID & "_getMenuItem")
        Exit Function
        Resume Next
    End Function

#End Region

    ''' <summary>
    ''' Shows "*" while pnlCheck is visible and clears the label otherwise.
    ''' </summary>
    Private Sub lblMsg_Click(sender As System.Object, e As System.EventArgs) Handles lblMsg.Click
        If pnlCheck.Visible = True Then
            lblMsg.Text = "*"
        Else
            lblMsg.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens fmOrderList3 to recall an order. Only when vRecall comes back True is the grid cut to
    ''' its first row and the total recalculated.
    ''' </summary>
    Private Sub fgTmp_DoubleClick(sender As Object, e As System.EventArgs) Handles fgTmp.DoubleClick
        Dim vRecall As Boolean
        On Error GoTo ErrHand
        ' Leaves without doing anything when CheckIDE returns False.
        If CheckIDE() = False Then Exit Sub
        vRecall = False
        fmOrderList3.ShowForm(vRecall)
        If vRecall Then
            fgTmp.Rows = 1
            Call CalcTotal()
        End If
        Exit Sub
ErrHand:
        Call ErrorProc(gPOSID & "_fgTmp_DoubleClick")
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Clears the member number and resets the Tag of both lblVipNo and cmdVipNo to 0.
    ''' </summary>
    Private Sub lblVipNo_DoubleClick(sender As Object, e As System.EventArgs) Handles lblVipNo.DoubleClick
        On Error GoTo ErrHand
        lblVipNo.Text = ""
        lblVipNo.Tag = 0
        cmdVipNo.Tag = 0
        Exit Sub
ErrHand:
        Call ErrorProc(gPOSID & "_lblVipNo_DoubleClick")
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Charges one external payment. A pay type that matches no case, or a wallet or e-ticket type
    ''' whose msEDC_TYPE is not "聯信電票", returns True without contacting any terminal; 悠遊卡
    ''' then goes to the EasyCard reader's program when its port is set.
    ''' </summary>
    Private Function ProcExtPayment(psPayTypeDscp As String, pdPayAmt As Decimal) As Boolean
        Dim vStr As String, vAnswer As String = ""
        Dim vEDCData_EXT As fmEDC.UDT_EDCData_EXT, vEDCData_EXT_U As fmEDC.UDT_EDCData_EXT, vEDCData_EXT_Y As fmEDC.UDT_EDCData_EXT
        Dim vEDCData_EXT_A As fmEDC.UDT_EDCData_EXT, vCTK As UDT_CTK, vLPay As UDT_CTK
        On Error GoTo ErrHand
        ProcExtPayment = False
        ' Every request is logged as description and amount, for example "LINEPAY:150", before any
        ' device is contacted.
        vStr = psPayTypeDscp & ":" & pdPayAmt
        WriteLog(vStr)

        Select Case psPayTypeDscp
            Case "儲值抵扣", "點數抵扣"
                ' Stored-value and point payments go through DoSVCPay only when gvSVCTYPE is set.
                ' Otherwise they return True at once.
                If gvSVCTYPE <> "" Then
                    If DoSVCPay(0, psPayTypeDscp, pdPayAmt) = False Then Exit Function
                End If

            Case "APAY", "GPAY", "SPAY"
                Select Case msEDC_TYPE
                    Case "聯信電票"
                        If fmEDC.ProcEDC_EXT(msEDC_TYPE, fmEDC.EXT_TxnType.CreditCard, pdPayAmt, vEDCData_EXT) Then
                            ' mvLogRno is only filled while it is 0, so a split payment keeps the
                            ' first card-log record number.
                            If mvLogRno = 0 Then
                                mvLogRno = ValFS(vEDCData_EXT.VCardLog_RNo)
                            End If
                        Else
                            vStr = "交易失敗. 錯誤訊息" & vEDCData_EXT.ErrorMsg
                            frmMsg.ShowMsg(vStr, "", False)
                            Exit Function
                        End If

                End Select
            Case "悠遊卡", "悠遊卡E"
                Select Case msEDC_TYPE
                    Case "聯信電票"
                        If fmEDC.ProcEDC_EXT(msEDC_TYPE, fmEDC.EXT_TxnType.Ticket_U, pdPayAmt, vEDCData_EXT_U) Then
                            If mvLogRno = 0 Then
                                mvLogRno = ValFS(vEDCData_EXT_U.VCardLog_RNo)
                            End If
                            ' Runs only when invoices are enabled (gvInvE not empty) and the card
                            ' reports a carrier code ("1").
                            If gvInvE <> "" And vEDCData_EXT_U.HasCarrierCode = "1" Then
                                vStr = "是否開立發票或存入載具?"
                                ' When ShowMsg returns False, the carrier code and type read from
                                ' the card are copied into fmInvE and logged.
                                If frmSure.ShowMsg(vStr, "", True, "開立", "存入") = False Then
                                    fmInvE.txtCarrierCode.Text = vEDCData_EXT_U.CarrierCode
                                    fmInvE.mvCarrierType = vEDCData_EXT_U.CarrierType
                                    WriteLog("INVE_CARRIER_ID:" & fmInvE.txtCarrierCode.Text & "/" & fmInvE.mvCarrierType)
                                End If
                            End If
                        Else
                            vStr = "交易失敗. 錯誤訊息:" & vEDCData_EXT_U.ErrorMsg
                            frmMsg.ShowMsg(vStr, "", False)
                            Exit Function
                        End If
                    Case Else
                        ' The EasyCard reader's own program (fmUCardPay3), once its port is set.
                        If GetSetting("BK3", "SYS", "UCardPort", "") <> "" Then
                            ' The amount is formatted with no decimals. fmUCardPay3 is hidden on
                            ' both failure and success.
                            If fmUCardPay3.ShowDeduct(FormatFS(pdPayAmt, "0"), vAnswer) = False Then
                                fmUCardPay3.Hide()
                                Exit Function
                            End If
                            fmUCardPay3.Hide()
                        End If

                End Select

            Case "一卡通E"
                Select Case msEDC_TYPE
                    Case "聯信電票"
                        If fmEDC.ProcEDC_EXT(msEDC_TYPE, fmEDC.EXT_TxnType.Ticket_Y, pdPayAmt, vEDCData_EXT_Y) Then
                            If mvLogRno = 0 Then
                                mvLogRno = ValFS(vEDCData_EXT_Y.VCardLog_RNo)
                            End If
                            If gvInvE <> "" And vEDCData_EXT_Y.HasCarrierCode = "1" Then
                                vStr = "是否開立發票或存入載具?"
                                If frmSure.ShowMsg(vStr, "", True, "開立", "存入") = False Then
                                    fmInvE.txtCarrierCode.Text = vEDCData_EXT_Y.CarrierCode
                                    fmInvE.mvCarrierType = vEDCData_EXT_Y.CarrierType
                                    WriteLog("INVE_CARRIER_ID:" & fmInvE.txtCarrierCode.Text & "/" & fmInvE.mvCarrierType)
                                End If
                            End If
                        Else
                            vStr = "交易失敗. 錯誤訊息" & vEDCData_EXT_Y.ErrorMsg
                            frmMsg.ShowMsg(vStr, "", False)
                            Exit Function
                        End If

                End Select

            Case "愛金卡E"
                Select Case msEDC_TYPE
                    Case "聯信電票"
                        If fmEDC.ProcEDC_EXT(msEDC_TYPE, fmEDC.EXT_TxnType.Ticket_A, pdPayAmt, vEDCData_EXT_A) Then
                            If mvLogRno = 0 Then
                                mvLogRno = ValFS(vEDCData_EXT_A.VCardLog_RNo)
                            End If
                            If gvInvE <> "" And vEDCData_EXT_A.HasCarrierCode = "1" Then
                                vStr = "是否開立發票或存入載具?"
                                If frmSure.ShowMsg(vStr, "", True, "開立", "存入") = False Then
                                    fmInvE.txtCarrierCode.Text = vEDCData_EXT_A.CarrierCode
                                    fmInvE.mvCarrierType = vEDCData_EXT_A.CarrierType
                                    WriteLog("INVE_CARRIER_ID:" & fmInvE.txtCarrierCode.Text & "/" & fmInvE.mvCarrierType)
                                End If
                            End If
                        Else
                            vStr = "交易失敗. 錯誤訊息" & vEDCData_EXT_A.ErrorMsg
                            frmMsg.ShowMsg(vStr, "", False)
                            Exit Function
                        End If

                End Select

            ' This case has no steps, so it returns True straight away.
            Case "街口支付"

            ' "LINECK" and "創科支付" both go through ProcCTK with TKAPID "CKLP" after a barcode is
            ' scanned or typed. A cancelled or blank barcode stops the payment.
            Case "LINECK", "創科支付"
                Dim sLineCK As String
                vAnswer = ""
                If frmANumKey.ShowInput2(vAnswer, "請輸入LINEPAY付款條碼", "") = False Then Exit Function

                If Trim(vAnswer) = "" Then
                    vStr = "付款條碼讀取錯誤"
                    frmMsg.ShowMsg(vStr, "", False)
                    Exit Function
                End If
                sLineCK = ""
                ' The third request field is "Y" only for LINECK. Amount 150 and barcode B give
                ' "150,B,Y" for LINECK and "150,B," for 創科支付.
                If psPayTypeDscp = "LINECK" Then
                    sLineCK = "Y"
                End If
                With vCTK
                    .TKAPID = "CKLP"
                    .TxnType = "PAYMENT"
                    .LINE_PayInfo = ""
                    .CTK_Request = pdPayAmt & "," & vAnswer & "," & sLineCK
                    .TxnAmt = pdPayAmt
                    .TKNo = vAnswer
                End With
                If ProcCTK(vCTK, False) = False Then
                    vStr = "Error:" & vCTK.ErrorMsg
                    frmMsg.ShowMsg(vStr, "", False)
                    Exit Function
                End If
                ' Both the stored and the returned record numbers are logged before the rule that
                ' keeps the first one is applied.
                WriteLog("mvLogRNo:" & mvLogRno & ", VCardLog_RNo:" & vCTK.VCardLog_RNo)
                If mvLogRno = 0 Then
                    mvLogRno = ValFS(vCTK.VCardLog_RNo)
                End If
            Case "LINEPAY"
                vAnswer = ""
                If frmANumKey.ShowInput2(vAnswer, "請輸入LINEPAY付款條碼", "") = False Then Exit Function

                If Trim(vAnswer) = "" Then
                    vStr = "付款條碼讀取錯誤"
                    frmMsg.ShowMsg(vStr, "", False)
                    Exit Function
                End If
                With vLPay
                    .TKAPID = "LPAY"
                    .TxnType = "PAYMENT"
                    ' The request is built as a fixed description, the amount and the barcode,
                    ' joined by commas.
                    .CTK_Request = "餐飲費" & "," & pdPayAmt & "," & vAnswer
                    .TxnAmt = pdPayAmt
                    .TKNo = vAnswer
                End With
                If ProcCTK(vLPay, False) = False Then
                    vStr = "Error:" & vLPay.ErrorMsg
                    frmMsg.ShowMsg(vStr, "", False)
                    Exit Function
                End If
                WriteLog("mvLogRNo:" & mvLogRno & ", VCardLog_RNo:" & vLPay.VCardLog_RNo)
                If mvLogRno = 0 Then
                    mvLogRno = ValFS(vLPay.VCardLog_RNo)
                End If
                ' After a successful LINEPAY charge, the card number reported in LINE_CardNo is
                ' shown as the member number.
                lblVipNo.Text = vLPay.LINE_CardNo

        End Select

        ProcExtPayment = True
        Exit Function
ErrHand:
        Call ErrorProc(gPOSID & "_ProcExtPayment")
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Manual fallback used when the card reader does not respond. It asks for the card number and
    ''' a 12-digit lookup number, then writes a VCardLog row itself. It returns True even when that
    ''' insert fails; the failure is only logged.
    ''' </summary>
    Private Function ProcessQCardErr(pvTxnType As String, pvValue As Decimal, ByRef psCardNo As String) As Boolean
        Dim vStr As String = "", vQCard As Object = "", vRet As Object
        Dim vVCardLog As VCardLog
        Dim vRemark As String
        On Error GoTo ErrHand

        ProcessQCardErr = False

        vStr = "請輸入隨享卡卡號"
        vRet = frmANumKey.ShowInput2(vQCard, vStr, "")
        ' A cancelled keypad counts as an empty card number, and the function returns False.
        If vRet = False Then vQCard = ""
        If vQCard = "" Then Exit Function
        ' psCardNo is passed back here, so the caller gets the number even if the next prompt is
        ' cancelled.
        psCardNo = vQCard

        vStr = "請輸入調閱編號(12)碼"
        vRemark = "" : If frmANumKey.ShowInput2(vRemark, vStr, "") = False Then vRemark = ""
        ' The lookup number must not be empty, but its length is not checked.
        If vRemark = "" Then Exit Function
        lblVipNo.Text = vQCard
        vVCardLog = New VCardLog
        vVCardLog.CardNo = vQCard
        vVCardLog.TxnType = pvTxnType
        vVCardLog.POSID = gPOSID
        vVCardLog.RefCheckNo = gPOSID
        vVCardLog.Remark = vRemark
        ' Type "71" is logged as points with TxnAmt 0. Any other type, such as "81", is logged as
        ' an amount with TxnPoint 0.
        If pvTxnType = "71" Then
            vVCardLog.TxnPoint = pvValue
            vVCardLog.TxnAmt = 0
        Else
            vVCardLog.TxnAmt = pvValue
            vVCardLog.TxnPoint = 0
        End If
        vVCardLog.TxnDate = gOPDate
        vVCardLog.TxnDept = gStoreID
        ' The fixed user ID "MANNUL" marks rows made by this manual path.
        vVCardLog.UserID = "MANNUL"
        If vVCardLog.AddNew(FitsDB.goFC) = False Then
            vStr = gPOSID & " : 寫入VCardLog失敗"
            WriteLog(vStr)
        Else
            vStr = "ADD VCardLog.RNo=" & vVCardLog.RNo
            WriteLog(vStr)
            If mvLogRno = 0 Then
                mvLogRno = ValFS(vVCardLog.RNo)
            End If
        End If
        ProcessQCardErr = True
        Exit Function
ErrHand:
        Call ErrorProc(gPOSID & "_fmAP03_ProcessQCardErr")
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Asks for a top-up amount and checks it against the SVC_AMTMIN, SVC_AMTMAX and SVC_AMTADD
    ''' parameters. The amount is copied to pdAmt only when all three checks pass.
    ''' </summary>
    Private Function inputSVCAddAmt(ByRef pdAmt As Decimal) As Boolean
        Dim vStr As String, vRet As String, vAmt As Decimal
        Dim vAddMin As Integer, vAddMax As Integer, vAddUnit As Integer

        On Error GoTo ErrHand

        inputSVCAddAmt = False

        ' A parameter that cannot be read falls back to a minimum of 1, a maximum of 10000 and a
        ' unit of 1.
        If FitsDB.goFC.GetParamValue("SVC_AMTMIN", vStr) = False Then vAddMin = 1 Else vAddMin = ValFS(vStr)
        If FitsDB.goFC.GetParamValue("SVC_AMTMAX", vStr) = False Then vAddMax = 10000 Else vAddMax = ValFS(vStr)
        If FitsDB.goFC.GetParamValue("SVC_AMTADD", vStr) = False Then vAddUnit = 1 Else vAddUnit = ValFS(vStr)
        vRet = "請輸入加值金額"
        If frmNumKey.ShowInput(vStr, vRet, "") = False Then
            Exit Function
        End If
        vAmt = bmBase.ValFS(vStr)
        If vAmt < vAddMin Then
            vRet = "單次加值最低不可低於$" & vAddMin & "元"
            frmMsg.ShowMsg(vRet, "", False)
            Exit Function
        End If
        If vAmt > vAddMax Then
            vRet = "單次加值最高不可超過$" & vAddMax & "元"
            frmMsg.ShowMsg(vRet, "", False)
            Exit Function
        End If
        ' The amount must be a whole multiple of the unit. With a unit of 100, 300 passes and 250
        ' is rejected (250 Mod 100 = 50).
        If vAmt Mod vAddUnit <> 0 Then
            vRet = "加值金額必須以" & vAddUnit & "元為單位"
            frmMsg.ShowMsg(vRet, "", False)
            Exit Function
        End If
        pdAmt = vAmt

        inputSVCAddAmt = True

        Exit Function
ErrHand:
        Call ErrorProc(gPOSID & "_inputSVCAddAmt")
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Runs one stored-value or point payment on the card reader. If the reader fails and the
    ''' operator confirms the card was charged, ProcessQCardErr records it by hand. Item names other
    ''' than the two handled here return False.
    ''' </summary>
    Private Function DoSVCPay(piTypeNo As Integer, psItemName As String, pdPayAmt As Decimal) As Boolean
        Dim vMsg As String
        Dim vRNo As Integer, vCardNo As String, vNewValue As String
        Dim vAmt As Decimal
        On Error GoTo ErrHand

        DoSVCPay = False

        Select Case psItemName
            Case "儲值抵扣"
                vAmt = pdPayAmt
                ' vAmt is handed to DoSVCCard together with the record number, card number and new
                ' balance variables, which the rest of this method uses.
                If DoSVCCard(psItemName, vAmt, vRNo, vCardNo, vNewValue) = False Then
                    vMsg = "與卡機通訊有誤, 是否要繼續作業?"
                    If frmSure.ShowMsg(vMsg, "", True) = False Then Exit Function
                    vMsg = "儲值抵扣交易無法和卡機連線,操作者認定此交易在卡機上已完成"
                    WriteLog(vMsg)
                    ' The manual record uses type "81", which ProcessQCardErr logs as an amount.
                    If ProcessQCardErr("81", vAmt, vCardNo) = False Then
                        vMsg = "儲值抵扣手動補帳錯誤"
                        WriteLog(vMsg)
                        Exit Function
                    End If
                End If
                ' A card number that fails HIQSVCCardNoCheck only shows a message. The payment
                ' still goes on to return True.
                If HIQSVCCardNoCheck(vCardNo) = False Then
                    '銷售時不卡智慧卡號
                    '不中斷
                    frmMsg.ShowMsg("XXX", "", False)
                End If

            Case "點數抵扣"
                vAmt = pdPayAmt
                If DoSVCCard(psItemName, vAmt, vRNo, vCardNo, vNewValue) = False Then
                    vMsg = "與卡機通訊有誤, 是否要繼續作業?"
                    If frmSure.ShowMsg(vMsg, "", True) = False Then Exit Function
                    vMsg = "此點數抵扣交易無法和卡機連線,操作者認定此交易在卡機上已完成"
                    WriteLog(vMsg)
                    ' The manual record uses type "71", which ProcessQCardErr logs as points, not
                    ' money.
                    If ProcessQCardErr("71", vAmt, vCardNo) = False Then
                        vMsg = "點數抵扣手動補帳錯誤"
                        WriteLog(vMsg)
                        Exit Function
                    End If
                End If
                ' Only the point payment shows the card number as the member number.
                lblVipNo.Text = vCardNo

            Case Else
                Exit Function
        End Select
        ' vRNo is taken only when it is positive and mvLogRno is still 0. On the manual path,
        ' ProcessQCardErr sets mvLogRno itself.
        If mvLogRno = 0 And vRNo > 0 Then mvLogRno = vRNo


        DoSVCPay = True
        Exit Function
ErrHand:
        Call ErrorProc(gPOSID & "_DoSVCPay")
        Exit Function
        Resume Next
    End Function

End Class
