' Form logic for the daily business query screen: voiding a selected bill from grid fg1, and
' reprinting or viewing an order selected in grid fg2. The void runs in a fixed order: confirm,
' optionally save the transaction for re-entry, reverse customer-specific points and send a
' negative amount, void the bill, void its invoices, reload the grid row, then for one customer
' setting upload the cancellation. cmdReDoTxn reuses the void path by setting cmdDelete.Tag to
' "REDOTXN" before clicking it. The reprint handlers let the user pick an order time, then resolve
' a printer from saved settings.
Imports C1.Win.C1FlexGrid

Partial Public Class fmOPQuery
    Inherits System.Windows.Forms.Form

    '設定常數----------------------


    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        On Error GoTo ErrHand
        Dim vfMsg As String = "" '要秀在 Messge 視窗

        Dim vfCheckNo As String
        Dim vfTblName As String
        Dim vfAmt As Decimal
        Dim vfTaxNo As String
        Dim vfRemark As String
        Dim vfPOSID As Object
        Dim vfGUINO As String
        Dim vfInvList As List(Of String)


        Dim vInvNo As String
        Dim vBNo As String
        Dim RS As FitsRS


        ' Row 0 is the header, so a row below 1 means no bill is selected. Columns used: 0 table,
        ' 3 bill number, 4 tax number, 11 amount, 14 invoice (GUI) number.
        If fg1.Row < 1 Then GoTo CancelProc
        vfTblName = fg1.Item(fg1.Row, 0)
        vfTaxNo = fg1.Item(fg1.Row, 4)
        vfCheckNo = fg1.Item(fg1.Row, 3)
        vfRemark = fg1.Item(fg1.Row, FG1_Remark)
        vfPOSID = fg1.Item(fg1.Row, FG1_POSID)
        vfGUINO = fg1.Item(fg1.Row, 14)
        vfAmt = ValFS(fg1.Item(fg1.Row, 11))

        '-------------------------------------------

        If LeftFS(vfRemark, Len(_T("作廢"))) = _T("作廢") Then
            vMsg = _T("帳單號碼") & ":" & vfCheckNo & vbCrLf
            vMsg = vMsg & _T("已經作廢")
            frmMsg.ShowMsg(vMsg)
            GoTo CancelProc
        End If

        ' For this customer setting the item-level reversal runs before the shared void steps. If
        ' it reports unfinished items, everything stops, so nothing below runs.
        If gvCustApp = "DRADAVEX" Then
            vfMsg = vbCrLf &
                    _T("帳單號碼") & ":" & vfCheckNo & vbCrLf & vbCrLf
            vfMsg = vfMsg & _T("即將發動自動沖正與作廢") & vbCrLf & vbCrLf
            vfMsg = vfMsg & _T("發動後將無法復原") & vbCrLf & vbCrLf
            vfMsg = vfMsg & _T("請確認號碼與內容後是否要繼續?")
            If frmSure.ShowMsg(vfMsg, , True) = False Then GoTo CancelProc

            If HIQbm_VoidCheckItem(vfCheckNo) = False Then
                vfMsg = _T("明細內有尚未沖正完成品項, 請重新發動")
                frmMsg.ShowMsg(vfMsg)
                GoTo CancelProc
            End If
        Else
            vMsg = _T("帳單號碼") & ":" & vfCheckNo & vbCrLf
            vMsg = vMsg & _T("確定要作廢嗎?")
            If frmSure.ShowMsg(vMsg, , True) = False Then GoTo CancelProc
        End If


        ' The form is disabled with a wait cursor until CancelProc restores it. Every exit path,
        ' including errors, ends there.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()

        'cmdDelete 如果拿來作為重結帳之用
        'Tag 會設定為 "REDOTXN"
        '由呼叫地方處理

        Select Case UCase(cmdDelete.Tag)
            ' On a redo, the transaction is saved to a temp file before anything is voided. A
            ' failed save is shown and logged but does not stop the void.
            Case "REDOTXN"
                If TxnTmpFileSave(gOPDate, vfCheckNo) = False Then
                    vMsg = _T("存檔失敗") & ":TxnTmp_" & gPOSID & ".txt"
                    frmMsg.ShowMsg(vMsg)
                    WriteAPLog(App.EXEName, _T("作廢重開"), vMsg)
                End If
        End Select

        Dim totPoint As Integer

        Select Case gvCustApp
            ' Points are only summed when the bill has an invoice number. The total is the summed
            ' Amt of the points-deduction order items linked to this bill.
            Case "BELLAZO" '要沖正回總部的 Point
                totPoint = 0
                If vfGUINO <> "" Then
                    vSQL = "Select sum(Amt) as sumAmt From ORDERI "
                    vSQL = vSQL & " WHERE RefCheckNo = " & QuotStr(vfCheckNo)
                    vSQL = vSQL & " And ItemName = 'TH點數抵扣' "
                    RS = goFC.Execute(vSQL)
                    If Not (RS.EOF) Then
                        totPoint = ValFS(RS.Item("sumAmt") & "")
                    End If
                End If

                WriteLog("BELLAZO: VOID" & vfGUINO & "/" & totPoint)
                ' A points reversal failure lets the user decide whether to go on. Declining
                ' leaves the bill unvoided.
                If totPoint <> 0 Then
                    If TKPointVoid(vfGUINO, totPoint) = False Then
                        vfMsg = "總部沖正錯誤, 是否要繼續?"
                        If frmSure.ShowMsg(vfMsg, , True) = False Then GoTo CancelProc
                    End If
                End If
        End Select
        '-------------------------------------------

        If gvCustCheckType = "TFM" Then
            WriteLog("TFM: VOID" & vfGUINO)
            If vfGUINO <> "" Then
                ' The amount is sent negated, so a bill of 350 is sent as -350. It is only sent
                ' when an invoice number exists.
                SendCheckDTF_M(vfCheckNo, vfGUINO, vfAmt * -1)
            End If
        End If


        '------------
        If CheckVoid(vfCheckNo) = False Then GoTo CancelProc

        '發票作廢-----------------------------------
        vSQL = "Select InvNo , BNo From INVOICE"
        vSQL = vSQL & " WHERE CheckNo = " & QuotStr(vfCheckNo)
        ' Only invoices with an empty DelMark are collected, which skips ones already marked
        ' deleted.
        vSQL = vSQL & "  AND DelMark = ''"
        RS = goFC.Execute(vSQL)

        vfInvList = New List(Of String)

        If RS.EOF = False Then
            vInvNo = ""
            vBNo = ""
            Do While RS.EOF = False
                ' The list holds each invoice number for voiding, while vInvNo accumulates them
                ' one per line for the prompt text.
                vfInvList.Add(RS.Item("InvNo") & "")
                vInvNo = vInvNo & RS.Item("InvNo") & vbCrLf
                vBNo = RS.Item("BNo") & ""
                '--------------------------------
                RS.MoveNext()
            Loop

            Select Case gvCustApp
                Case "SELLAVIA", "DRADAVEX"
                    '20160510 取消作廢詢問
                    For Each vInvNo In vfInvList
                        ' A failed invoice void is only logged. The loop continues with the
                        ' remaining invoices, and the bill stays voided.
                        If InvoiceVoid(vInvNo) = False Then
                            vfMsg = "發票作廢錯誤:" & vInvNo
                            WriteLog(vfMsg)
                        End If
                    Next

                Case Else
                    vMsg = "原發票號碼:" & vbCrLf & vInvNo
                    vMsg = vMsg & "是否作廢?"
                    If frmSure.ShowMsg(vMsg, , True) Then
                        '發票作廢
                        For Each vInvNo In vfInvList
                            If InvoiceVoid(vInvNo) = False Then
                                vfMsg = "發票作廢錯誤:" & vInvNo
                                WriteLog(vfMsg)
                            End If
                        Next
                    End If

            End Select

        End If


        ' Reloads the bill from OCHECK so the grid shows the voided state.
        RefreshFg1Row(vfCheckNo)

        ' Hands the redo back to the caller through Me.Tag and hides the form. Execution still
        ' continues to the upload step and CancelProc below.
        If cmdDelete.Tag = "REDOTXN" Then
            cmdDelete.Tag = ""
            Me.Tag = "REDOTXN"
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Hide()
        End If

        If gvCustApp = "DRADAVEX" And vfGUINO <> "" Then
            '上傳交易取消
            If HIQbm_VoidUploadDetail(vfCheckNo, vfGUINO) = False Then
                vfMsg = "上傳交易取消失敗, 請問是否要重傳?"
                If frmSure.ShowMsg(vfMsg, , True) = False Then
                    WriteAPLog(App.EXEName, _T("交易明細取消上傳失敗, 取消重傳"), vfCheckNo)
                ElseIf HIQbm_VoidUploadDetail(vfCheckNo, vfGUINO) = False Then
                    WriteAPLog(App.EXEName, _T("交易明細取消上傳失敗, 二次失敗"), vfCheckNo)
                    vfMsg = "上傳交易取消失敗, 帳務將會作廢" & vbCrLf & vbCrLf
                    vfMsg = vfMsg & "請與資訊單位聯繫, 後台作廢APP本筆帳務資料"
                    frmMsg.ShowMsg(vfMsg)
                Else
                    'OK
                    HIQbm_VoidFlagCheck(vfCheckNo, "UNSET")
                End If
            Else
                'OK
                HIQbm_VoidFlagCheck(vfCheckNo, "UNSET")
            End If
        End If

