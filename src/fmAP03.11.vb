' Sets up invoice printing when the form starts. Printer type and port come from the stored BK3/IP
' settings, and if either is missing, invoice setup stops there. In e-invoice mode (gvInvE = "Y"),
' the data folder, number range, prefix and duplicate checks must all pass, or printing is turned
' off and setup ends early. Database parameters, an optional daily prompt for the next number, and
' printer status checks follow. Only when a next number is stored are the invoice controls shown.
' The AP7 module is then chosen, and the period and daily-upload checks run.
Partial Class fmAP03
    Inherits System.Windows.Forms.Form


    Private d As Integer

    ' Setting
    Private Sub initInvSetting()
        ' Any runtime error jumps to ErrHandle, which reports it under the POS ID and resumes at
        ' ExitProc, so anything set or saved before the error is kept.
        On Error GoTo ErrHandle
        '發票機設定
        Dim vAP7 As String = ""
        Dim sMaxNo As String '取號機的最大號
        Dim vNextInvNo As Object '下一張發票號 (DB中目前最大號)
        Dim vMsg As String = ""
        Dim vNo As String
        Dim i As Integer '#178
        ' These controls start hidden and are shown only near the end once a next number exists,
        ' so every early exit leaves the invoice UI hidden.
        chkPrintInv.Visible = False
        cmdInvSet.Visible = False
        lblInvBNo.Visible = False
        lblNextInvNo.Visible = False

        mvPrintInvoice = GetSetting("BK3", "IP", "PrintInvoice", "")

        Dim vInvPrintType As String 'type:發票機型別
        vInvPrintType = GetSetting("BK3", "IP", "InvPrintType", "")
        Dim vInvPrintPort As String 'port:發票機位置
        vInvPrintPort = GetSetting("BK3", "IP", "InvPrintPort", "")
        Dim sNextInvNo As String    '下一張發票號
        ' A missing type or port blanks the print flag and skips all remaining setup by falling
        ' through to ExitProc.
        If vInvPrintType = "" Or vInvPrintPort = "" Then
            mvPrintInvoice = ""
        Else
            sNextInvNo = GetSetting("BK3", "IP", "NextInvNo", "")
            If gvInvE = "Y" Then
                Create_InvE()
                ClearFile(gWorkDir & "\InvPost.log", 4096)
                ClearFile(gWorkDir & "\InvPost.err", 4096)
                mvInvE_Dir = GetSetting("BK3", "IP", "InvE_Dir", "")
                mvInvE_BakDir = GetSetting("BK3", "IP", "InvE_BakDir", "")

                '檢查資料夾
                If mvInvE_Dir = "" Then
                    vMsg = _T("未設定發票資料路徑,無法開立發票", "")
                    mvPrintInvoice = "N"
                    SaveSetting("BK3", "IP", "PrintInvoice", "N")
                    frmMsg.ShowMsg(vMsg, "", False)
                    WriteLog("initInvSetting:" & vMsg)
                    GoTo ExitProc
                End If
                If Not DirExists(mvInvE_Dir) Then
                    vMsg = _T("發票資料路徑不存在,無法開立發票", "")
                    mvPrintInvoice = "N"
                    SaveSetting("BK3", "IP", "PrintInvoice", "N")
                    frmMsg.ShowMsg(vMsg, "", False)
                    WriteLog("initInvSetting:" & vMsg)
                    GoTo ExitProc
                End If

                '取號
                If Not CheckINVTerm(mvInvE_Dir) Then        '到期日檢查
                    mvPrintInvoice = "N"
                    WriteLog("CheckINVTerm Fail")
                    SaveSetting("BK3", "IP", "NextInvNo", "")
                    lblTitle.BackColor = Color.Red
                    GoTo ExitProc
                End If
                sMaxNo = GetSetting("BK3", "IP", "MaxInvNo", "")
                sNextInvNo = GetSetting("BK3", "IP", "NextInvNo", "")
                If Not CheckInvBackupData(mvInvE_Dir) Then       '前日資料傳送成功及無資料檢查
                    mvPrintInvoice = "N"
                    WriteLog("CheckInvBackupData Fail")
                    SaveSetting("BK3", "IP", "NextInvNo", "")
                    lblTitle.BackColor = Color.Red
                    GoTo ExitProc
                End If
                ' The range end must be 10 characters: a 2-character prefix plus the number, for
                ' example "AB12345678" gives prefix "AB" and number 12345678.
                If Len(sMaxNo) <> 10 Then
                    vMsg = "尚未取得發票區間號碼"
                    mvPrintInvoice = "N"
                    SaveSetting("BK3", "IP", "PrintInvoice", "N")
                    WriteLog("InitForm:" & vMsg)
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo ExitProc
                End If
                If LeftFS(sNextInvNo, 2) <> LeftFS(sMaxNo, 2) Then
                    vMsg = "發票字軌不合:本機(" & LeftFS(sNextInvNo, 2) & ")，reg(" & LeftFS(sMaxNo, 2) & ")"
                    mvPrintInvoice = "N"
                    SaveSetting("BK3", "IP", "PrintInvoice", "N")
                    WriteLog("InitForm:" & vMsg)
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo ExitProc
                End If
                ' The numeric parts after the prefix are compared, so next AB00000051 against max
                ' AB00000050 is rejected, while an equal value is allowed as the last number of
                ' the batch.
                If ValFS(Mid(sNextInvNo, 3)) > ValFS(Mid(sMaxNo, 3)) Then
                    vMsg = "下一張發票號碼:" & sNextInvNo & vbCrLf & "超出取號最大號:" & sMaxNo
                    mvPrintInvoice = "N"
                    SaveSetting("BK3", "IP", "PrintInvoice", "N")
                    WriteLog("InitForm:" & vMsg)
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo ExitProc
                End If
                ' vNextInvNo receives the existing invoice's issue date for the message; here the
                ' flag is blanked rather than set to "N", and nothing is saved.
                If CheckNextNoDup(sNextInvNo, vNextInvNo) = True Then
                    vMsg = "下一張發票號碼重覆!! 無法開立發票!!"
                    vMsg = vMsg & vbCrLf & "號碼:" & sNextInvNo & ", 開立日期:" & vNextInvNo
                    frmMsg.ShowMsg(vMsg, "", False)
                    mvPrintInvoice = ""
                    GoTo ExitProc
                End If
                CheckInvE_Next()
                CheckUnSendInv(mvInvE_Dir & "\ADD")     '檢查上傳資料夾是否有未傳送發票檔案
                CheckSendInvERR(mvInvE_Dir & "\ERR")    '檢查上傳資料夾是否有傳送失敗發票檔案
            End If
            ' These parameters are read in both paper and e-invoice modes. A missing one becomes
            ' "", and two are upper-cased so that "y" matches "Y" below.
            If Not FitsDB.goFC.GetParamValue("InvNoPrintAmt0", mvInvNoPrintAmt0) Then
                mvInvNoPrintAmt0 = ""
            Else
                mvInvNoPrintAmt0 = UCase(mvInvNoPrintAmt0)
            End If

            If Not FitsDB.goFC.GetParamValue("NoInvPayType", mvNoInvPayType) Then
                mvNoInvPayType = ""
            End If

            If Not FitsDB.goFC.GetParamValue("InvLoginCheck", mvInvLoginCheck) Then
                mvInvLoginCheck = ""
            Else
                mvInvLoginCheck = UCase(mvInvLoginCheck)
            End If

            '每日開機check
            If mvInvLoginCheck = "Y" And gvInvE = "" Then
                If CheckIDE() Then
                    SaveSetting("BK3", "IP", "DailyInvCheck", "")
                End If

                If GetSetting("BK3", "IP", "DailyInvCheck", "") <> gOPDate Then 'have no check today
