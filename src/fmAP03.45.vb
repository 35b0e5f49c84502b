Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    '=====================================================================================================================
    '                                               Temp 傳票
    '=====================================================================================================================


    '===========================================================================
    '健康幣沖正
    '         程式邏輯 :
    '         1. 取出選擇的點單品項資料
    '         2. 檢查品項為健康幣抵扣, ItemNote 內容為 TxnDept~RefCheckNo
    '         3. 讀取 VCardLog, 取出健康幣資料
    '         4. 用 HIQbm_PointADD 執行健康幣退回動作
    '         5. 更新 ORDERI, 取消(set Remark = 操作取消 where RNo = ?)
    '===========================================================================
    Function DRADAVEX_PointCancel() As Object

        Dim oImpRS As FitsRS
        Dim liOrderSeq As Integer
        Dim liRNO As Integer
        Dim lsTmpStr As String
        Dim psRMM_TID As String
        Dim lsINVNo As String
        Dim lsCardNo As String
        Dim lsTxnPoint As String
        Dim myCTK As bmCTK.UDT_CTK
        Dim lsRMM_TID As String
        Dim lsTmpNote As String
        Dim lsTxnDate As String
        Dim lsTxnDept As String


        On Error GoTo SysErr
        '
        liOrderSeq = fgTmp.Row
        If liOrderSeq >= 1 Then liRNO = ValFs(fgTmp(liOrderSeq, FGTMP_RNo))


        If liOrderSeq < 1 Then
            lsTmpStr = _T("請選擇票券沖正", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        ElseIf liRNO < 1 Then
            lsTmpStr = _T("新點品項無法沖正", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        End If


        psRMM_TID = fgTmp(liOrderSeq, 8)

        ' Only a line whose column 1 holds exactly the text 健康幣抵扣 can go on to the point reversal.
        ' Any other line is refused before the VCardLog lookup.
        If fgTmp(liOrderSeq, 1) = "健康幣抵扣" Then
            'OK
        Else
            lsTmpStr = _T("一般品項無法沖正", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        End If

        lsTmpNote = fgTmp(liOrderSeq, FGTMP_ItemNote)
        Dim lsSplit_1() As String
        ' The note must contain at least one "~", or reading lsSplit_1(1) raises an index error
        ' that lands in SysErr. For example, a note "D01~A123" gives TxnDept "D01" and RefCheckNo
        ' "A123". Anything after a second "~" is ignored.
        lsSplit_1 = Split(lsTmpNote, "~")
        lsTxnDept = lsSplit_1(0)
        lsRMM_TID = lsSplit_1(1)

        lsTmpStr = (VbCrLf & _T("健康幣將進行自動沖正作業", "") & VbCrLf & VbCrLf)
        lsTmpStr = lsTmpStr & _T("沖正後無法復原, 請再次確認", "")

        ' Declining the confirmation only logs the note and leaves, before any database or point
        ' work.
        If Not frmSure.ShowMsg(lsTmpStr, "", True) Then
            WriteAPLog(App.EXEName, "沖正健康幣再次確認時取消", lsTmpNote, Nothing)
            GoTo Function_Exit
        End If

        ' The lookup needs TxnDept, RefCheckNo and TxnType to match together. If several VCardLog
        ' rows match, only the first row of the result is used.
        vSQL = "SELECT * "
        vSQL = vSQL & "FROM VCARDLOG "
        vSQL = vSQL & "WHERE TxnDept = " & QuotStr(lsTxnDept, False)
        vSQL = vSQL & " AND RefCheckNo = " & QuotStr(lsRMM_TID, False)
        vSQL = vSQL & " AND TxnType = '健康幣抵扣'"
        oImpRS = goFC.Execute(vSQL, 0)
        If oImpRS.EOF Then


            lsTmpStr = _T("無對應沖正健康幣交易資料: VCardLog, 請與資訊部門聯繫 : ", "") & lsTmpNote
            frmMsg.ShowMsg(lsTmpStr, "", False)
            WriteAPLog(App.EXEName, _T("沖正健康幣無對應vCardLog", ""), lsTxnDept & "\" & lsRMM_TID, Nothing)
            GoTo Function_Exit
        End If

        ' The row's Remark goes to HIQbm_PointADD as the invoice number, and TxnPoint as the
        ' amount. "-" and 沖正 are passed with them for the reversal. The stamp is twelve digits,
        ' from two-digit year down to seconds, and fills both date arguments.
        lsINVNo = oImpRS("Remark") & ""
        lsCardNo = oImpRS("Cardno") & ""
        lsTxnPoint = oImpRS("TxnPoint")
        lsTxnDate = Format(Now(), "yyMMddHHmmss")
        lsTxnDept = oImpRS("TxnDept") & ""
        ' If HIQbm_PointADD returns False, the function leaves before ORDERI or the grid change,
        ' so the line still passes every check and can be tried again.
        If Not HIQbm_PointADD(lsINVNo, lsTxnDate, "Hi-QPoint001", lsTxnPoint, "2023/12/13 23:59:59", lsTxnDate, myCTK, "-", "沖正", lsTxnDept) Then
            GoTo Function_Exit
        Else
            WriteAPLog(App.EXEName, _T("票券沖正完成", ""), lsRMM_TID & "\" & lsINVNo, Nothing)
        End If

        ' ORDERI only changes while the row's OPDate is null. The row gets zero quantity and
        ' amount and the 操作取消 remark. An already closed row is left as it was, although the points
        ' were returned.
        vSQL = "UPDATE ORDERI set Remark = '操作取消'"
        vSQL = vSQL & ",Qty=0"
        vSQL = vSQL & ",Amt=0"
        vSQL = vSQL & " WHERE RNO =" & QuotStr(liRNO, False)
        vSQL = vSQL & " AND OPDate is NULL"
        goFC.Execute(vSQL, 0)

        ' These grid cells mirror the zeroed ORDERI Qty and Amt. DRADAVEX_CancelT checks the "操作取消"
        ' note to refuse a second reversal of the same line.
        fgTmp(liOrderSeq, 3) = 0
        fgTmp(liOrderSeq, 4) = 0
        fgTmp(liOrderSeq, FGTMP_ItemNote) = "操作取消"
        ' CalcTotal recomputes the totals from the grid before SaveNewOrder stores the order. A
        ' save failure is only reported and logged, because the point reversal cannot be undone at
        ' this stage.
        CalcTotal()
        If Not SaveNewOrder(gOPDate, miTblSeq, "", "") Then
            lsTmpStr = _T("健康幣沖正完成, 但是更新點單資料錯誤", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            WriteAPLog(App.EXEName, "健康幣沖正完成但是更新清單錯誤", "SaveNewOrder Error", Nothing)
        End If

' Every exit goes through this label. The function never assigns its result, so callers always get
' Nothing.
Function_Exit:
        On Error Resume Next
        Exit Function
SysErr:
        ErrorProc("DRADAVEX_PointCancel")
        GoTo Function_Exit
        Resume Next
    End Function

    '====================
    '票劵沖正
    '====================
    Function DRADAVEX_CancelT() As Object

        Dim oImpRS As FitsRS
        Dim liOrderSeq As Integer
        Dim liRNO As Integer
        Dim lsTmpStr As String
        Dim psCOUPON_ID As String
        Dim lsCardNo As String
        Dim lsTxnPoint As String
        Dim lsINVNo As String
        Dim myCTK As bmCTK.UDT_CTK
        Dim lsTmpNote As String
        Dim lsTxnDate As String
        Dim lsTxnDept As String
        Dim lsTypeNO As String

        On Error GoTo SysErr

        liOrderSeq = fgTmp.Row

        If liOrderSeq >= 1 Then liRNO = ValFs(fgTmp(liOrderSeq, FGTMP_RNo))


        If liOrderSeq < 1 Then
            lsTmpStr = _T("請選擇票券沖正", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        ElseIf liRNO < 1 Then
            lsTmpStr = _T("新點品項無法沖正", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        End If

        ' Column 8 holds the line's type number, compared here as text.
        lsTypeNO = fgTmp(liOrderSeq, 8)

        ' These are the coupon type numbers, the same set that DRADAVEX_RedemT searches in
        ' MENUITEM.
        If lsTypeNO = "988" Or lsTypeNO = "989" Or lsTypeNO = "98" Or lsTypeNO = "97" Then
            'OK
        Else
            lsTmpStr = _T("一般品項無法沖正", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        End If

        ' A line already reversed has quantity 0 in column 3, so it is refused here even before
        ' the 操作取消 check below.
        If fgTmp(liOrderSeq, 3) <= 0 Then
            lsTmpStr = _T("品項數量小於1, 無法沖正", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        End If


        If fgTmp(liOrderSeq, FGTMP_ItemNote) = "操作取消" Then
            lsTmpStr = _T("已經被沖正過, 無法沖正", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        End If

        ' ItemNote here is CardNo~TxnDept, the form DRADAVEX_RedemT writes for a coupon line, so
        ' the first part is the coupon card number used to find the VCardLog row.
        lsTmpNote = fgTmp(liOrderSeq, FGTMP_ItemNote)
        Dim lsSplit_1() As String
        lsSplit_1 = Split(lsTmpNote, "~")
        ' A note without "~" raises an index error when element 1 is read, and the handler at
        ' SysErr catches it.
        psCOUPON_ID = lsSplit_1(0)
        lsTxnDept = lsSplit_1(1)

        lsTmpStr = (VbCrLf & _T("選擇的票券將進行自動沖正作業", "") & VbCrLf & VbCrLf)
        lsTmpStr = lsTmpStr & _T("沖正後無法復原, 請再次確認", "")

        If Not frmSure.ShowMsg(lsTmpStr, "", True) Then
            WriteAPLog(App.EXEName, "沖正票券再次確認時取消", lsTmpNote, Nothing)
            GoTo Function_Exit
        End If

        '去 VCardLog 找出源頭
        vSQL = "SELECT * "
        ' The source row is found by coupon card number, department and TxnType 票券核銷, the type
        ' written for a redemption. Only the first matching row is used.
        vSQL = vSQL & "FROM VCARDLOG "
        vSQL = vSQL & "WHERE CardNo = " & QuotStr(psCOUPON_ID, False)
        vSQL = vSQL & " AND TxnDept = " & QuotStr(lsTxnDept, False)
        vSQL = vSQL & " AND TxnType = '票券核銷'"
        oImpRS = goFC.Execute(vSQL, 0)
        ' With no source row, the failure goes both to the plain log, with a timestamp and the
        ' coupon id, and to the application log. Nothing is reversed.
        If oImpRS.EOF Then

            lsTxnDate = Format(Now(), "yyMMddHHmmss")
            lsTmpStr = _T("無對應沖正票券資料, 請與資訊部門聯繫 : ", "") & psCOUPON_ID
            frmMsg.ShowMsg(lsTmpStr, "", False)
            lsTmpStr = _T("票券沖正作業, ", "") & lsTxnDate & ": Coupon_id:" & psCOUPON_ID & _T(" : VCardLog 無對應資料", "")
            WriteLog(lsTmpStr)
            WriteAPLog(App.EXEName, _T("沖正票券無對應vCardLog", ""), psCOUPON_ID & "\" & lsTxnDept, Nothing)
            GoTo Function_Exit
        Else
            ' The stored Remark, CardNo and TxnPoint go back to DRADAVEX_CouponProcess in "cancel"
            ' mode. DRADAVEX_RedemT calls the same routine in "normal" mode. If it returns False,
            ' ORDERI and the grid keep the line unchanged.
            lsINVNo = oImpRS("Remark") & ""
            lsCardNo = oImpRS("Cardno") & ""
            lsTxnPoint = oImpRS("TxnPoint")
            lsTxnDate = Format(Now(), "yyMMddHHmmss")
            If DRADAVEX_CouponProcess(lsINVNo, lsCardNo, lsTxnPoint, lsTxnDate, "cancel", myCTK, lsTxnDept) = False Then
                WriteAPLog(App.EXEName, "沖正票券發動CTK錯誤", lsCardNo & "\" & lsINVNo, Nothing)
                GoTo Function_Exit
            End If
        End If

        ' This is the same ORDERI cancellation and grid reset as the point reversal, limited to a
        ' row whose OPDate is still null.
        vSQL = "UPDATE ORDERI set Remark = '操作取消'"
        vSQL = vSQL & ",Qty=0"
        vSQL = vSQL & ",Amt=0"
        vSQL = vSQL & " WHERE RNO =" & QuotStr(liRNO, False)
        vSQL = vSQL & " AND OPDate is NULL"
        goFC.Execute(vSQL, 0)

        fgTmp(liOrderSeq, 3) = 0
        fgTmp(liOrderSeq, 4) = 0
        fgTmp(liOrderSeq, FGTMP_ItemNote) = "操作取消"
        CalcTotal()
        If Not SaveNewOrder(gOPDate, miTblSeq, "", "") Then
            lsTmpStr = _T("沖正票券完成, 但是更新點單資料錯誤", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            WriteAPLog(App.EXEName, "沖正票券完成但是更新清單錯誤", "SaveNewOrder Error", Nothing)
        End If

Function_Exit:
        On Error Resume Next
        Exit Function
SysErr:
        ErrorProc("DRADAVEX_CancelT")
        GoTo Function_Exit
        Resume Next
    End Function

    '========================================================================
    '核銷票劵
    '步驟:
    '1. 掃描手機QRCODE, 取得票劵編號
    '2. 發動 CTK 查詢票券可抵扣數量
    '3. 輸入抵扣數量後發動 核銷票劵
    '4. 票券品項補入 item & price & qty & amt 並更新點單
    '========================================================================
    Function DRADAVEX_RedemT() As Object
        Dim oImpRS As FitsRS
        Dim lsTmpStr As String
        Dim lsCO_result As String
        Dim myCTK As bmCTK.UDT_CTK
        Dim typeitem As OrderItem

        Dim lsRMM_TID As String
        Dim lsCardNO As String
        Dim lsMax_Point As String
        Dim lsInvNO As String
        Dim lsTxnDept As String
        Dim lsTxnDate As String
        Dim Barcode2 As String = ""
        Dim myCTK_R As bmCTK.UDT_CTK
        Dim psItemQty As String
        Dim myRMSG() As String
        Dim lsRMSG() As String

        On Error GoTo SysErr

        '1. 取得票劵編號
        If frmANumKey.ShowInput2(Barcode2, _T("請掃描手機QRCODE", ""), "") = False Then
            lsTmpStr = (_T("手機QRCODE錯誤, 請重新掃描抵用券的二維條碼", ""))
            MsgBox(lsTmpStr)

            GoTo Function_Exit
        End If

        ' A confirmed but empty scan leaves without a message.
        If Barcode2 = "" Then
            GoTo Function_Exit
        End If

        ' DRADAVEX_ParseJSON fills lsRMM_TID and lsCardNO from the scanned text by reference. A
        ' False result ends the function, and it shows no message of its own here.
        If Not DRADAVEX_ParseJSON(Barcode2, lsRMM_TID, lsCardNO) Then
            GoTo Function_Exit
        End If

        '發動ＣＴＫ
        myCTK.TKAPID = "DRADAVEX2"
        ' This first CTK call is the query of step 2. It uses transaction type COUPSGQY with
        ' quantity 0, and its reply gives the coupon name, kind and maximum quantity used below.
        myCTK.TxnType = "COUPSGQY"
        myCTK.TKNo = lsRMM_TID
        myCTK.CALL_TIME_OUT = 30
        myCTK.TKType = "C"
        myCTK.LINE_CardNo = lsCardNO
        myCTK.Quantity = 0

        If Not ProcCTK(myCTK, False) Then
            frmMsg.ShowMsg(myCTK.ErrorMsg, "", False)
            GoTo Function_Exit
        End If

        ' The fourth comma field of the reply is split on "|" into name, kind and maximum. For
        ' example, "NameX|discount_ratio|3" gives lsInvNO "NameX", the kind discount_ratio and the
        ' maximum "3". A shorter reply raises an index error into SysErr.
        myRMSG = Split(myCTK.RMSG, ",")

        lsRMSG = Split(myRMSG(3), "|")
        ' Only the discount_ratio kind is checked. Any grid line of type 989 with nonzero quantity
        ' blocks another one. Reversed lines have quantity 0, so they do not block.
        Select Case lsRMSG(1)
            Case "discount_ratio"
                For i As Integer = 1 To fgTmp.Rows - 1
                    If fgTmp(i, 8) = "989" And fgTmp(i, 3) <> 0 Then
                        lsTmpStr = (VbCrLf & _T("已經有全館折扣券, 請先沖正其他全館折扣券", ""))
                        frmMsg.ShowMsg(lsTmpStr, "", False)
                        GoTo Function_Exit
                    End If
                Next i

        End Select

        lsInvNO = lsRMSG(0)
        lsCO_result = lsRMSG(1)
        lsMax_Point = lsRMSG(2)

        ' A MENUITEM row matches when its Remark starts with the coupon name followed by "/" and
        ' its type is one of the four coupon types. AND binds tighter than OR, so each type pairs
        ' with its own Remark test. Single quotes in the name are doubled.
        vSQL = "SELECT * "
        vSQL = vSQL & "FROM MENUITEM "
        vSQL = vSQL & "WHERE TypeNO = 988 and Remark like '" & Replace(lsInvNO, "'", "''") & "/%'"
        vSQL = vSQL & " or TypeNo = 989 and Remark like '" & Replace(lsInvNO, "'", "''") & "/%'"
        vSQL = vSQL & " or TypeNo = 98 and Remark like '" & Replace(lsInvNO, "'", "''") & "/%'"
        vSQL = vSQL & " or TypeNo = 97 and Remark like '" & Replace(lsInvNO, "'", "''") & "/%'"
        oImpRS = goFC.Execute(vSQL, 0)
        ' A coupon name with no menu item configured stops the function here, before the
        ' redemption call.
        If oImpRS.EOF Then
            lsTmpStr = (VbCrLf & _T("票券名稱:", "") & lsInvNO & VbCrLf & VbCrLf)
            lsTmpStr = lsTmpStr & (_T("POS尚未設定, 請與資訊連繫", "") & VbCrLf & VbCrLf)
            frmMsg.ShowMsg(lsTmpStr, "", False)
            WriteAPLog(App.EXEName, _T("檢查票券名稱失敗", ""), lsInvNO & "\" & lsCardNO, Nothing)

            GoTo Function_Exit
        End If

        lsTmpStr = (VbCrLf & _T("票券名稱:", "") & lsInvNO & VbCrLf & VbCrLf)
        lsTmpStr = lsTmpStr & (_T("可抵扣數量:", "") & lsMax_Point & VbCrLf & VbCrLf)
        lsTmpStr = lsTmpStr & (_T("請輸入抵扣數量", ""))

        frmMsg.ShowMsg(lsTmpStr, "", False)

        If Not frmNumKey.ShowInput(psItemQty, _T("請輸入抵扣數量", ""), "") Then
            lsTmpStr = (VbCrLf & _T("並未輸入數量, 請重新操作", ""))
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        End If

        ' Both values pass through ValFs. With a maximum of "3", entries 1 to 3 pass, and "0" or
        ' "4" is refused before anything is redeemed.
        If ValFs(psItemQty) <= 0 Or ValFs(psItemQty) > ValFs(lsMax_Point) Then
            lsTmpStr = (VbCrLf & _T("數量輸入超過可抵扣數量, 請重新操作", ""))
            frmMsg.ShowMsg(lsTmpStr, "", False)
            GoTo Function_Exit
        End If

        '=============================================================
        lsTxnDate = Format(Now(), "yyMMddHHmmss")
        ' This is the actual redemption of step 3. It uses the entered quantity and the ticket
        ' number from the scan, with an empty department. A False result leaves without adding a
        ' grid line.
        If DRADAVEX_CouponProcess(lsRMM_TID, lsCardNO, psItemQty, lsTxnDate, "normal", myCTK_R, "") = False Then
            WriteAPLog(App.EXEName, "核銷票券發動CTK錯誤", "SaveNewOrder Error", Nothing)
            GoTo Function_Exit
        End If

        myRMSG = Split(myCTK_R.RMSG, ",")
        ' The fourth comma field of the redemption reply is kept as TxnDept in ItemNote, so
        ' DRADAVEX_CancelT can later find the matching VCardLog row by CardNo and TxnDept.
        lsTxnDept = myRMSG(3)

        ' The same menu query runs again after redemption, and its first row becomes the grid
        ' line.
        vSQL = "SELECT * "
        vSQL = vSQL & "FROM MENUITEM "
        vSQL = vSQL & "WHERE TypeNO = 988 and Remark like '" & Replace(lsInvNO, "'", "''") & "/%'"
        vSQL = vSQL & " or TypeNo = 989 and Remark like '" & Replace(lsInvNO, "'", "''") & "/%'"
        vSQL = vSQL & " or TypeNo = 98 and Remark like '" & Replace(lsInvNO, "'", "''") & "/%'"
        vSQL = vSQL & " or TypeNo = 97 and Remark like '" & Replace(lsInvNO, "'", "''") & "/%'"
        oImpRS = goFC.Execute(vSQL, 0)
        If Not oImpRS.EOF Then
            '代入票券品項到Temp      票券品項新增
            typeitem.TypeNo = oImpRS("TypeNo") & ""
            typeitem.ItemName = oImpRS("itemName") & ""
            typeitem.Price = ValFS(oImpRS("Price1") & "")
            typeitem.Qty = ValFS(psItemQty & "")
            typeitem.Amt = typeitem.Price * typeitem.Qty
            typeitem.ItemNote = lsCardNO & "~" & lsTxnDept
            typeitem.RowData = "LK"
            typeitem.ItemType = oImpRS("ItemType") & ""
            typeitem.ItemCode = oImpRS("ItemCode") & ""
            typeitem.KPType = oImpRS("KPtype") & ""
            AddFgTmp(typeitem, 0)
            ' Selecting the new row leaves it as fgTmp.Row, the row that the reversal functions
            ' read.
            fgTmp.Row = fgTmp.Rows - 1
        Else
            ' The coupon is already redeemed at this point, so the failure is only shown and
            ' logged. The order is still recalculated and saved below without the coupon line.
            lsTmpStr = (_T("票券查詢錯誤, 請與資訊部門聯繫", "") & lsInvNO)
            frmMsg.ShowMsg(lsTmpStr, "", False)
            WriteAPLog(App.EXEName, _T("票券核銷完成,帶入品項失敗", ""), lsInvNO & "\" & lsCardNO, Nothing)
        End If
        CalcTotal()
        If Not SaveNewOrder(gOPDate, miTblSeq, "", "") Then
            lsTmpStr = _T("點單資料錯誤", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            WriteAPLog(App.EXEName, "DRADAVEX_RedemT", "SaveNewOrder Error", Nothing)
        End If

Function_Exit:
        On Error Resume Next
        Exit Function
SysErr:
        ErrorProc("DRADAVEX_RedemT")
        GoTo Function_Exit
        Resume Next
    End Function

    ''' <summary>
    ''' Adds a type 119 menu item, found by exact name, with the given quantity and a CardNo~RMM_TID
    ''' note, then recalculates and saves the order. The result follows SaveNewOrder. When the item
    ''' is not found, a message and log entry appear, but a successful save still returns True.
    ''' </summary>
    Function DRADAVEX_FGTMPADD(ByVal psItemName As String, ByVal psItemQTY As String, ByVal psCardNO As String, ByVal psRMM_TID As String) As Boolean


        Dim oImpRS As FitsRS
        Dim lsTmpStr As String
        Dim typeitem As OrderItem

        On Error GoTo SysErr

        ' The result starts as False, so an error routed through SysErr also returns False.
        DRADAVEX_FGTMPADD = False
        vSQL = "SELECT * "
        vSQL = vSQL & "FROM MENUITEM "
        vSQL = vSQL & "WHERE TypeNO = 119 and ItemName = " & QuotStr(psItemName, False)
        oImpRS = goFC.Execute(vSQL, 0)
        If Not oImpRS.EOF Then
            '代入票券品項到Temp      票券品項新增
            typeitem.TypeNo = oImpRS("TypeNo") & ""
            typeitem.ItemName = oImpRS("itemName") & ""
            typeitem.Price = ValFS(oImpRS("Price1") & "")
            typeitem.Qty = ValFS(psItemQTY & "")
            typeitem.Amt = typeitem.Price * typeitem.Qty
            ' In this note the second part is the RMM_TID argument, not a department as in coupon
            ' lines.
            typeitem.ItemNote = psCardNO & "~" & psRMM_TID
            typeitem.RowData = "LK"
            typeitem.ItemType = oImpRS("ItemType") & ""
            typeitem.ItemCode = oImpRS("ItemCode") & ""
            typeitem.KPType = oImpRS("KPtype") & ""
            AddFgTmp(typeitem, 0)
            fgTmp.Row = fgTmp.Rows - 1
        Else
            lsTmpStr = (_T("票券查詢錯誤, 無法新增 : ", "") & psItemName & VbCrLf & VbCrLf)
            lsTmpStr = lsTmpStr & (_T("本票券已經加入會員APP中", "") & VbCrLf & VbCrLf)
            lsTmpStr = lsTmpStr & (_T("尚未收款, 請與資訊單位聯繫", ""))
            frmMsg.ShowMsg(lsTmpStr, "", False)
            WriteAPLog(App.EXEName, _T("票券增加APP後,帶入品項失敗", ""), psItemName & "\" & psRMM_TID, Nothing)
        End If

        CalcTotal()

        If Not SaveNewOrder(gOPDate, miTblSeq, "", "") Then
            lsTmpStr = _T("新增票券_點單資料錯誤", "")
            frmMsg.ShowMsg(lsTmpStr, "", False)
            WriteAPLog(App.EXEName, "DRADAVEX_FGTMPADD", "SaveNewOrder Error", Nothing)
        Else
            ' True is set only after SaveNewOrder succeeds.
            DRADAVEX_FGTMPADD = True
        End If

Function_Exit:
        On Error Resume Next
        Exit Function
SysErr:
        ErrorProc("DRADAVEX_FGTMPADD")
        GoTo Function_Exit
        Resume Next

        Exit Function

    End Function
End Class
