' Opens a table for ordering on the order-entry form and decides which buttons the logged-in group
' may use. POSOrder checks the table's status, stores the table fields, can show the first menu
' category, and loads the table info and any existing order lines. It may then ask for a guest
' count through GetCustTotal. After that it applies rights in two passes: SetDefaultGrpRight first
' sets fixed defaults for each group, and ChkGrpRightCode then overrides them from XXCODE rows.
' Last, it may load a saved table-service order file and shows the form modally. DoICCard runs a
' card transaction either through fmDeduct or through an external program, with values exchanged
' via application settings.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic

Partial Public Class fmAP03

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds what SetTblGroup returns for the current table name and area; POSOrder assigns it each
    ''' time a table is opened.
    ''' </summary>
    Private mvTblGroup As Object

    '客數

    Private Sub SetDefaultGrpRight()
        Dim sType As String
        On Error GoTo EH
        'MENU功能按鈕
        cmdQuery.Enabled = True
        cmdFree.Enabled = True
        cmdCashDrawer.Enabled = True
        cmdItemReturn.Enabled = True
        cmdItemDiscount.Enabled = True
        cmdService.Enabled = True
        cmdCheckAmt.Enabled = True
        cmdInvSet.Enabled = True
        cmdCheck.Enabled = True
        cmdShowCheck.Enabled = True
        cmdExtPay.Enabled = True

        Select Case gGrpID
            Case "ADMIN" '全部可用
            Case "CASHER" '全部可用
            Case "IDKIT" '全部可用
            Case "CHECK" '全部可用
            Case "MGR" '全部可用
            Case "SMGR" '全部可用
            Case "FMGR" '全部可用
            Case "FCS" '全部可用
            Case "POS" '全部可用
            Case "CASHERLT", "CHECKLT"
                cmdFree.Enabled = False
            Case "SERVICE"
                cmdFree.Enabled = False
                cmdCheck.Enabled = False
                cmdCashDrawer.Enabled = False
                cmdShowCheck.Enabled = False
                cmdExtPay.Enabled = False
            ' Any group not named above, including an empty group ID, loses only the free-item
            ' button.
            Case Else
                cmdFree.Enabled = False
        End Select

        ' Normal exit skips the handler; the handler logs the error and Resume Next carries on
        ' after the failing statement.
        On Error Resume Next
        Exit Sub
EH:
        ErrorProc(gPOSID & "_SetDefaultGrpRight")
        Resume Next
    End Sub

    Private Sub ChkGrpRightCode()
        Dim ss As String
        Dim sValue As Boolean
        On Error GoTo EH

        ' Reads the rows for the current group plus the shared 'ALL' rows; if one code appears in
        ' both, whichever row comes later in the recordset decides.
        vSQL = "Select * From XXCODE Where CodeType = " & QuotStr(gGrpID, False)
        vSQL = vSQL & " Or CodeType = 'ALL' "

        Dim vRS As FitsRS
        Dim sDscp As Object
        Dim code As Object
        vRS = goFC.Execute(vSQL, 0)
        If vRS.EOF Then
        Else
            Do While Not vRS.EOF
                code = vRS("Code") & ""
                sDscp = vRS("Dscp") & ""

                ' Only a Dscp of v/V (allow) or x/X (deny) is acted on; any other value skips the
                ' row and leaves the control unchanged.
                Select Case sDscp
                    Case "v", "V"
                        sValue = True
                    Case "x", "X"
                        sValue = False
                    Case Else
                        GoTo KeepGoing
                End Select

                ' Runs after SetDefaultGrpRight, so a V row can re-enable a button that the group
                ' defaults disabled. The free button and the no-kitchen-print checkbox are shown
                ' or hidden rather than enabled, one code drives both check buttons, and a code
                ' with no matching case is ignored.
                Select Case code
                    Case _T("補單不送廚", "")
                        chkNoPrintKB.Visible = sValue
                    Case _T("查詢", "")
                        cmdQuery.Enabled = sValue
                    Case _T("招待", "")
                        cmdFree.Visible = sValue
                    Case _T("錢箱", "")
                        cmdCashDrawer.Enabled = sValue
                    Case _T("退單", "")
                        cmdItemReturn.Enabled = sValue
                    Case _T("單項折扣", "")
                        cmdItemDiscount.Enabled = sValue
                    Case _T("單項折價", "")
                        cmdItemDO.Enabled = sValue
                    Case _T("多項折扣", "")
                        cmdMultiDiscount.Enabled = sValue
                    Case _T("服務費", "")
                        cmdService.Enabled = sValue
                    Case _T("結帳金額", "")
                        cmdCheckAmt.Enabled = sValue
                    Case _T("發票設定", "")
                        cmdInvSet.Enabled = sValue
                    Case "+1"
                        cmdQtyAdd.Enabled = sValue
                    Case _T("收款", "")
                        cmdShowCheck.Enabled = sValue
                        cmdCheck.Enabled = sValue
                    Case _T("保留", "")
                        cmdHold.Enabled = sValue
                End Select