GetNext:
                    ' This loops until the number dialog returns True and the user confirms, so
                    ' the form cannot continue without a confirmed number.
                    If frmANumKey.ShowInput2(vNo, "", "") = False Then GoTo GetNext
                    vMsg = _T("確定將下一張發票號碼設定為:", "") & vNo
                    If frmSure.ShowMsg(vMsg, "", True) = False Then GoTo GetNext
                    SaveSetting("BK3", "IP", "NextInvNo", vNo)
                    ' Stamping the operating date means later starts on the same day skip the
                    ' prompt.
                    SaveSetting("BK3", "IP", "DailyInvCheck", gOPDate) '#272
                End If
            End If

            ' Only RP420 and T70E2 are checked; other types pass with no status check.
            Select Case vInvPrintType '#175
                Case "RP420" '#107
                    ' CheckINVRollEnd fills i with the sheets left. i = 7 shows a "7 sheets left"
                    ' warning, while i = 10 hides it.
                    If CheckINVRollEnd(i) Then
                        lblInvAlert.Text = ""
                        lblInvAlert.Visible = False
                    ElseIf i < 10 Then      '#178
                        vMsg = "發票紙卷還剩" & i & "張"
                        lblInvAlert.Text = vMsg
                        lblInvAlert.Visible = True
                    Else
                        lblInvAlert.Text = ""
                        lblInvAlert.Visible = False
                    End If
                    ' The connection check runs only for COM ports, and a failure only shows a
                    ' message without disabling printing.
                    If LeftFS(vInvPrintPort, 3) = "COM" Then
                        If Not CheckINVPrint(vInvPrintType, vInvPrintPort) Then
                            vMsg = "發票機無法連線" & vbCrLf
                            vMsg = vMsg & "紙卷位置不正常或其它狀態錯誤"
                            vMsg = vMsg & "請把發票機關機重開"
                            frmMsg.ShowMsg(vMsg, "", False)
                        End If
                    End If
                Case "T70E2" '#311
                    If LeftFS(vInvPrintPort, 3) = "COM" Then
                        If Not CheckINVPrint(vInvPrintType, vInvPrintPort) Then
                            vMsg = "發票機無法連線" & vbCrLf
                            vMsg = vMsg & "紙卷位置不正常或其它狀態錯誤"
                            vMsg = vMsg & "請把發票機關機重開"
                            frmMsg.ShowMsg(vMsg, "", False)
                        End If
                    End If
            End Select

            ' Re-read because the daily prompt above may have saved a new number.
            sNextInvNo = GetSetting("BK3", "IP", "NextInvNo", "")
            ' An empty number blanks the flag and exits with the invoice controls still hidden.
            If sNextInvNo = "" Then
                If gvInvE = "Y" Then
                    vMsg = "發票號碼已用完, 需取下一批號碼使用"
                Else
                    vMsg = "沒有設下一張發票號碼, 無法開立發票"
                End If
                mvPrintInvoice = ""
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo ExitProc
            Else
                vMsg = _T("下一張發票號:", "") & sNextInvNo
                If gvInvE <> "" Then
                    ' The remaining count is inclusive: max AB00000050 and next AB00000041 give 50
                    ' - 41 + 1 = 10.
                    vMsg = vMsg & " 本批剩餘張數:" & ((ValFS(Mid(sMaxNo, 3))) - (ValFS(Mid(sNextInvNo, 3))) + 1)
                End If
                lblMsg.Text = vMsg
                vAP7 = GetSetting("AP7", "IP", "InvE_AP7", "")  '#330
                If vAP7 = "Y" Then
                    mbInvE_AP7 = True
                Else
                    mbInvE_AP7 = False '#202 '#305
                End If

                ' With no server ID or an "AP" menu title, T70E2 is forced into AP7 mode and the
                ' setting is persisted.
                If gsServerID = "" Or gIDMENUTitle = "AP" Then
                    If vInvPrintType = "T70E2" Then '#311
                        mbInvE_AP7 = True               '#89
                        SaveSetting("AP7", "IP", "InvE_AP7", "Y") '#298 #633
                    End If
                End If

                ' Only T70E2 is handled in AP7 mode. Other types revert to False for this run, but
                ' the stored InvE_AP7 setting is not reset.
                If mbInvE_AP7 Then
                    moInvPrn = New InvPrinter
                    Select Case vInvPrintType
                        Case "T70E2" '#311
                            setInvPrinter(vInvPrintType, vInvPrintPort, moInvPrn)
                        Case Else
                            vMsg = "AP7模式不支援此型別:" & vInvPrintType & vbCrLf & "改用BKInvoice模組處理"
                            frmMsg.ShowMsg(vMsg, "", False)
                            mbInvE_AP7 = False
                    End Select
                End If
                If mbInvE_AP7 Then
                    WriteLog("=>" & _T("[使用AP7發票模組]", ""))
                End If
                vMsg = ""   '#317
                chkPrintInv.Visible = True
                cmdInvBNo.Visible = True  '#74
                cmdInvSet.Visible = True  '重設發票號

                lblInvBNo.Visible = True
                lblNextInvNo.Visible = True
                lblNextInvNo.Text = sNextInvNo
                ' Disabling the box keeps the user from changing the checked state set just below.
                If GetSetting("BK3", "IP", "chkForceInvoice", "") = "Y" Then  '#128
                    chkPrintInv.Enabled = False
                End If
                If mvPrintInvoice = "Y" Then
                    chkPrintInv.Checked = True
                Else
                    chkPrintInv.Checked = False
                End If

                ' On the 1st of an odd month, which is the start of a two-month invoice period,
                ' the prefix of the next number is compared with the highest number issued the
                ' previous day. For example, on 1 March it checks the last day of February, and a
                ' matching prefix means last period's prefix is still in use.
                If DateAndTime.Day(gOPDate) = 1 Then '#227 check InvNo InvCode
                    If Month(gOPDate) Mod 2 = 1 Then
                        Dim vOPDateB As Date
                        Dim vCode As String
                        Dim vLastCode As String
                        Dim vData As FitsRS
                        vOPDateB = DateAdd(DateInterval.Day, -1, CVDate(gOPDate))
                        vCode = LeftFS(sNextInvNo, 2)
                        vLastCode = ""
                        vSQL = "Select max(invno) as MaxNo "
                        vSQL = vSQL & " from invoice"
                        vSQL = vSQL & " Where OPDate = " & FitsDB.goFC.QuotDate(vOPDateB)
                        vData = FitsDB.goFC.Execute(vSQL, 0)
                        If Not vData.EOF Then
                            ' Appending "" turns a Null MaxNo, when no invoices exist that day,
                            ' into an empty string, so no warning is raised.
                            vLastCode = LeftFS(vData!MaxNo & "", 2)
                        End If

                        If vCode = vLastCode Then
                            vMsg = _T("發票字軌檢查..", "") & vbCrLf
                            vMsg = vMsg & _T("使用號碼與上月同字軌!", "") & vbCrLf
                            vMsg = vMsg & _T("確定本月份新的發票號碼已設定!", "")
                            frmMsg.ShowMsg(vMsg, "", False)
                        End If
                    End If
                End If
                ' On the first start of a new operating day, InvPost.exe is launched with "DU",
                ' but only if a previous date was stored, so the very first run skips it. Today's
                ' date is then stamped.
                If gvInvE = "Y" Then
                    Dim vDailyCheck_InvE As String
                    vDailyCheck_InvE = GetSetting("BK3", "IP", "DailyCheck_InvE", "")
                    WriteLog("DailyCheckInvE=>" & vDailyCheck_InvE)
                    If vDailyCheck_InvE <> gOPDate Then
                        If vDailyCheck_InvE <> "" Then
                            WriteLog("作廢發票上傳InvPost DU=>" & App.Path)
                            StartProg("InvPost.exe", "DU", 0)
                        End If
                        SaveSetting("BK3", "IP", "DailyCheck_InvE", gOPDate)
                    End If
                End If
            End If
        End If

ExitProc:
        ' Errors are ignored from here so that exiting cannot re-enter the handler.
        On Error Resume Next
        Exit Sub
ErrHandle:
        ErrorProc(gPOSID & "_initInvSetting")
        Resume ExitProc
        Resume Next
    End Sub

End Class
