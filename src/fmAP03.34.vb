' Implements a toggle on the fgTmp order grid that marks an order line as free or removes that
' mark. cmdFree_Click checks the selected row and disables the form. Rows with a record number go
' to sendItem_Free. Other rows are changed only in the grid. sendItem_Free updates OrderI through
' goFC in one of three ways: it cancels an existing free mark, frees the whole line, or moves a
' chosen number of portions into a new zero-amount ORDERI record and shrinks the original. Both
' paths ask for a reason and then call CalcTotal.
Option Explicit On
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


#Region "招待商品"
    ''' <summary>
    ''' Works on a row already saved as OrderI record piRNo. Columns 3, 5 and 4 of fgTmp are read as
    ''' quantity, unit price and amount. Every database change is mirrored into the same grid row,
    ''' so the grid and the table stay in step.
    ''' </summary>
    Private Sub sendItem_Free(ByVal piRow As Integer, ByVal piRNo As Integer)
        ' 將商品加入點單明細
        ' 先加入 ORDERI
        Dim vItem As OrderItem, vORDERI As ORDERI, vFreeCode As String, vFreeName As String
        Dim viRow As Integer
        Dim vRS As FitsRS
        Dim lValue As Decimal
        Dim lReduceQty As Decimal, lItemPrice As Decimal, lQty As Decimal
        Dim lAmt As Decimal
        Dim lItemName As String, lPriceCap As String
        Dim vbMsg As String, vbValue As String
        On Error GoTo ERR_PROC
        viRow = piRow
        WriteLog("sendItem_Free")
        lQty = ValFS(fgTmp.Item(viRow, 3))
        lItemPrice = ValFS(fgTmp.Item(viRow, 5))
        lAmt = ValFS(fgTmp.Item(viRow, 4))
        Dim vDelMark As String, vItemNote As String
        vDelMark = fgTmp.Item(viRow, FGTMP_DelMark)
        vItemNote = fgTmp.Item(viRow, FGTMP_ItemNote)
        ' A DelMark that evaluates above zero blocks the change, while the letter "F" reaches the
        ' cancel branch below.
        If ValFS(vDelMark) > 0 Then
            vbMsg = _T("本項已作過退單, 無法設定招待")
            frmMsg.ShowMsg(vbMsg)
            GoTo EXIT_PROC
        End If
        If lItemPrice < 0 Then
            vbMsg = _T("價格非正數, 無法設定招待")
            frmMsg.ShowMsg(vbMsg)
            GoTo EXIT_PROC
        End If
        If lQty <= 0 Then
            vbMsg = _T("數量小於1,無法設定招待")
            frmMsg.ShowMsg(vbMsg)
            GoTo EXIT_PROC
        End If
        If lAmt < 0 Then
            vbMsg = _T("金額非正數, 無法設定招待")
            frmMsg.ShowMsg(vbMsg)
            GoTo EXIT_PROC
        End If
        ' Defaults to freeing the whole quantity. The portion prompt below runs only when more
        ' than one unit was ordered.
        lValue = lQty
        ' This table name plus sequence key becomes OrderPID on a split-off record and is passed
        ' to UpdateOrderHAmt.
        lPriceCap = msTblName & "-" & miTblSeq
        ' And binds tighter than Or here. The line counts as already free if it has a positive
        ' price and zero amount, or if its mark is "F".
        If lItemPrice > 0 And lAmt = 0 Or UCase(vDelMark) = "F" Then
            '已招待過,按下後將招待設定取消
            vbMsg = _T("是否要取消招待")
            If frmSure.ShowMsg(vbMsg, "", True) = False Then Exit Sub
            ' Cancelling restores the full amount from quantity times price, for example 2 × 50 =
            ' 100, and clears the remark and the mark.
            lAmt = (lQty * lItemPrice)
            vSQL = "Update OrderI set Amt = " & lAmt
            vSQL = vSQL & " , Remark = '' "
            vSQL = vSQL & " , DelMark = '' "
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " Where RNo = " & piRNo
            goFC.Execute(vSQL)
            fgTmp.Item(viRow, 4) = lAmt
            fgTmp.Item(viRow, FGTMP_ItemNote) = ""
            fgTmp.Item(viRow, FGTMP_DelMark) = ""
            ' 檢視點單總計
            CalcTotal()
            ' 更新點單金額
            UpdateOrderHAmt(lPriceCap)
            GoTo EXIT_PROC
        End If
        ' The entered count must be in the range 1 to lQty. Pressing cancel leaves through Exit
        ' Sub before any change is made.
        If lQty > 1 Then
            '輸入 招待份數(lValue) 
            vbMsg = _T("輸入要招待的份數")
            vbValue = lQty
            If frmNumKey.ShowInput(vbValue, vbMsg) = False Then Exit Sub
            lValue = ValFS(vbValue)
            If lValue <= 0 Then
                vbMsg = _T("輸入份數需大於0")
                frmMsg.ShowMsg(vbMsg)
                GoTo EXIT_PROC
            End If
            If lValue > lQty Then
                vbMsg = _T("輸入份數大於>原點數量")
                frmMsg.ShowMsg(vbMsg)
                GoTo EXIT_PROC
            End If
        End If
        ' 選取 招待 原因,
        vSQL = "SELECT Code, Dscp "
        ' Reasons come from xxCODE rows of either code type, sorted by code.
        vSQL = vSQL & " From xxCODE "
        vSQL = vSQL & " Where ( CodeType = 'FREETYPE' or CodeType = 'FreeTypeCode' ) "
        vSQL = vSQL & " ORDER BY CODE "
        vRS = goFC.Execute(vSQL)
        ' With no matching rows, a two-entry list "F"/"T" is built. Its descriptions come from
        ' GetCodeDscp, or from fixed text when no description is found.
        If vRS.EOF Then
            frmCombo.fgCode.Rows = 1
            frmCombo.fgCode.Item(0, 1) = _T("說明")
            If goFC.GetCodeDscp("FreeTypeCode", "F", vFreeName) = False Then
                vFreeName = _T("公關")
            End If
            frmCombo.fgCode.AddItem("F" & vbTab & vFreeName)
            If goFC.GetCodeDscp("FreeTypeCode", "T", vFreeName) = False Then
                vFreeName = _T("試吃")
            End If
            frmCombo.fgCode.AddItem("T" & vbTab & vFreeName)
            If frmCombo.SelectItem(vFreeCode, vFreeName) = False Then GoTo EXIT_PROC
        Else
            If frmCombo.PickRST(vRS, vFreeCode, vFreeName, _T("代碼"), _T("說明")) = False Then GoTo EXIT_PROC
        End If
        ' Freeing every portion keeps the single record and only zeroes its amount. Any existing
        ' note is kept as a prefix, giving "note.reason".
        If lValue = lQty Then ' 招待全部
            lAmt = 0
            If vItemNote <> "" Then
                vFreeName = vItemNote & "." & vFreeName
            Else
                Select Case gvCustApp
                    Case "RALRENOR"
                        vFreeName = "." & vFreeName
                End Select
            End If
            vSQL = "Update OrderI set Amt = " & lAmt
            vSQL = vSQL & " , Remark = " & QuotStr(vFreeName)
            vSQL = vSQL & " , Delmark = " & QuotStr("F")
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " Where RNo = " & piRNo
            goFC.Execute(vSQL)
            fgTmp.Item(viRow, 4) = lAmt
            fgTmp.Item(viRow, FGTMP_ItemNote) = vFreeName
            fgTmp.Item(viRow, FGTMP_DelMark) = "F"
            ' 檢視點單總計
            CalcTotal()
            ' 更新點單金額
            UpdateOrderHAmt(lPriceCap)
            GoTo EXIT_PROC
        End If
        ' Partial case example: quantity 3 at 50 with 1 portion freed gives lAmt = 50. A new
        ' record with Qty 1 and Amt 0 is added, and the original drops to Qty 2 and Amt 100.
        lAmt = lValue * lItemPrice

        ' The new record copies the source row's item, price and type columns. It carries the free
        ' mark "F" and only the reason as its remark.
        vORDERI = New ORDERI
        vORDERI.RefCheckNo = cmdCheck.Tag
        vORDERI.OrderPID = lPriceCap
        vORDERI.TblName = msTblName
        vORDERI.OrderDate = gOPDate
        vORDERI.TblSeq = miTblSeq
        vORDERI.POSID = gPOSID
        vORDERI.OrderUserID = gUserID
        vORDERI.StoreID = gStoreID
        vORDERI.OrderTime = Datetime.Now.ToString("HH:mm:ss")
        vORDERI.ListNo = 1
        vORDERI.TypeNo = Val(fgTmp.Item(viRow, 8))
        vORDERI.ItemName = fgTmp.Item(viRow, 1)
        vORDERI.ItemCode = fgTmp.Item(viRow, Fgtmp_ItemCode)
        vORDERI.ItemType = fgTmp.Item(viRow, 7)
        vORDERI.Price = lItemPrice
        vORDERI.Qty = lValue
        vORDERI.Amt = 0
        vORDERI.PriceType = fgTmp.Item(viRow, 6)
        vORDERI.PriceCap = fgTmp.Item(viRow, 2)
        vORDERI.KPort = _T("補單")
        vORDERI.RefKPType = fgTmp.Item(viRow, 9)
        Select Case gvCustApp
            Case "RALRENOR"
                vORDERI.Remark = "." & vFreeName
            Case Else
                vORDERI.Remark = vFreeName
        End Select
        vORDERI.DelMark = "F"
        vORDERI.ServType = ""
        ' An area number of 90 or above, or a table name starting with either of the two listed
        ' prefixes, gives the new line the takeout service type.
        If Val(msAreaNo) >= 90 Then
            vORDERI.ServType = _T("外帶")
        Else
            Select Case LeftFS(msTblName, 2)
                Case _T("外帶"), _T("外送")
                    vORDERI.ServType = _T("外帶")
            End Select
        End If

        ' The original record is reduced only after the insert succeeds. A failed insert leaves
        ' both the table and the grid unchanged.
        If vORDERI.AddNew(goFC) = False Then
            vbMsg = _T("新增點單明細失敗")
            frmMsg.ShowMsg(vbMsg)
            GoTo EXIT_PROC
        End If
        ' The reduction is relative to the stored values (Amt - lAmt, Qty - lValue) rather than
        ' overwriting them.
        vSQL = "Update OrderI set Amt = Amt - " & lAmt
        vSQL = vSQL & " , Qty = Qty - " & lValue
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " Where RNo = " & piRNo
        goFC.Execute(vSQL)
        WriteLog(vORDERI.ItemName & _T("=> 招待修改數量: ") & lQty & "=>" & (lQty - lValue))
        fgTmp.Item(viRow, 4) = Val(fgTmp.Item(viRow, 4)) - lAmt
        fgTmp.Item(viRow, 3) = lQty - lValue
        ' 融入 OrderItem(fgTmp),
        vItem = New OrderItem
        ' The grid line is built from the inserted record, so the new row shows the same values
        ' that were written.
        vItem.ListNo = vORDERI.ListNo
        vItem.ItemName = vORDERI.ItemName
        vItem.TypeNo = vORDERI.TypeNo
        vItem.Remark = vORDERI.Remark
        vItem.ItemCode = vORDERI.ItemCode
        vItem.CtrlFlag = vORDERI.StoreID
        vItem.KPType = vORDERI.RefKPType
        vItem.ItemType = vORDERI.ItemType
        vItem.DelMark = vORDERI.DelMark
        vItem.Price = vORDERI.Price
        vItem.PriceCap = vORDERI.PriceCap
        vItem.PriceType = vORDERI.PriceType
        vItem.Qty = vORDERI.Qty
        vItem.Amt = vORDERI.Amt
        vItem.ServType = vORDERI.ServType
        vItem.RNo = vORDERI.RNo
        ' 加入點單品項
        AddFgTmp(vItem)
        ' 檢視點單總計
        CalcTotal()
        ' 更新點單金額
        UpdateOrderHAmt(lPriceCap)
' Every GoTo exit ends here. Errors are sent to ErrorProc and then also routed here.
EXIT_PROC:
        On Error Resume Next
        Exit Sub
ERR_PROC:
        ErrorProc(gPOSID & "_SendItem_Free")
        GoTo EXIT_PROC
        Resume Next
    End Sub
#End Region

    ''' <summary>
    ''' Handles the free button for the selected grid row. The form is disabled while the change
    ''' runs and re-enabled in EXIT_PROC. Every path after the disable therefore has to leave
    ''' through GoTo EXIT_PROC.
    ''' </summary>
    Private Sub cmdFree_Click(sender As System.Object, e As System.EventArgs) Handles cmdFree.Click
        Dim viRow As Integer, vNo As Integer
        Dim lItemPrice As Decimal, lQty As Decimal
        Dim vDelMark As String
        Dim lLastAmt As Decimal
        Dim vFreeCode As Object, vFreeName As Object, vPriceType As String, vPriceCap As String
        Dim vRS As FitsRS
        Dim vbMsg As String
        On Error GoTo ERR_PROC
        viRow = fgTmp.Row
        ' Row 0 is not an item row. Rows that CheckLockItem reports as locked are skipped.
        If viRow < 1 Then GoTo EXIT_PROC
        If CheckLockItem(viRow) Then GoTo EXIT_PROC
        '-----------------拒絕健康幣抵扣品項執行招待
        If gvCustApp = "DRADAVEX" Then
            ' Under the DRADAVEX setting, the listed item name and type codes in column 8 cannot
            ' be marked free.
            If fgTmp.Item(viRow, 1) = "健康幣抵扣" Or fgTmp.Item(viRow, 8) = "988" Or fgTmp.Item(viRow, 8) = "989" Or fgTmp.Item(viRow, 8) = "98" Or fgTmp.Item(viRow, 8) = "97" Or fgTmp.Item(viRow, 8) = "800" Or fgTmp.Item(viRow, 8) = "119" Then
                vbMsg = _T("品項 [") & fgTmp.Item(viRow, 1) & _T("] 不可使用招待功能")
                frmMsg.ShowMsg(vbMsg)
                GoTo EXIT_PROC
            End If
        End If
        '----------------
        lblMsg.Text = ""
        ' A positive RNo means the line already has an OrderI record, so the database path is
        ' used. The return then goes through EXIT_PROC to restore the form.
        vNo = ValFS(fgTmp.Item(viRow, FGTMP_RNo))
        Me.Enabled = False
        cmdFree.Visible = False
        DoEvents()
        If vNo > 0 Then
            sendItem_Free(viRow, vNo)
            GoTo EXIT_PROC
        End If
        lQty = ValFS(fgTmp.Item(viRow, 3))
        lItemPrice = ValFS(fgTmp.Item(viRow, 5))
        lLastAmt = ValFS(fgTmp.Item(viRow, 4))
        vPriceType = fgTmp.Item(viRow, 6)
        vPriceCap = fgTmp.Item(viRow, 2)
        vDelMark = fgTmp.Item(viRow, FGTMP_DelMark)
        ' Unlike the saved path, an unsaved row is always freed as a whole. No portion count is
        ' asked for, and a quantity below 1 is refused.
        If lQty < 1 Then
            vbMsg = _T("數量小於1,無法設定招待")
            frmMsg.ShowMsg(vbMsg)
            GoTo EXIT_PROC
        End If
        ' Uses the same already-free test as sendItem_Free, but only the grid is reset, for
        ' example 2 × 50 = 100.
        If lItemPrice > 0 And lLastAmt = 0 Or UCase(vDelMark) = "F" Then
            '已招待過,按下後將招待設定取消
            fgTmp.Item(viRow, FGTMP_DelMark) = ""
            lLastAmt = lQty * lItemPrice
            fgTmp.Item(viRow, 4) = lLastAmt
            fgTmp.Item(viRow, FGTMP_ItemNote) = ""
            ' 檢視點單總計
            CalcTotal()
            GoTo EXIT_PROC
        End If
        '------------------------------------------
        lItemPrice = 0
        ' 選取 招待 原因,
        vSQL = "SELECT Code, Dscp "
        ' The same reason lookup and fallback list as in sendItem_Free.
        vSQL = vSQL & " From xxCODE "
        vSQL = vSQL & " Where ( CodeType = 'FREETYPE' or CodeType = 'FreeTypeCode' ) "
        vSQL = vSQL & " ORDER BY CODE "
        vRS = goFC.Execute(vSQL)
        If vRS.EOF Then
            frmCombo.fgCode.Rows = 1
            frmCombo.fgCode.Item(0, 1) = _T("說明")
            If goFC.GetCodeDscp("FreeTypeCode", "F", vFreeName) = False Then vFreeName = _T("公關")
            frmCombo.fgCode.AddItem("F" & vbTab & vFreeName)
            If goFC.GetCodeDscp("FreeTypeCode", "T", vFreeName) = False Then vFreeName = _T("試吃")
            frmCombo.fgCode.AddItem("T" & vbTab & vFreeName)
            If frmCombo.SelectItem(vFreeCode, vFreeName) = False Then GoTo EXIT_PROC
        Else
            If frmCombo.PickRST(vRS, vFreeCode, vFreeName, _T("代碼"), _T("說明")) = False Then GoTo EXIT_PROC
        End If
        ' The reason is appended to the row note with a dot, even when the note is empty, which
        ' gives ".reason".
        If vFreeName <> "" Then
            fgTmp.Item(viRow, FGTMP_ItemNote) = fgTmp.Item(viRow, FGTMP_ItemNote) & "." & vFreeName
        End If
        ' Zero amount and mark "F" are what the already-free test checks on the next click.
        fgTmp.Item(viRow, 4) = 0
        fgTmp.Item(viRow, FGTMP_DelMark) = "F"
        ' 檢視點單總計
        CalcTotal()
' Reached on every path, including errors, so the form and button are always re-enabled.
EXIT_PROC:
        On Error Resume Next
        Me.Enabled = True
        cmdFree.Visible = True
        Exit Sub
ERR_PROC:
        ErrorProc(gPOSID & "_cmdFree_Click")
        GoTo EXIT_PROC
        Resume Next
    End Sub

End Class
