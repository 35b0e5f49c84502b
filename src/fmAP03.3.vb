' Handles gift-voucher lines in the order grid fgTmp, moves the cash amount to a payment slot by
' area, and sets up the order after a table is chosen. Do_HIQT asks for a voucher number and
' refuses one already in vcardlog for the same transaction type. Otherwise it sends a request
' through ProcCTK, fills the passed OrderItem from the comma-separated reply and logs the use.
' void_HIQT and void_HIQTD later zero such a line, in ORDERI (only while OPDate is still null) and
' in the grid, then call CalcTotal. SelectTable stores the chosen area and table in form fields,
' may prompt for a send time or customer, and may refresh the area's menu. All routines share the
' form's vSQL string and goFC connection and send errors to ErrorProc.
Imports ADODB
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


#Region "Const"


#End Region


#Region "Do_HIQT"
    'HIQT
    Private Sub void_HIQTD()
        ' Cancels a redeemed voucher line on the selected grid row; each guard below shows a
        ' message and leaves nothing changed, and the stored row is only touched after the user
        ' confirms.
        On Error GoTo Err_Renamed

        Dim sMITEM As String
        Dim lRNo As Integer

        Dim vRow As Integer
        vRow = fgTmp.Row

        ' Row values below 1 mean no data row is selected.
        If vRow < 1 Then
            sMITEM = _T("請選擇墨攻禮券退單", "")
            frmMsg.ShowMsg(sMITEM, "", False)
            Exit Sub
        End If

        ' The line must already have a database record number; the message tells the user a newly
        ' entered voucher has to be confirmed first.
        lRNo = ValFS(fgTmp(vRow, FGTMP_RNo))

        If lRNo < 1 Then
            sMITEM = _T("新輸入墨攻票券尚未按下[確認]完成抵扣, 無法退單", "")
            frmMsg.ShowMsg(sMITEM, "", False)
            Exit Sub
        End If

        Dim vItemName As String
        vItemName = CStr(fgTmp(vRow, 1))

        ' The first column holds the item name, and only names starting with one of the three
        ' listed six-character prefixes may be cancelled here.
        Select Case LeftFS(vItemName, 6)
            Case "Hi-Q厚道", "Hi-Q健康", "Hi-Q餘額"
            Case Else
                sMITEM = _T("非墨攻禮券品項, 不可使用 [取消墨攻抵扣] 功能", "")
                frmMsg.ShowMsg(sMITEM, "", False)
                Exit Sub
        End Select

        Dim uqty As Decimal
        ' Column 3 is the quantity; a row at zero or below, such as one already cancelled, is
        ' refused, so the same line cannot be cancelled twice.
        uqty = ValFS(fgTmp(vRow, 3))
        If uqty <= 0 Then
            sMITEM = _T("數量小於零 無法再退 !", "")
            frmMsg.ShowMsg(sMITEM, "", False)
            Exit Sub
        End If

        sMITEM = "請確認是否要繼 [墨攻票券抵扣] 取消作業 ?"
        If Not frmSure.ShowMsg(sMITEM, "", True) Then Exit Sub

        ' The OPDate is NULL condition limits the update to lines whose OPDate is still empty; if
        ' nothing matches, lRows is 0 and the grid is left as it was.
        vSQL = "UPDATE ORDERI SET Remark = '墨攻抵扣取消'"
        vSQL = vSQL & ",Qty=0"
        vSQL = vSQL & ",Amt=0"
        vSQL = vSQL & ",UpdDate=" & goFC.GetDateString
        vSQL = vSQL & " WHERE RNO =" & QuotStr(lRNo, False)
        vSQL = vSQL & " AND OPDate is NULL"
        Dim lRows As Integer
        goFC.Execute(vSQL, lRows)
        If lRows = 0 Then GoTo Exit_Renamed

        ' Columns 3 and 4 are zeroed to match Qty and Amt in the database, and the note marks the
        ' line before CalcTotal recomputes the totals.
        fgTmp(vRow, 3) = 0
        fgTmp(vRow, 4) = 0
        fgTmp(vRow, FGTMP_ItemNote) = "墨攻抵扣取消"

        '計算總合
        CalcTotal()

' Both the normal path and the error path finish here; On Error Resume Next keeps the exit from
' raising again.
Exit_Renamed:
        On Error Resume Next
        Exit Sub
