Imports C1.Win.C1FlexGrid
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

#Region " Private Sub "
    Private Sub void_HIQTU()
        Dim vRows, vQty As Integer
        Dim vItemDesp As String
        Dim err As Integer = 0
        On Error GoTo ErrHandle
        vRows = fgTmp.Row
        ' A row index below 1 means no data row is selected, so the routine stops before touching
        ' the database.
        If vRows < 1 Then
            Dim strMsg = bmBase._T("請選擇 [Hi-Q禮券餘額券] 或是 [Hi-Q禮券銷售] 退單", "")
            frmMsg.ShowMsg(strMsg, "", False)
            Return
        End If
        ' The RNo column must hold a positive number; a row without one is rejected here. The same
        ' value later identifies the ORDERI record in the WHERE clause.
        vQty = bmBase.ValFS(fgTmp.Item(vRows, FGTMP_RNo))
        If vQty < 1 Then
            Dim strMsg = bmBase._T("新輸入墨攻券尚未按下[確認] , 無法退單", "")
            frmMsg.ShowMsg(strMsg, "", False)
            Return
        End If

        vItemDesp = fgTmp.Item(vRows, 1)

        ' Only the first 7 characters of column 1 decide the item kind. The three accepted
        ' prefixes have empty Case bodies and fall through, and any other prefix ends the routine.
        Dim strbasketItem As String = bmBase.LeftFS(vItemDesp, 7)
        Select Case strbasketItem
            Case "Hi-Q餘額券"
            Case "Hi-Q健康銷"
            Case "Hi-Q厚道銷"
            Case Else
                Dim strMsg = bmBase._T("非 [墨攻禮券銷售] 或是 [餘額券補登] 品項, 不可使用本功能", "")
                frmMsg.ShowMsg(strMsg, "", False)
                GoTo EndProc
        End Select
        ' This routine later writes 0 into column 3, so a row that was already cancelled fails
        ' this check and cannot be cancelled twice.
        Dim vQtyQty As Decimal = bmBase.ValFS(fgTmp.Item(vRows, 3))
        If vQtyQty <= 0 Then
            Dim strMsg = bmBase._T("數量小於零 無法再退 !", "")
            frmMsg.ShowMsg(strMsg, "", False)
            GoTo EndProc
        End If

        Dim strMsg1 As String
        strMsg1 = "請確認是否要繼續取消作業 ?"
        If frmSure.ShowMsg(strMsg1, "", True) = False Then GoTo EndProc
        bmAdoDb.vSQL = "UPDATE ORDERI SET Remark = '操作取消'"
        bmAdoDb.vSQL = bmAdoDb.vSQL & ",Qty=0"
        bmAdoDb.vSQL = bmAdoDb.vSQL & ",Amt=0"
        bmAdoDb.vSQL = bmAdoDb.vSQL & ",UpdDate=" & FitsDB.goFC.GetDateString
        bmAdoDb.vSQL = bmAdoDb.vSQL & " WHERE RNO =" & bmBase.QuotStr(vQty, False)
        ' The OPDate IS NULL condition limits the update to records whose OPDate is still empty.
        bmAdoDb.vSQL = bmAdoDb.vSQL & " AND OPDate is NULL"
        FitsDB.goFC.Execute(bmAdoDb.vSQL, err)
        ' Whether the grid and the totals change depends on the err value that Execute sets.
        If err = 0 Then GoTo EndProc
        ' Columns 3 and 4 are zeroed to match Qty and Amt in the database, so CalcTotal recomputes
        ' the totals from the updated grid.
        fgTmp.Item(vRows, 3) = 0
        fgTmp.Item(vRows, 4) = 0
        fgTmp.Item(vRows, FGTMP_ItemNote) = "操作取消"
        '計算金額
        CalcTotal()
EndProc:
        On Error Resume Next
        Exit Sub
