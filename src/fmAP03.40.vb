' Moves one table's unpaid balance onto another open table, splits a table's bill into several
' invoices, and scans an item grid for pending dishes. The join handler takes the current table
' from msTblName and miTblSeq and the amounts from label Tag values. It then writes a pair of
' offsetting order lines, both header totals and a check record through goFC in one transaction,
' and clears the work data. The split handler hands the same table key and amounts to
' fmSlipInvoice and clears the table status when that succeeds. Errors in each routine go through
' ErrorProc and a shared exit label.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Merges this table's amount due into another open table. After the checks below, it adds a
    ''' positive line to the target and a matching negative line here, adjusts both order headers,
    ''' records the check and frees one seat sequence on this table.
    ''' </summary>
    Private Sub cmdJoinCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdJoinCheck.Click
        On Error GoTo EventErr
        Dim loOC As OCHECK
        Dim loOI As ORDERI
        Dim liTblSeq As Integer, lsTblName As String
        Dim liSelect1 As Integer, liSelect2 As Integer
        Dim lsCheckNo As String, lsOrderPID As String
        Dim lsMsg As String
        Dim llCustTotal As Integer
        Dim lcPrice As Decimal
        Dim loRs As FitsRS
        Dim lsBillTime As String
        Dim lbTrans As Boolean

        If mbInvVoidMode Then
            lsMsg = _T("發票重開模式不下能執行")
            frmMsg.ShowMsg(lsMsg, , False) : GoTo EventExit
        End If
        ' The button stays hidden until EventExit shows it again, so another click cannot start a
        ' second join while this one runs.
        Call cmdJoinCheck.Hide()

        'Turning to the table dialog
        With fmSelectTBL
            ' ShowSelect fills the target name and sequence through its ByRef arguments; a False
            ' return means nothing is written.
            If .ShowSelect(liSelect1, liSelect2, lsTblName, liTblSeq) = False Then GoTo EventExit

            '# Check if is available table name and seq.
            If liTblSeq <= 0 Then
                lsMsg = _T("不能換到訂位桌/空桌")
                frmMsg.ShowMsg(lsMsg, , False) : GoTo EventExit
            End If

            If lsTblName = _T("補帳") Then
                lsMsg = _T("不能併到[補帳]桌.")
                frmMsg.ShowMsg(lsMsg, , False) : GoTo EventExit
            End If

            If lsTblName = msTblName Then
                lsMsg = _T("不能併到同桌")
                frmMsg.ShowMsg(lsMsg, , False) : GoTo EventExit
            End If
        End With

        ' Order keys join table name and sequence with a dash, e.g. table A5 with sequence 2 gives
        ' "A5-2"; this table's key is built the same way later.
        lsOrderPID = lsTblName & "-" & liTblSeq
        WriteLog("cmdJoinCheck:" & lsOrderPID)

        '檢查此桌有否已印帳單???
        vSQL = "Select CheckNo From OrderH "
        vSQL = vSQL & " Where OrderPID = " & QuotStr(lsOrderPID)
        vSQL = vSQL & "   AND OPDate is NULL "
        loRs = goFC.Execute(vSQL)
        ' Only an open order (OPDate NULL) with a non-empty CheckNo blocks the join; a target with
        ' no open order row passes.
        If Not loRs.EOF Then
            lsCheckNo = loRs.Item("CheckNo") & ""
            If lsCheckNo <> "" Then

                lsMsg = lsOrderPID & _T("已印過帳單") & vbCrLf & _
                                    _T("請先取消帳單:") & lsCheckNo
                frmMsg.ShowMsg(lsMsg, , False) : GoTo EventExit
            End If
        End If

        loOC = New OCHECK

        '重新取得帳單號碼
        If cmdCheck.Tag = "" Then
            If Me.getNextCheckNo(loOC.CheckNo, llCustTotal) = False Then
                GoTo EventExit
            End If
        Else
            loOC.CheckNo = CStr(cmdCheck.Tag)
        End If

        lsBillTime = Format(Now, "HH:mm")
        loOC.BillTime = lsBillTime

        loOC.CheckDate = gOPDate
        loOC.VIPNO = lblVipNo.Text
        loOC.CustTotal = CInt(Me.cmdCustTotal.Tag)
        loOC.CustCount01 = mvCustCount01
        loOC.CustCount02 = mvCustCount02
        loOC.CustCount03 = mvCustCount03
        loOC.CustCount04 = mvCustCount04
        '應收金額
        loOC.OrderAmt = CDec(lblOrderAmt.Tag)
        loOC.Discount = CDec(lblDiscount.Tag)
        loOC.Service = CDec(lblService.Tag)

        '# Fix Dec. 25, 2001 For Service Charge
        lcPrice = loOC.OrderAmt - loOC.Discount + loOC.Service
        loOC.OrderAmt = loOC.OrderAmt - lcPrice
        loOC.Remark = ""
        loOC.CustNo = ""
        loOC.CheckAmt = 0
        loOC.PayType = ""
        loOC.CashAmt = 0
        loOC.PayAmt1 = 0
        loOC.PayAmt2 = 0
        loOC.PayAmt3 = 0
        loOC.PayAmt4 = 0

        loOC.UserID = gUserID
        loOC.POSID = gPOSID
        loOC.StoreID = gStoreID

        loOI = New ORDERI
        With loOI
            .OrderPID = lsOrderPID
            .TblName = lsTblName
            .TblSeq = liTblSeq

            ' This row goes to the target with +lcPrice and carries this table's key in Remark, so
            ' the target shows where the amount came from.
            .Price = lcPrice
            .Amt = .Price
            .Remark = msTblName & "-" & miTblSeq
            .OrderDate = gOPDate
            .POSID = gPOSID
            .OrderUserID = gUserID
            .StoreID = gStoreID
            .OrderTime = Now.ToString("HH:mm:ss")

            .ListNo = 1
            .TypeNo = 199
            .ItemName = _T("併桌結帳")
            .ItemCode = ""
            .ItemType = "NS"
            .Qty = 1
            .PriceType = ""
            .PriceCap = ""

            .KPort = ""
            .RefKPType = "NI"
            .DelMark = ""

            .ServType = ""

            ' The transfer, the check number and the check are one transaction; while lbTrans is
            ' True, EventExit rolls it back.
            goFC.BeginTrans()
            lbTrans = True
            If .AddNew(goFC) = False Then
                lsMsg = _T("新增點單明細失敗")
                frmMsg.ShowMsg(lsMsg, , False) : GoTo EventExit
            End If

            vSQL = "UPDATE ORDERH SET "
            vSQL = vSQL & "  OrderAmt = OrderAmt + " & lcPrice
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " Where OrderPID = " & QuotStr(lsOrderPID)
            vSQL = vSQL & "   AND OPDate is NULL "
            goFC.Execute(vSQL)

            '==轉 出==
            .OrderPID = msTblName & "-" & miTblSeq
            .TblName = msTblName
            .ItemName = .ItemName & "-" & _T("轉出")

            .TblSeq = miTblSeq
            .Price = lcPrice * -1
            .Amt = .Price

            .Remark = lsOrderPID

            .RefKPType = ""

            If .AddNew(goFC) = False Then
                ' The rollback at EventExit also takes back the row and amount added to the target.
                lsMsg = _T("新增點單明細失敗")
                frmMsg.ShowMsg(lsMsg, , False) : GoTo EventExit
            End If

            vSQL = "UPDATE ORDERH SET "
            ' With lcPrice 950, the target header rose by 950 above and this table's header drops
            ' by 950 here, so the two sides net to zero.
            vSQL = vSQL & "  OrderAmt = OrderAmt - " & lcPrice
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " Where OrderPID = " & QuotStr(.OrderPID)
            vSQL = vSQL & "   AND OPDate is NULL "
            goFC.Execute(vSQL)
        End With

        '新增帳單
        If UpdateOrderCheckNo(loOC.CheckNo, loOC.BillTime) = False Then
            Call WriteAPLog(App.EXEName, "cmdJoinCheck", "UpdateOrderCheckNo Error")
            GoTo EventExit
        End If

        If cmdCheck.Tag = "" Then
            If loOC.AddNew(goFC) = False Then
                lsMsg = _T("新增帳單失敗")
                frmMsg.ShowMsg(lsMsg, , False) : GoTo EventExit
            End If
        Else
            '# Update Order Check No.
            vSQL = "UPDATE OCHECK SET "
            vSQL = vSQL & " billTime = " & QuotStr(loOC.BillTime)

            vSQL = vSQL & " , OrderAmt = " & loOC.OrderAmt
            vSQL = vSQL & " , CheckAmt = 0 , PayType = '' "
            '收款金額為現金
            vSQL = vSQL & " , CashAmt = 0 "
            '# PayAmt1, PayAmt2, PayAmt3 and PayAmt4
            vSQL = vSQL & " , PayAmt1 = 0, PayAmt2 = 0, PayAmt3 = 0, PayAmt4 = 0 "
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " Where CheckNo = " & QuotStr(loOC.CheckNo)
            vSQL = vSQL & "   AND OPDate is NULL "
            goFC.Execute(vSQL)
        End If

        '更新TBLINFO.SeqCount
        vSQL = "UPDATE TBLINFO SET "
        vSQL = vSQL & " SeqCount =  (SeqCount - 1) , RoomPriceS = 0 , MiscFeeS = 0 "
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " Where TblName = " & QuotStr(msTblName)
        goFC.Execute(vSQL)
        goFC.CommitTrans()
        ' Cleared right after the commit so that falling through to EventExit does not roll back
        ' committed work.
        lbTrans = False
        '執行完畢
        lsMsg = loOC.CheckNo & "/" & msTblName & "-" & miTblSeq & "=>" & lsOrderPID
        Call WriteAPLog(App.EXEName, _T("併桌結帳"), lsMsg)
        WriteLog(gPOSID & ":" & _T("併桌結帳=>") & lsMsg)
        lsMsg = msTblName & "的待結金額已併入=>" & lsTblName
        frmMsg.ShowMsg(lsMsg, , False)
        Call ClearWorkData()
        Call Me.Hide()
EventExit:
        On Error Resume Next
        ' Every path reaches this point, errors included via EventErr. An open transaction is
        ' rolled back here, and the button and form are restored.
        If lbTrans Then goFC.RollbackTrans()
        Call cmdJoinCheck.Show()
        Me.Enabled = True
        Exit Sub
EventErr:
        Call ErrorProc(gPOSID & "_cmdJoinCheck_Click")
        GoTo EventExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Asks for the number of parts and passes this table's key, service and discount to
    ''' fmSlipInvoice, which does the split. The table status is cleared and the form hidden only
    ''' when that call returns True.
    ''' </summary>
    Private Sub cmdSplitCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSplitCheck.Click
        On Error GoTo EventErr
        Dim lsMsg As String
        Dim lsSplit As String, liSplit As Integer, lsOrderPID As String
        Dim lcService As Decimal, lcDiscount As Decimal

        ' Unlike the join handler, this leaves directly instead of through EventExit, which has
        ' nothing to restore here.
        If mbInvVoidMode Then
            lsMsg = _T("發票重開模式不下能執行")
            frmMsg.ShowMsg(lsMsg, , False) : Exit Sub
        End If

        If frmNumKey.ShowInput(lsSplit, _T("請輸入要拆番數")) = False Then GoTo EventExit
        liSplit = CInt(ValFS(lsSplit))
        lcService = CDec(lblService.Tag)
        lcDiscount = CDec(lblDiscount.Tag)

        lsOrderPID = msTblName & "-" & miTblSeq
        If fmSlipInvoice.ShowForm(lsOrderPID, lcService, lcDiscount, liSplit) = False Then GoTo EventExit

        Call fmTblInfo.ClearTblStatus(msTblName)
        Call Me.Hide()
