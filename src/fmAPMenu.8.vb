' Event handlers for a settings form that keep the fgCode grid in step with the xxCode table and
' store many option values. In that grid, column 0 holds the RNo key, column 5 the Remark and
' column 7 the UpdDate. A sync button replaces every local xxCode row not marked '@SU' with the
' rows read from a remote host, then reloads the grid through initPag4Code. Cell edits are written
' straight to the database one column at a time, and the stored UpdDate is then read back into the
' row. Most checkboxes hand themselves to bmBK3.SetChkParam and most buttons hand a paired text
' box to ProcTxtParam, while two pickers fill a frmCombo list and save the choice with SaveSetting
' under "AP7". The trapped handlers send errors to bmBase.ErrorProc with a name label and then
' resume at their ErrExit cleanup.
Imports C1.Win.C1FlexGrid
Imports ADODB

Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the remote xxCode table into the local one. The button stays hidden for the whole run
    ''' so it cannot be clicked again, and the ErrExit block shows it again on every path, including
    ''' errors. When HQ_IP is missing, the method stops before hiding the button.
    ''' </summary>
    Private Sub cmdHQSyncCode_Click(sender As System.Object, e As System.EventArgs) Handles cmdHQSyncCode.Click
        On Error GoTo ErrProc

        Dim rs As RMDB
        Dim rss As RMRST
        Dim cde As xxCODE

        Dim strHQIP As String = ""
        Dim strHQPort As String = ""
        Dim strHQPassword As String = ""
        Dim strMsg As String
        Dim strConnStr As String

        ' The Boolean result of GetParamValue decides whether the returned string is used. Without
        ' an IP there is nothing to connect to, so the method shows a message and leaves.
        If Not FitsDB.goFC.GetParamValue("HQ_IP", strHQIP) Then
            strMsg = bmBase._T("需設定總部連線參數參數(HQIP)")
            frmMsg.ShowMsg(strMsg, "", False)
            GoTo ErrExit
        End If

        ' DoEvents lets the form repaint so the hidden button disappears before the possibly slow
        ' remote connection starts.
        cmdHQSyncCode.Visible = False
        bmBase.DoEvents()

        ' Port and password are optional parameters. Each falls back to a fixed default when it is
        ' absent.
        If Not FitsDB.goFC.GetParamValue("HQ_Port", strHQPort) Then
            strHQPort = "3377"
        End If

        If Not FitsDB.goFC.GetParamValue("HQ_PWD", strHQPassword) Then
            strHQPassword = "1111"
        End If

        strConnStr = "host=" & strHQIP & ";Port=" & strHQPort & ";Password=" & strHQPassword
        rs = New RMDB(strConnStr)
        rs.Open()

        ' All remote rows are queried before anything local is touched.
        rss = rs.Execute("Select * from xxcode")
        ' An empty remote result exits here, before the delete below, so the local codes are not
        ' wiped when the remote table has no rows.
        If rss.EOF Then GoTo ErrExit


        ' Rows whose Remark is '@SU' are kept, and all other rows are replaced by the remote copy.
        ' Under SQL comparison rules, a NULL Remark does not satisfy "<>", so those rows also
        ' survive.
        FitsDB.goFC.SQL = "delete from xxcode Where Remark <> '@SU' "
        FitsDB.goFC.Execute()

        ' One xxCODE object is reused for every record. GetDataByRM loads the fields of the
        ' current remote record, and AddNew inserts them into the local database.
        cde = New xxCODE
        Do While Not rss.EOF
            cde.GetDataByRM(rss)
            cde.AddNew(FitsDB.goFC)
            rss.MoveNext()
        Loop
        ' Reloads the code page so the grid shows the newly inserted rows.
        Call initPag4Code()

ErrExit:
        ' Resume Next here keeps the cleanup from jumping back into ErrProc if restoring the
        ' button fails.
        On Error Resume Next
        cmdHQSyncCode.Visible = True
        Exit Sub
ErrProc:
        ' ErrorProc receives a label string to identify the failing handler. Resume ErrExit then
        ' clears the error and sends control to the cleanup, which shows the button again.
        Call bmBase.ErrorProc("cmdHQSync_Code_Click")
        Resume ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Deletes the selected code row, from the database first and then from the grid. For example,
    ''' if row 3 is selected and its column 0 holds 17, the handler runs "Delete From xxCode Where
    ''' RNo = 17" and then removes grid row 3.
    ''' </summary>
    Private Sub cmdDelCode_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelCode.Click
        On Error GoTo ErrProc

        Dim strMag As String = ""
        Dim strSQL As String
        Dim intNo As Integer, intRow As Integer
        Dim strMsg As String = ""

        intRow = 0 : intNo = 0

        intRow = fgCode.Row

        ' A Row value of 0 or below is treated as "nothing selected" and only produces a message.
        If intRow > 0 Then
            ' CInt raises an error on a non-numeric key cell, which sends control to ErrProc
            ' before anything is deleted.
            intNo = CInt(fgCode(intRow, 0))
        Else
            strMag = bmBase._T("請點選要刪除的代碼設定")
            frmMsg.ShowMsg(strMag, "", False)
            GoTo ErrExit
        End If

        strMag = bmBase._T("請確認刪除此筆代碼設定")
        ' Declining the confirmation leaves the handler with no change.
        If Not frmSure.ShowMsg(strMag, "", True) Then
            Exit Sub
        End If

        strSQL = "Delete From xxCode Where RNo = " & intNo
        FitsDB.goFC.Execute(strSQL)
        ' The grid row is removed only after Execute returns, so a failed delete leaves the row
        ' visible.
        fgCode.RemoveItem(intRow)

ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("cmdDelCode_Click")
        Resume ErrExit
        Resume Next
    End Sub

    Private Sub cmdSetCodeSU_Click(sender As System.Object, e As System.EventArgs) Handles cmdSetCodeSU.Click
        On Error GoTo ErrProc

        Dim strMag As String = ""
        Dim strSQL As String
        Dim intNo As Integer, intRow As Integer
        Dim strRemark As String = ""
        Dim strNewRemark As String

        intRow = 0 : intNo = 0

        intRow = fgCode.Row

        If intRow < 1 Then
            strMag = bmBase._T("請選擇要修改的代碼")
            frmMsg.ShowMsg(strMag, "", False)
            GoTo ErrExit
        End If
        ' Column 5 of the grid mirrors the Remark field, and its current text decides which way
        ' the toggle goes.
        strRemark = fgCode(intRow, 5)
        If strRemark = "@SU" Then
            strNewRemark = ""
        Else
            strNewRemark = "@SU"
        End If

        ' The key cell is converted implicitly to Integer here. A non-numeric value raises an
        ' error and goes to ErrProc.
        intNo = fgCode(intRow, 0)
        ' The new remark passes through bmBase.QuotStr before it is joined into the SQL text. The
        ' RNo is appended unquoted because it is numeric.
        strSQL = "Update xxCode Set Remark = " & bmBase.QuotStr(strNewRemark)
        strSQL = strSQL & " Where RNo = " & intNo
        FitsDB.goFC.Execute(strSQL)
        ' The cell is updated only after the database call succeeds, so the grid and the table
        ' stay in step.
        fgCode(intRow, 5) = strNewRemark

ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("cmdSetCodeSU_Click")
        Resume ErrExit
        Resume Next

    End Sub

    ''' <summary>
    ''' Blocks editing of columns 0, 6 and 7. Column 0 is the RNo key used in every WHERE clause,
    ''' and column 7 is filled by ValidateEdit from the database. All other columns may be edited.
    ''' </summary>
    Private Sub fgCode_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgCode.BeforeEdit
        On Error GoTo ErrProc
        Dim strRS As String = ""
        Dim strMsg As String = ""

        Select Case e.Col
            Case 0, 6, 7
                e.Cancel = True
        End Select

ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("fgCode_BeforeEdit")
        Resume ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes each grid edit straight to xxCode before the grid accepts it. fgCode.EditText holds
    ''' the new text, while the cell itself still holds the old value. Columns 1 to 5 map to
    ''' CodeType, Code, Dscp, ProgCode and Remark, and each update also stamps updDate through
    ''' GetDateString.
    ''' </summary>
    Private Sub fgCode_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgCode.ValidateEdit
        On Error GoTo ErrProc
        Dim sColNo As Integer, sRowNo As Integer
        Dim strSQL As String, rs As FitsRS
        Dim strEditText As String
        Dim strMsg As String = ""
        Dim strMainMsg As String, strRNo As String, strText As String
        sColNo = e.Col
        sRowNo = e.Row
        strEditText = fgCode.EditText
        strText = fgCode(e.Row, e.Col)
        strRNo = fgCode(e.Row, 0)
        ' Builds a status line in the form "col,row,newText,RNo". For example, editing column 3 of
        ' row 2 to "Cash" on RNo 12 shows "3,2,Cash,12" in lblMsg.
        strMainMsg = CStr(sColNo) & "," & sRowNo & "," & strEditText & "," & strRNo
        strMsg = strMainMsg
        lblMsg.Text = strMsg
        Select Case sColNo
            Case 1
                strSQL = "update xxCode set CodeType =  " & bmBase.QuotStr(strEditText)
                strSQL = strSQL & " , updDate  = " & FitsDB.goFC.GetDateString
                strSQL = strSQL & " Where Rno =  " & strRNo
                FitsDB.goFC.Execute(strSQL)
            Case 2
                strSQL = "update xxCode set Code =  " & bmBase.QuotStr(strEditText)
                strSQL = strSQL & " , updDate  = " & FitsDB.goFC.GetDateString
                strSQL = strSQL & " Where Rno =  " & strRNo
                FitsDB.goFC.Execute(strSQL)
            Case 3
                strSQL = "update xxCode set Dscp =  " & bmBase.QuotStr(strEditText)
                strSQL = strSQL & " , updDate  = " & FitsDB.goFC.GetDateString
                strSQL = strSQL & " Where Rno =  " & strRNo
                FitsDB.goFC.Execute(strSQL)
            Case 4
                strSQL = "update xxCode set ProgCode =  " & bmBase.QuotStr(strEditText)
                strSQL = strSQL & " , updDate  = " & FitsDB.goFC.GetDateString
                strSQL = strSQL & " Where Rno =  " & strRNo
                FitsDB.goFC.Execute(strSQL)
            Case 5
                strSQL = "update xxCode set Remark =  " & bmBase.QuotStr(strEditText)
                strSQL = strSQL & " , updDate  = " & FitsDB.goFC.GetDateString
                strSQL = strSQL & " Where Rno =  " & strRNo
                FitsDB.goFC.Execute(strSQL)
            ' Any column without a mapped field cancels the edit, so the cell keeps its old value
            ' and no SQL runs.
            Case Else
                e.Cancel = True : GoTo ErrExit
        End Select

        ' Reads the row back so that column 7 shows the UpdDate actually stored by the database.
        strSQL = "select * from xxCode "
        strSQL = strSQL & " Where Rno =  " & strRNo
        rs = FitsDB.goFC.Execute(strSQL)
        fgCode(sRowNo, 7) = rs.Item("UpdDate")

ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("fgCode_ValidateEdit")
        Resume ErrExit
        Resume Next

    End Sub

    ''' <summary>
    ''' Stores the table-service option. A user click raises CheckedChanged before Click, so the
    ''' value is saved before the Click handler below ends the program. Setting Checked in code
    ''' raises only this event.
    ''' </summary>
    Private Sub chkTableService_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTableService.CheckedChanged
        On Error GoTo ErrProc
        Dim strMsg As String = ""
        Dim strDtl As String = ""

        Call bmBK3.SetChkParam(sender)

ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("chkTableService_CheckedChanged")
        Resume ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' This handler and the similar ones below pass the changed checkbox itself, as sender, to
    ''' bmBK3.SetChkParam. They have no error trap of their own, so a failure there propagates out
    ''' of the event.
    ''' </summary>
    Private Sub chkDispItemByNo_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDispItemByNo.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkDailyNoClear_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDailyNoClear.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkShiftReportByCasher_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShiftReportByCasher.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkUseMultiOrder_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUseMultiOrder.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkModProd_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkModProd.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkInputCustCount_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkInputCustCount.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkCalcTax_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCalcTax.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkCalcService_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCalcService.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkCalcWeekDayNS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCalcWeekDayNS.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkShowTableTime_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowTableTime.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' The button handlers of this shape pass their paired text box to ProcTxtParam. The value is
    ''' taken from the box when the button is clicked, not while the user types.
    ''' </summary>
    Private Sub cmdMenuTypeFontSize_Click(sender As System.Object, e As System.EventArgs) Handles cmdMenuTypeFontSize.Click
        Call ProcTxtParam(txtMenuTypeFontSize)
    End Sub

    Private Sub chkLoginCard_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLoginCard.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Shows chkCasherNeedCard only while the login check is on. Hiding it changes neither its
    ''' checked state nor its stored value.
    ''' </summary>
    Private Sub chkLoginCheck_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLoginCheck.CheckedChanged
        Call bmBK3.SetChkParam(sender)
        If chkLoginCheck.Checked Then
            chkCasherNeedCard.Visible = True
        Else
            chkCasherNeedCard.Visible = False
        End If
    End Sub

    Private Sub chkServiceNoReturn_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkServiceNoReturn.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub cmdCashDrawerPassword_Click(sender As System.Object, e As System.EventArgs) Handles cmdCashDrawerPassword.Click
        Call ProcTxtParam(txtCashDrawerPassword)
    End Sub

    Private Sub cmdReturnPassword_Click(sender As System.Object, e As System.EventArgs) Handles cmdReturnPassword.Click
        Call ProcTxtParam(txtReturnPassword)
    End Sub

    Private Sub cmdSetParam_Click(sender As System.Object, e As System.EventArgs) Handles cmdSetParam.Click
        ' Opens the separate parameter form through its ShowForm method.
        Call fmXXParam.ShowForm()
    End Sub

    Private Sub cmdMenuItemFontSize_Click(sender As System.Object, e As System.EventArgs) Handles cmdMenuItemFontSize.Click
        Call ProcTxtParam(txtMenuItemFontSize)
    End Sub

    Private Sub cmdItemNoteFontSize_Click(sender As System.Object, e As System.EventArgs) Handles cmdItemNoteFontSize.Click
        Call ProcTxtParam(txtItemNoteFontSize)
    End Sub

    Private Sub chkTakeOutNS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTakeOutNS.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkTakeOutND_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTakeOutND.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkConfirmClearTbl_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkConfirmClearTbl.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkPrintOrderNoAmt_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPrintOrderNoAmt.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkPrintOrderIN_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPrintOrderIN.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkPrintCheckCustName_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPrintCheckCustName.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkPrintCheckNoTime_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPrintCheckNoTime.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkPrintCheckChange_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPrintCheckChange.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkPrintCheckInvHead_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPrintCheckInvHead.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkPrintLabelTakeOut_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPrintLabelTakeOut.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub cmdSlipRemark_Click(sender As System.Object, e As System.EventArgs) Handles cmdSlipRemark.Click
        Call ProcTxtParam(txtSlipRemark)
    End Sub

    Private Sub cmdSlipRemark1_Click(sender As System.Object, e As System.EventArgs) Handles cmdSlipRemark1.Click
        Call ProcTxtParam(txtSlipRemark1)
    End Sub

    Private Sub cmdSlipRemark2_Click(sender As System.Object, e As System.EventArgs) Handles cmdSlipRemark2.Click
        Call ProcTxtParam(txtSlipRemark2)
    End Sub

    Private Sub cmdSlipRemark3_Click(sender As System.Object, e As System.EventArgs) Handles cmdSlipRemark3.Click
        Call ProcTxtParam(txtSlipRemark3)
    End Sub

    Private Sub cmdSlipRemark4_Click(sender As System.Object, e As System.EventArgs) Handles cmdSlipRemark4.Click
        Call ProcTxtParam(txtSlipRemark4)
    End Sub

    Private Sub cmdPrintOrderFontSize_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrintOrderFontSize.Click
        Call ProcTxtParam(txtPrintOrderFontSize)
    End Sub

    Private Sub cmdPrintCheckFontSize_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrintCheckFontSize.Click
        Call ProcTxtParam(txtPrintCheckFontSize)
    End Sub

    Private Sub cmdPrintLabelFontSize_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrintLabelFontSize.Click
        Call ProcTxtParam(txtPrintLabelFontSize)
    End Sub

    Private Sub chkDailyReportItemSum_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDailyReportItemSum.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkShiftReportItemSum_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShiftReportItemSum.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkDRPrintTimeRpt_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDRPrintTimeRpt.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkDRPrintTblType_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDRPrintTblType.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkDRPrintFreeAmtSum_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDRPrintFreeAmtSum.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkDRTaxIsSales_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDRTaxIsSales.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkDRInvoiceSum_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDRInvoiceSum.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkDRCountS1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDRCountS1.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkDRNoDOItemDetail_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDRNoDOItemDetail.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkDRPrintCashCount_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDRPrintCashCount.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub cmdSign0213_Click(sender As System.Object, e As System.EventArgs) Handles cmdSign0213.Click
        Call ProcTxtParam(txtSign0213)
    End Sub

    Private Sub cmdSign0301_Click(sender As System.Object, e As System.EventArgs) Handles cmdSign0301.Click
        Call ProcTxtParam(txtSign0301)
    End Sub

    Private Sub chkKPAlertQty_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKPAlertQty.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkKPSortByType_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKPSortByType.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkKPSplitS1item_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKPSplitS1item.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkKPSplitS2item_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKPSplitS2item.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkKPPrintMenuRemark_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKPPrintMenuRemark.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkKPAddTblName_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKPAddTblName.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkKPChangeItemRed_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKPChangeItemRed.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkKPPrintPrice_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKPPrintPrice.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkKPTakeOutRED_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKPTakeOutRED.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub cmdKPFontSize_Click(sender As System.Object, e As System.EventArgs) Handles cmdKPFontSize.Click
        Call ProcTxtParam(txtKPFontSize)
    End Sub

    Private Sub cmdKPListFontSize_Click(sender As System.Object, e As System.EventArgs) Handles cmdKPListFontSize.Click
        Call ProcTxtParam(txtKPListFontSize)
    End Sub

    Private Sub cmdKPItemFontSize_Click(sender As System.Object, e As System.EventArgs) Handles cmdKPItemFontSize.Click
        Call ProcTxtParam(txtKPItemFontSize)
    End Sub

    Private Sub cmdKPSlipMinLen_Click(sender As System.Object, e As System.EventArgs) Handles cmdKPSlipMinLen.Click
        Call ProcTxtParam(txtKPSlipMinLen)
    End Sub

    Private Sub chkInvTaxNo_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkInvTaxNo.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkInvNoCheckNo_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkInvNoCheckNo.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkInvPrintConfirm_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkInvPrintConfirm.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkInvNoPrintAmt0_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkInvNoPrintAmt0.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub cmdInvType_Click(sender As System.Object, e As System.EventArgs) Handles cmdInvType.Click
        Call ProcTxtParam(txtInvType)
    End Sub

    Private Sub cmdInvPrintMark_Click(sender As System.Object, e As System.EventArgs) Handles cmdInvPrintMark.Click
        Call ProcTxtParam(txtInvPrintMark)
    End Sub

    Private Sub cmdInvPrintPoint_Click(sender As System.Object, e As System.EventArgs) Handles cmdInvPrintPoint.Click
        Call ProcTxtParam(txtInvPrintPoint)
    End Sub

    Private Sub cmdInvNoPrintQty_Click(sender As System.Object, e As System.EventArgs) Handles cmdInvNoPrintQty.Click
        Call ProcTxtParam(txtInvNoPrintQty)
    End Sub

    Private Sub cmdInvNoPrintS2_Click(sender As System.Object, e As System.EventArgs) Handles cmdInvNoPrintS2.Click
        Call ProcTxtParam(txtInvNoPrintS2)
    End Sub

    Private Sub cmdInvAdjustIA_Click(sender As System.Object, e As System.EventArgs) Handles cmdInvAdjustIA.Click
        Call ProcTxtParam(txtInvAdjustIA)
    End Sub

    Private Sub cmdInvHeadSkip_Click(sender As System.Object, e As System.EventArgs) Handles cmdInvHeadSkip.Click
        Call ProcTxtParam(txtInvHeadSkip)
    End Sub

    Private Sub cmdNoInvPayType_Click(sender As System.Object, e As System.EventArgs) Handles cmdNoInvPayType.Click
        Call ProcTxtParam(txtNoInvPayType)
    End Sub

    Private Sub chkServiceNoCheck_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkServiceNoCheck.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Handles the option that is only visible while chkLoginCheck is checked.
    ''' </summary>
    Private Sub chkCasherNeedCard_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCasherNeedCard.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkServiceNoAdjust_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkServiceNoAdjust.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkBKPunchNoPrint_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBKPunchNoPrint.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkInputCustCheck_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkInputCustCheck.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkReadCardOnly_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkReadCardOnly.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkShiftReportByPOSID_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShiftReportByPOSID.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub cmdAutoRefreshTime_Click(sender As System.Object, e As System.EventArgs) Handles cmdAutoRefreshTime.Click
        Call ProcTxtParam(txtAutoRefreshTime)
    End Sub

    Private Sub cmdClearOrderDOM_Click(sender As System.Object, e As System.EventArgs) Handles cmdClearOrderDOM.Click
        Call ProcTxtParam(txtClearOrderDOM)
    End Sub

    Private Sub cmdMinAmtCust_Click(sender As System.Object, e As System.EventArgs) Handles cmdMinAmtCust.Click
        Call ProcTxtParam(txtMinAmtCust)
    End Sub

    Private Sub cmdMinAmtCust2_Click(sender As System.Object, e As System.EventArgs) Handles cmdMinAmtCust2.Click
        Call ProcTxtParam(txtMinAmtCust2)
    End Sub

    Private Sub cmdMinAmtCalcService_Click(sender As System.Object, e As System.EventArgs) Handles cmdMinAmtCalcService.Click
        Call ProcTxtParam(txtMinAmtCalcService)
    End Sub

    Private Sub cmdVIPDiscount_Click(sender As System.Object, e As System.EventArgs) Handles cmdVIPDiscount.Click
        Call ProcTxtParam(txtVIPDiscount)
    End Sub

    Private Sub pagParam1_Click(sender As System.Object, e As System.EventArgs) Handles pagParam1.Click

    End Sub

    ''' <summary>
    ''' Lets the user pick the OB printer from a list. The list contains a clear entry, a
    ''' manual-entry entry "...", an address built from the local IP prefix, and then every device
    ''' reported by frmVSPBlank.vsp. The choice is shown in txtOB_Printer and stored in the registry
    ''' under AP7/KP/OB_Printer.
    ''' </summary>
    Private Sub cmdBPrinter_Click(sender As System.Object, e As System.EventArgs) Handles cmdOB_Printer.Click
        Dim i As Object
        On Error GoTo ErrProc

        Dim frm As frmCombo
        Dim strSelect As String = ""
        Dim strPrinter As String = ""

        frm = New frmCombo
        ' Setting Rows to 1 keeps only the first row, so the AddItem calls below append entries
        ' after it. Column 1 is hidden so that column 0 can take almost the full width.
        frm.fgCode.Rows = 1
        frm.fgCode.ColWidth(0) = frm.fgCode.Width - 3
        frm.fgCode.ColHidden(1) = True

        frm.fgCode.AddItem(bmBase._T("清除"))
        frm.fgCode.AddItem(bmBase._T("..."))

        ' getIPHead supplies the network prefix, to which a fixed host suffix is appended. An
        ' empty prefix falls back to a complete fixed address instead.
        strPrinter = bmBase.getIPHead()
        If strPrinter = "" Then
            frm.fgCode.AddItem("192.168.1.61")
        Else
            frm.fgCode.AddItem(strPrinter & ".61")
        End If

        ' Devices is read with a zero-based index, from 0 to NDevices - 1.
        For i = 0 To frmVSPBlank.vsp.NDevices - 1
            frm.fgCode.AddItem(frmVSPBlank.vsp.Devices(i))
        Next


        ' PickList returns False when the user cancels. In that case neither the text box nor the
        ' registry changes.
        If Not frm.PickList(strPrinter) Then
            Exit Sub
        End If

        ' The clear entry is stored as an empty string, which removes any saved printer.
        If strPrinter = bmBase._T("清除") Then
            strPrinter = ""
        ElseIf strPrinter = "..." Then
            ' The "..." entry asks for a port or IP to be typed in. Cancelling that input exits
            ' without saving, while confirming replaces strPrinter with the typed text.
            If frmANumKey.ShowInput2(strPrinter, bmBase._T("請輸入連接埠或IP")) = False Then
                GoTo ErrExit
            End If
        End If

        Me.txtOB_Printer.Text = strPrinter
        SaveSetting("AP7", "KP", "OB_Printer", strPrinter)

ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("cmdBPrinter_Click")
        Resume ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' On a user click, shows a notice and then ends the whole program with End once the message is
    ''' closed, so the new table-service value takes effect at the next login. The ErrExit and
    ''' ErrProc blocks are only reached if showing the message raises an error.
    ''' </summary>
    Private Sub chkTableService_Click(sender As System.Object, e As System.EventArgs) Handles chkTableService.Click
        On Error GoTo ErrProc
        Dim strMsg As String = ""
        Dim strDtl As String = ""
        strMsg = bmBase._T("本選項調整後需重新登入, 系統將自動結束!")
        frmMsg.ShowMsg(strMsg)
        End
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("ProcessName")
        Resume ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' A double click on the date label opens the log file named by gLOGFile when it exists.
    ''' Otherwise the missing path is reported in lblMsg rather than in a dialog.
    ''' </summary>
    Private Sub lblDate_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo ErrProc
        Dim strMsg As String = ""
        Dim strDtl As String = ""

        If bmBase.FileExists(gLOGFile) Then
            Call bmBase.OpenTxtFile(gLOGFile)
        Else
            strMsg = bmBase._T("沒找到檔案:" & gLOGFile)
            bmBase.DisplblMsg(lblMsg, strMsg)
        End If

ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("lblDate_DoubleClick")
        Resume ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Works like the date label handler, but for the error file named by gERRFile.
    ''' </summary>
    Private Sub lblMode_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo ErrProc
        Dim strMsg As String = ""
        Dim strDtl As String = ""
        If bmBase.FileExists(gERRFile) Then
            bmBase.OpenTxtFile(gERRFile)
        Else
            strMsg = bmBase._T("沒找到檔案:" & gERRFile)
            bmBase.DisplblMsg(lblMsg, strMsg)
        End If

ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("lblMode_DoubleClick")
        Resume ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Stores the option and shows pnlPO only while it is checked, so its dependent settings are
    ''' hidden otherwise.
    ''' </summary>
    Private Sub chkPO_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkModPO.CheckedChanged
        Call bmBK3.SetChkParam(sender)
        If chkModPO.Checked Then
            pnlPO.Visible = True
        Else
            pnlPO.Visible = False
        End If
    End Sub

    Private Sub chkVIP_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkModVIP.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    Private Sub chkBKSendBHQ_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBKSendBHQ.CheckedChanged
        Call bmBK3.SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Lets the user pick a weight device type from a fixed list and stores it in txtWeightType and
    ''' in the registry under AP7/Weight/WeightType. The blank first entry allows the stored type to
    ''' be cleared.
    ''' </summary>
    Private Sub cmdWeightType_Click(sender As System.Object, e As System.EventArgs) Handles cmdWeightType.Click
        On Error GoTo ErrProc
        Dim frm As frmCombo
        Dim strSelect As String = ""
        Dim strPrinter As String = ""


        frm = New frmCombo
        frm.fgCode.Rows = 1
        frm.fgCode.ColWidth(0) = frm.fgCode.Width - 3
        frm.fgCode.ColHidden(1) = True

        frm.fgCode.AddItem("")
        frm.fgCode.AddItem("DI-166")
        frm.fgCode.AddItem("AWH3")
        frm.fgCode.AddItem("AE3-30")
        frm.fgCode.AddItem("ACS-V1")
        frm.fgCode.AddItem("AM3")
        frm.fgCode.AddItem("AE3-30A")
        frm.fgCode.AddItem("XMU")

        ' Unlike the printer picker, a cancel here goes to ErrExit, so the form reference is
        ' released on that path too.
        If Not frm.PickList(strPrinter) Then
            GoTo ErrExit
        End If
        Me.txtWeightType.Text = strPrinter
        SaveSetting("AP7", "Weight", "WeightType", strPrinter)
ErrExit:
        On Error Resume Next
        ' Setting frm to Nothing only drops this reference. It runs on every path, including
        ' cancel and error.
        frm = Nothing
        Exit Sub
ErrProc:
        Call bmBase.ErrorProc("cmdWeightType_Click")
        Resume ErrExit
        Resume Next
    End Sub

End Class
