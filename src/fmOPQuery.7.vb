' Event handlers for a query form that works on one operating day's invoices, checks and
' stored-value log. From the grid rows the user picks, they void an invoice, print or reprint one,
' reset or change a check's payment type, refund a logged payment, and print the day report. The
' grid click handlers store the picked check number in mvCheckNo, and the refund handler later
' uses it to find that row again. cmdUpdate.Tag set to "REDOTXN" switches the void into a
' void-and-reissue run, and the Tag is cleared when that handler ends. Every handler sends errors
' to ErrorProc, then resumes at a cleanup label.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports ADODB

Partial Public Class fmOPQuery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Check number from the last clicked row of fg1, fg2 or fgVCardLog. After a refund reloads the
    ''' log, it is used to select and scroll to the matching row.
    ''' </summary>
    Dim mvCheckNo As String = ""
    ''' <summary>
    ''' Invoice query with no WHERE clause. cmdUpdate_Click appends "WHERE RNo = n" to it to reload
    ''' one row, so it must not already end in a filter or ORDER BY.
    ''' </summary>
    Public mvSQLINV As String = ""

    ''' <summary>
    ''' Voids the invoice in the selected fgInv row after validation and user confirmation. Columns
    ''' used: 0 row key, 1 void mark, 2 invoice number, 4 check number, 8 business date, 14 POS id.
    ''' With Tag "REDOTXN" it also saves a transaction temp file and passes False to InvoiceVoid.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim vOK As Boolean
        Dim vMsg As String = ""
        Dim vInvNo As String = "" '發票號碼
        Dim vRNo As Object
        Dim vOPDate As String
        Dim vInvType As String
        Dim vVoid As String
        Dim vCheckNo As String = ""
        Dim vIIND As String
        Dim vRelInv As String
        Dim vBuyer As Object
        Dim vGUINo As String
        Dim vAmt, vTaxAmt As Decimal
        Dim vPrtCnt As String
        Dim vInvPrintType As String = GetSetting("BK3", "IP", "InvPrintType", "")
        Dim vaInvVoid As Boolean
        Dim vFDate As String
        Dim vPOSID As Object
        Dim vChkCount As Integer
        Dim vTmpType As String
        On Error GoTo ErrorHandler
        vRNo = fgInv.Row
        ' Row 0 is the header. Jumping to NextStep still runs the cleanup that resets Tag and
        ' re-enables the form.
        If vRNo < 1 Then GoTo NextStep
        vChkCount = fgInv(fgInv.Row, 0)
        vFDate = fgInv(fgInv.Row, 8)
        ' A blank business date falls back to the operating day, so the YYMMDD comparison below
        ' still has a date to format.
        If vFDate = "" Then vFDate = gOPDate
        vInvType = fgInv(fgInv.Row, 1)
        vInvNo = fgInv(fgInv.Row, 2)
        vCheckNo = fgInv(fgInv.Row, 4)
        vRelInv = fgInv(fgInv.Row, 3)
        vTmpType = fgInv(fgInv.Row, 10)
        vIIND = fgInv(fgInv.Row, 11)
        vPrtCnt = fgInv(fgInv.Row, 16)
        vBuyer = fgInv(fgInv.Row, 6)
        ' Any non-blank value in column 1 means the invoice is already voided.
        If vInvType <> "" Then
            vMsg = _T("本發票已作廢", "") '/* ABC-17 */
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo NextStep
        End If
        vPOSID = fgInv(fgInv.Row, 14)
        ' For e-invoices the void must run on the same POS. InvE_CheckPOSID shows its own message,
        ' so the Else branch leaves without one. The first six characters of the check number must
        ' also match the business date as YYMMDD. If the date was changed after the sale, these
        ' differ and the void is refused.
        If gvUseInvE = "Y" Then
            If InvE_CheckPOSID(vPOSID) Then 'CheckPOSID
                If LeftFS(vCheckNo, 6) <> FormatFS(vFDate, "YYMMDD") Then
                    vMsg = _T("本發票已修改過營業日, 無法由POS作廢!", "") '/* ABC-17 */
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo NextStep
                End If
            Else
                GoTo NextStep
            End If
        End If
        ' The invoice number "XX" marks a deleted invoice.
        If vInvNo = "XX" Then
            vMsg = _T("本發票已刪除", "") '/* ABC-17 */
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo NextStep
        End If
        If vCheckNo = "" Or vInvNo = "XX" Then
            vMsg = _T("帳單號碼錯誤", "") '/* ABC-17 */
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo NextStep
        End If
        vMsg = _T("發票號碼:", "") & vInvNo & vbCrLf '/* ABC-17 */
        vMsg = vMsg & _T("交易編號:", "") & vCheckNo & vbCrLf '/* ABC-17 */
        vMsg = vMsg & _T("請確定是否要作廢此筆交易?", "") '/* ABC-17 */
        ' In reissue mode the prompt asks only about voiding the invoice number, not the whole
        ' transaction.
        If cmdUpdate.Tag = "REDOTXN" Then
            vMsg = _T("發票號碼:", "") & vInvNo & vbCrLf '/* ABC-17 */
            vMsg = vMsg & _T("帳單號碼:", "") & vCheckNo & vbCrLf '/* ABC-17 */
            vMsg = vMsg & _T("是否要作廢此筆發票號碼?", "") '/* ABC-17 */ '/* ABC-25 */
        End If
        vOK = frmSure.ShowMsg(vMsg, "", True)
        If Not vOK Then GoTo NextStep
        If cmdUpdate.Tag = "REDOTXN" Then
            ' A failed temp-file save is shown and logged but does not stop the void.
            If TxnTmpFileSave(vFDate, vCheckNo) = False Then
                vMsg = _T("產生TxnTmp_", "") & gPOSID & ".txt" & _T("失敗", "") '/* ABC-17 */
                frmMsg.ShowMsg(vMsg, "", False)
                Call WriteAPLog(App.EXEName, _T("作廢重開", ""), vMsg, Nothing) '/* ABC-17 */
            End If
        End If
        ' The form is locked and shows a wait cursor during the slow work. DoEvents lets it
        ' repaint first, and NextStep undoes both.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()
        '外面消費記點要回復
        If gvCustCheckType = "TFM" Then
            ' Points reversal for the TFM check type. It reads the check's amount and member, and
            ' if a member is set it sends the negated amount. For example, a CheckAmt of 350 is
            ' sent as -350.
            Dim vRS4 As FitsRS
            Dim vCheckAmt As Decimal
            Dim vVIPNo As String
            Dim vSending As Decimal
            vSQL = "Select * From OCHECK "
            vSQL = vSQL & " WHERE CheckNo = " & QuotStr(vCheckNo, False)
            vRS4 = goFC.Execute(vSQL, 0)
            If Not vRS4.EOF Then
                vCheckAmt = ValFS(vRS4("CheckAmt") & "")
                vVIPNo = vRS4("VIPNo") & ""
                If vVIPNo <> "" Then
                    vSending = vCheckAmt * -1
                    SendCheckDTF_M(vCheckNo, vVIPNo, vSending)
                End If
            End If
        End If
        '執行客戶化的統一發票號碼註銷的過程
        If cmdUpdate.Tag = "REDOTXN" Then vaInvVoid = False Else vaInvVoid = True
        ' vaInvVoid is True for a plain void and False in reissue mode. On success only the
        ' affected row is reloaded, keyed by the column 0 value, so the grid shows the new status
        ' without a full refresh. Success and failure are both logged.
        If InvoiceVoid(vInvNo, vaInvVoid) Then
            vSQL = mvSQLINV
            vSQL = vSQL & "  WHERE RNo = " & CStr(vChkCount)
            FGLoadRow(fgInv, vSQL, 0)
            Call WriteAPLog(App.EXEName, _T("發票作廢", ""), _T("發票號碼:", "") & vInvNo, Nothing) '/* ABC-17 */
        Else
            Call WriteAPLog(App.EXEName, _T("發票作廢失敗", ""), _T("發票號碼:", "") & vInvNo, Nothing) '/* ABC-17 */
        End If