KeepGoing:
                vRS.MoveNext()
            Loop
        End If
        On Error Resume Next
        Exit Sub
EH:
        ErrorProc(gPOSID & "_fmAP03_ChkGrpRightCode")
        Resume Next
    End Sub

    '連接Esvcard
    Private Function DoICCard(ByVal psTxnType As String, ByVal psOrderPID As String, ByVal piTxnAmt As Decimal, ByVal piTxnPoint As Integer, _
                              ByRef psCardNo As String, ByRef piLogRNo As Integer, Optional ByRef pdDeductAmt As Decimal = 0) As Boolean
        Dim sResult As String

        On Error GoTo EH
        ' Returns False unless a card transaction succeeds; an empty gsBatchKey does nothing at
        ' all.
        DoICCard = False
        If gsBatchKey = "" Then
        ElseIf gsBatchKey = "XX" Then '線上刷卡
            ' With batch key XX the transaction goes through fmDeduct.DoESVCard, which receives
            ' the ByRef outputs directly.
            DoICCard = fmDeduct.DoESVCard(psTxnType, psOrderPID, piTxnAmt, piTxnPoint, psCardNo, piLogRNo, pdDeductAmt)
        Else
            ' Otherwise the parameters reach BKICCard.exe through settings. Result and DeductAmt
            ' are blanked first so that values left from an earlier run are not read as this run's
            ' outcome.
            SaveSetting("BK3", "ICCard", "Result", "")
            SaveSetting("BK3", "ICCard", "DeductAmt", "")
            SaveSetting("BK3", "ICCard", "TxnAmt", piTxnAmt)
            SaveSetting("BK3", "ICCard", "TxnPoint", piTxnPoint)
            SaveSetting("BK3", "ICCard", "OrderPID", psOrderPID)
            SaveSetting("BK3", "ICCard", "TxnType", psTxnType)
            SaveSetting("SYS", "ID", "GrpID", gGrpID)
            SaveSetting("SYS", "ID", "UserID", gUserID)
            ShellAndWait("BKICCard.exe", AppWinStyle.NormalFocus, 0)

            Dim iLogRNo As Integer
            Dim sCardNo As String
            Dim sDeductAmt As String
            ' These settings are read back only after ShellAndWait returns, so they hold whatever
            ' the external program wrote.
            sResult = GetSetting("BK3", "ICCard", "Result", "")
            iLogRNo = Val(GetSetting("BK3", "ICCard", "LogRNo", "0"))
            sCardNo = GetSetting("BK3", "ICCard", "CardNo", "")
            sDeductAmt = GetSetting("BK3", "ICCard", "DeductAmt", "")

            ' Only a Result of exactly Y counts as success; on any other value the ByRef card
            ' number, log number and deduct amount keep the values that were passed in.
            ' pdDeductAmt changes only if a non-empty amount was written.
            If sResult = "Y" Then
                DoICCard = True
                psCardNo = sCardNo
                piLogRNo = iLogRNo
                If sDeductAmt <> "" Then
                    pdDeductAmt = ValFS(sDeductAmt)
                End If
            End If
        End If

        On Error Resume Next
        Exit Function
