' Event handlers on the fmAPMenu settings form let the operator change configuration and store it.
' Values go to one of three places: Windows registry settings under the "AP7" and "BK3"
' application names, parameters and tables reached through goFC, or ini files beside the program.
' Several handlers use the electronic-invoice folder held in the BK3/IP/InvE_Dir setting to check
' upload files, fetch the next invoice number range or browse logs. The TSColor handlers share
' state through cmdQryCode.Tag, so the code list must be loaded before a color can be assigned.
' Most handlers send any runtime error to ErrorProc with their own name and then run the ExitProc
' cleanup.
Option Strict Off
Option Explicit On
Imports System
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid.Classic
Imports ADODB
Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Offers a fixed list of EDC transaction types, plus a "..." entry for free input. The chosen
    ''' value goes to the text box and to the AP7/EDC/TransType setting.
    ''' </summary>
    Private Sub cmdEDCTransType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEDCTransType.Click
        On Error GoTo ErrorHandler

        Dim lsTransType As String = ""
        Dim lsTmp As String = ""
        Dim oCb As New frmCombo
        ' Setting Rows to 1 leaves only the header row, so the AddItem calls below are the only
        ' choices shown. Column 1 is hidden and column 0 takes almost the whole grid width.
        oCb.fgCode.Rows = 1
        oCb.fgCode.ColWidth(0) = oCb.fgCode.Width - 3
        oCb.fgCode.ColHidden(1) = True

        ' The blank entry lets the operator pick an empty type, which is then saved as an empty
        ' string.
        oCb.fgCode.AddItem("")
        oCb.fgCode.AddItem("01")

        oCb.fgCode.AddItem("...")

        If oCb.PickList(lsTransType) Then
            If lsTransType = "..." Then
                ' If free input is cancelled, the handler exits before anything is written, so the
                ' previous setting stays in place.
                If frmANumKey.ShowInput2(lsTransType, "01/02..." & _T("一般為2碼"), "") = False Then GoTo ExitProc
            End If

            txtEDCTransType.Text = lsTransType
            SaveSetting("AP7", "EDC", "TransType", lsTransType)
        End If

ExitProc:
        On Error Resume Next
        oCb = Nothing
        Exit Sub