NextStep:
        ' Cleanup ignores its own errors. Clearing Tag means the next click is a plain void unless
        ' REDOTXN is set again.
        On Error Resume Next
        cmdUpdate.Tag = ""
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        ' After reporting, control resumes at NextStep so the form is always unlocked.
        ErrorProc("cmdUpdate_Click")
        Resume NextStep
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True only when pvPOSID equals this machine's gPOSID. Otherwise it shows a message
    ''' and returns the default False, and an error during the comparison also gives False.
    ''' </summary>
    Public Function InvE_CheckPOSID(ByVal pvPOSID As Object) As Boolean
        Dim vMsg As String
        On Error GoTo ErrHandler
        If pvPOSID <> gPOSID Then
            vMsg = _T("電子發票必需在同一台POS機上作異動處理", "")                '/* ABC-17 */
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If
        InvE_CheckPOSID = True
CloseEntry:
        On Error Resume Next
        Exit Function
ErrHandler:
        ErrorProc("InvE_CheckPOSID")
        Resume CloseEntry
        Resume Next
    End Function

    ''' <summary>
    ''' Loads the selected invoice's header into an InvPrinter and its item lines into a list
    ''' through getInvData. Only the T70E2 type is printed: the carrier layout when a carrier or
    ''' love code is present, else the detail list. Other types only show a not-supported message.
    ''' </summary>
    Private Sub cmdPrintInvEList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintInvEList.Click
        '列印發票明細表
        Dim vInvNo As String
        Dim vRNo As Integer
        Dim vMsg As String
        Dim vOPDate As String
        Dim InvData As InvPrinter
        Dim InvItems As List(Of String)
        On Error GoTo ErrorHandler
        vMsg = ""
        vOPDate = ""
        vRNo = fgInv.Row
        If vRNo < 1 Then Exit Sub
        vInvNo = fgInv(fgInv.Row, 2)
        '自資料庫中讀取發票資料
        InvData = New InvPrinter
        InvItems = New List(Of String)
        getInvData(vInvNo, InvData, InvItems)
        Select Case InvData.InvPrintType
            Case "T70E2"
                'page 熱感二聯式印表機
                If InvData.CarrierCode <> "" Or InvData.LoveCode <> "" Then '/* ABC-34 */ '/* ABC-35 */
                    InvData.PrintInvCarrier(InvItems) '/* ABC-34 */
                Else
                    InvData.PrintInvEList2(InvItems, "")
                End If
            Case Else
                vMsg = _T("AP7發票模組不支援:", "") & InvData.InvPrintType '/* ABC-17 */
                frmMsg.ShowMsg(vMsg, "", False)
        End Select
CloseEntry:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdPrintInvEList_Click")
        Resume CloseEntry
        Resume Next
    End Sub

    ''' <summary>
    ''' Reprints the selected invoice. A blank print type only shows a message. T70E2 prints in this
    ''' process. Any other type launches BKPrintInv.exe from the application folder with the invoice
    ''' number as argument, if that file exists.
    ''' </summary>
    Private Sub cmdRePrintInv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRePrintInv.Click
        '補印發票
        Dim vInvNo As String
        Dim vRNo As Integer
        Dim vMsg As String
        Dim vOPDate As String
        Dim InvData As InvPrinter
        Dim InvItems As List(Of String)
        Dim vInvPrintType As String
        Dim vPGName As String
        On Error GoTo ErrorHandler
        vMsg = ""
        vOPDate = ""
        vRNo = fgInv.Row
        If vRNo < 1 Then Exit Sub
        vInvNo = fgInv(fgInv.Row, 2)
        '自資料庫中讀取發票資料
        InvData = New InvPrinter
        InvItems = New List(Of String)
        getInvData(vInvNo, InvData, InvItems)
        vInvPrintType = InvData.InvPrintType
        Select Case vInvPrintType
            Case ""
                vMsg = _T("發票型別未設定", "")
                frmMsg.ShowMsg(vMsg, "", False)
            Case Else 'PC Pos
                If vInvPrintType = "T70E2" Then
                    'page 熱感二聯式印表機
                    InvData.PrintInv_T70E2(InvItems, True)  '/* ABC-44 */
                Else
                    vPGName = App.Path & "\BKPrintInv.exe"
                    If Not FileExists(vPGName) Then
                        vMsg = _T("發票補印程序不存在:", "") & vPGName '/* ABC-17 */
                        frmMsg.ShowMsg(vMsg, "", False)
                    Else
                        StartProg("BKPrintInv.exe", vInvNo, 0)
                    End If
                End If
        End Select