EH:
        ErrorProc(gPOSID & "_DoICCard")
        Resume Next
    End Function

    '點餐主畫面POSOrder
    Public Sub POSOrder(ByVal psAreaNo As String, ByVal psTblNo As String, ByVal psTblName As String, ByVal piTblSeq As Integer, Optional ByVal psHRemark As String = "")
        Dim vRS As FitsRS
        Dim s As String
        Dim ss As String
        Dim CurrentTime As String
        Dim sFileName

        On Error GoTo EH

        s = ""
        ss = ""

        ' On a SQLite database the table status check is skipped; otherwise a False result from
        ' CheckTblStatus with "O" leaves without showing the form.
        If goFC.Dscp <> DBType.SQLite Then
            If Not fmTblInfo.CheckTblStatus(psTblName, "O") Then '檢查桌台是否可開
                Exit Sub
            End If
        End If

        ' A header remark becomes the title and is kept in lblTitle.Tag. An empty remark or one
        ' starting with CN: shows the POS ID instead and clears Tag.
        If psHRemark = "" Then
            lblTitle.Tag = ""
            lblTitle.Text = gPOSID
        ElseIf Mid(psHRemark, 1, 3) = "CN:" Then
            lblTitle.Tag = ""
            lblTitle.Text = gPOSID
        Else
            lblTitle.Tag = psHRemark
            lblTitle.Text = psHRemark
        End If

        Call ClearWorkData()

        msAreaNo = psAreaNo
        msTblNo = psTblNo
        msTblName = psTblName
        miTblSeq = piTblSeq
        mvTblGroup = SetTblGroup(msTblName, msAreaNo)
        cmdTbl.Text = msTblName
        lblUserID.Text = gUserID

        WriteLog(gPOSID & "_POSOrder:" & msTblName & "-" & miTblSeq)

        If mvDispMENUByArea = "Y" Then '依Area顯示菜單分類
            DispMENUTYPE("")

            ' The first category comes from the Tag of the first type button, so DispMENUTYPE must
            ' run before this line.
            miTypeNo = ValFS(mTypeButtonList(0).Tag) '第一個分類

            Dim sSeparatorType As String
            sSeparatorType = ""
            vSQL = "SELECT * FROM MENUTYPE"
            vSQL = vSQL & " WHERE TypeNo = " & miTypeNo
            vRS = goFC.Execute(vSQL, 0)
            If Not vRS.EOF Then
                ss = vRS("Remark")
                ' A Remark that starts with &H becomes the separator type, cut before any "=>";
                ' e.g. "&Hxx=>label" gives "&Hxx". Any other Remark leaves the separator empty.
                If Mid(ss, 1, 2) = "&H" Then
                    sSeparatorType = ss
                    If InStr(ss, "=>") > 0 Then
                        sSeparatorType = Mid(ss, 1, InStr(ss, "=>") - 1)
                    Else
                        sSeparatorType = ss
                    End If
                End If
            End If

            DispMenuItem(miTypeNo, sSeparatorType, 1)
            DispMenuNote(miTypeNo, "")
        End If

        vSQL = "Select * From TblInfo Where TblName = " & QuotStr(msTblName, False)
        vRS = goFC.Execute(vSQL, 0)

        uTblInfo = New TBLINFO(vRS)

        ' Tables whose name starts with this prefix cannot confirm an order. Elsewhere, a sequence
        ' above zero means an existing order, whose lines are loaded by name and sequence; e.g.
        ' table A1 with sequence 2 loads "A1-2".
        If LeftFS(msTblName, 2) = _T("補帳", "") Then
            cmdOK.Enabled = False
        Else
            cmdOK.Enabled = True
            If miTblSeq > 0 Then
                DispOrderI(msTblName & "-" & miTblSeq)
                '顯示或退單鈕
                cmdItemReturn.Visible = True
                cmdSplitOrder.Visible = True
            Else
                cmdSplitOrder.Visible = False
            End If
        End If
        pnlCheck.Visible = False
        pnlMenu.Visible = True

        ' The guest count is asked only for a new order (sequence 0) when gvInputCustCheck is Y,
        ' the area number is below 90 and the name prefix is not one of those listed. Cancelling
        ' the input exits before the rights are set and the form is shown.
        If gvInputCustCheck = "Y" And miTblSeq = 0 Then
            If ValFS(msAreaNo) < 90 Then '非外賣,外帶,外送,收/支錢,試單
                Select Case LeftFS(msTblName, 2)
                    Case _T("外賣", ""), _T("外帶", ""), _T("外送", ""), _T("收支", ""), _T("支出", ""), _T("試單", ""), _T("測試", ""), _T("訂金", ""), _T("預點", ""), "TO"
                    Case Else
                        '輸入客數
                        If Not GetCustTotal() Then '取得客數
                            Exit Sub
                        End If
                End Select
            End If
        End If

        '設定作業權限
        Call SetDefaultGrpRight()
        '檢查是否有須鎖定的作業
        Call ChkGrpRightCode()

        ' Lets pending window messages run before the pre-order check and the optional file load.
        DoEvents()

        If LeftFS(msTblName, 2) = _T("預點", "") Then
            cmdOK.Enabled = False '預點區不能按確認(未保留)下單
            '顯示說明--預點區應該用[暫保留]暫存點單
            s = _T("預點區應該用[暫保留]暫存點單..", "")
            Call DisplblMsg(lblMsg, s, 0)
        End If

        If gsTableService = "Y" Then
            ' The file name is built from the app path, "HT", the last six characters of
            ' gvNoByDate and the table name; e.g. a value ending in 123456 with table A1 gives
            ' HT123456_A1.txt.
            sFileName = CStr(App.Path) & "\HT" & RightFS(gvNoByDate, 6) & "_" & msTblName & ".txt"
            If FileExists(sFileName) Then
                ' Switches to inline error handling so a load failure can be checked through
                ' Err.Number here instead of jumping to EH.
                On Error Resume Next
                Err.Clear()
                fgTmp.LoadGrid(sFileName, C1.Win.C1FlexGrid.FileFormatEnum.TextComma, C1.Win.C1FlexGrid.FileFlags.None, System.Text.Encoding.Default)
                ' The file is deleted once loaded so the same order is not added again on the next
                ' open. Totals are then recalculated from the loaded rows. If loading fails, the
                ' file is kept.
                If Err.Number = 0 Then
                    On Error GoTo EH
                    System.IO.File.Delete(sFileName)
                    Call CalcTotal()
                Else
                    ErrorProc(gPOSID & "_POSOrder")
                    On Error GoTo EH
                End If
            End If
        End If

        ' Shown modally, so POSOrder returns only after the form closes.
        ShowDialog()
        On Error Resume Next
        Exit Sub