Err_Renamed:
        ErrorProc("void_HIQTD")
        GoTo Exit_Renamed
        Resume Next
    End Sub

    ''' <summary>
    ''' Cancels a voucher sale line; unlike void_HIQTD, only two prefixes are accepted, other items
    ''' leave silently, and a row with no record number is still cleared in the grid without a
    ''' database update.
    ''' </summary>
    Private Sub void_HIQT()
        On Error GoTo Err_Renamed

        Dim sMITEM As String
        Dim lRNo As Integer

        Dim vRow As Integer
        vRow = fgTmp.Row

        If vRow < 1 Then Exit Sub
        Dim vItemName As String
        vItemName = CStr(fgTmp(vRow, 1))

        Select Case LeftFS(vItemName, 6)
            Case "Hi-Q厚道", "Hi-Q健康"
                sMITEM = "請確認是否要繼續 [墨攻銷售] 取消作業 ?"
                If Not frmSure.ShowMsg(sMITEM, "", True) Then Exit Sub

                ' A line with a stored record is zeroed in ORDERI first; if that update matches no
                ' row, the grid stays unchanged.
                lRNo = ValFS(fgTmp(vRow, FGTMP_RNo))
                If lRNo >= 1 Then
                    vSQL = "UPDATE ORDERI SET Remark = '墨攻銷售取消'"
                    vSQL = vSQL & ",Qty=0"
                    vSQL = vSQL & ",Amt=0"
                    vSQL = vSQL & ",UpdDate=" & goFC.GetDateString
                    vSQL = vSQL & "WHERE RNO =" & QuotStr(lRNo, False)
                    vSQL = vSQL & " AND OPDate is NULL"
                    Dim lRows As Integer
                    goFC.Execute(vSQL, lRows)
                    If lRows = 0 Then GoTo Exit_Renamed
                End If

                fgTmp(vRow, 3) = 0
                fgTmp(vRow, 4) = 0
                fgTmp(vRow, FGTMP_ItemNote) = "墨攻銷售取消"

                '計算總合
                CalcTotal()

        End Select

Exit_Renamed:
        On Error Resume Next
        Exit Sub
Err_Renamed:
        ErrorProc("void_HIQT")
        GoTo Exit_Renamed
        Resume Next
    End Sub

    Private Function Do_HIQT(ByVal psItemName As String, ByRef puItem As OrderItem) As Boolean
        Dim sKey As String

        ' Returns True only after puItem is filled and the card log row is added; every early exit
        ' keeps the False set below.
        On Error GoTo Err_Renamed

        Dim Data As String() '將傳回之資料拆為陣列

        Do_HIQT = False

        ' The entered number comes back through sKey; cancelling the dialog or entering nothing
        ' ends before any request.
        If frmANumKey.ShowInput2(sKey, _T("請輸入票券號碼", ""), "") = False Then Exit Function
        If sKey = "" Then Exit Function

        Dim lRs As FitsRS
        Dim uCtk As UDT_CTK
        uCtk = New UDT_CTK
        ' Only the two listed item names map to a transaction type; any other name returns False,
        ' though the number has already been asked for.
        Select Case psItemName
            Case "墨攻禮券銷售"
                uCtk.TxnType = "禮券銷售"
            Case "墨攻禮券核銷"
                uCtk.TxnType = "禮券核銷"
            Case Else
                Exit Function
        End Select

        ' A vcardlog row with the same transaction type and card number means the voucher was
        ' already used for that kind of transaction, so it is refused.
        goFC.SQL = " select * from vcardlog " & _
                        " where TxnType = " & QuotStr(_T(uCtk.TxnType, ""), False) & _
                        "   and CardNo = " & QuotStr(sKey, False)
        lRs = goFC.Execute("", 0)

        If Not lRs.EOF Then
            frmMsg.ShowMsg("此禮券已登錄過了", "", False)
            Exit Function
        End If
        lblMsg.Text = "票券核銷連線作業中, 請稍候.."
        uCtk.TKAPID = "HIQT"
        uCtk.TKNo = sKey
        ' The request is the voucher number, then 0, then S for a sale or D otherwise; for example
        ' key A123 on a sale gives A123,0,S.
        uCtk.CTK_Request = sKey & ",0"
        uCtk.CALL_TIME_OUT = 30
        If uCtk.TxnType = "禮券銷售" Then
            uCtk.CTK_Request = uCtk.CTK_Request & ",S"
        Else
            uCtk.CTK_Request = uCtk.CTK_Request & ",D"
        End If
        ' On failure the ErrorMsg from the exchange is shown and puItem is left unchanged.
        If Not ProcCTK(uCtk, False) Then
            lblMsg.Text = ""
            frmMsg.ShowMsg(uCtk.ErrorMsg, "", False)
            Exit Function
        End If

        lblMsg.Text = ""
        ' Field 1 of the reply becomes the item name and field 2 the price; a reply like
        ' X,Name,500 gives 500 for a sale and -500 for redemption, so redemption lowers the order
        ' total. A reply with fewer fields raises an error handled by ErrorProc, returning False.
        Data = Split(uCtk.RMSG, ",")
        puItem.ItemName = Data(1)
        If uCtk.TxnType = "禮券銷售" Then
            puItem.Price = ValFS(Data(2))
        Else
            puItem.Price = ValFS(Data(2)) * -1
        End If
        puItem.Amt = puItem.Price

        ' This log row is what the duplicate check above finds next time; its TxnType uses the
        ' same _T value as that lookup, and gPOSID fills both POSID and RefCheckNo.
        Dim oCardLog As New VCardLog
        oCardLog.TxnType = _T(uCtk.TxnType, "")
        oCardLog.Remark = uCtk.TKAPID
        oCardLog.CardNo = sKey
        oCardLog.POSID = gPOSID
        oCardLog.TxnPoint = 1 '點數 = 1顆
        oCardLog.RefCheckNo = gPOSID '原帳單號碼
        oCardLog.TxnDate = gOPDate    '原帳單交易日期
        oCardLog.TxnDept = gStoreID
        oCardLog.UserID = gUserID
        oCardLog.AddNew(goFC)

        Do_HIQT = True
Exit_Renamed:
        On Error Resume Next
        Exit Function
Err_Renamed:
        ErrorProc("Do_HIQT")
        GoTo Exit_Renamed
        Resume Next
    End Function
#End Region

    ''' <summary>
    ''' Moves the amount in lblCashAmt onto the payment slot mapped to area pvAreaNo in xxCode
    ''' (CodeType AreaPayType, Dscp is the area, Code is the pay type), then clears the cash label.
    ''' </summary>
    Private Sub ChangePayType(ByVal pvAreaNo As String)
        Dim rs As FitsRS
        Dim vPayType As String
        Dim vPayName As String
        On Error GoTo Err_Renamed
        vSQL = "Select Code From xxCode Where CodeType = 'AreaPayType' "
        vSQL = vSQL & " and Dscp = " & QuotStr(pvAreaNo, False)
        rs = goFC.Execute(vSQL, 0)
        If rs.EOF Then Exit Sub '需要設定 xxCode 若沒有設定就不做任何動作
        vPayType = rs("Code") & ""

        ' The description is only shown in the lblPayExt branch; a code without one shows N/D.
        If Not goFC.GetCodeDscp("PayType", vPayType, vPayName) Then
            vPayName = "N/D"
        End If

        ' Codes 1 to 4 always have their own labels; other codes go to lblPayExt when msUsePayExt
        ' is Y, otherwise only 5 to 8 are taken. An empty or unmatched code exits before the cash
        ' label is cleared.
        Select Case vPayType
            Case ""
                Exit Sub
            Case "1"
                lblPayAmt1.Tag = lblCashAmt.Tag
                lblPayAmt1.Text = lblCashAmt.Text
            Case "2"
                lblPayAmt2.Tag = lblCashAmt.Tag
                lblPayAmt2.Text = lblCashAmt.Text
            Case "3"
                lblPayAmt3.Tag = lblCashAmt.Tag
                lblPayAmt3.Text = lblCashAmt.Text
            Case "4"
                lblPayAmt4.Tag = lblCashAmt.Tag
                lblPayAmt4.Text = lblCashAmt.Text
            Case Else
                If msUsePayExt = "Y" Then
                    lblPayExt.Tag = vPayType
                    lblPayExt.Text = vPayName
                Else
                    Select Case vPayType
                        Case "5"
                            lblPayAmt5.Tag = lblCashAmt.Tag
                            lblPayAmt5.Text = lblCashAmt.Text
                        Case "6"
                            lblPayAmt6.Tag = lblCashAmt.Tag
                            lblPayAmt6.Text = lblCashAmt.Text
                        Case "7"
                            lblPayAmt7.Tag = lblCashAmt.Tag
                            lblPayAmt7.Text = lblCashAmt.Text
                        Case "8"
                            lblPayAmt8.Tag = lblCashAmt.Tag
                            lblPayAmt8.Text = lblCashAmt.Text
                        Case Else
                            Exit Sub
                    End Select
                End If
        End Select
        ' Reached only after a slot took the value, so the amount is moved rather than copied.
        lblCashAmt.Tag = 0
        lblCashAmt.Text = ""
        '不印統一發票的付款方式
        If InStr(1, mvNoInvPayType, vPayType) > 0 Then
            ' InStr is a plain substring test on mvNoInvPayType; a listed code turns off invoice
            ' printing and the Tag records the reason.
            chkPrintInv.Checked = False
            chkPrintInv.Tag = "NoInvPayType"
        End If
Exit_Renamed:
        On Error Resume Next
        Exit Sub
Err_Renamed:
        ErrorProc(gPOSID & "_fmAP03_ChangePayType")
        GoTo Exit_Renamed
        Resume Next
    End Sub

    ''' <summary>
    ''' fmTblInfo fills msAreaNo, msTblNo and msTblName; cancelling it skips all setup and only
    ''' refocuses the grid.
    ''' </summary>
    Public Sub SelectTable()
        Dim vTelNo As String
        Dim vSendTime As String
        Dim sMITEM As String
        Dim rs, rs1 As FitsRS
        On Error GoTo Err_Renamed

        If Not fmTblInfo.ShowTbl(msAreaNo, msTblNo, msTblName) Then
            GoTo EndFun
        End If
        mvTblGroup = SetTblGroup(msTblName, msAreaNo)

        cmdTbl.Text = msTblName

        '如果是來電+ 要選擇客戶
        If msTblName = _T("外送+", "") Or msTblName = _T("來電+", "") Then
            ' For these two table names the phone number and send time come from fmTelCust, and
            ' the remaining setup, including the menu refresh, is skipped.
            If fmTelCust.ShowForm(vTelNo, vSendTime) Then
                lblVipNo.Text = vTelNo
                msOrderHSendTime = vSendTime
            End If
            GoTo EndFun
        End If

        ' The platform group needs nothing more; the delivery group needs a send time of at most 8
        ' characters and a Cust row whose CustName equals the table name, whose CustNo becomes the
        ' VIP number.
        If mvTblGroup = _T("平台", "") Then
        ElseIf mvTblGroup = _T("外送", "") Then
            '取得外送時間
            vSendTime = ""
            If Not frmNumKey.ShowInput(vSendTime, _T("請輸入外送時間", ""), "") Then
                GoTo EndFun
            End If
            If Len(vSendTime) > 8 Then
                sMITEM = _T("資料太長(需小於8碼)", "")
                frmMsg.ShowMsg(sMITEM, "", False)
                GoTo EndFun
            End If
            msOrderHSendTime = vSendTime

            '處理客戶訊息
            vSQL = "Select * From Cust Where CustName = " & _
                    QuotStr(msTblName, False)
            rs = goFC.Execute(vSQL, 0)
            If rs.EOF Then
                sMITEM = msTblName & _T("未建檔(CUST)", "")
                frmMsg.ShowMsg(sMITEM, "", False)
                GoTo EndFun
            Else
                lblVipNo.Text = rs("CustNo") & ""
            End If

        ElseIf msTblName = _T("支出", "") Then
            ' This branch is only reached when the table is in neither group above; both print
            ' check boxes are cleared.
            chkPrintCheck.Checked = False
            chkPrintOrder.Checked = False
        End If

        ' With per-area menus, the type buttons are rebuilt and the first button's Tag picks the
        ' menu type shown.
        If mvDispMENUByArea = "Y" Then
            DispMENUTYPE("")
            miTypeNo = ValFS(mTypeButtonList(0).Tag)

            Dim vNo As String
            vNo = ""
            vSQL = "SELECT * FROM MENUTYPE"
            vSQL = vSQL & " WHERE TypeNo = " & miTypeNo
            rs1 = goFC.Execute(vSQL, 0)
            If Not rs1.EOF Then
                Dim vRemark As String
                vRemark = rs1("Remark")
                ' A MENUTYPE Remark starting with &H is passed on as the item start value, with
                ' any part from => onward dropped; for example &H10=>X gives &H10.
                If Mid(vRemark, 1, 2) = "&H" Then
                    vNo = vRemark
                    '判斷是不是特定品項的項次
                    If InStr(vRemark, "=>") > 0 Then
                        vNo = Mid(vRemark, 1, InStr(vRemark, "=>") - 1)
                    Else
                        vNo = vRemark
                    End If
                End If
            End If
            '顯示速查品項
            DispMenuItem(miTypeNo, vNo, 1)
            DispMenuNote(miTypeNo, "")
        End If

        '特定客戶 且又要選 vip 則一定為家族卡
        If gvCustApp = "CYT" Then
            ' For this customer code the answer sets lblVipNo to the fixed VIP888 or clears it,
            ' replacing any number set above.
            sMITEM = "是否為家族卡?"
            If frmSure.ShowMsg(sMITEM, "", True) Then
                lblVipNo.Text = "VIP888"
            Else
                lblVipNo.Text = ""
            End If
        End If
EndFun:
        ' Every path, including cancel and error, returns focus to the order grid.
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub
Err_Renamed:
        ErrorProc(gPOSID & "_ShowForm")
        GoTo EndFun
        Resume Next
    End Sub

End Class
