''' <summary>
''' Splits one open order, found by order PID with no OPDate, into a chosen number of new orders and
''' checks. ShowForm loads the order and fills three grids. fgTbl has one row per new page with
''' customer count, amount, split percentage and new PID. fgList holds each item's quantity and
''' amount plus a quantity/amount pair per page, and fgTemp keeps a full copy of each item record.
''' The option buttons, fgTbl_Click, CalcSlipRate and CalcTotal set each page's amount and
''' percentage, leaving the last page as the remainder. cndSplitSeq_Click runs SlipOrder to spread
''' the items and reveals cmdOK, whose SaveOrder writes the new ORDERH, ORDERI and OCHECK rows in
''' one transaction; ShowForm returns whether that save succeeded.
''' </summary>
Public Class fmSlipInvoice

    ''' <summary>
    ''' Set by cmdOK_Click from SaveOrder and returned by ShowForm once the modal dialog closes;
    ''' ShowForm and SaveOrder both reset it to False first.
    ''' </summary>
    Dim mbOK As Boolean

    ''' <summary>
    ''' Column indexes of fgTbl, whose row 0 is the header and rows 1 to Rows-1 are the new pages;
    ''' the last page row is filled as a remainder and cannot be edited through fgTbl_Click.
    ''' </summary>
    Const FGTBL_ListNo = 0
    Const FGTBL_CustTotal = 1
    Const FGTBL_OrderAmt = 2
    Const FGTBL_SlipRate = 3
    ''' <summary>
    ''' Hidden column seeded with the original PID on page 1 and overwritten by SaveOrder with each
    ''' page's new order PID.
    ''' </summary>
    Const FGTBL_OrderPID = 4

    ''' <summary>
    ''' Service charge and discount passed to ShowForm, and the fgList rows that carry them (-1 when
    ''' the amount is zero and no row was added); SaveOrder reads each page's share of these rows
    ''' into the check's Service and Discount.
    ''' </summary>
    Dim mvService@, mvDiscount@, mvServiceRow, mvDiscountRow
    ''' <summary>
    ''' mvServID and mvCustNo are copied onto every new OCHECK in SaveOrder.
    ''' </summary>
    Public mvServID, mvCustNo, mvCheckNoBase, mvLocalMode, mvCHECKID


    ''' <summary>
    ''' Called once from the constructor after InitializeComponent; the sizer is suspended and a
    ''' wait cursor shown while the tooltip, clock timer and captions are set up.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo L1
        Dim lvToolTip As ToolTip

        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()
        lvToolTip = New ToolTip
        lvToolTip.SetToolTip(Me.lblTable, App.UpdateDate)

        ' Ticks once a second to drive the clock shown in lblMode.
        Timer1.Interval = 1000
        Timer1.Enabled = True

        initCaption(Me, False)
        Me.Cursor = Cursors.Default
        DoEvents()
        C1SizerLight1.Enabled = True
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("initForm")
        Resume L0
    End Sub

    ''' <summary>
    ''' Passes the entry to WriteLog as "type:message"; a type and message that are both "-" are
    ''' ignored.
    ''' </summary>
    Private Sub writeFG(ByVal psType As String, ByVal psMessage As String)
        On Error GoTo L1
        Dim vMsg As String
        If psType = "-" And psMessage = "-" Then Exit Sub
        vMsg = Format(Now(), "yyyy-MM-dd HH:mm:ss") + vbTab + psType + vbTab + psMessage
        WriteLog(psType + ":" + psMessage)
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("writeFG")
        Resume L0
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        Me.Hide()
    End Sub

    Private Sub fmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim vStr$
        vStr = Format(Now(), "HH:mm:ss")
        Me.lblMode.Text = vStr
    End Sub

    Private Sub cmdViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1
        Dim vStr$
        vStr = System.Windows.Forms.Application.StartupPath
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdViewLog_Click")
        Resume L0

    End Sub

    ''' <summary>
    ''' Replaces the lblTable tooltip, first set to App.UpdateDate in initForm, with the creation
    ''' time of the running executable read from the startup folder. The ToolTip is Static, so it is
    ''' created on the first click and reused afterwards.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTable.Click
        On Error GoTo L1
        Dim vPath As String, vEXEName As String, vFileInfo As System.IO.FileInfo
        Dim vStr
        Static lvToolTip As ToolTip
        vPath = System.Windows.Forms.Application.StartupPath
        vEXEName = System.Reflection.Assembly.GetExecutingAssembly.Location
        vEXEName = System.IO.Path.GetFileName(vEXEName)
        vFileInfo = My.Computer.FileSystem.GetFileInfo(vPath + "\" + vEXEName)
        vStr = vFileInfo.CreationTime
        If lvToolTip Is Nothing Then lvToolTip = New ToolTip
        lvToolTip.SetToolTip(Me.lblTable, vStr)
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("lblProgID_Click")
        Resume L0

    End Sub

    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Sub New()


        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Call initForm()
    End Sub

    ''' <summary>
    ''' Checks that every page row, the last one included, has a non-zero amount before SlipOrder
    ''' spreads the items; cmdOK becomes visible only when SlipOrder returns True.
    ''' </summary>
    Private Sub cndSplitSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cndSplitSeq.Click
        On Error GoTo L1
        Dim vOrderPID$, vMsg$
        Dim ii
        vOrderPID = ""
        vMsg = ""
        ' The form is disabled during the work and re-enabled at L0, which the validation exit,
        ' the normal exit and the error handler all reach.
        Me.Enabled = False
        For ii = 1 To Me.fgTbl.Rows - 1
            If ValFS(Me.fgTbl(ii, FGTBL_OrderAmt)) = 0 Then
                vMsg = "還有拆分的點單未設定"
                frmSure.ShowMsg(vMsg, "", True)
                GoTo L0
            End If
        Next

        Me.cmdOK.Visible = SlipOrder()
L0:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub
L1:
        ErrorProc("cndSplitSeq_Click")
        Resume L0
    End Sub

    ''' <summary>
    ''' Fills fgList's per-page quantity and amount columns. Pages 1 to n-1 each take their
    ''' percentage of every item, and the amounts are then nudged so they add up to that page's
    ''' amount in fgTbl; page n gets whatever is left of each item. Page p uses columns 2+2p
    ''' (quantity) and 3+2p (amount); with 3 pages fgList has 11 columns and page 3 uses columns 8
    ''' and 9, which equal Cols-3 and Cols-2.
    ''' </summary>
    Private Function SlipOrder() As Boolean
        On Error GoTo L1
        Dim vFormRate@, vSlipRate@
        Dim vRowSumSlip@, vBase@, pvSeq@, pvAmt@, vSlipRemain@
        Dim vSeq$
        Dim vRowSeq@, vRow, vCol
        Dim vOK As Boolean, vMsg$
        vOK = False

        ' The last page is a remainder, so a zero or negative amount or percentage there means the
        ' other pages already take the whole order.
        If Val(Me.fgTbl(Me.fgTbl.Rows - 1, FGTBL_OrderAmt)) <= 0 Then
            vMsg = "最後一張單的金額要大於零"
            vMsg = _T(vMsg, "")
            frmSure.ShowMsg(vMsg, "", "N")
            GoTo L0
        End If
        If Val(Me.fgTbl(Me.fgTbl.Rows - 1, FGTBL_SlipRate)) <= 0 Then
            vMsg = "最後一張單的拆單比例要大於零"
            vMsg = _T(vMsg, "")
            frmSure.ShowMsg(vMsg, "", "N")
            GoTo L0
        End If
        Dim ii As Integer
        ' Only the pages before the last are computed proportionally here; the last one is filled
        ' by the remainder loop further down.
        For ii = 1 To Me.fgTbl.Rows - 2
            vSlipRate = Val(Me.fgTbl(ii, FGTBL_SlipRate))
            pvAmt = Val(Me.fgTbl(ii, FGTBL_OrderAmt))

            vRowSumSlip = 0
            ' Item rows start at 2 because rows 0 and 1 are the two header rows added in ShowForm;
            ' the discount and service rows, when present, are split just like items.
            For vRow = 2 To Me.fgList.Rows - 1
                vFormRate = ValFS(Me.fgList(vRow, 2))
                vBase = ValFS(Me.fgList(vRow, 3))
                ' Quantity share rounded to two decimals, half away from zero: qty 3 at 33.33%
                ' gives Int(99.99+0.5)/100 = 1.00, and qty -3 gives -1.00 through the mirrored
                ' branch.
                If vFormRate >= 0 Then
                    pvSeq = Int(vFormRate * (vSlipRate / 100) * 100 + 0.5) / 100
                Else
                    pvSeq = Int(vFormRate * (-1) * (vSlipRate / 100) * 100 + 0.5) / 100
                    pvSeq = pvSeq * (-1)
                End If
                'fixed 20120224 為拆單項目數量為小計limtie的固定比例更小而導致無法拆單。通0.1元為一份。
                If Math.Abs(pvSeq) < 0.1 Then
                    ' A share of exactly 0 falls to the else branch and is written as 0.1.
                    If pvSeq < 0 Then
                        pvSeq = -0.1
                    Else
                        pvSeq = 0.1
                    End If
                End If
                ' Amount share rounded to a whole unit, half away from zero: amount 250 at 33.33%
                ' gives Int(83.325+0.5) = 83.
                If vBase > 0 Then
                    vSlipRemain = Int((vBase) * (vSlipRate / 100) + 0.5)
                Else
                    vSlipRemain = Int((vBase * (-1)) * (vSlipRate / 100) + 0.5)
                    vSlipRemain = vSlipRemain * (-1)
                End If
                Me.fgList(vRow, 3 + ii * 2) = vSlipRemain
                Me.fgList(vRow, 2 + ii * 2) = pvSeq
                vRowSumSlip = vRowSumSlip + vSlipRemain
            Next
            ' Difference between the page amount set in fgTbl and the sum of the rounded item
            ' shares, to be absorbed by the item amounts so the page total matches.
            vRowSeq = pvAmt - vRowSumSlip
            vSeq = CStr(vRowSeq)

            ' Works from the bottom row up, skipping rows whose share is zero or negative, such as
            ' the discount row. A row takes the whole difference unless that would drop it below
            ' 1; then it is set to 1 and the rest carries upward. Example: shares 66 and 2 with
            ' page amount 60 give -8; the bottom row becomes 1 leaving -7, then 66 becomes 59,
            ' total 60.
            For vRow = Me.fgList.Rows - 1 To 2 Step -1
                vSlipRemain = Val(Me.fgList(vRow, 3 + ii * 2))
                If vRowSeq = 0 Then Continue For
                If vSlipRemain <= 0 Then Continue For
                If (vSlipRemain + vRowSeq) < 1 Then
                    vRowSeq = vRowSeq + (vSlipRemain - 1)
                    vSlipRemain = 1
                Else
                    vSlipRemain = vSlipRemain + vRowSeq
                    vRowSeq = 0
                End If
                Me.fgList(vRow, 3 + ii * 2) = vSlipRemain
            Next

        Next
        '將每一列的小計 計算
        For vRow = 2 To Me.fgList.Rows - 1
            ' Each item's last-page quantity and amount are its original values minus everything
            ' pages 1 to n-1 took. The inner loop stops at Cols-4 because the last page's own
            ' quantity column is Cols-3. Example: amount 250 with shares 83 and 84 leaves 83 for
            ' page 3.
            vFormRate = Me.fgList(vRow, 2)
            vBase = Me.fgList(vRow, 3)
            vRowSumSlip = 0
            vRowSeq = 0
            For vCol = 4 To Me.fgList.Cols - 4 Step 2
                pvSeq = Val(Me.fgList.Item(vRow, vCol))
                pvAmt = Val(Me.fgList.Item(vRow, vCol + 1))
                vRowSeq = vRowSeq + pvSeq
                vRowSumSlip = vRowSumSlip + pvAmt
            Next
            pvSeq = vFormRate - vRowSeq
            ' As with the shares above, a quantity remainder smaller than 0.1 in size, zero
            ' included, is written as 0.1 or -0.1.
            If Math.Abs(pvSeq) < 0.1 Then
                If pvSeq < 0 Then
                    pvSeq = -0.1
                Else
                    pvSeq = 0.1
                End If
            End If
            Me.fgList(vRow, Me.fgList.Cols - 3) = pvSeq
            pvSeq = vBase - vRowSumSlip
            Me.fgList(vRow, Me.fgList.Cols - 2) = pvSeq
        Next

        ' Reached only when every page was filled; the error path runs L1 to L0 with vOK still
        ' False.
        vOK = True
L0:
        On Error Resume Next
        Return vOK
L1:
        ErrorProc("fmSlipCheck_SlipOrder")
        Resume L0

        Return vOK


    End Function

    ''' <summary>
    ''' Runs SaveOrder with the form disabled and hides the form on success, which ends the
    ''' ShowDialog call inside ShowForm; on failure the form stays open so the split can be changed
    ''' and saved again.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Enabled = False
        mbOK = SaveOrder()
        On Error Resume Next
        Me.Enabled = True
        If mbOK Then
            Me.Hide()
        End If
        Exit Sub
L1:
        ErrorProc("cmdOK_Click")

    End Sub

    ''' <summary>
    ''' Re-reads the original order, then either re-bills a printed one or closes an unprinted one,
    ''' and writes one new order header, its items and one check per page. The new records are
    ''' written inside a transaction opened in either branch. Every failure jumps to L1, which rolls
    ''' back while lbTrans is True, and returns False; True is returned only after CommitTrans.
    ''' </summary>
    Private Function SaveOrder() As Boolean
        On Error GoTo L2
        Dim vOK As Boolean: vOK = False
        Dim vAmt
        Dim vI As Integer
        Dim vRS As FitsRS
        Dim vMsg$
        Dim vOrderH As ORDERH
        Dim vOCheck As OCHECK
        Dim vOrderI As ORDERI
        Dim vNewOrderPid, vStoreID
        Dim vNewCheckNo
        Dim vCheckSeq As Integer
        Dim vSeq
        Dim vShiftID, vShiftName
        Dim vRowIDX
        Dim lbTrans As Boolean

        mbOK = False

        vOrderH = New ORDERH
        vSQL = "Select * from orderh "
        vSQL = vSQL & " where opdate is null "
        vSQL = vSQL & " and orderpid = " & QuotStr(txtOrderPID.Text, False)

        vRS = goFC.Execute(vSQL, 0)
        ' The order may have been closed since ShowForm; then nothing is written and vOK stays
        ' False.
        If vRS.EOF Then
        Else
            vOrderH.RNo = CLng(CStr(vRS("RNo")) + "")
            vOrderH.AreaNo = CInt(CStr(vRS("AreaNo")) + "")
            vOrderH.BillTime = CStr(vRS("BillTime")) + ""
            vOrderH.CheckNo = CStr(vRS("CheckNo")) + ""
            vOrderH.CustCount01 = CLng(CStr(vRS("CustCount01")) + "")
            vOrderH.CustCount02 = CLng(CStr(vRS("CustCount02")) + "")
            vOrderH.CustCount03 = CLng(CStr(vRS("CustCount03")) + "")
            vOrderH.CustCount04 = CLng(CStr(vRS("CustCount04")) + "")
            vOrderH.CustTotal = CInt(CStr(vRS("CustTotal")) + "")
            vOrderH.OrderAmt = CDec(CStr(vRS("OrderAmt")) + "")
            vOrderH.OrderDate = CStr(vRS("OrderDate")) + ""
            vOrderH.OrderPID = CStr(vRS("OrderPID")) + ""
            vOrderH.POSID = CStr(vRS("POSID")) + ""
            vOrderH.Remark = CStr(vRS("Remark")) + ""
            vOrderH.ServID = CStr(vRS("ServID")) + ""
            vOrderH.StoreID = CStr(vRS("StoreID")) + ""
            vOrderH.TblName = CStr(vRS("TblName")) + ""
            vOrderH.TblNo = CInt(CStr(vRS("TblNo")) + "")
            vOrderH.TblSeq = CInt(CStr(vRS("TblSeq")) + "")
            vOrderH.UserID = CStr(vRS("UserID")) + ""


            SaveOrder = True
            vShiftID = ""
            vShiftName = ""
            ' A printed bill needs confirmation, and declining returns False before any
            ' transaction starts. The BillTime stamps below run before BeginTrans, so a later
            ' rollback does not undo them.
            If vOrderH.CheckNo <> "" Then
                vMsg = _T("原桌已印過帳單, 單號: ", "") + vOrderH.CheckNo
                vMsg = vMsg & vbCrLf & _T("是否確定拆單?", "")
                If Not frmMsg.ShowMsg(vMsg, "", False) Then
                    GoTo L1
                End If
                ' Stamps the current time only on rows of this check whose BillTime is still
                ' empty, so an earlier stamp is kept.
                vSQL = "UPDATE ORDERH SET "
                vSQL = vSQL & " BillTime = " & QuotStr(Format(Now(), "HH:mm"), False)
                vSQL = vSQL & " WHERE OPDate is NULL"
                vSQL = vSQL & "   AND CheckNo = " & QuotStr(vOrderH.CheckNo, False)
                vSQL = vSQL & "   AND BillTime = '' "
                goFC.Execute(vSQL, 0)
                vSQL = "UPDATE OCHECK SET "
                vSQL = vSQL & " BillTime = " & QuotStr(Format(Now(), "HH:mm"), False)
                vSQL = vSQL & " WHERE CheckNo = " & QuotStr(vOrderH.CheckNo, False)
                vSQL = vSQL & "   AND OPDate is NULL "
                vSQL = vSQL & "   AND BillTime = '' "
                goFC.Execute(vSQL, 0)

                If CheckVoid(vOrderH.CheckNo) Then
                    vMsg = vOrderH.OrderPID + vbCrLf + _T("原帳單作廢(", "") + vOrderH.CheckNo + ")"
                    frmMsg.ShowMsg(vMsg, "", False)
                    DoEvents()
                End If
                ' From here the new orders are one transaction; while lbTrans is True, L1 rolls
                ' it back.
                goFC.BeginTrans()
                lbTrans = True
            Else
                ' No bill was printed. The original is closed by giving it an OPDate, with its
                ' totals and customer counts zeroed. The close and the new orders are one
                ' transaction, so a failure partway leaves the original open.
                goFC.BeginTrans()
                lbTrans = True
                vSQL = "UPDATE ORDERH SET OrderAmt = 0, CustTotal = 0"
                vSQL = vSQL & " , CustCount01 = 0, CustCount02 = 0, CustCount03 = 0, CustCount04 = 0 "
                vSQL = vSQL & " , OPDate  = " & goFC.QuotDate(gOPDate)
                vSQL = vSQL & " , Remark = " & QuotStr(_T("點單作廢", ""), False)
                vSQL = vSQL & " , UserID = " & QuotStr(gUserID, False)
                vSQL = vSQL & " , BillTime = " & QuotStr(Format(Now(), "HH:mm"), False)
                vSQL = vSQL & " , UpdDate = " & gGetDate
                vSQL = vSQL & " Where OrderPID = " & QuotStr(vOrderH.OrderPID, False)
                vSQL = vSQL & "   AND OPDate is NULL "
                goFC.Execute(vSQL, 0)
                Call WriteAPLog(App.EXEName, _T("點單拆單作廢", ""), _T("點單桌次:", "") & vOrderH.OrderPID, Nothing)
                ' The items are zeroed and closed the same way, with each original quantity kept
                ' in Remark.
                vSQL = "UPDATE ORDERI SET Remark = Qty , Amt = 0 ,  Qty = 0 "
                vSQL = vSQL & " , OPDate  = " & goFC.QuotDate(gOPDate)
                vSQL = vSQL & " WHERE OrderPID = " & QuotStr(vOrderH.OrderPID, False)
                vSQL = vSQL & "   AND OPDate is NULL "
                goFC.Execute(vSQL, 0)
            End If
            '5.2 將原訂單的桌次輪序減一
            vSQL = "UPDATE TBLINFO SET SeqCount = SeqCount - 1"
            vSQL = vSQL & " WHERE TblName = " & QuotStr(vOrderH.TblName, False)
            ' This decrement is inside the transaction, and its row count is not checked, unlike
            ' the per-page increment below.
            goFC.Execute(vSQL, vRecAffected)

            vOrderI = New ORDERI
            vOCheck = New OCHECK
            Dim vLastCheckNo As String
            vLastCheckNo = CStr(0)
            ' One pass per page row in fgTbl; page vI's shares sit in fgList columns 2+vI*2 and
            ' 3+vI*2.
            For vI = 1 To Me.fgTbl.Rows - 1
                vAmt = Me.fgTbl(vI, FGTBL_OrderAmt)

                '5.4  由 01 開始算新的帳單號
                If fmAP03.getNextCheckNo(vNewCheckNo, vCheckSeq) = False Then

                    vMsg = _T("帳單編號作業錯誤!", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo L1
                End If

                ' vOCheck, vOrderH and vOrderI are reused across pages; each pass reassigns the
                ' fields that differ, and vOrderH keeps the original's other header fields, such
                ' as TblName and AreaNo, for every new order.
                vOCheck.RNo = 0
                vOCheck.CheckNo = vNewCheckNo
                vOCheck.CheckDate = gOPDate
                vOCheck.UserID = gUserID
                vOCheck.ServID = mvServID
                vOCheck.CustNo = mvCustNo
                vOCheck.ShiftID = vShiftID
                vOCheck.ShiftName = vShiftName
                vOCheck.CashAmt = CDec(vAmt)
                vOCheck.PayType = ""
                vOCheck.CheckAmt = CDec(vAmt)
                vOCheck.PayAmt1 = CDec(0)
                vOCheck.PayAmt2 = CDec(0)
                vOCheck.PayAmt3 = CDec(0)
                vOCheck.PayAmt4 = CDec(0)
                ' Service and discount for this page come from the page's amount column on the
                ' service and discount rows; the discount row holds a negative amount, so it is
                ' negated back to a positive Discount.
                If mvServiceRow > 0 Then
                    vOCheck.Service = CDec(ValFS(Me.fgList(mvServiceRow, 3 + vI * 2)))
                Else
                    vOCheck.Service = CDec(0)
                End If
                If mvDiscountRow > 0 Then
                    vOCheck.Discount = CDec(ValFS(Me.fgList(mvDiscountRow, 3 + vI * 2))) * (-1)
                Else
                    vOCheck.Discount = CDec(0)
                End If
                '第一張是原來的帳單, 客數,其他從訂單那邊帶出來
                If vI = 1 Then
                    vOCheck.CustCount01 = vOrderH.CustCount01
                    vOCheck.CustCount02 = vOrderH.CustCount02
                    vOCheck.CustCount03 = vOrderH.CustCount03
                    vOCheck.CustCount04 = vOrderH.CustCount04
                    ' Page 1 keeps the original counts and gives one customer to each other page
                    ' when there are enough. For example, 6 customers over 3 pages leaves 6-2 = 4
                    ' on page 1, while 2 customers over 3 pages stays 2; every later page gets
                    ' CustTotal 1.
                    If vOrderH.CustTotal >= Me.fgTbl.Rows - 1 Then
                        vOrderH.CustTotal = vOrderH.CustTotal - (Me.fgTbl.Rows - 2)
                    End If
                    vOCheck.CustTotal = vOrderH.CustTotal
                Else
                    vOCheck.CustCount01 = 0
                    vOCheck.CustCount02 = 0
                    vOCheck.CustCount03 = 0
                    vOCheck.CustCount04 = 0
                    vOrderH.CustTotal = 1
                    vOCheck.CustTotal = vOrderH.CustTotal
                End If

                ' The order amount removes the service and adds the discount back: check 500,
                ' service 50, discount 20 gives 470, which also becomes the new ORDERH's OrderAmt.
                vOCheck.OrderAmt = ValFS(vOCheck.CheckAmt) - ValFS(vOCheck.Service) + ValFS(vOCheck.Discount)
                vOrderH.CheckNo = vOCheck.CheckNo
                vOrderH.OrderAmt = vOCheck.OrderAmt
                '2008-07-07, 沒有 Single SEQ 的話, 編號改為 0100本店,
                If gsSingleSEQ = "Y" Then
                    vStoreID = "OH"
                ElseIf ValFS(vOrderH.TblNo) = 0 Then
                    vStoreID = "0100"
                ElseIf ValFS(vOrderH.AreaNo) >= 90 Then
                    vStoreID = RightFS(Format(vOrderH.AreaNo, "00"), 2) + "00"
                Else
                    vStoreID = FormatFS(vOrderH.AreaNo, "00") + FormatFS(vOrderH.TblNo, "00")
                End If
                '將下一個序號的REF共用, 所以由另一函數取號碼, 保持唯一性
GetNextNo:
                If goFC.GetNextXXNo(vStoreID, gvNoByDate, vSeq, vLastCheckNo) = False Then

                    vMsg = _T("自動編號程序錯誤", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo L1
                End If
                ' The new PID is the table name, a dash and the sequence; if that PID already
                ' exists for the operating date, GetNextNo is tried again for another number.
                vNewOrderPid = vOrderH.TblName + "-" & vSeq
                vSQL = "Select OrderPID From OrderH "
                vSQL = vSQL & " WHERE OrderDate = " & goFC.QuotDate(gOPDate)
                vSQL = vSQL & "   AND OrderPID = " & QuotStr(vNewOrderPid, False)
                vRS = goFC.Execute(vSQL, 0)
                If vRS.EOF = False Then
                    GoTo GetNextNo
                End If

                vOrderH.OrderPID = vNewOrderPid
                vOrderH.TblSeq = vSeq
                vOrderH.POSID = gPOSID
                ' The header is written before its items and check; any failure from here on jumps
                ' to L1 and rolls back all pages written so far.
                If vOrderH.AddNew(goFC) = False Then
                    vMsg = "點單拆單失敗"
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo L1
                End If
                ' Records the new PID in the hidden column of the page's row in fgTbl.
                fgTbl(vI, FGTBL_OrderPID) = vOrderH.OrderPID
                '5.7 將新訂單的桌次輪序加一
                vSQL = "UPDATE TBLINFO SET SeqCount = SeqCount + 1"
                vSQL = vSQL & " WHERE TblName = " & QuotStr(vOrderH.TblName, False)
                goFC.Execute(vSQL, vRecAffected)
                ' Unlike the decrement above, exactly one TBLINFO row must change here, or the
                ' whole split is rolled back.
                If vRecAffected <> 1 Then
                    vMsg = _T("更新桌次輪序失敗", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo L1
                End If

                ' fgList row r matches fgTemp row r-2, because ShowForm added each item to both
                ' grids in the same order after fgList's two header rows. The discount and service
                ' rows have no fgTemp row, so they are matched by their translated names and
                ' skipped.
                For vRowIDX = 2 To Me.fgList.Rows - 1
                    vOrderI.ItemName = Me.fgList(vRowIDX, 1)
                    Select Case vOrderI.ItemName
                        Case _T("總價折扣", "")
                            Continue For
                        Case _T("服務費", "")
                            Continue For
                    End Select
                    ' Every field comes from the original item's copy; quantity, amount, sequence,
                    ' order PID and check number are then replaced with this page's values.
                    vOrderI.OrderDate = fgTemp(vRowIDX - 2, 0)
                    vOrderI.OrderPID = fgTemp(vRowIDX - 2, 1)
                    vOrderI.OrderTime = fgTemp(vRowIDX - 2, 2)

                    vOrderI.TblName = fgTemp(vRowIDX - 2, 3)
                    vOrderI.TblSeq = fgTemp(vRowIDX - 2, 4)
                    vOrderI.ListNo = fgTemp(vRowIDX - 2, 5)
                    vOrderI.TypeNo = fgTemp(vRowIDX - 2, 6)
                    vOrderI.ItemCode = fgTemp(vRowIDX - 2, 8)
                    vOrderI.ItemType = fgTemp(vRowIDX - 2, 9)
                    vOrderI.PriceCap = fgTemp(vRowIDX - 2, 10)
                    vOrderI.PriceType = fgTemp(vRowIDX - 2, 11)
                    vOrderI.Price = fgTemp(vRowIDX - 2, 12)
                    vOrderI.Qty = fgTemp(vRowIDX - 2, 13)
                    vOrderI.Amt = fgTemp(vRowIDX - 2, 14)
                    vOrderI.DelMark = fgTemp(vRowIDX - 2, 15)
                    vOrderI.KPMark = fgTemp(vRowIDX - 2, 16)
                    vOrderI.KPort = fgTemp(vRowIDX - 2, 17)
                    vOrderI.KSMark = fgTemp(vRowIDX - 2, 18)
                    vOrderI.OrderUserID = fgTemp(vRowIDX - 2, 19)
                    vOrderI.RefCheckNo = vOCheck.CheckNo
                    vOrderI.RefKPType = fgTemp(vRowIDX - 2, 21)
                    vOrderI.ServType = fgTemp(vRowIDX - 2, 22)
                    vOrderI.StoreID = fgTemp(vRowIDX - 2, 23)
                    vOrderI.POSID = fgTemp(vRowIDX - 2, 24)
                    vOrderI.Remark = fgTemp(vRowIDX - 2, 25)
                    vOrderI.FileDate = fgTemp(vRowIDX - 2, 26)
                    vOrderI.UpdDate = fgTemp(vRowIDX - 2, 27)
                    vOrderI.Qty = ValFS(Me.fgList(vRowIDX, 2 + vI * 2))
                    vOrderI.Amt = ValFS(Me.fgList(vRowIDX, 3 + vI * 2))
                    vOrderI.TblSeq = vSeq
                    vOrderI.OrderPID = vOrderH.OrderPID

                    If vOrderI.AddNew_KA(goFC) = False Then
                        vMsg = _T("點單拆單失敗", "")
                        frmMsg.ShowMsg(vMsg, "", False)
                        GoTo L1
                    End If

                Next
                ' The check is written after all of the page's items, which already carry its
                ' number in RefCheckNo.
                If vOCheck.AddNew(goFC) = False Then
                    vMsg = _T("寫入結帳檔錯誤!", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo L1
                End If
            Next
            ' Commits every page at once; clearing lbTrans keeps L1 from rolling back after the
            ' commit. The log entry below names only the last new PID.
            goFC.CommitTrans()
            lbTrans = False
            SaveOrder = False
            vMsg = _T("拆單完成", "")
            frmMsg.ShowMsg(vMsg, "", False)
            vMsg = _T("桌次:", "") & vNewOrderPid & _T("拆單完成", "")
            Call WriteAPLog(App.EXEName, _T("拆單作業", ""), vMsg, Nothing)
            vOK = True
        End If
L1:
        On Error Resume Next
        ' Reached on success, on every GoTo L1 and from the error handler through L2; the rollback
        ' runs only while a transaction is open.
        If lbTrans Then goFC.RollbackTrans()
        Return vOK
L2:
        ErrorProc("fmSlipCheck_SaveOrder")
        Resume L1

        Return vOK
    End Function

    ''' <summary>
    ''' Fills amount and percentage for pages 1 to n-1 in fgTbl according to one mode, then sets the
    ''' last page to what remains of the order amount and of 100%. AVG splits evenly: 3 pages give a
    ''' rate of Int(3333.33+0.5)/100 = 33.33, so 1000 becomes 333, 333 and 334 at 33.33, 33.33 and
    ''' 33.34. AMT derives each rate from the entered amount, and RATE each amount from the entered
    ''' rate. Any other mode skips the page rows and sets the last row to the whole amount and 100.
    ''' </summary>
    Private Function CalcSlipRate(ByVal pvType) As Boolean
        On Error GoTo L1
        Dim vOrderAmt
        Dim vAmt, vRate, vSlipRate, vSlipAmt
        Dim vII
        vSlipRate = 0
        vSlipAmt = 0
        CalcSlipRate = False
        vOrderAmt = ValFS(Me.txtOrderAmt.Text)
        ' Upper-cased so the "avg" passed by optSlipType2_CheckedChanged matches.
        pvType = UCase(pvType)
        Select Case pvType
            Case "AVG"
                vRate = Int(10000 / (Me.fgTbl.Rows - 1) + 0.5) / 100
                For vII = 1 To Me.fgTbl.Rows - 2
                    vAmt = Int(vOrderAmt / 100 * vRate + 0.5)
                    vSlipRate = vSlipRate + vRate
                    vSlipAmt = vSlipAmt + vAmt

                    Me.fgTbl(vII, FGTBL_SlipRate) = vRate

                    Me.fgTbl(vII, FGTBL_OrderAmt) = vAmt
                Next

            Case "AMT"
                For vII = 1 To Me.fgTbl.Rows - 2
                    vAmt = ValFS(Me.fgTbl(vII, FGTBL_OrderAmt))
                    ' Rate to two decimals: 250 of 1000 gives Int(2500+0.5)/100 = 25.
                    vRate = Int(vAmt * 10000 / vOrderAmt + 0.5) / 100
                    vSlipRate = vSlipRate + vRate
                    vSlipAmt = vSlipAmt + vAmt

                    Me.fgTbl(vII, FGTBL_SlipRate) = vRate

                    Me.fgTbl(vII, FGTBL_OrderAmt) = vAmt
                Next

            Case "RATE"

                For vII = 1 To Me.fgTbl.Rows - 2
                    vRate = ValFS(Me.fgTbl(vII, FGTBL_SlipRate))
                    vAmt = Int(vOrderAmt / 100 * vRate + 0.5)
                    vSlipRate = vSlipRate + vRate
                    vSlipAmt = vSlipAmt + vAmt

                    Me.fgTbl(vII, FGTBL_SlipRate) = vRate

                    Me.fgTbl(vII, FGTBL_OrderAmt) = vAmt

                Next

        End Select
        ' Columns 2 and 3 are FGTBL_OrderAmt and FGTBL_SlipRate.
        Me.fgTbl(Me.fgTbl.Rows - 1, 2) = vOrderAmt - vSlipAmt
        Me.fgTbl(Me.fgTbl.Rows - 1, 3) = 100 - vSlipRate
        CalcSlipRate = True
L0:
        On Error Resume Next
        Return CalcSlipRate

L1:
        ErrorProc("fmSlipCheck_CalcSlipRate")
        Resume L0

        Return CalcSlipRate
    End Function


    ''' <summary>
    ''' Writes the last page row in column pvCol as the cap minus the sum of the other pages, where
    ''' the cap is the order's customer count, 100, or the order amount. With an amount of 1000 and
    ''' pages of 300 and 200, the last page gets 500. For any other column it returns False without
    ''' writing.
    ''' </summary>
    Function CalcTotal(ByVal pvCol)
        On Error GoTo L1
        Dim vSum, vMax
        Dim vII

        CalcTotal = False
        Select Case pvCol
            Case FGTBL_CustTotal
                vMax = ValFS(Me.txtCustTotal.Text)
            Case FGTBL_SlipRate
                vMax = 100
            Case FGTBL_OrderAmt
                vMax = ValFS(Me.txtOrderAmt.Text)
            Case Else
                Exit Function
        End Select
        vSum = 0

        For vII = 1 To Me.fgTbl.Rows - 2
            vSum = vSum + ValFS(fgTbl.Item(vII, pvCol))
        Next

        fgTbl.Item(Me.fgTbl.Rows - 1, pvCol) = vMax - vSum
        CalcTotal = True
L0:
        On Error Resume Next
        Return CalcTotal
L1:
        ErrorProc("fmSlipCheck_CalcCust")
        Resume L0

        Return CalcTotal
    End Function

    ''' <summary>
    ''' Entry point that loads order pvOrderPID into the grids for pvOrderCount pages and shows the
    ''' form modally. The total to split is the stored OrderAmt plus pvService minus pvDiscount. It
    ''' returns False without showing the form when the order is not open, already has a BillTime,
    ''' or has no items with a positive quantity; otherwise it returns mbOK after the dialog closes.
    ''' </summary>
    Public Function ShowForm(ByVal pvOrderPID$, ByVal pvService@, ByVal pvDiscount@, ByVal pvOrderCount%) As Boolean
        On Error GoTo L1
        Dim vRS As FitsRS
        Dim vOrderH As ORDERH
        Dim vDetlQty, vDetlExtQty, vcost
        Dim vDetlExtAmt
        Dim vText, vText1
        Dim vAmt
        Dim ii
        Dim vMsg$

        ShowForm = False
        txtPageCnt.Text = pvOrderCount
        txtOrderPID.Text = pvOrderPID
        mvService = pvService
        mvDiscount = pvDiscount
        mbOK = False
        Me.cmdOK.Visible = False
        vSQL = "Select * from orderh "
        vSQL = vSQL & " where opdate is null "
        vSQL = vSQL & " and orderpid = " & QuotStr(txtOrderPID.Text, False)
        vRS = goFC.Execute(vSQL, 0)
        If vRS.EOF Then
        Else
            ' Example: OrderAmt 900, service 90 and discount 40 give 950.
            vAmt = ValFS(vRS("OrderAmt") & "") + ValFS(mvService) - ValFS(mvDiscount)
            txtOrderAmt.Text = vAmt
            Me.txtCustTotal.Text = vRS("CustTotal") & ""
            vOrderH = New ORDERH
            vOrderH.AreaNo = CInt(vRS("AreaNo") & "")
            vOrderH.BillTime = vRS("BillTime") & ""
            vOrderH.CheckNo = vRS("CheckNo") & ""
            vOrderH.CustCount01 = CLng(vRS("CustCount01") & "")
            vOrderH.CustCount02 = CLng(vRS("CustCount02") & "")
            vOrderH.CustCount03 = CLng(vRS("CustCount03") & "")
            vOrderH.CustCount04 = CLng(vRS("CustCount04") & "")
            vOrderH.CustTotal = CInt(vRS("CustTotal") & "")
            vOrderH.OrderAmt = CDec(vRS("OrderAmt") & "")
            vOrderH.OrderDate = vRS("OrderDate") & ""
            vOrderH.OrderPID = vRS("OrderPID") & ""
            vOrderH.POSID = vRS("POSID") & ""
            vOrderH.Remark = vRS("Remark") & ""
            vOrderH.ServID = vRS("ServID") & ""
            vOrderH.StoreID = vRS("StoreID") & ""
            vOrderH.TblName = vRS("TblName") & ""
            vOrderH.TblNo = CInt(vRS("TblNo") & "")
            vOrderH.TblSeq = CInt(vRS("TblSeq") & "")
            vOrderH.UserID = vRS("UserID") & ""
            vOrderH.FileDate = vRS("FileDate") & ""
            lblOrderTime.Text = _T("入座:", "") + FormatFS(vOrderH.FileDate, "HH:mm")
            ' A BillTime means the order is already settled, so it cannot be split.
            If vOrderH.BillTime <> "" Then
                vMsg = _T("桌次:", "") + vOrderH.OrderPID + _T("已結帳收款, 無法拆單.", "")
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo L0
            End If
            ' fgTbl gets a header row plus one row per page. Each page starts with one customer,
            ' then page 1 takes the whole order's count and the original PID.
            With Me.fgTbl
                .Rows = 1
                .Cols = 5
                GridFunc.FGSetHeader(Me.fgTbl, _T("序號|客數|點單金額|拆單比例|番號", ""))
                .Rows = ValFS(Me.txtPageCnt.Text) + 1
                .FixedCols = 1
                .FixedRows = 1
                .ColHidden(FGTBL_OrderPID) = True
                .ColHidden(FGTBL_CustTotal) = True
                For ii = 1 To .Rows - 1

                    .Item(ii, 0) = ii
                    .Item(ii, FGTBL_CustTotal) = 1
                    If ii = 1 Then
                        .Item(ii, FGTBL_OrderPID) = pvOrderPID
                    Else
                        .Item(ii, FGTBL_OrderPID) = ""
                    End If
                Next

                Me.fgTbl(1, FGTBL_CustTotal) = txtCustTotal.Text
                .AutoSize(0, .Cols - 1)
            End With

            vSQL = "select * from orderi where opdate is null "
            vSQL = vSQL & " and orderpid = " & QuotStr(pvOrderPID, False)
            '不顯示被刪除的品項
            vSQL = vSQL & " and qty > 0 "
            vSQL = vSQL & " order by rno "
            vRS = goFC.Execute(vSQL, 0)

            If vRS.EOF Then
            Else
                ' fgList layout: four fixed columns (list number, name, quantity, amount), a
                ' quantity/amount pair per page and a hidden RNo column, so 3 pages make 11
                ' columns. Row 0 carries the page numbers merged over each pair, and row 1 the
                ' titles.
                fgList.Rows = 0
                fgList.FixedCols = 4
                fgList.Cols = 5 + Val(Me.txtPageCnt.Text) * 2
                fgList.MergeCells = 1

                vText = _T("序號", "") & vbTab _
                        & _T("品名", "") & vbTab & _T("數量", "") & vbTab & _T("金額", "")
                vText1 = vbTab + vbTab + vbTab
                For ii = 1 To ValFS(Me.txtPageCnt.Text)
                    vText = vText & vbTab & _T("數量", "") & vbTab & _T("金額", "")
                    vText1 = vText1 & vbTab & ii & vbTab & ii
                Next
                vText = vText & vbTab & "RNo"
                vText1 = vText1 & vbTab

                fgList.AddItem(vText1)
                fgList.MergeRow(0) = True
                fgList.AddItem(vText)
                fgList.FixedRows = 2
                Me.fgList.ColHidden(Me.fgList.Cols - 1) = True
                ii = 0
                ' fgTemp keeps a 28-column copy of each item row, read back by SaveOrder when it
                ' writes the new ORDERI rows.
                Me.fgTemp.Cols = 28
                Me.fgTemp.Rows = 0
                Do While Not vRS.EOF
                    ' Net quantity is Qty minus DelMark, and the amount is that quantity times
                    ' Price: Qty 3, DelMark 1 and Price 120 give 2 and 240. The copy stores these
                    ' in its Qty and Amt columns and leaves DelMark empty.
                    vDetlQty = ValFS(vRS("Qty") & "")
                    vDetlExtQty = ValFS(vRS("DelMark") + "")
                    vDetlExtAmt = ValFS(vRS("Price") & "")
                    vDetlQty = vDetlQty - vDetlExtQty
                    vcost = vDetlQty * vDetlExtAmt
                    vText = ""
                    vText = vText & vRS("OrderDate") & vbTab
                    vText = vText & vRS("OrderPID") & vbTab
                    vText = vText & vRS("OrderTime") & vbTab
                    vText = vText & vRS("TblName") & vbTab
                    vText = vText & vRS("TblSeq") & vbTab
                    vText = vText & vRS("ListNo") & vbTab
                    vText = vText & vRS("TypeNo") & vbTab
                    vText = vText & vRS("ItemName") & vbTab
                    vText = vText & vRS("ItemCode") & vbTab
                    vText = vText & vRS("ItemType") & vbTab
                    vText = vText & vRS("PriceCap") & vbTab
                    vText = vText & vRS("PriceType") & vbTab
                    vText = vText & vRS("Price") & vbTab
                    vText = vText & vDetlQty & vbTab
                    vText = vText & vcost & vbTab
                    vText = vText & "" & vbTab
                    vText = vText & vRS("KPMark") & vbTab
                    vText = vText & vRS("KPort") & vbTab
                    vText = vText & vRS("KSMark") & vbTab
                    vText = vText & vRS("OrderUserID") & vbTab
                    vText = vText & vRS("RefCheckNo") & vbTab
                    vText = vText & vRS("RefKPType") & vbTab
                    vText = vText & vRS("ServType") & vbTab
                    vText = vText & vRS("StoreID") & vbTab
                    vText = vText & vRS("POSID") & vbTab
                    vText = vText & vRS("Remark") & vbTab
                    vText = vText & vRS("FileDate") & vbTab
                    vText = vText & vRS("UpdDate")
                    fgTemp.AddItem(vText)
                    vText = CStr(ValFS(vRS("ListNo") & "")) + vbTab
                    vText = vText & vRS("ItemName") & vbTab
                    vText = vText & vDetlQty & vbTab
                    vText = vText & vcost
                    fgList.AddItem(vText)
                    fgList(fgList.Rows - 1, fgList.Cols - 1) = ValFS(vRS("RNo") & "")
                    ii = ii + 1
                    vRS.MoveNext()
                Loop
                ' Discount and service become extra rows with quantity 1 so SlipOrder splits them
                ' like items, with the discount stored negative. Their row numbers are kept for
                ' SaveOrder, and -1 marks an absent row.
                If mvDiscount <> 0 Then
                    vText = CStr(fgList.Rows - 1) + vbTab
                    vText = vText & _T("總價折扣", "") & vbTab
                    vText = vText & "1" & vbTab
                    vText = vText & mvDiscount * (-1)
                    fgList.AddItem(vText)
                    mvDiscountRow = fgList.Rows - 1
                Else
                    mvDiscountRow = -1
                End If
                If mvService <> 0 Then
                    vText = CStr(fgList.Rows - 1) + vbTab
                    vText = vText & _T("服務費", "") & vbTab
                    vText = vText & "1" & vbTab
                    vText = vText & mvService
                    fgList.AddItem(vText)
                    mvServiceRow = fgList.Rows - 1
                Else
                    mvServiceRow = -1
                End If
                fgList.AutoSize(0, fgList.Cols - 1)
                ' When this changes the option, CheckedChanged fills fgTbl with an even split
                ' before the form appears.
                Me.optSlipType2.Checked = True
                ' Blocks until cmdOK_Click or cmdExit_Click hides the form; the grids and option
                ' are then reset for the next call.
                ShowDialog()
                Me.fgTbl.Rows = 1
                Me.fgList.Rows = 1
                Me.optSlipType2.Checked = False
                ShowForm = mbOK
            End If
        End If

L0:
        On Error Resume Next
        Exit Function
L1:
        ErrorProc("fmSlipCheck_ShowForm")
        Resume L0

        Return ShowForm
    End Function


    ''' <summary>
    ''' Shared by the three split options; the sender's Tag picks the mode, and Checked is not
    ''' consulted. It clears every column from 4 onward in fgList's item rows and hides cmdOK, so a
    ''' new split must be run. Tags 0 and 1 empty all page rows and give the last one 100% and the
    ''' whole amount, ready for fgTbl_Click; tag 2 fills every row through CalcSlipRate.
    ''' </summary>
    Private Sub optSlipType2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSlipType0.CheckedChanged, optSlipType1.CheckedChanged, optSlipType2.CheckedChanged
        On Error GoTo L1
        Dim lvRB As RadioButton
        Dim intType As Integer
        Dim row, col
        lvRB = TryCast(sender, RadioButton)
        intType = Convert.ToInt32(ValFS(lvRB.Tag))
        For row = 2 To fgList.Rows - 1
            For col = 4 To fgList.Cols - 1
                fgList.Item(row, col) = ""
            Next
        Next
        Me.cmdOK.Visible = False
        Select Case intType
            Case 0
                For row = 1 To fgTbl.Rows - 1
                    fgTbl(row, FGTBL_SlipRate) = ""
                    fgTbl(row, FGTBL_OrderAmt) = ""
                Next
                fgTbl(fgTbl.Rows - 1, FGTBL_SlipRate) = "100"
                fgTbl(fgTbl.Rows - 1, FGTBL_OrderAmt) = Val(txtOrderAmt.Text)
            Case 1
                For row = 1 To fgTbl.Rows - 1
                    fgTbl(row, FGTBL_SlipRate) = ""
                    fgTbl(row, FGTBL_OrderAmt) = ""
                Next
                fgTbl(fgTbl.Rows - 1, FGTBL_SlipRate) = "100"
                fgTbl(fgTbl.Rows - 1, FGTBL_OrderAmt) = Val(txtOrderAmt.Text)
            Case 2 'avg
                CalcSlipRate("avg")
        End Select

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmSlipCheck_optSlipType_Click")
        Resume L0

    End Sub

    ''' <summary>
    ''' Prompts for a value in the clicked cell of pages 1 to n-1; the header and the last page,
    ''' which holds the remainder, are ignored. The customer column is editable in any mode, and the
    ''' amount and rate columns only under the first two options. Each entry recomputes the last
    ''' page through CalcTotal.
    ''' </summary>
    Private Sub fgTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgTbl.Click
        On Error GoTo L1
        Dim vCol, vRow
        Dim vAmt, vPrompt, vRtn
        Dim vAmtMax
        vCol = Me.fgTbl.Col
        vRow = Me.fgTbl.Row
        If vRow < 1 Or vRow >= Me.fgTbl.Rows - 1 Then Exit Sub
        If Me.optSlipType0.Checked Then vPrompt = _T("請輸入拆單金額", "")
        If Me.optSlipType1.Checked Then vPrompt = "請輸入拆單比例"
        If vCol = FGTBL_CustTotal Then vPrompt = _T("請輸入客數", "")
        If Me.optSlipType2.Checked And vCol <> FGTBL_CustTotal Then GoTo L0
        vAmtMax = Val(Me.txtOrderAmt.Text)
        If Not frmNumKey.ShowInput(vRtn, vPrompt, "") Then GoTo L0
        If vCol = FGTBL_CustTotal Then
            Me.fgTbl(vRow, FGTBL_CustTotal) = vRtn
            CalcTotal(1)
        Else
            If Me.optSlipType0.Checked Then
                ' The amount must leave at least 1 for the last page, and its rate is a whole
                ' percentage: 250 of 1000 gives Int(25+0.5) = 25. cmdOK is hidden so changed
                ' figures must be split again before saving.
                If Val(vRtn) < 1 Or Val(vRtn) > vAmtMax - 1 Then
                    vMsg = "拆單金額要在1-" & (vAmtMax - 1)
                    frmSure.ShowMsg(vMsg, "", "N")
                    GoTo L0
                End If
                Me.fgTbl(vRow, FGTBL_OrderAmt) = ValFS(vRtn)
                Me.cmdOK.Visible = False
                Dim vSlipRate
                vSlipRate = Int(vRtn * 100 / vAmtMax + 0.5)
                Me.fgTbl(vRow, FGTBL_SlipRate) = vSlipRate

                CalcTotal(FGTBL_OrderAmt)
                CalcTotal(FGTBL_SlipRate)
            End If
            If Me.optSlipType1.Checked Then
                ' Rate mode accepts 1 to 99 and derives the amount: 1000 at 33 gives Int(330+0.5)
                ' = 330.
                If ValFS(vRtn) < 1 Or ValFS(vRtn) > 99 Then
                    vMsg = "拆單比例要是1-99"
                    frmSure.ShowMsg(vMsg, "", "N")
                Else
                    Me.fgTbl(vRow, FGTBL_SlipRate) = vRtn
                    Me.cmdOK.Visible = False
                    vAmt = Int(vAmtMax * Val(vRtn) / 100 + 0.5)
                    Me.fgTbl(vRow, FGTBL_OrderAmt) = vAmt
                    CalcTotal(FGTBL_SlipRate)
                    CalcTotal(FGTBL_OrderAmt)
                End If

            End If

        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmSlipCheck_fgTbl_Click")
        Resume L0
    End Sub

End Class