EventExit:
        On Error Resume Next
        Exit Sub
EventErr:
        Call ErrorProc(gPOSID & "_cmdSplitCheck_Click")
        GoTo EventExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Scans fgTmp from row 1 and returns False as soon as consecutive PD rows in column 7 add up
    ''' to a positive value in column 3. It returns True when no such run is found; a handled error
    ''' leaves it False.
    ''' </summary>
    Private Function CheckCYT_ITEM_PD() As Boolean
        '檢查有沒有PD未出菜
        'Return true if there is not any PD
        On Error GoTo LOADERR
        Dim NI As Decimal
        Dim i As Integer

        NI = 0
        CheckCYT_ITEM_PD = False
        For i = 1 To Me.fgTmp.Rows - 1
            Select Case CStr(Me.fgTmp.Item(i, 7))
                Case "PD"
                    'Found the PD ITEM
                    NI = NI + ValFS(CStr(fgTmp.Item(i, 3)))
                Case Else
                    ' Any non-PD row resets the running sum, so only an unbroken run of PD rows is
                    ' added up; e.g. PD quantities -1 then 1 sum to 0 and the scan goes on.
                    NI = 0
            End Select
            If NI > 0 Then
                Exit Function
            End If
        Next
        '---------------------------------------------------------------------
        CheckCYT_ITEM_PD = True
EventExit:
        On Error Resume Next
        Exit Function
LOADERR:
        Call ErrorProc("CheckCYT_ITEM_PD")
        GoTo EventExit
        Resume Next
    End Function

End Class