CloseEntry:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdRePrintInv_Click")
        Resume CloseEntry
        Resume Next
    End Sub

    ''' <summary>
    ''' Lists the operating day's checks whose PayType equals this button's Tag. Each row the user
    ''' picks is rewritten as all cash: PayType cleared, CashAmt set to CheckAmt, and PayAmt1 to
    ''' PayAmt4 zeroed. Cancelling the pick list changes nothing, and DispOCheck redraws the result
    ''' afterwards.
    ''' </summary>
    Private Sub cmdCDPay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCDPay.Click
        Dim i As Integer
        Dim vCheckNo As String
        Dim vRS5 As FitsRS
        Dim vList As Object
        Dim vPayType As Object
        On Error GoTo ErrorHandler
        vPayType = cmdCDPay.Tag
        vSQL = "Select CheckNo, BillTime, CustNO, CheckAmt, ServID "
        vSQL = vSQL & " FROM OCHECK Where CheckDate = " & goFC.QuotDate(gOPDate)
        vSQL = vSQL & "   AND PayType = " & QuotStr(vPayType, False)
        vSQL = vSQL & " Order By ShiftID, ServID, CheckNo"
        vRS5 = goFC.Execute(vSQL, 0)
        ' Pipe-separated column captions, one per selected column in order. The empty third
        ' caption hides CustNO's title.
        vList = _T("帳單號|時間||金額|服務員", "") '/* ABC-17 */ '/* ABC-40 */
        If Not frmSelect.PickList(vSQL, vList, _T("請選擇已回收單號", ""), False) Then  '/* ABC-17 */ '/* ABC-25 */
            Exit Sub
        End If
        For Each i In frmSelect.SelectedRows
            vCheckNo = frmSelect(i, 0)
            vSQL = "UPDATE OCHECK SET PayType = '' "
            vSQL = vSQL & " , CashAmt = CheckAmt "
            vSQL = vSQL & " , PayAmt1 = 0 "
            vSQL = vSQL & " , PayAmt2 = 0 "
            vSQL = vSQL & " , PayAmt3 = 0 "
            vSQL = vSQL & " , PayAmt4 = 0 "
            vSQL = vSQL & " , UpdDate = " & gGetDate
            vSQL = vSQL & " WHERE CheckNo = " & QuotStr(vCheckNo, False)
            ' The CheckDate condition keeps the update inside the operating day even if a check
            ' number repeats on another day.
            vSQL = vSQL & "   AND CheckDate = " & goFC.QuotDate(gOPDate)
            goFC.Execute(vSQL, 0)
        Next
        DispOCheck()