EH:
        ErrorProc(gPOSID & "_POSOrder")
        Resume Next
    End Sub

    '輸入客數
    Private Function GetCustTotal() As Boolean
        Dim iCustCount As Integer
        Dim ss As String
        Dim sMsg As String

        On Error GoTo EH

        ' Starts from the count stored in cmdCustTotal.Tag, so any earlier count is offered again.
        GetCustTotal = False
        iCustCount = ValFS(cmdCustTotal.Tag)

        ' With gsInputCustCount set, fmCustCount edits the total and four group counts. If it is
        ' accepted, the group fields are read back and the total is shown as, e.g., "4人" with the
        ' number kept in Tag.
        If gsInputCustCount <> "" Then '同時顯示客數分組設定
            fmCustCount.txtCustCount.Text = iCustCount
            fmCustCount.txtCustCount1.Text = mvCustCount01
            fmCustCount.txtCustCount2.Text = mvCustCount02
            fmCustCount.txtCustCount3.Text = mvCustCount03
            fmCustCount.txtCustCount4.Text = mvCustCount04

            If fmCustCount.InputCustCount(iCustCount) = False Then
                Exit Function
            End If

            mvCustCount01 = Val(fmCustCount.txtCustCount1.Text)
            mvCustCount02 = Val(fmCustCount.txtCustCount2.Text)
            mvCustCount03 = Val(fmCustCount.txtCustCount3.Text)
            mvCustCount04 = Val(fmCustCount.txtCustCount4.Text)

            cmdCustTotal.Text = iCustCount & _T("人", "")
            cmdCustTotal.Tag = iCustCount
        Else
            If frmNumKey.ShowInput(ss, _T("請輸入客數", ""), "") = False Then
                Exit Function
            End If

            ' An empty entry returns False, the same as cancelling.
            If ss = "" Then
                Exit Function
            End If
            iCustCount = ValFS(ss)

            ' The keypad path accepts only 1 to 999; e.g. 0 or 1000 shows an error, returns False
            ' and keeps the previous count.
            If ValFS(iCustCount) <= 0 Or ValFS(iCustCount) > 999 Then
                sMsg = _T("輸入值錯誤", "")
                frmMsg.ShowMsg(sMsg, "", False)
                Exit Function
            End If

            cmdCustTotal.Text = iCustCount & _T("人", "")
            cmdCustTotal.Tag = iCustCount
        End If
        GetCustTotal = True


        On Error Resume Next
        Exit Function

EH:
        ErrorProc(gPOSID & "_GetCustTotal")
        Resume Next
    End Function

End Class
