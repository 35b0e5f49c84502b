' Runs the follow-up work after a table's check is settled. CheckExtProcess handles member data
' for the check: a DTF send for some customer settings, an OCBS card point request whose reply is
' shown and logged to VCardLog, and a DRADAVEX detail upload with one optional retry.
' UpdateOrderCheckNo stamps the check number onto the table's open ORDERH and ORDERI rows, and
' moves VCardLog rows filed under the POS ID to that check number. CheckExtProcess finds order
' items by the RefCheckNo that UpdateOrderCheckNo writes. Both routines send runtime errors to
' ErrorProc and return without rethrowing.
Imports C1.Win.C1FlexGrid
Imports ADODB
Imports System.Net.Sockets
Partial Public Class fmAP03
    Inherits Form

#Region "Order 設定欄位"
#End Region

    Private Sub CheckExtProcess(puRec As OCHECK)
        '結帳後, 其他檔案處理
        On Error GoTo L_ERR
        Dim vMsg As String
        Dim vTK As New bmCTK.UDT_CTK
        Dim lsTWData() As String

        ' Either condition alone triggers the DTF send, but a member number is still required.
        If bmBK3.gvCustCheckType = "TFM" Or bmBK3.gvCustApp = "180" Then '統一發票 or KP
            If puRec.VIPNO <> "" Then
                bmCTK.SendCheckDTF_M(puRec.CheckNo, puRec.VIPNO, puRec.CheckAmt)
            End If
        End If

        ' Taking the first four characters matches both OCBS and OCBS2; only OCBS2 can switch the
        ' request to MIXTRANS below.
        If Mid(mvTKAPID, 1, 4) = "OCBS" And puRec.VIPNO <> "" Then
            '有會員才傳明細
            bmCTK.SendDetail2OCard(puRec.CheckNo)

            vTK.TKAPID = "OCBS"
            vTK.TxnType = "GETPOINT"
            ' The request is "check number,member number,amount", with the check number cut by
            ' LeftFS to FGTMP_ItemNote.
            vTK.CTK_Request = LeftFS(puRec.CheckNo, FGTMP_ItemNote) & "," & puRec.VIPNO & "," & puRec.CheckAmt

            If mvTKAPID = "OCBS2" Then
                If InStr(1, msTblName, "不累點") > 0 Then    '若桌號加註不累點則傳送MIXTRANS
                    vTK.TxnType = "MIXTRANS"
                End If
            End If

            ' A failed request jumps to EXIT_SUB, so the card log and the DRADAVEX upload below are
            ' also skipped for this check.
            If bmCTK.ProcCTK(vTK, False) = False Then
                frmMsg.ShowMsg(vTK.ErrorMsg, "", False)
                GoTo EXIT_SUB
            End If
            ' RMSG is comma separated: the first field is the points added and the optional second
            ' is the running total, so "12,340" shows 12 added and 340 in total.
            lsTWData = Split(vTK.RMSG, ",")
            If vTK.TxnType = "MIXTRANS" Then
                vMsg = "本次交易不累點"
            Else
                vMsg = "本次新增點數:" & lsTWData(0)
                If lsTWData.Length > 1 Then
                    vMsg = vMsg & "累計點數:" & lsTWData(1)
                End If
            End If
            frmMsg.ShowMsg(vMsg, "", False)

            Dim CardLog As New VCardLog
            CardLog.TxnType = "消費累點"
            CardLog.Remark = vTK.TKAPID
            CardLog.CardNo = puRec.VIPNO
            CardLog.POSID = gPOSID
            CardLog.TxnPoint = CLng(lsTWData(0))
            ' MIXTRANS logs zero points, whatever the reply held.
            If vTK.TxnType = "MIXTRANS" Then
                CardLog.TxnPoint = 0
            End If
            CardLog.TxnAmt = puRec.CheckAmt
            CardLog.RefCheckNo = puRec.CheckNo
            CardLog.TxnDate = gOPDate
            CardLog.TxnDept = gStoreID
            CardLog.UserID = gUserID
            ' A failed log write only goes to the local log, and the rest of the check processing
            ' continues.
            If CardLog.AddNew(goFC) = False Then
                'ERP_Log
                vMsg = "TK作業, " & gPOSID & " : 寫入VCardLog失敗"
                WriteLog(vMsg)
            End If
        End If

        '20220108 HIQ上傳會員交易明細
        If gvCustApp = "DRADAVEX" And puRec.VIPNO <> "" Then
            Dim vDRADAVEX_Deduct As Integer = 0 '以健康幣抵扣
            Dim vDRADAVEX_TAmt As Integer
            Dim rs As FitsRS
            Dim vItemName As String
            rs = goFC.Execute("", 0)
            '取出Order健康幣抵扣及健康幣兌換的金額加總
            calcDRADAVEX_VipDeduct("N", vDRADAVEX_TAmt)
            '20221213 加入ItemName<>抵扣及兌換，則GoTo下一個record
            goFC.SQL = "select * from orderi where opdate is null " & _
                       " and refcheckno = " & QuotStr(puRec.CheckNo, False) & " order by rno "
            ' Only items of this check that are still open (OPDate is null) are read, in rno
            ' order.
            rs = goFC.Execute("", 0)
            While rs.EOF = False
                vItemName = rs("ItemName")
                If vItemName = "健康幣抵扣" Or vItemName = "健康幣兌換" Then
                    vDRADAVEX_Deduct = vDRADAVEX_Deduct + Val(rs("Amt"))
                End If
                rs.MoveNext()
            End While
            ' The health coin deduction and exchange item amounts are added to vDRADAVEX_TAmt: 500
            ' plus -100 gives 400 to upload, and a negative sum is uploaded as 0.
            vDRADAVEX_TAmt = vDRADAVEX_TAmt + vDRADAVEX_Deduct '本次交易總額
            vDRADAVEX_Deduct = -1 * vDRADAVEX_Deduct
            If vDRADAVEX_TAmt < 0 Then vDRADAVEX_TAmt = 0
            If HIQbm_UploadDetail(puRec, vDRADAVEX_TAmt) = False Then
                vMsg = vbCrLf & _T("會員上傳交易明細失敗, 是否要重傳?", "")
                ' Declining the prompt ends with no further message; accepting retries once, and a
                ' second failure only shows a notice.
                If frmSure.ShowMsg(vMsg, "", True) = False Then
                ElseIf HIQbm_UploadDetail(puRec, vDRADAVEX_TAmt) = False Then
                    vMsg = vbCrLf & _T("會員重新傳送交易明細失敗, 將無法贈送健康幣, 請與資訊單位聯繫", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                End If
            End If

        End If

' Both the normal path and the error path leave through here, and errors raised while exiting are
' ignored.
EXIT_SUB:
        On Error Resume Next
        Exit Sub
L_ERR:
        Call ErrorProc(gPOSID & "_CheckExtProcess")
        GoTo EXIT_SUB
        Resume Next
    End Sub

    Private Function UpdateOrderCheckNo(psCheckNo As String, psBillTime As String) As Boolean
        '還設  Order,AR 的 pick chuck field CheckNo
        '0,成功.1,失敗

        On Error GoTo L_ERR

        Dim vMsg As String = ""
        Dim vSQL As String = ""
        Dim lsDDtlPID As String

        UpdateOrderCheckNo = False

        ' The order key is the table name, a dash and the table sequence, so table "A1" with
        ' sequence 2 gives "A1-2".
        lsDDtlPID = msTblName & "-" & miTblSeq

        bmADODB.vSQL = "UPDATE ORDERH SET "
        bmADODB.vSQL &= " CheckNo = " & QuotStr(psCheckNo, False)

        bmADODB.vSQL &= " , BillTime = " & QuotStr(psBillTime, False)

        bmADODB.vSQL &= " Where OrderPID = " & QuotStr(lsDDtlPID, False)
        bmADODB.vSQL &= "   AND OPDate is NULL " ' 就不會重複上傳 2014/02/14

        goFC.Execute(bmADODB.vSQL, 0)

        bmADODB.vSQL = "UPDATE ORDERI SET "
        bmADODB.vSQL &= " RefCheckNo = " & QuotStr(psCheckNo, False)
        bmADODB.vSQL &= " Where OrderPID = " & QuotStr(lsDDtlPID, False)
        bmADODB.vSQL &= "   AND OPDate is NULL " ' 就不會重複上傳 2014/02/14

        goFC.Execute(bmADODB.vSQL, 0)

        '20181112 VCardLog更新RefCheckNo
        bmADODB.vSQL = "UPDATE VCardLog SET RefCheckNo = " & QuotStr(psCheckNo, False)
        ' Card log rows written before the check number existed hold the POS ID as RefCheckNo;
        ' only rows dated on the current operating date are moved to the check number.
        bmADODB.vSQL &= " WHERE RefCheckNo = " & QuotStr(gPOSID, False)
        bmADODB.vSQL &= "   And TxnDate = " & goFC.QuotDate(gOPDate)
        goFC.Execute(bmADODB.vSQL, 0)

        ' The result is True only when all three updates ran without raising an error; the error
        ' path leaves it False.
        UpdateOrderCheckNo = True

EXIT_FUN:
        On Error Resume Next
        Exit Function
L_ERR:
        Call ErrorProc(gPOSID & "_UpdateOrderCheckNo")
        GoTo EXIT_FUN
        Resume Next
    End Function
End Class