NextStep:
CloseEntry:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fmOPQuery_cmdCDPay_Click")
        Resume CloseEntry
        Resume Next
    End Sub

    ''' <summary>
    ''' Changes the payment type of the selected fg1 check. Column 10 "X" marks a voided check,
    ''' column 11 is the amount and column 3 the check number. If fmPayType.ShowForm returns False,
    ''' nothing is refreshed or logged.
    ''' </summary>
    Private Sub cmdUpdPayType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdPayType.Click
        Dim i As Integer
        Dim vCheckNo As String
        Dim vMsg As String
        Dim vCheckAmt As Decimal
        Dim vStatus As String
        On Error GoTo ErrorHandler
        i = fg1.Row
        If i >= 1 Then
            vStatus = fg1(i, 10)
            If vStatus = "X" Then
                vMsg = _T("帳單已作廢", "")  '/* ABC-17 */
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo NextStep
            End If
            vCheckAmt = ValFS(fg1(i, 11))
            vCheckNo = fg1(i, 3)
            vMsg = _T("帳單號碼:", "") & vCheckNo '/* ABC-17 */
            If Not fmPayType.ShowForm(vCheckNo, vCheckAmt) Then GoTo NextStep
            ' Only the edited row is refreshed, then the change is written to the log and shown in
            ' lblMsg.
            Call RefreshFg1Row(vCheckNo)
            vMsg = _T("修改付款方式OK", "") & " " & _T("帳單號碼:", "") & vCheckNo '/* ABC-17 */
            Call WriteLog(vMsg)

            Call DisplblMsg(lblMsg, vMsg, 0)
        End If
NextStep:
CloseEntry:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdUpdPayType_Click")
        Resume CloseEntry
        Resume Next
    End Sub

    ''' <summary>
    ''' initForm runs after InitializeComponent so that the controls it uses already exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '此為必要的呼叫，供 Windows Form 設計工具使用。
        InitializeComponent()

        '在 InitializeComponent() 呼叫之後加入任何初始設定。
        Call initForm()
    End Sub

    ''' <summary>
    ''' Refunds the selected fgVCardLog payment through ProcCTK with the LPAY application and a
    ''' REFUND type. The request is card number and amount joined by a comma, so card "A1" and
    ''' amount 120 give "A1,120". The button is hidden until cleanup so it cannot be clicked twice
    ''' while the refund runs.
    ''' </summary>
    Private Sub cmdVoidLinePay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVoidLinePay.Click
        Dim i As Integer
        Dim vCardNo As String
        Dim vCardRNo As String
        Dim vCardAmt As Decimal
        Dim udtCTK As UDT_CTK
        'BK3  1.0.2
        On Error GoTo ErrHandler
        i = fgVCardLog.Row
        ' Checks both ends, so header and out-of-range rows are skipped.
        If i < 1 Or i > fgVCardLog.Rows - 1 Then GoTo NextStep
        cmdVoidLinePay.Visible = False
        DoEvents()
        vCardRNo = fgVCardLog(i, 8)
        vCardNo = fgVCardLog(i, 3)
        vCardAmt = Val(fgVCardLog(i, 4))
        ' Only PAYMENT rows, compared case-insensitively, can be refunded.
        If UCase(fgVCardLog(i, 2)) <> "PAYMENT" Then
            vMsg = "並非付款交易"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo NextStep
        End If
        If vCardAmt = 0 Then
            vMsg = "退款金額為零"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo NextStep
        End If
        udtCTK.TKAPID = "LPAY"
        udtCTK.TxnType = "REFUND"
        udtCTK.CTK_Request = vCardNo & "," & CStr(vCardAmt)
        udtCTK.TxnAmt = vCardAmt
        udtCTK.TKNo = vCardNo
        ' On failure the message comes from the ErrorMsg that ProcCTK filled in, and the grid is
        ' not reloaded.
        If Not ProcCTK(udtCTK, False) Then
            vMsg = udtCTK.ErrorMsg
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo NextStep
        End If
        '更新顯示
        vSQL = " Select RNo, RefCheckNo, TxnType, CardNo, "
        vSQL = vSQL & "    TxnAmt, TxnPoint,"
        vSQL = vSQL & "    POSID , UserID, Remark, FileDate, TxnDept, TxnDate "
        vSQL = vSQL & " From VCardLog "
        vSQL = vSQL & "   Where TxnDate = " & QuotDate(gOPDate, "")
        vSQL = vSQL & "   Order By RNo "
        ' Reloads the whole day's log so the refund entry appears.
        Call FGLoad(fgVCardLog, vSQL)
        ' Reselection is skipped for blank or short values. The search uses column 1, the same
        ' column fgVCardLog_Click copies into mvCheckNo.
        If Len(mvCheckNo) > 6 Then
            i = fgVCardLog.FindRow(mvCheckNo, 0, 1)
            If i > 0 Then
                fgVCardLog.Row = i
                fgVCardLog.TopRow = fgVCardLog.Row
            End If
        End If
NextStep:
CloseEntry:
        On Error Resume Next
        cmdVoidLinePay.Visible = True
        Exit Sub
ErrHandler:
        ErrorProc("fmOPQuery02_cmdVoidLinePay_Click")
        Resume CloseEntry
        Resume Next
    End Sub

    ''' <summary>
    ''' Stores the clicked row's column 1 (RefCheckNo in the load query) in mvCheckNo and shows it
    ''' in lblMsg.
    ''' </summary>
    Private Sub fgVCardLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgVCardLog.Click
        Dim i As Object
        On Error GoTo ErrorHandler
        i = fgVCardLog.Row
        If i > 0 Then
            mvCheckNo = fgVCardLog(i, 1)
            vMsg = _T("結帳單號:", "") & mvCheckNo '/* ABC-17 */
            Me.lblMsg.Text = vMsg
        End If
NextStep:
CloseEntry:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fmOPQuery_fgVCardLog_Click")
        Resume CloseEntry
        Resume Next
    End Sub

    ''' <summary>
    ''' Stores the check number from column 3 only when data rows exist and a data row is selected.
    ''' </summary>
    Private Sub fg1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fg1.Click
        On Error GoTo ErrorHandler
        If fg1.Rows > 1 Then
            If fg1.Row >= 1 Then
                mvCheckNo = fg1(fg1.Row, 3)
                vMsg = _T("結帳單號:", "") & mvCheckNo '/* ABC-17 */
                Me.lblMsg.Text = vMsg
            End If
        End If
