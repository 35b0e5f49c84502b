' Button handlers for a form that acts on the selected row of its bill (fg1), order (fg2), item
' summary (fgItemSum) and invoice (fgInv) grids. Cancelling a bill runs its table-restoring and
' bill-clearing SQL in one ADODB transaction. After that transaction, it can void the bill's
' invoices and write void files to an e-invoice folder. The other handlers print an 8 cm item
' summary through a VSPrinter preview, reprint a bill or a pack slip through frmTM88, and toggle
' an invoice's void state. Each handler ends in an ErrHandle label that is reached after errors
' and also by falling through on success.
Option Strict Off
Option Explicit On
Imports ADODB
Imports AP
Partial Public Class fmOPQuery
    Inherits System.Windows.Forms.Form

#Region " Fields(Property) "
    ''' <summary>
    ''' Column indexes into fg1: the POS ID goes to the e-invoice check, and the remark goes into
    ''' the void files.
    ''' </summary>
    Private Const FG1_POSID As Integer = 19
    Private Const FG1_Remark As Integer = 20

#End Region
#Region " Buttons "
    Private Sub cmdCancelCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelCheck.Click
        Dim rsOC As FitsRS
        Dim rsTB As FitsRS
        Dim lvTblName As String
        Dim lvSeq As Integer
        Dim lvCustNo As String
        Dim lvMsg As String
        Dim lvDir As String
        Dim lvTran As Boolean
        Dim lvVoid As Boolean
        Dim lvCancelPID As String

        On Error GoTo ErrProc

        lvMsg = ""
        lvCustNo = ""
        ' Row 0 of fg1 is the header, so nothing happens unless a data row is selected. The fg1
        ' columns used here are 0 for the business date, 3 for the bill number and 10 for the
        ' cancel mark.
        If fg1.Row >= 1 Then
            Dim lvOPDate As String = fg1.Item(fg1.Row, 0)
            Dim lvUserID As String = fg1.Item(fg1.Row, FG1_UserID)
            Dim lvCheckNo As String = fg1.Item(fg1.Row, 3)
            Dim lvCheckTime As String = fg1.Item(fg1.Row, FG1_BillTime)
            Dim lvRemark As String = fg1.Item(fg1.Row, FG1_Remark)
            Dim lvDelMark As String = fg1.Item(fg1.Row, 10)
            Dim lvSeqPOSID As Object
            ' An "X" in column 10 matches the OCHECK.DelMark value set below, so a bill that was
            ' already cancelled is refused here.
            If lvDelMark = "X" Then
                lvMsg = _T("本帳單已取消/作廢")
                frmMsg.ShowMsg(lvMsg, "")
                Exit Sub
            End If
            lvMsg = lvOPDate & "/" & lvUserID
            lblMsg.Text = lvMsg

            ' A non-empty OPDate means the bill belongs to a closed business day. Every bill
            ' UPDATE below also filters on OPDate IS NULL.
            If lvOPDate <> "" Then
                lvMsg = _T("本帳單已日結, 無法取消")
                frmMsg.ShowMsg(lvMsg, "")
                Exit Sub
            End If

            lvMsg = _T("帳單號碼") & ":" & lvCheckNo
            lvMsg = lvMsg & _T("確定要將帳單取消嗎?(該桌次可重新收款)")
            If Not frmSure.ShowMsg(lvMsg, "", True) Then
                Exit Sub
            End If

            lvSeqPOSID = fg1.Item(fg1.Row, FG1_POSID)
            ' When e-invoicing is on, InvE_CheckPOSID can stop the cancel before any data changes.
            If gvUseInvE = "Y" Then
                If Not InvE_CheckPOSID(lvSeqPOSID) Then
                    Exit Sub
                End If
            End If

            ' The form is disabled and shows a wait cursor. Both are restored at the end of the
            ' success path and again in ErrHandle.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            DoEvents()

            lvCancelPID = ""

            ' lvTran tells ErrHandle whether a rollback is still needed. It is cleared right after
            ' CommitTrans.
            FitsDB.goFC.BeginTrans()
            lvTran = True

            '回復桌號
            If lvUserID <> "" Then
                vSQL = "Select OrderPID, TblName From ORDERH "
                vSQL = vSQL & " WHERE CheckNo = " & QuotStr(lvCheckNo)
                rsOC = FitsDB.goFC.Execute(vSQL)
                If rsOC.EOF Then
                    lvMsg = _T("點單資料錯誤")
                    frmMsg.ShowMsg(lvMsg, "")
                    GoTo ErrHandle
                End If

                Do While Not rsOC.EOF
                    lvTblName = rsOC("TblName") & ""
                    ' Collects every order ID under this bill, e.g. orders A and B give "/A/B".
                    ' This string is later appended to the OCHECK remark, and it stays empty when
                    ' the bill has no user ID.
                    lvCancelPID = lvCancelPID & "/" & rsOC("OrderPID")
                    vSQL = "Select * From TBLINFO "
                    vSQL = vSQL & " Where TblName = " & QuotStr(lvTblName)
                    rsTB = FitsDB.goFC.Execute(vSQL)
                    ' Tables already updated in earlier passes of this loop are rolled back when a
                    ' later table is missing.
                    If rsTB.EOF Then
                        lvMsg = _T("找不到這個桌號") & ":" & lvTblName
                        frmMsg.ShowMsg(lvMsg, "")
                        GoTo ErrHandle
                    End If

                    ' A negative SeqCount is reset to 1 and logged, e.g. -1 becomes 1. Any other
                    ' value is increased by one, e.g. 2 becomes 3.
                    lvSeq = ValFS(rsTB("SeqCount") & "")
                    If lvSeq < 0 Then
                        lvMsg = _T("取消原桌保留") & ":" & lvTblName
                        WriteAPLog(App.EXEName, "CancelCheck", lvMsg)
                        vSQL = "UPDATE TBLINFO SET "
                        vSQL = vSQL & " SeqCount =  1 "
                        vSQL = vSQL & " , UpdDate = " & FitsDB.goFC.GetDateString
                        vSQL = vSQL & " Where TblName = " & QuotStr(lvTblName)
                        FitsDB.goFC.Execute(vSQL)
                    Else
                        vSQL = "UPDATE TBLINFO SET "
                        vSQL = vSQL & " SeqCount =  (SeqCount + 1) "
                        vSQL = vSQL & " , UpdDate = " & FitsDB.goFC.GetDateString
                        vSQL = vSQL & " Where TblName = " & QuotStr(lvTblName)
                        FitsDB.goFC.Execute(vSQL)
                    End If
                    rsOC.MoveNext()
                Loop
            End If

            ' The TBLINFO updates above run in the same transaction, so a rollback in ErrHandle
            ' undoes them.

            '更新帳單
            vSQL = "UPDATE ORDERH SET "
            ' Detaches the orders from the bill by blanking CheckNo and BillTime, so the table's
            ' orders can be billed again.
            vSQL = vSQL & " BillTime = '' "
            vSQL = vSQL & " , CheckNo = '' "
            vSQL = vSQL & " WHERE CheckNo = " & QuotStr(lvCheckNo)
            vSQL = vSQL & "   AND OPDate is NULL "
            FitsDB.goFC.Execute(vSQL)

            ' Clears the bill reference on the unclosed order items that pointed at this bill.
            vSQL = "UPDATE ORDERI SET "
            vSQL = vSQL & " RefCheckNo = '' "
            vSQL = vSQL & " WHERE OPDate is NULL "
            vSQL = vSQL & "   AND RefCheckNo = " & QuotStr(lvCheckNo)
            FitsDB.goFC.Execute(vSQL)

            ' The OCHECK row is kept but marked X, with all amounts and customer counts zeroed.
            ' The remark records the original bill time plus the collected order IDs, and UserID
            ' becomes the current user.
            vSQL = "UPDATE OCHECK SET DelMark = 'X' "
            vSQL = vSQL & " , OrderAmt = 0, Service = 0, Discount = 0, Tax = 0 "
            vSQL = vSQL & " , PayType = '', DeductAmt = 0, CheckAmt = 0, CashAmt = 0, CustTotal = 0 "
            vSQL = vSQL & " , CustCount01 = 0, CustCount02 = 0, CustCount03 = 0, CustCount04 = 0 "
            vSQL = vSQL & " , PayAmt1 = 0, PayAmt2 = 0, PayAmt3 = 0, PayAmt4 = 0 "
            vSQL = vSQL & " , Remark = " & QuotStr(_T("取消") & ":" & lvCheckTime & lvCancelPID)
            vSQL = vSQL & " , UserID = " & QuotStr(gUserID)
            vSQL = vSQL & " , UpdDate = " & FitsDB.goFC.GetDateString
            vSQL = vSQL & " WHERE CheckNo = " & QuotStr(lvCheckNo)
            vSQL = vSQL & "   AND OPDate is NULL "
            FitsDB.goFC.Execute(vSQL)
            ' The commit happens before the invoice prompts. The invoice changes below are
            ' therefore outside the transaction, and a failure there leaves the bill cancelled.
            FitsDB.goFC.CommitTrans()
            lvTran = False

            '更新發票状态
            vSQL = "Select InvNo From INVOICE"
            ' Only this bill's invoices that are not yet voided (empty DelMark) are listed and
            ' offered for voiding.
            vSQL = vSQL & " WHERE CheckNo = " & QuotStr(lvCheckNo)
            vSQL = vSQL & "  AND DelMark = ''"
            rsOC = FitsDB.goFC.Execute(vSQL)

            lvDir = GetSetting(appname:="BK3", section:="IP", key:="InvE_Dir", Default:="")
            lvVoid = False
            ' With the LYSG customer setting, invoices are voided without asking the user.
            Select Case gvCustApp
                Case "LYSG"
                    lvVoid = True
            End Select
            If Not rsOC.EOF Then
                lvCustNo = ""
                Do While Not rsOC.EOF
                    ' Every invoice number ends with CrLf, so the Split below always yields a
                    ' trailing empty element; it is skipped and not logged.
                    lvCustNo = lvCustNo & rsOC("InvNo") & ControlChars.CrLf
                    rsOC.MoveNext()
                Loop


                If Not lvVoid Then
                    lvMsg = "原發票號碼:" & ControlChars.CrLf & lvCustNo
                    lvMsg = lvMsg & "是否要作廢?"
                    If frmSure.ShowMsg(lvMsg, "", True) Then
                        lvVoid = True
                    End If
                End If

                If lvVoid Then
                    ' This UPDATE marks every invoice carrying this bill number, without the
                    ' DelMark filter used by the select above.
                    vSQL = "UPDATE INVOICE SET DelMark = 'X' "
                    vSQL = vSQL & " , UpdDate = " & FitsDB.goFC.GetDateString
                    vSQL = vSQL & " WHERE CheckNo = " & QuotStr(lvCheckNo)
                    FitsDB.goFC.Execute(vSQL, vRecAffected)
                    ' When gvInvE is "Y", one file per 10-character invoice number is written as
                    ' InvE_Dir\Void\<InvNo>.txt. Each file holds "business
                    ' date,today,time,remark". Other non-empty numbers are only logged.
                    If gvInvE = "Y" Then
                        Dim lvCustAry As Object
                        lvMsg = ""
                        lvCustAry = Split(lvCustNo, ControlChars.CrLf)
                        For i As Integer = 0 To UBound(lvCustAry)
                            lvCustNo = Trim(lvCustAry(i))
                            If Len(lvCustNo) = 10 Then
                                lvMsg = gOPDate & ","
                                lvMsg = lvMsg & FormatFS(Today(), "YYYY/MM/DD") & ","
                                lvMsg = lvMsg & FormatFS(Now(), "HH:mm:ss") & ","
                                lvMsg = lvMsg & lvRemark

                                WriteText(lvMsg, AddBackslash(lvDir, "\") & "Void\" & lvCustNo & ".txt")
                            ElseIf lvCustNo <> "" Then
                                WriteLog("InvNoERR:" & lvCustNo)
                            End If
                        Next
                    End If
                End If
            End If


            '更新資料
            RefreshFg1Row(lvCheckNo)

            ' The cancel is logged twice, under two different titles.
            lvMsg = _T("帳單取消") & ":" & lvCheckNo
            WriteAPLog(App.EXEName, "CancelCheck", lvMsg)

            lvMsg = "帳單號碼:" & lvCheckNo
            WriteAPLog(App.EXEName, _T("帳單取消"), lvMsg)
            lvMsg = _T("帳單已取消") & ":" & lvCheckNo
            frmMsg.ShowMsg(lvMsg, "")
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Hide()
        End If

' Reached by GoTo on validation failures or errors, and by falling through after a successful
' cancel. In the success case lvTran is False, so nothing is rolled back.
ErrHandle:
        On Error Resume Next
        If lvTran Then FitsDB.goFC.RollbackTrans()
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
ErrProc:
        ErrorProc("cmdCancelCheck_Click")
        GoTo ErrHandle
        Resume Next

    End Sub


    ''' <summary>
    ''' Prints the item summary grid to the 8 cm printer named in settings and shows a preview of
    ''' the document.
    ''' </summary>
    Private Sub cmdPrintItem8cm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintItem8cm.Click
        Dim lvPOSTotalPrice As Decimal
        Dim lvPOSTotalCount As Decimal
        On Error GoTo ErrProc

        Dim vsp As frmVSPBlank = Nothing
        Dim lvPrinter As String
        Dim lvPrint As String
        Dim lvX As String
        Dim lvTempStr As String
        Dim lvMsg As String
        Dim lvPOSCount As Decimal
        Dim lvPOSPrice As Decimal
        Dim lvItemCode As String
        Dim lvItemName As String
        Dim lvPrintName As String

        lvX = ""
        lvTempStr = ""
        lvMsg = ""
        lvPrinter = GetSetting(appname:="AP7", section:="KP", key:="CPrinter", Default:="")
        vsp = New frmVSPBlank
        ' A missing printer only shows a message. The document is still built using that device
        ' name.
        If Not vsp.IsPrinterInstalled(lvPrinter) Then
            lvMsg = _T("8cm出單機未設定") & ":" & lvPrinter
            frmMsg.ShowMsg(lvMsg, "")
        End If
        vsp.vsp.Device = lvPrinter '套用設定的出單機

        vsp.ResetPage(10) '重設規格
        vsp.vsp.StartDoc() '開始列印
        With vsp.vsp
            .LineSpacing = 120 '設定行距
            .SpaceBefore = 70
            .HdrFontSize = 8
        End With

        vsp.fvHeader = _T("單品統計表")
        lvX = ""
        lvPrint = ""
        With vsp.vsp
            .TableSep = "#;"
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
            .FontSize = 12
            .FontBold = True
            .CtlText = "店代號:" & gStoreID & ControlChars.CrLf
            .CtlText = "營業日期:" & gOPDate & ControlChars.CrLf
            .CurrentY = .CurrentY + 500


            ' Column spec for AddTable with widths 2000/700/900. "<" left-aligns the name and ">"
            ' right-aligns quantity and amount, with "#" separating columns as set in TableSep.
            lvX = "<2000#>700#>900;" '欄寬
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustBottom
            .AddTable(lvX, "", "品名#數量#金額")

            ' Row 0 is the header. Columns 3 and 4 hold quantity and amount, which are summed into
            ' the totals printed after the loop.
            For lvCnt As Integer = 1 To fgItemSum.Rows - 1
                lvItemCode = fgItemSum.Item(lvCnt, 0)
                lvItemName = fgItemSum.Item(lvCnt, 1)
                lvPrintName = fgItemSum.Item(lvCnt, 2)
                lvPOSCount = fgItemSum.Item(lvCnt, 3)
                lvPOSTotalCount += lvPOSCount
                lvPOSPrice = fgItemSum.Item(lvCnt, 4)
                lvPOSTotalPrice += lvPOSPrice

                lvPrint = ""
                lvPrint = lvPrint & lvPrintName & "#"
                lvPrint = lvPrint & lvPOSCount & "#"
                lvPrint = lvPrint & lvPOSPrice
                .AddTable(lvX, "", lvPrint)

            Next

            lvPrint = ""
            lvPrint = lvPrint & _T("小計") & "  " & "#"
            lvPrint = lvPrint & lvPOSTotalCount & "#"
            lvPrint = lvPrint & Format(lvPOSTotalPrice, gAmtFmt)
            ' The subtotal row uses the same widths, but "^" centres its label. Only the total
            ' amount is formatted with gAmtFmt; row amounts print as they come.
            .AddTable("^2000#>700#>900;", "", lvPrint)

            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
            .Paragraph = ""

            .Paragraph = ("    " & _T("總數量:") & lvPOSTotalCount)
            .Paragraph = ("    " & _T("總金額:") & FormatFS(lvPOSTotalPrice, gAmtFmt))
        End With

        vsp.vsp.EndDoc()
        vsp.ShowDialog()


ErrHandle:
        On Error Resume Next
        ' Disposes the preview form both on the error path and on the normal fall-through after
        ' ShowDialog returns.
        If vsp IsNot Nothing Then vsp.Dispose()
        Exit Sub
ErrProc:
        ErrorProc("cmdPrintItem8cm_Click")
        GoTo ErrHandle
        Resume Next


    End Sub


    ''' <summary>
    ''' Reprints the bill selected in fg1 (column 3) on the bill printer from settings. Without a
    ''' selected row or a printer it quits silently.
    ''' </summary>
    Private Sub cmdRePrintCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRePrintCheck.Click
        On Error GoTo ErrProc
        Dim lvRow As Integer
        Dim lvPrinter As String
        Dim lvCheckNo As String
        Dim lvPrint As String
        Dim lvMsg As String

        lvMsg = ""
        lvPrint = ""

        lvRow = fg1.Row
        If lvRow < 1 Then GoTo ErrHandle
        lvCheckNo = fg1.Item(lvRow, 3)

        lvPrint = "帳單號碼:" & lvCheckNo

        lvPrinter = GetSetting(appname:="AP7", section:="KP", key:="BillPrinter", Default:="")
        If lvPrinter = "" Then GoTo ErrHandle

        Dim vfM As frmTM88
        vfM = frmTM88
        vfM.PrintCheckS1(lvPrinter, lvCheckNo, False, "", "")
ErrHandle:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc("cmdRePrintCheck_Click")
        GoTo ErrHandle
        Resume Next
    End Sub

    ''' <summary>
    ''' Reprints a pack slip for the order selected in fg2 (column 4), after the user picks one
    ''' order batch.
    ''' </summary>
    Private Sub cmdRePrintPack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRePrintPack.Click
        On Error GoTo ErrProc
        Dim lvRow As Integer
        Dim lvPrinter As String
        Dim lvMsg As String
        Dim lvUserName As String
        Dim lvOrderTime As String
        Dim lvPID As String
        Dim lvSQL As String


        lvMsg = ""
        lvUserName = ""

        ' A missing pack printer is reported and the handler exits directly, before any grid
        ' access.
        lvPrinter = GetSetting(appname:="AP7", section:="KP", key:="PackPrinter", Default:="")
        If lvPrinter = "" Then
            lvMsg = _T("未設定打包單出單機")
            frmMsg.ShowMsg(lvMsg, "")
            Exit Sub
        End If
        lvOrderTime = ""
        lvRow = fg2.Row
        If lvRow < 1 Then GoTo ErrHandle

        lvPID = fg2.Item(lvRow, 4)

        ' Grouping by OrderTime and OrderUserID gives one line per order batch of the still-open
        ' order, in time order, for the picker.
        lvSQL = "select OrderTime, OrderUserID "
        lvSQL = lvSQL & " From ORDERI"
        lvSQL = lvSQL & " Where OPDate Is Null"
        lvSQL = lvSQL & "   AND OrderPID = " & QuotStr(lvPID)
        lvSQL = lvSQL & " Group By OrderTime, OrderUserID "
        lvSQL = lvSQL & " Order By OrderTime "

        If Not frmCombo.PickSQL(lvSQL, lvOrderTime, lvUserName, "點單時間", "點單人") Then
            GoTo ErrHandle
        End If
        ' A cancelled picker or an empty pick prints nothing.
        If lvOrderTime = "" Then GoTo ErrHandle

        Dim vfM As frmTM88
        vfM = frmTM88
        vfM.PrintPack(lvPID, lvOrderTime, lvPrinter)

ErrHandle:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc("cmdRePrintPack_Click")
        GoTo ErrHandle
        Resume Next
    End Sub

    ''' <summary>
    ''' Toggles the void state of the invoice selected in fgInv, then reloads that one row from the
    ''' database.
    ''' </summary>
    Private Sub cmdInvDelMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInvDelMark.Click
        Dim lvMsg As String
        Dim lvInvMsg As String
        Dim lvRNo As Integer
        Dim lvInvDir As String
        Dim lvInvNo As String
        Dim lvName As String
        Dim lvInvDate As String
        Dim lvCheckNo As String
        Dim lvDelMark As String
        Dim lvVoidDate As String
        Dim lvOPDate As String
        Dim lvTime As Object
        Dim lvRecAff As Integer

        On Error GoTo ErrProc

        lvMsg = ""
        lvInvMsg = ""
        lvInvDir = GetSetting(appname:="BK3", section:="IP", key:="InvPrintType", Default:="")

        If fgInv.Row < 1 Then Exit Sub

        lvRNo = fgInv.Item(fgInv.Row, 0)

        lvName = fgInv.Item(fgInv.Row, 1)
        lvInvNo = fgInv.Item(fgInv.Row, 2)
        lvVoidDate = fgInv.Item(fgInv.Row, 8)
        If lvVoidDate = "" Then lvVoidDate = gOPDate
        lvCheckNo = fgInv.Item(fgInv.Row, 4)
        lvDelMark = fgInv.Item(fgInv.Row, 11)
        lvOPDate = fgInv.Item(fgInv.Row, 16)
        lvInvDate = fgInv.Item(fgInv.Row, 3)
        lvTime = fgInv.Item(fgInv.Row, 14)
        ' An empty column 1 is treated as not voided, so the click voids the invoice; otherwise it
        ' unvoids it. Both outcomes are logged, and the grid row is reloaded only on success.
        If lvName = "" Then
            If InvoiceVoid(lvInvNo) Then
                ' mvSQLINV plus the row's RNo key refetches just this invoice into its grid row,
                ' so the rest of the grid stays as loaded.
                vSQL = mvSQLINV
                vSQL = vSQL & "  WHERE RNo = " & lvRNo
                FGLoadRow(fgInv, vSQL, lvRecAff)

                WriteAPLog(App.EXEName, _T("發票作廢"), _T("發票號碼:") & lvInvNo)
            Else
                WriteAPLog(App.EXEName, _T("發票作廢失敗"), _T("發票號碼:") & lvInvNo)
            End If
        Else
            If InvoiceUnVoid(lvInvNo) Then
                vSQL = mvSQLINV
                vSQL = vSQL & "  WHERE RNo = " & lvRNo
                FGLoadRow(fgInv, vSQL, lvRecAff)

                WriteAPLog(App.EXEName, _T("發票作廢取消"), _T("發票號碼:") & lvInvNo)
            Else
                WriteAPLog(App.EXEName, _T("發票作廢取消失敗"), _T("發票號碼:") & lvInvNo)
            End If
        End If


ErrHandle:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc("cmdInvDelMark_Click")
        GoTo ErrHandle
        Resume Next

    End Sub

#End Region

End Class