CancelProc:
        On Error Resume Next
        ' Clearing the tag here ensures that a later normal delete is not treated as a redo.
        cmdDelete.Tag = ""
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub

ErrHand:
        Call ErrorProc("cmdDelete_Click")
        Resume CancelProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Reloads a single bill by number into fg1 through FGLoadRow.
    ''' </summary>
    Private Sub RefreshFg1Row(ByVal pvCheckNo As String)
        On Error GoTo ErrHand
        Dim vSQL As String = ""


        vSQL = "SELECT "
        vSQL = vSQL & "  OPDate, CheckDate, ShiftID,"
        vSQL = vSQL & "  CheckNo, BillTime, CustTotal, OrderAmt,"
        vSQL = vSQL & "  Service, Tax, Discount, DelMark, CheckAmt,"
        vSQL = vSQL & "  CashAmt, PayType, VIPNo, "
        vSQL = vSQL & "  PayAmt1, PayAmt2, PayAmt3, PayAmt4, "
        vSQL = vSQL & "  POSID, Remark, CustNo, "
        ' TblName is returned as an empty literal rather than read from OCHECK.
        vSQL = vSQL & "  UserID, FileDate, UpdDate, '' as TblName "
        vSQL = vSQL & " From OCHECK "
        vSQL = vSQL & " WHERE CheckNo = " & QuotStr(pvCheckNo)

        FGLoadRow(fg1, vSQL)

CancelProc:
        On Error Resume Next
        Exit Sub

ErrHand:
        Call ErrorProc("fmOPQuery_RefreshFg1Row")
        Resume CancelProc
        Resume Next
    End Sub

    Private Sub cmdReDoTxn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReDoTxn.Click
        On Error GoTo ErrHand
        Dim vSQL As String = ""
        Dim vTblName As String = ""


        'This BTN is for Rd-Txn
        cmdDelete.Tag = "REDOTXN"
        cmdDelete.PerformClick()

CancelProc:
        On Error Resume Next
        Exit Sub

ErrHand:
        Call ErrorProc("cmdReDoTxn_Click")
        Resume CancelProc
        Resume Next
    End Sub

    Private Sub cmdQryOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQryOrder.Click
        On Error GoTo ErrHand
        Dim vMsg As String = ""
        Dim vSQL As String = ""
        Dim Row As Integer
        Dim vOrderPID As String


        Row = fg2.Row
        ' Order PID is read from fg2 column 4, and the order is opened for the current business
        ' date gOPDate.
        If Row < 1 Then Exit Sub
        '---------------------------------------
        vOrderPID = fg2.Item(Row, 4)
        fmQryOrder.QryOrder(gOPDate, vOrderPID)

CancelProc:
        On Error Resume Next
        Exit Sub

ErrHand:
        Call ErrorProc("cmdQryOrder_Click")
        Resume CancelProc
        Resume Next
    End Sub

    Private Sub cmdRePrintOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRePrintOrder.Click
        On Error GoTo ErrHand
        Dim vMsg As String = ""
        Dim vSQL As String
        Dim RS As FitsRS
        Dim Row As Integer
        Dim vOrderPID As String
        Dim vOrderTime As String
        Dim vfTblName As String
        Dim vfResult As String = ""

        Dim vPrinter As String
        Dim vAreaName As String

        vOrderTime = ""
        Row = fg2.Row
        If Row < 1 Then Exit Sub
        '---------------------------------------
        vOrderPID = fg2.Item(Row, 4) : vfTblName = fg2.Item(Row, 3)

        '詢問項目 OrderTime, OrderUserID
        vSQL = "select OrderTime, OrderUserID "
        vSQL = vSQL & " From ORDERI"
        ' OPDate Is Null restricts the query to order rows not yet closed into a business day.
        ' Each distinct order time and user pair becomes one choice in the picker.
        vSQL = vSQL & " Where OPDate Is Null "
        vSQL = vSQL & "   AND OrderPID = " & QuotStr(vOrderPID)
        vSQL = vSQL & " Group By OrderTime, OrderUserID "
        vSQL = vSQL & " Order By OrderTime "

        ' Cancelling the picker, or picking a row with no order time, exits without printing.
        If frmCombo.PickSQL(vSQL, vOrderTime, vfResult, "點單時間", "點單人") = False Then Exit Sub
        If vOrderTime = "" Then Exit Sub

        '--------------------------------------
        vPrinter = GetSetting("AP7", "KP", "OrderPrinter")
        Select Case vPrinter
            Case "" : vMsg = _T("未設定點單出單機") : frmMsg.ShowMsg(vMsg)
                Exit Sub
            ' A parallel or serial port name sends the job to the port-based print routine and
            ' skips area lookup entirely.
            Case "LPT1", "LPT2", "COM1", "COM2", "COM3", "COM4"
                '依據設定的KP 印表機 , 可以選定正確的出單程式
                frmTM88.TM_LPTorder(vOrderPID, vOrderTime, vPrinter)
                Exit Sub
        End Select

        ' When printing by area, the table's TblType gives the area code, and an AreaPrinter code
        ' row's Dscp replaces the printer. If either lookup finds nothing, the configured printer
        ' is kept. For example, if TblType is "2F" and the code row for "2F" has Dscp "X", nothing
        ' prints.
        If mvPrintOrderByArea = "Y" Then
            '以區域列印
            vAreaName = ""

            vSQL = "Select *  From TblInfo "
            vSQL = vSQL & " Where TblName = " & QuotStr(vfTblName)
            RS = goFC.Execute(vSQL)
            If RS.EOF = False Then
                vAreaName = RS.Item("TblType") & ""
            End If

            vSQL = "select code , Dscp  , Remark from xxcode "
            vSQL = vSQL & " where codetype = 'AreaPrinter' "
            vSQL = vSQL & "   And Code = " & QuotStr(vAreaName)

            RS = goFC.Execute(vSQL)
            If RS.EOF = False Then
                vPrinter = RS.Item("Dscp") & ""
            End If

            'vPrinter = X 為停用
            If vPrinter = "X" Then
                Exit Sub
            Else
                frmTM88.PrintOrderS1(vOrderPID, vOrderTime, vPrinter)

            End If

            Exit Sub

        Else
            frmTM88.PrintOrderS1(vOrderPID, vOrderTime, vPrinter)

        End If


CancelProc:
        On Error Resume Next
        Exit Sub

ErrHand:
        Call ErrorProc("cmdRePrintOrder_Click")
        Resume CancelProc
        Resume Next
    End Sub

    Private Sub cmdRePrintKList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRePrintKList.Click
        On Error GoTo ErrHand

        Dim vMsg As String = ""
        Dim vSQL As String
        Dim Row As Integer
        Dim vOrderPID As String
        Dim vOrderTime As String
        Dim vResult As String = ""
        Dim vPrinter As Object

        vOrderTime = ""
        Row = fg2.Row
        If Row < 1 Then Exit Sub
        vOrderPID = fg2.Item(Row, 4)

        '詢問項目 OrderTime, OrderUserID
        vSQL = "select OrderTime, OrderUserID "
        vSQL = vSQL & " From ORDERI"
        vSQL = vSQL & " Where OPDate Is Null"
        vSQL = vSQL & "   AND OrderPID = " & QuotStr(vOrderPID)
        vSQL = vSQL & " Group By OrderTime, OrderUserID "
        vSQL = vSQL & " Order By OrderTime "

        If frmCombo.PickSQL(vSQL, vOrderTime, vResult, "點單時間", "點單人") = False Then Exit Sub
        If vOrderTime = "" Then Exit Sub

        ' Kitchen list printer setting. Here, port names are rejected as a setting error rather
        ' than printed to directly.
        vPrinter = GetSetting("AP7", "KP", "OK_Printer")

        Select Case vPrinter
            Case "" : vMsg = _T("未設定菜口單出單機") : frmMsg.ShowMsg(vMsg)
                Exit Sub
            Case "LPT1", "LPT2", "COM1", "COM2", "COM3", "COM4", "COM5", "COM6"
                vMsg = _T("菜口單出單機設定錯誤") : frmMsg.ShowMsg(vMsg)
                Exit Sub
        End Select

        ' The final False selects the kitchen list, while cmdRePrintBList passes True for the
        ' drink list.
        frmTM88.Print_KList(vOrderPID, vOrderTime, vPrinter, False)
        DoEvents()

CancelProc:
        On Error Resume Next
        Exit Sub

ErrHand:
        Call ErrorProc("cmdRePrintKList_Click")
        Resume CancelProc
        Resume Next
    End Sub

    Private Sub cmdRePrintBList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRePrintBList.Click
        On Error GoTo ErrHand

        Dim vMsg As String = ""
        Dim vSQL As String
        Dim Row As Integer
        Dim vOrderPID As String
        Dim vOrderTime As String
        Dim vResult As String = ""
        Dim vPrinter As String

        vOrderTime = ""
        Row = fg2.Row
        If Row < 1 Then Exit Sub
        vOrderPID = fg2.Item(Row, 4)

        '詢問項目 OrderTime, OrderUserID
        vSQL = "select OrderTime, OrderUserID "
        vSQL = vSQL & " From ORDERI"
        vSQL = vSQL & " Where OPDate Is Null"
        vSQL = vSQL & "   AND OrderPID = " & QuotStr(vOrderPID)
        vSQL = vSQL & " Group By OrderTime, OrderUserID "
        vSQL = vSQL & " Order By OrderTime "

        If frmCombo.PickSQL(vSQL, vOrderTime, vResult, "點單時間", "點單人") = False Then Exit Sub
        If vOrderTime = "" Then Exit Sub

        ' The drink list printer only needs to be non-empty; port names are not checked here.
        vPrinter = GetSetting("AP7", "KP", "OB_Printer")

        Select Case vPrinter
            Case "" : vMsg = _T("未設定飲料單出單機") : frmMsg.ShowMsg(vMsg)
                Exit Sub
        End Select

        frmTM88.Print_KList(vOrderPID, vOrderTime, vPrinter, True)
        DoEvents()

CancelProc:
        On Error Resume Next
        Exit Sub

ErrHand:
        Call ErrorProc("cmdRePrintBList_Click")
        Resume CancelProc
        Resume Next
    End Sub

    Private Sub fg2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fg2.DoubleClick
        On Error GoTo ErrHand
        Dim vMsg As String = ""
        Dim vSQL As String = ""
        Dim Row As Object
        Dim vOrderPID, vOPDate As String


        ' Rows = 1 means only the header row is present, so there is no order to open.
        If fg2.Rows = 1 Then Exit Sub '沒有主檔時不檢查

        Row = fg2.Row
        ' Guards against a current row outside the data rows before reading the order PID from
        ' column 4.
        If Row < 1 Or Row > fg2.Rows - 1 Then Exit Sub
        '---------------------------------------
        vOrderPID = fg2.Item(Row, 4)
        '--------------------------------------
        '營業日
        vOPDate = gOPDate

        ' Shows the selected order PID in the message label before opening the order query for the
        ' business date.
        lblMsg.Text = vOrderPID
        fmQryOrder.QryOrder(vOPDate, vOrderPID)

CancelProc:
        On Error Resume Next
        Exit Sub

ErrHand:
        Call ErrorProc("fg2_DoubleClick")
        Resume CancelProc
        Resume Next
    End Sub
End Class