ErrorHandler:
        ErrorProc("cmdEDCTransType_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub chkPrintCheckInvNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintCheckInvNo.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    Private Sub chkCalcPromo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCalcPromo.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Checks the first record of an invoice upload text file and shows its fields with any
    ''' problems found. The operator can then open the file in an editor.
    ''' </summary>
    Private Sub cmdInvTXTCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInvTXTCheck.Click
        On Error GoTo ErrorHandler
        Dim lsAry() As String
        Dim laLine() As String
        Dim lsLines() As String
        Dim sb As Text.StringBuilder


        Dim lsTmp, lsInvDate As String
        Dim lsInvNo As String
        Dim lsSaleAmtN, lsTaxAmtN, lsInvAmtN, lsSaleAmtB, lsTaxAmtB, lsInvAmtB, lsCardNo, lsRandomNumber, lsBuyerTaxId, lsSellerTaxId, lsCardType, lsTaxRate As String
        Dim lsTAXFREEAMT, lsReMark As String
        Dim lsErr, lsQuot As String

        Dim ofd As New OpenFileDialog()
        Dim lsInvE_Path As String
        Dim lsFile, lsMsg As String
        lsInvE_Path = GetSetting("BK3", "IP", "InvE_Dir", "")
        Dim opnfd As New OpenFileDialog()
        If lsInvE_Path <> "" Then
            ' Upload files are looked for in the ADD subfolder of the invoice directory. With no
            ' directory configured, the dialog opens at its default location.
            lsInvE_Path = lsInvE_Path & "\ADD"
            opnfd.InitialDirectory = lsInvE_Path
        End If
        opnfd.Filter = "Invoice Upload files (*.txt)|*.txt|All files (*.*)|*.*"
        opnfd.RestoreDirectory = True
        If opnfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            lsFile = opnfd.FileName
            lsTmp = GetFileText(lsFile)
            If lsTmp = "" Then
                lsMsg = "發票資料檔是空的"
                frmMsg.ShowMsg(lsMsg, "")
            Else
                ' Only the first record (lsLines(0)) is checked; any later lines are not examined.
                lsLines = lsTmp.Split(vbCrLf)
                sb = New Text.StringBuilder
                lsQuot = """"

                laLine = Split(lsLines(0), ",")
                ' At least 14 comma-separated fields are required, because indexes 0 through 13
                ' are read below. Fewer fields stop the check with a message giving the count
                ' found.
                If laLine.Length < 14 Then
                    lsMsg = "資料格式錯誤:" & lsFile & " 欄位數少於14個(" & laLine.Length & ")"
                    frmMsg.ShowMsg(lsMsg, "")
                    GoTo ExitProc
                End If

                lsInvDate = Trim(laLine(0))
                lsSaleAmtN = Trim(laLine(1))
                lsInvNo = Trim(laLine(2))
                lsTaxAmtN = Trim(laLine(3))
                lsCardNo = Trim(laLine(4))

                lsRandomNumber = Trim(laLine(5))
                lsInvAmtB = Trim(laLine(6))
                lsSaleAmtB = Trim(laLine(7))
                lsTaxAmtB = Trim(laLine(8))
                lsInvAmtN = Trim(laLine(9))

                lsTaxRate = Trim(laLine(10))
                lsCardType = Trim(laLine(11))
                lsBuyerTaxId = Trim(laLine(12))
                lsTAXFREEAMT = Trim(laLine(13))
                lsErr = ""


                ' For carrier type "0" the carrier number must start with "/" and be exactly 8
                ' characters long, e.g. "/ABC1234". Type "1" and other types get no format check.
                Select Case lsCardType
                    Case "0"
                        If Mid(lsCardNo, 1, 1) <> "/" Or Len(lsCardNo) <> 8 Then
                            lsErr = lsErr & vbCrLf & "=>手機載具號有問題"
                        End If
                    Case "1"

                End Select
                ' The amount rule applies only when the tax-free amount is zero. For example, sale
                ' 100 plus tax 5 must equal an invoice amount of 105, and 104 adds an error line.
                ' With a non-zero tax-free amount the sum is not checked.
                If ValFS(lsTAXFREEAMT) = 0 Then
                    If ValFS(lsInvAmtN) <> (ValFS(lsSaleAmtB) + ValFS(lsTaxAmtB)) Then
                        lsErr = lsErr & vbCrLf & "=>稅前金額+稅額 <> 發票金額"
                    End If
                End If

                If ValFS(lsTaxAmtB) < 0 Then
                    lsErr = lsErr & vbCrLf & "=>稅額為負值"
                End If

                lsMsg = "發票日期:" & lsInvDate
                lsMsg = lsMsg & vbCrLf & "帳單號:" & lsInvNo
                lsMsg = lsMsg & vbCrLf & "載具別:" & lsCardType
                lsMsg = lsMsg & vbCrLf & "載具號:" & lsCardNo

                lsMsg = lsMsg & vbCrLf & "愛心碼:" & lsRandomNumber
                lsMsg = lsMsg & vbCrLf & "免稅額:" & lsTAXFREEAMT
                lsMsg = lsMsg & vbCrLf & "稅前:" & lsSaleAmtB
                lsMsg = lsMsg & vbCrLf & "稅額:" & lsTaxAmtB
                lsMsg = lsMsg & vbCrLf & "發票金額:" & lsInvAmtN
                ' The remark column is optional and is shown only when a 15th field is present.
                If laLine.Length > 14 Then
                    lsReMark = Trim(laLine(14))
                    lsMsg = lsMsg & vbCrLf & "備註欄:" & lsReMark
                End If

                ' A carrier type without a carrier number, or a record without an invoice number,
                ' is flagged in the message itself rather than in lsErr.
                If lsCardType <> "" And lsCardNo = "" Then
                    lsMsg = lsMsg & vbCrLf & "!!!=> 沒有載具號碼"
                End If

                If lsInvNo = "" Then
                    lsMsg = lsMsg & vbCrLf & "!!!=> 沒有帳單號碼"
                End If

                lsMsg = lsMsg & vbCrLf & lsErr
                ' The two buttons are labelled edit and leave. Only the edit answer opens the file
                ' with OpenTxtFile.
                If frmSure.ShowMsg(lsMsg, Y:="編輯", N:="離開") Then
                    OpenTxtFile(lsFile)
                End If
            End If
        End If

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdInvTXTCheck_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub chkKPByArea_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKPByArea.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    Private Sub chkPrintOrderByArea_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintOrderByArea.CheckedChanged
        ' Unlike the neighbouring check boxes, which call SetChkParam, this one goes through
        ' SetChkSetting with the "KP" section name.
        Call SetChkSetting(sender, "KP")
    End Sub

    ''' <summary>
    ''' Reads a top margin for the kitchen printer port from the numeric keypad and stores it in
    ''' BK3/KP/lblKPortTopMargin. By the prompt's scale of 566 per centimetre, 1132 would give 2 cm.
    ''' </summary>
    Private Sub cmdKPortTopMargin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKPortTopMargin.Click
        On Error GoTo ErrorHandler

        Dim lsInput As String
        If frmNumKey.ShowInput(lsInput, _T("預設值為0 (566為1公分)")) = False Then GoTo ExitProc

        ' Non-numeric input is rejected with a message, and the text box and setting are left
        ' unchanged.
        If IsNumeric(lsInput) = False Then
            Dim lsMsg As String
            lsMsg = _T("必需輸入數字")
            frmMsg.ShowMsg(lsMsg)
        Else
            txtKPortTopMargin.Text = lsInput

            SaveSetting("BK3", "KP", "lblKPortTopMargin", lsInput)
        End If

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdKPortTopMargin_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub chkInvE_AP7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInvE_AP7.CheckedChanged
        ' Stored through bmBK3.SetChkSetting under the "IP" section name, alongside the other
        ' invoice settings.
        Call bmBK3.SetChkSetting(sender, "IP")
    End Sub

    Private Sub chkInputCardNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInputCardNo.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    Private Sub cmdCustDispFmt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCustDispFmt.Click
        ' The current text is passed as the third argument. The hint shows the default column
        ' widths separated by slashes.
        Call ProcTxtParam(txtCustDispFmt, _T("預設值:24/150/50/30/60/60"), txtCustDispFmt.Text)
    End Sub

    Private Sub chkInvE_D_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInvE_D.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Checks the authorization expiry date for the identifier in txtAP7CID and stores it when one
    ''' is returned.
    ''' </summary>
    Private Sub cmdAuthAP7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAuthAP7.Click
        On Error GoTo ErrorHandler
        Dim lsMCDateE, lsTmp As String

        ' An identifier is required before CheckCustMCDateE is called. An empty box only shows a
        ' message.
        If txtAP7CID.Text = "" Then
            lsTmp = _T("需先設定識別碼(AP7CID)")
            frmMsg.ShowMsg(lsTmp)
        ElseIf CheckCustMCDateE(txtAP7CID.Text, lsMCDateE, lsTmp) Then
            ' A successful call can still return no date. In that case nothing is stored and the
            ' returned message is shown after a "no expiry date" line.
            If lsMCDateE = "" Then
                lsTmp = _T("未取得授權期限") & vbCrLf & lsTmp
            Else
                gsAP7CID = txtAP7CID.Text
                ' The registry value is named after the identifier itself and holds the expiry
                ' date. Each identifier therefore keeps its own entry under AP7/AP7CID.
                SaveSetting("AP7", "AP7CID", gsAP7CID, lsMCDateE)
                txtMCDateE.Text = lsMCDateE
                goFC.SetParamValue("AP7CID", gsAP7CID)

                lsTmp = _T("授權期限:") & vbCrLf & lsMCDateE
            End If

            frmMsg.ShowMsg(lsTmp)
        Else
            ' On failure, the message filled in by CheckCustMCDateE is shown as it is.
            lsTmp = _T("") & lsTmp
            frmMsg.ShowMsg(lsTmp)
        End If

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdAuthAP7_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub cmdAP7EMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAP7EMail.Click
        On Error GoTo ErrorHandler
        Dim lsAP7EMail As String = ""
        Dim lsTmp As String = ""

        ' InputBox returns an empty string on Cancel, which is then written to both the text box
        ' and the AP7EMail parameter.
        lsTmp = InputBox(_T("請輸入主管EMail(不支援Yahoo郵箱)"), _T("主管EMail"))
        txtAP7EMail.Text = lsTmp

        goFC.SetParamValue("AP7EMail", lsTmp)

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdAP7EMail_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub cmdInvPostINI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInvPostINI.Click
        On Error GoTo ErrorHandler

        OpenTxtFile(App.Path & "\InvPost.ini")

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdInvPostINI_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub cmdInvPostlog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInvPostlog.Click
        On Error GoTo ErrorHandler

        ' The log file is always opened. The error file is opened as well only when it exists.
        OpenTxtFile(gWorkDir & "\InvPost.log")
        If FileExists(gWorkDir & "\InvPost.err") Then
            OpenTxtFile(gWorkDir & "\InvPost.err")
        End If

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdInvPostlog_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads the TSColor code list into the grid and records the type in cmdQryCode.Tag, which
    ''' cmdSetTSColor checks. The status message says the description column holds the color and the
    ''' remark holds the start time in minutes.
    ''' </summary>
    Private Sub cmdCode_TSColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCode_TSColor.Click
        On Error GoTo ErrorHandler

        Dim lsType As String = ""
        Dim lsTmp As String = ""
        Dim lsMsg As String = ""

        lsType = "TSColor"
        Call xxCodeQry(lsType)
        Me.cmdQryCode.Tag = lsType
        lsMsg = _T("說明欄位設顏色代碼, 起始時間(分鐘數)設在備註")
        DisplblMsg(Me.lblMsg, lsMsg)

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdCode_TSColor_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Lets the operator pick a color for the selected TSColor code. The color is written to the
    ''' Dscp column of xxCode and shown in grid column 3.
    ''' </summary>
    Private Sub cmdSetTSColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetTSColor.Click
        On Error GoTo ErrorHandler

        Dim dlgColor As ColorDialog
        Dim lnRow As Integer = 0
        Dim lnRNo As Integer = 0
        Dim lsClr, lsMsg, lsSQL As String

        ' The tag is set by cmdCode_TSColor_Click. Any other code list in the grid is refused, so
        ' a color cannot overwrite the description of a different code type.
        If Me.cmdQryCode.Tag <> "TSColor" Then
            lsMsg = _T("本設定只適用於[桌況顯示代碼]")
            frmMsg.ShowMsg(lsMsg)
        Else
            lnRow = Me.fgCode.Row
            ' Row 0 is the grid header, so a row of at least 1 must be selected.
            If lnRow < 1 Then
                lsMsg = _T("請選擇要修改的代碼")
                frmMsg.ShowMsg(lsMsg)
            Else
                dlgColor = New ColorDialog
                ' Any result other than Cancel is taken as a chosen color.
                If dlgColor.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then

                    ' The color is converted to the string form from Color2VB6Str. Column 0 of the
                    ' selected row supplies the RNo key used in the WHERE clause.
                    lsClr = Color2VB6Str(dlgColor.Color)
                    lnRNo = fgCode(lnRow, 0)
                    lsSQL = "Update xxCode Set Dscp = " & QuotStr(lsClr)
                    lsSQL = lsSQL & " Where RNo = " & lnRNo
                    goFC.Execute(lsSQL)
                    ' The grid cell is updated after Execute, so the screen matches the stored
                    ' value without running the query again.
                    fgCode(lnRow, 3) = lsClr
                End If
            End If
        End If

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdSetTSColor_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub cmdLastDayUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLastDayUpdate.Click
        Call ProcTxtParam(txtLastDayUpdate, "", "")
    End Sub

    Private Sub cmdTakeOutPriceType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTakeOutPriceType.Click
        Dim lsTmp As String

        lsTmp = _T("必需設2或3")
        ' The hint tells the operator that only 2 or 3 is a valid take-out price type.
        Call ProcTxtParam(txtTakeOutPriceType, lsTmp, "")
    End Sub

    ''' <summary>
    ''' Lets the operator pick a service program and its folder, then calls FTPUpdateBK35 with the
    ''' pair.
    ''' </summary>
    Private Sub cmdUpdateBKService_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdateBKService.Click
        On Error GoTo ErrorHandler
        Dim lsFolder, lsFile As String

        Dim oCb As New frmCombo
        ' Each entry pairs a program name with the folder it lives in. PickList returns the name
        ' in lsFile and the folder in lsFolder.
        oCb.AddItem("BKTCPSrv.exe", "C:\BKTCPSrv")
        oCb.AddItem("BKKPortSrv.EXE", "C:\BKKPortSrv")
        oCb.AddItem("KDS.EXE", "C:\KDS")
        oCb.AddItem("CTK.EXE", "C:\CTK")
        oCb.AddItem("BKClient.EXE", "C:\BKClient")
        If oCb.PickList(lsFile, lsFolder, _T("程式"), _T("資料夾")) = False Then GoTo ExitProc

        ' The button is hidden, the form disabled and a wait cursor shown during the update. The
        ' short pause and DoEvents let these changes be drawn before the call runs.
        sender.Visible = False
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
        bmBase.Pause(0.5)
        bmBase.DoEvents()

        If FTPUpdateBK35(lsFile, lsFolder) = False Then
        End If

ExitProc:
        On Error Resume Next
        ' ExitProc restores the cursor, the button and the form on every path, including after an
        ' error, so the form is not left disabled.
        Me.Cursor = Cursors.Default
        sender.Visible = True
        Me.Enabled = True
        Exit Sub

ErrorHandler:
        ErrorProc("cmdUpdateBKService_Click")
        GoTo ExitProc
        Resume Next

    End Sub

    Private Sub txtRespCodePos_TextChanged(sender As Object, e As EventArgs) Handles txtRespCodePos.TextChanged
        Exit Sub
    End Sub

    Private Sub txtApprCodePos_TextChanged(sender As Object, e As EventArgs) Handles txtApprCodePos.TextChanged
        Exit Sub
    End Sub

    Private Sub txtEDCAmountPos_TextChanged(sender As Object, e As EventArgs) Handles txtEDCAmountPos.TextChanged
        Exit Sub
    End Sub

    Private Sub txtEDCPortSetting_TextChanged(sender As Object, e As EventArgs) Handles txtEDCPortSetting.TextChanged
        Exit Sub
    End Sub

    Private Sub txtEDCPort_TextChanged(sender As Object, e As EventArgs) Handles txtEDCPort.TextChanged
        Exit Sub
    End Sub

    Private Sub cmdUCardPay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUCardPay.Click
        On Error GoTo ErrorHandler


        fmUCardPay3.ShowForm()

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdUCardPay_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub cmdMenuButtonSpace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMenuButtonSpace.Click
        Call ProcTxtParam(txtMenuButtonSpace, "", "")
    End Sub

    Private Sub cmdVIPPointRate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVIPPointRate.Click
        Call ProcTxtParam(txtVIPPointRate, "", "")
    End Sub

    Private Sub cmdDispTBLArea_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDispTBLArea.Click
        On Error GoTo ErrorHandler

        Dim lsMsg As String = ""
        Dim lsTmp As String = ""

        ' Cancelling the keypad exits without changing the text box or the AP7/WS/DispTBLarea
        ' setting.
        If frmNumKey.ShowInput(lsTmp, _T("輸入區號")) = False Then GoTo ExitProc

        txtDispTBLArea.Text = lsTmp
        SaveSetting("AP7", "WS", "DispTBLarea", lsTmp)

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdDispTBLArea_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub chkPrintPack58mm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintPack58mm.CheckedChanged
        Call bmBK3.SetChkSetting(sender, "KP")
    End Sub

    ''' <summary>
    ''' Switches electronic invoicing to the next number range. It runs InvPost.exe to fetch the
    ''' range when InvNoBENext.txt is missing, then hands the directory to SetInvNoBE.
    ''' </summary>
    Private Sub cmdInvE_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInvE_Next.Click
        On Error GoTo ErrorHandler

        Dim lsMsg As String = ""
        Dim lsLastInvNo As String = GetSetting("BK3", "IP", "LastInvNo", "")
        Dim lsInvE_Dir As String = GetSetting("BK3", "IP", "InvE_Dir", "")
        Dim lsFile As String = lsInvE_Dir & "\InvNoBENext.txt"
        Dim lsInvYear As String = ""
        Dim lsInvTerm As String = ""

        ' The button is hidden while the switch runs, so it cannot be clicked again. ExitProc
        ' shows it again.
        sender.Visible = False
        bmBase.DoEvents()

        lsMsg = gPOSID & ": cmdInvE_Next"
        WriteLog(lsMsg)

        ' The invoice year and term come from the operating date gOPDate. Without them the GetNext
        ' command cannot be built, so the handler stops after logging.
        If getInvYearTerm(gOPDate, lsInvYear, lsInvTerm) = False Then
            lsMsg = _T("cmdInvE_Next.getInvYearTerm錯誤:") & gOPDate
            WriteLog(lsMsg)
            GoTo ExitProc
        End If

        If FileExists(lsFile) = False Then
            Dim lsCmd As String
            lsCmd = "InvPost.exe GetNext " & lsInvYear & "," & lsInvTerm
            ' ShellAndWait blocks until InvPost.exe finishes. The file check that follows sees
            ' whatever the program has written.
            ShellAndWait(lsCmd, Active:=7)
            lsMsg = _T("手動取號:") & lsCmd
            WriteLog(lsMsg)

            If FileExists(lsFile) = False Then
                lsMsg = "InvPost手動取號沒成功"
                frmMsg.ShowMsg(lsMsg)
                GoTo ExitProc
            End If

        End If
        ' SetInvNoBE gets the directory and the last invoice number read at the start. If it
        ' fails, no completion message is shown.
        If SetInvNoBE(lsInvE_Dir, lsLastInvNo) = False Then GoTo ExitProc
        Dim lsMinInvNo As String
        Dim lsMaxInvNo As String
        Dim lsNextInvNo As String
        lsMinInvNo = GetSetting("BK3", "IP", "MinInvNo", "")
        lsMaxInvNo = GetSetting("BK3", "IP", "MaxInvNo", "")
        ' The next number is read back from the registry after SetInvNoBE, so the message shows
        ' the value as stored.
        lsNextInvNo = GetSetting("BK3", "IP", "NextInvNo", "")
        lsMsg = "切換完成, 下一張發票號碼設為:" & lsNextInvNo
        frmMsg.ShowMsg(lsMsg)

ExitProc:
        On Error Resume Next
        sender.Visible = True
        Exit Sub

ErrorHandler:
        ErrorProc("cmdInvE_Next_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub chkInvEPrintLogo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInvEPrintLogo.CheckedChanged
        On Error Resume Next
        ' A checked box is stored as "Y" and an unchecked one as an empty string. The WPT810 box
        ' below follows the same pattern.
        If chkInvEPrintLogo.Checked Then
            SaveSetting("BK3", "IP", "chkInvEPrintLogo", "Y")
        Else
            SaveSetting("BK3", "IP", "chkInvEPrintLogo", "")
        End If
    End Sub

    Private Sub chkWPT810_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWPT810.CheckedChanged
        On Error Resume Next
        If chkWPT810.Checked Then
            SaveSetting("BK3", "IP", "chkWPT810", "Y")
        Else
            SaveSetting("BK3", "IP", "chkWPT810", "")
        End If
    End Sub

    Private Sub chkPrintOrderTableAgain_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintOrderTableAgain.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    Private Sub cmdPOSDefTblNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPOSDefTblNo.Click
        Call ProcTxtParam(txtPOSDefTblNo, _T("請設正確桌號"), "")
    End Sub

    Private Sub chkPOS02Mode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPOS02Mode.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    Private Sub cmdOpenInvE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpenInvE.Click
        On Error GoTo ErrorHandler

        Dim lsDir As String
        Dim lsFileTitle As String

        lsDir = GetSetting("BK3", "IP", "InvE_Dir", "")
        ' Falls back to D:\InvE when no invoice directory is configured.
        If lsDir = "" Then lsDir = "D:\InvE"
        Dim opnfd As New OpenFileDialog()

        opnfd.InitialDirectory = lsDir
        opnfd.Title = _T("請選擇要查看的檔案...")

        If opnfd.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            OpenTxtFile(opnfd.FileName)
        End If

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdOpenInvE_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub cmdTblHold_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTblHold.Click
        Call ProcTxtParam(txtTblHold, _T("P:使用預點單"), "")
    End Sub

    Private Sub cmdTKHost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTKHost.Click
        Call ProcTxtParam(txtTKHost, _T("總部主機IP"), "")
    End Sub

    Private Sub txtPOHead_TextChanged(sender As Object, e As EventArgs) Handles txtPOHead.TextChanged
        Exit Sub
    End Sub

    Private Sub txtTKHost_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTKHost.TextChanged
        Exit Sub
    End Sub

    Private Sub txtCustCheckType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustCheckType.TextChanged
        Exit Sub
    End Sub

    Private Sub txtVIPPointRate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVIPPointRate.TextChanged
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reads the host IP and API password from the InvSrv ini file. Each one is offered for copying
    ''' into the InvPost endpoint or the BK3/IP/APIPassword setting.
    ''' </summary>
    Private Sub cmdReadInvSrv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReadInvSrv.Click
        On Error GoTo ErrorHandler

        Dim laLine() As String
        Dim lsFile, lsLine, lsFld, lsVal, lsPwd, lsMsg As String
        Dim lsNewIP, lsOldIP As String

        lsFile = "C:\InvSrv\InvSrv.ini"
        lsPwd = ""
        Dim SR As StreamReader

        lsMsg = gPOSID & ": cmdReadInvSrv"
        WriteLog(lsMsg)

        SR = New StreamReader(FixPath(lsFile), System.Text.Encoding.UTF8)
        Do While SR.EndOfStream = False
            lsLine = SR.ReadLine()
            ' Each line is split on "=". Only the first two parts are used, so "APIPassword=ab=c"
            ' yields "ab". A line without "=" gives an empty value.
            laLine = Split(lsLine, "=")
            lsFld = Trim(laLine(0))
            If laLine.Length > 1 Then
                lsVal = Trim(laLine(1))
            Else
                lsVal = ""
            End If
            ' Key names are matched without regard to case. If a key appears more than once, the
            ' last line wins.
            Select Case UCase(lsFld)
                Case "HOSTIP"
                    lsNewIP = lsVal
                Case "APIPASSWORD"
                    lsPwd = lsVal
            End Select
        Loop
        SR.Close()

        lsOldIP = getIni(App.Path & "\InvPost.ini", "PARAM", "EndPoint")

        If lsNewIP = "" Then
            lsMsg = lsFile & " 沒有HostIP"
            frmMsg.ShowMsg(lsMsg)
        ElseIf InStr(lsOldIP, lsNewIP, CompareMethod.Text) > 1 Then
            lsMsg = "上傳網址檢查OK"
            frmMsg.ShowMsg(lsMsg)
        Else
            lsMsg = "上傳主機:" & lsNewIP
            lsMsg = lsMsg & vbCrLf & "是否轉入?"
            If frmSure.ShowMsg(lsMsg) Then
                ' The endpoint is rebuilt with the fixed port 80 and API path around the new IP
                ' before it is written to InvPost.ini.
                lsOldIP = "http://" & lsNewIP & ":80/InvoiceEntitySync/InvoiceAPI"
                putIni(App.Path & "\InvPost.ini", "PARAM", "EndPoint", lsOldIP)
            End If
        End If

        ' The password is offered separately, whatever the outcome of the IP step, and is saved
        ' only after confirmation.
        If lsPwd <> "" Then
            lsMsg = "商家密碼(APIPassword):" & lsPwd
            lsMsg = lsMsg & vbCrLf & "是否轉入?"
            If frmSure.ShowMsg(lsMsg) Then
                SaveSetting("BK3", "IP", "APIPassword", lsPwd)
            End If
        End If

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdReadInvSrv_Click")
        GoTo ExitProc
        Resume Next

    End Sub

    ''' <summary>
    ''' Changes Cust.DiscRate to decimal(3,0), which holds whole numbers up to 999, and Orderi.Qty
    ''' to numeric(9,4), which holds up to 99999.9999. The ALTER syntax depends on the database
    ''' type.
    ''' </summary>
    Private Sub cmdUpdDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdDB.Click
        On Error GoTo ErrorHandler

        Dim lsMsg As String
        Dim lsSQL As String

        If goFC.Dscp = DBType.Postgres Then
            lsSQL = "ALTER Table cust ALTER COLUMN discrate TYPE DECIMAL(3,0) "
        Else
            lsSQL = "ALTER TABLE Cust ALTER COLUMN DiscRate decimal(3,0) "
        End If
        ' Err is cleared before each statement, so the Err.Number test that follows refers only to
        ' that ALTER.
        Err.Clear()
        goFC.Execute(lsSQL)
        If Err.Number = 0 Then '成功
            lsMsg = _T("更新CUST.DiscRate OK")
            frmMsg.ShowMsg(lsMsg)
        Else '失敗
            lsMsg = _T("更新CUST.DiscRate ERROR")
            frmMsg.ShowMsg(lsMsg)
        End If

        If goFC.Dscp = DBType.Postgres Then
            lsSQL = "ALTER TABLE Orderi ALTER COLUMN Qty Type numeric(9,4) "
        ElseIf goFC.Dscp = DBType.MSSQL Then
            lsSQL = "ALTER TABLE Orderi ALTER COLUMN Qty numeric(9,4) "
        Else
            ' For database types other than Postgres and MSSQL the Qty change is skipped and no
            ' message is shown.
            lsSQL = ""
        End If
        Err.Clear()
        If lsSQL <> "" Then
            goFC.Execute(lsSQL)
            If Err.Number = 0 Then '成功
                lsMsg = _T("更新Orderi.Qty OK")
                frmMsg.ShowMsg(lsMsg)
            Else '失敗
                lsMsg = _T("更新orderi.Qty ERROR")
                frmMsg.ShowMsg(lsMsg)
            End If
        End If

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("cmdUpdDB_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    Private Sub cmdAP03TmpFmt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAP03TmpFmt.Click
        ' The hint names the five columns and their default widths, and the current text is passed
        ' as the third argument.
        Call ProcTxtParam(txtAP03TmpFmt, _T("項次/品名/價別/數量/金額: 預設值24/180/45/40/60"), txtAP03TmpFmt.Text)
    End Sub

    Private Sub cmdMenuItemRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMenuItemRow.Click
        Call ProcTxtParam(txtMenuItemRow, "", "")
    End Sub

    Private Sub chkPrintOrderListAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintOrderListAll.CheckedChanged
        Call SetChkParam(sender)
    End Sub
End Class