NextStep:
CloseEntry:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fmOPQuery_fg1_Click")
        Resume CloseEntry
        Resume Next
    End Sub

    ''' <summary>
    ''' Takes the check number from column 7. mvCheckNo is overwritten even when blank, but the
    ''' label changes only for a non-blank value.
    ''' </summary>
    Private Sub fg2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fg2.Click
        Dim i As Object
        On Error GoTo ErrorHandler
        i = fg2.Row
        If i > 0 Then
            mvCheckNo = fg2(i, 7)
            If mvCheckNo <> "" Then
                vMsg = _T("結帳單號:", "") & mvCheckNo '/* ABC-17 */
                Me.lblMsg.Text = vMsg
            End If
        End If
NextStep:
CloseEntry:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fmOPQuery_fg2_Click")
        Resume CloseEntry
        Resume Next
    End Sub

    ''' <summary>
    ''' Clicking the message label clears it.
    ''' </summary>
    Private Sub lblMsg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMsg.Click
        Me.lblMsg.Text = ""
    End Sub

    ''' <summary>
    ''' Delegates to PrintCurDayRpt, and any error it raises is reported through ErrorProc.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        On Error GoTo ErrorHandler
        Call PrintCurDayRpt()
NextStep:
CloseEntry:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdPrint_Click")
        Resume CloseEntry
        Resume Next
    End Sub

End Class