ErrHandle:
        bmBase.ErrorProc("void_HIQTU")
        GoTo EndProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Adds pdAddPayedAmt to the order's PayedAmt, stores psCheckNo in InvMark, and logs the
    ''' change. When no PO_H row matches psOrderNo, nothing is updated.
    ''' </summary>
    Private Sub UPDPO_Status_IXLATO(ByVal psOrderNo As String, _
                    ByVal pdAddPayedAmt As Decimal, _
                    ByVal psCheckNo As String)
        On Error GoTo ErrHandle
        Dim rsTmp As FitsRS
        Dim vCheckNo As String
        Dim vOrderAmt, vPayedAmt As Decimal
        bmAdoDb.vSQL = "Select PayedAmt, Amt, UpdUserID From PO_H Where OrderNo = " & _
                        bmBase.QuotStr(psOrderNo, False)
        rsTmp = FitsDB.goFC.Execute(bmAdoDb.vSQL, 0)
        If rsTmp.EOF = False Then
            ' Appends the new check number to the previous UpdUserID after a "<", keeping a trail
            ' that is cut to 40 characters; "A1" with check "C9" becomes "A1<C9".
            vCheckNo = rsTmp!UpdUserID & "<" & psCheckNo
            vCheckNo = Mid(vCheckNo, 1, 40)
            vPayedAmt = bmBase.ValFS(rsTmp!PayedAmt & "")
            vOrderAmt = bmBase.ValFS(rsTmp!amt & "")
            ' With PayedAmt 300 and Amt 1000, adding 700 gives 1000 >= 1000, so the status is also
            ' set. Adding 500 gives 800, so only the amount fields change.
            If vPayedAmt + pdAddPayedAmt >= vOrderAmt Then
                '全部付清
                bmAdoDb.vSQL = "Update PO_H set status = '已付訂' "
                bmAdoDb.vSQL = bmAdoDb.vSQL & " , PayedAmt = " & vPayedAmt + pdAddPayedAmt
                bmAdoDb.vSQL = bmAdoDb.vSQL & " , InvMark = " & bmBase.QuotStr(psCheckNo, False)
                bmAdoDb.vSQL = bmAdoDb.vSQL & " , UpdUserID = " & bmBase.QuotStr(vCheckNo, False)
                bmAdoDb.vSQL = bmAdoDb.vSQL & " , UpdDate = " & bmBase.gGetDate
                bmAdoDb.vSQL = bmAdoDb.vSQL & " Where OrderNo = " & _
                                bmBase.QuotStr(psOrderNo, False)
                FitsDB.goFC.Execute(bmAdoDb.vSQL, 0)
                '寫入更新資料
                bmADODB.WriteAPLog("BKPOS02", bmBase._T("訂單訂金", ""), bmBase._T("單號", "") & ":" & psOrderNo & bmBase._T("已付清", ""), Nothing)
                bmBase.WriteLog(bmBase._T("訂單訂金", "") & bmBase._T("單號", "") & ":" & psOrderNo & bmBase._T("已付清", ""))
            Else
                bmAdoDb.vSQL = "Update PO_H set PayedAmt = " & vPayedAmt + pdAddPayedAmt
                bmAdoDb.vSQL = bmAdoDb.vSQL & " , InvMark = " & bmBase.QuotStr(psCheckNo, False)
                bmAdoDb.vSQL = bmAdoDb.vSQL & " , UpdUserID = " & bmBase.QuotStr(vCheckNo, False)
                bmAdoDb.vSQL = bmAdoDb.vSQL & " , UpdDate = " & bmBase.gGetDate
                bmAdoDb.vSQL = bmAdoDb.vSQL & " Where OrderNo = " & _
                                        bmBase.QuotStr(psOrderNo, False)
                FitsDB.goFC.Execute(bmAdoDb.vSQL, 0)
                bmADODB.WriteAPLog("BKPOS02", bmBase._T("訂單訂金", ""), bmBase._T("單號", "") & ":" & psOrderNo, Nothing)
                bmBase.WriteLog(bmBase._T("訂單訂金", "") & bmBase._T("單號", "") & "=>" & psOrderNo)
            End If
        Else
            bmADODB.WriteAPLog("BKPOS02", bmBase._T("訂單訂金", ""), bmBase._T("單號", "") & ":" & psOrderNo & bmBase._T("無法對應", ""), Nothing)
            bmBase.WriteLog(bmBase._T("訂單訂金", "") & bmBase._T("單號", "") & ":" & psOrderNo & bmBase._T("無法對應", ""))
        End If
EndProc:
        On Error Resume Next
        ' The recordset is closed on every path through EndProc, including after an error.
        If rsTmp IsNot Nothing Then rsTmp.Close()
        Exit Sub
ErrHandle:
        bmBase.ErrorProc("UPDPO_Status_IXLATO")
        GoTo EndProc
        Resume Next

    End Sub


#End Region



End Class
