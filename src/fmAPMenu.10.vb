' Handlers on the AP menu form that maintain setup values. Four buttons each rename one
' payment-type code (5 to 8) in the xxCode table and insert the row when the update touched none.
' Two buttons set up or clear electronic invoicing for this workstation. Setup checks that the
' helper files exist and collects the printer port, start date, company tax number and store
' password. It then rebuilds the InvE working folder and runs InvPost as an external process,
' judging each step by the files it leaves; clearing blanks the BK3 registry settings again.
Option Strict Off
Option Explicit On

Imports System.IO
Imports ADODB

Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for a description and stores it as payment type code 5. An UPDATE is tried first, and
    ''' when RecCnt reports no changed row, xxCodeAddNew inserts one, so the first use creates the
    ''' row and later uses rename it. Cancelling the input leaves both the table and the text box
    ''' unchanged.
    ''' </summary>
    Private Sub cmdPayCode5_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdPayCode5.Click
        Const sN As String = "cmdPayCode5_Click"
        On Error GoTo ErrProc
        Dim RecCnt As Integer
        Dim sMsg As String = ""
        Dim xC As String
        Dim xS As String, xP As String
        Dim xT As String = ""

        If frmANumKey.ShowInput2(xT, _T("請輸入付款別"), "") = False Then
            Exit Sub
        End If
        xC = "5"
        xS = "Update xxCode Set Dscp = " & QuotStr(xT)
        ' On Postgres the CodeType column is upper-cased before comparing, so a row stored with
        ' the casing "PayType" (the value passed to xxCodeAddNew below) still matches 'PAYTYPE'.
        If goFC.Dscp = DBType.Postgres Then
            xS += " Where upper(CodeType) = 'PAYTYPE' "
        Else
            xS += " Where CodeType = 'PAYTYPE' "
        End If
        xS += "  and Code = " & QuotStr(xC)
        goFC.Execute(xS, RecCnt)
        ' RecCnt below 1 means no code-5 row was updated. If the insert then fails, control skips
        ' to Bye and the text box keeps its old value.
        If RecCnt < 1 Then
            If xxCodeAddNew("PayType", xC, xT, "") = False Then
                GoTo Bye
            End If
        End If
        ' Reached only after a successful update or insert, so the box shows what is stored.
        txtPayCode5.Text = xT
Bye:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc(sN)
        GoTo Bye
        Resume Next
    End Sub
    ''' <summary>
    ''' Same update-then-insert flow as code 5, here for payment type code 6.
    ''' </summary>
    Private Sub cmdPayCode6_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdPayCode6.Click
        Const sN As String = "cmdPayCode6_Click"
        On Error GoTo ErrProc
        Dim RecCnt As Integer
        Dim sMsg As String = ""
        Dim xC As String
        Dim xS As String, xP As String
        Dim xT As String = ""

        If frmANumKey.ShowInput2(xT, _T("請輸入付款別"), "") = False Then
            Exit Sub
        End If
        xC = "6"
        xS = "Update xxCode Set Dscp = " & QuotStr(xT)
        If goFC.Dscp = DBType.Postgres Then
            xS += " Where upper(CodeType) = 'PAYTYPE' "
        Else
            xS += " Where CodeType = 'PAYTYPE' "
        End If
        xS += "  and Code = " & QuotStr(xC)
        goFC.Execute(xS, RecCnt)
        If RecCnt < 1 Then
            If xxCodeAddNew("PayType", xC, xT, "") = False Then
                GoTo Bye
            End If
        End If
        txtPayCode6.Text = xT
Bye:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc(sN)
        GoTo Bye
        Resume Next
    End Sub
    ''' <summary>
    ''' Same update-then-insert flow as code 5, here for payment type code 7.
    ''' </summary>
    Private Sub cmdPayCode7_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdPayCode7.Click
        Const sN As String = "cmdPayCode7_Click"
        On Error GoTo ErrProc
        Dim RecCnt As Integer
        Dim sMsg As String = ""
        Dim xC As String
        Dim xS As String, xP As String
        Dim xT As String = ""

        If frmANumKey.ShowInput2(xT, _T("請輸入付款別"), "") = False Then
            Exit Sub
        End If
        xC = "7"
        xS = "Update xxCode Set Dscp = " & QuotStr(xT)
        If goFC.Dscp = DBType.Postgres Then
            xS += " Where upper(CodeType) = 'PAYTYPE' "
        Else
            xS += " Where CodeType = 'PAYTYPE' "
        End If
        xS += "  and Code = " & QuotStr(xC)
        goFC.Execute(xS, RecCnt)
        If RecCnt < 1 Then
            If xxCodeAddNew("PayType", xC, xT, "") = False Then
                GoTo Bye
            End If
        End If
        txtPayCode7.Text = xT
Bye:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc(sN)
        GoTo Bye
        Resume Next
    End Sub
    ''' <summary>
    ''' Same update-then-insert flow as code 5, here for payment type code 8.
    ''' </summary>
    Private Sub cmdPayCode8_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdPayCode8.Click
        Const sN As String = "cmdPayCode8_Click"
        On Error GoTo ErrProc
        Dim RecCnt As Integer
        Dim sMsg As String = ""
        Dim xC As String
        Dim xS As String, xP As String
        Dim xT As String = ""

        If frmANumKey.ShowInput2(xT, _T("請輸入付款別"), "") = False Then
            Exit Sub
        End If
        xC = "8"
        xS = "Update xxCode Set Dscp = " & QuotStr(xT)
        If goFC.Dscp = DBType.Postgres Then
            xS += " Where upper(CodeType) = 'PAYTYPE' "
        Else
            xS += " Where CodeType = 'PAYTYPE' "
        End If
        xS += "  and Code = " & QuotStr(xC)
        goFC.Execute(xS, RecCnt)
        If RecCnt < 1 Then
            If xxCodeAddNew("PayType", xC, xT, "") = False Then
                GoTo Bye
            End If
        End If
        txtPayCode8.Text = xT
Bye:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc(sN)
        GoTo Bye
        Resume Next
    End Sub
    Private Sub chkDiscountNoService_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles chkDiscountNoService.CheckedChanged
        Call SetChkParam(sender)
    End Sub
    ''' <summary>
    ''' Runs electronic-invoice setup as a fixed sequence. Each failed check shows a message and
    ''' jumps to Bye, so the folder rebuild, the InvPost calls and the registry writes happen only
    ''' after every earlier check passed. The SYS InvE flag is set to "Y" only at the end.
    ''' </summary>
    Private Sub cmdInvE_init_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdInvE_init.Click
        Const sN As String = "cmdInvE_init_Click"
        On Error GoTo ErrProc
        Dim xDate As String

        Dim xStr As String
        Dim xDir As String
        Dim xExeFile As String
        Dim xInvFile As String
        Dim xIniFile As String
        Dim sId As String

        Dim xPSW As String
        Dim xInvNo As String, xBNO As String
        Dim xPort As String
        Dim xYM As String, sTerm As String
        Dim xYear As String
        Dim xCo As String, xCo8 As String
        Dim xUIPath As String
        Dim iLen As Integer
        Dim xURL As String
        Dim xFile As String
        Dim sMsg As String

        ' BKInvoice.exe is required only when a server ID is set and the AP7 box is unticked. The
        ' four InvPost files are checked in every case.
        If gsServerID <> "" Then
            If (Not FileExists(App.Path & "\BKInvoice.exe")) And (Not chkInvE_AP7.Checked) Then 'AP7
                sMsg = _T("發票列印程式(BKInvoice.exe)未安裝!")
                frmMsg.ShowMsg(sMsg, "")
                GoTo Bye
            End If
        End If
        If (Not FileExists(App.Path & "\InvPost.exe")) Then
            sMsg = _T("發票上傳服務程式(InvPost.exe)未安裝!")
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If
        If (Not FileExists(App.Path & "\QRDLL.dll")) Then
            sMsg = _T("發票上傳服務程式(QRDLL.dll)未安裝!")
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If
        If (Not FileExists(App.Path & "\InvPost.exe.config")) Then
            sMsg = _T("發票上傳服務程式(InvPost.exe.config)未安裝!")
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If
        If (Not FileExists(App.Path & "\InvPost.ini")) Then
            sMsg = _T("發票上傳服務程式(InvPost.ini)未安裝!")
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If
        If PickCOMPORT(xPort, _T("設定發票機連接埠")) = False Then
            sMsg = _T("設定錯誤")
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If
        ' PickCOMPORT can succeed with an empty port, and that is treated as a silent cancel.
        If xPort = "" Then
            GoTo Bye
        End If

        xDate = ""
        If frmDate.PickDate(xDate, _T("設定電子發票啟用日期")) = False Then
            GoTo Bye
        End If
        xYM = frmDate.DatePicked
        ' The picked start date becomes an invoice year and term, which are later passed to
        ' InvPost GetNext as "year,term".
        If getInvYearTerm(xYM, xYear, sTerm) = False Then
            GoTo Bye
        End If

        If goFC.GetParamValue("InvHead0", xCo) = True Then
            ' Length is counted in bytes of the system default encoding. Under a code page with
            ' two bytes per Chinese character, the 34-byte limit equals the 17 characters named in
            ' the message.
            iLen = System.Text.Encoding.Default.GetBytes(xCo).Length
            If iLen > 34 Then
                sMsg = "發票公司名稱參數設定錯誤, 需小於17個中文字"
                frmMsg.ShowMsg(sMsg, "")
                GoTo Bye
            End If
        End If
        xCo8 = ""
        If goFC.GetParamValue("InvHead1", xCo) = True Then
            ' Only the last 8 characters of InvHead1 are kept. For example, "ID:12345678" yields
            ' "12345678", which passes the all-digit check, while a missing parameter leaves xCo8
            ' empty and fails it.
            xCo8 = RightFS(xCo, 8)
        Else
            xCo8 = ""
        End If
        If xCo8.Length <> 8 OrElse Not xCo8.All(AddressOf Char.IsDigit) Then
            sMsg = _T("發票公司統編設定錯誤:") & xCo
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If
        xURL = getIni(App.Path & "\InvPost.ini", "PARAM", "EndPoint")
        ' One fixed tax number is treated as a test account, and the endpoint in InvPost.ini is
        ' moved to the test host unless it already points there. For any other number, an endpoint
        ' on that test host is switched to the production address. In both cases the resulting URL
        ' is shown.
        If xCo8 = "12967293" Then '展旦的測試統編
            If InStr(xURL, "invoice.cetustek.com.tw", CompareMethod.Text) > 1 Then
                sMsg = "[測試網址]" & vbCrLf & xURL
            Else
                xURL = "http://invoice.cetustek.com.tw:80/InvoiceEntitySync/InvoiceAPI"
                Call putIni(App.Path & "\InvPost.ini", "PARAM", "EndPoint", xURL)
                sMsg = "[改用測試網址]" & vbCrLf & xURL
            End If
        Else
            If InStr(xURL, "invoice.cetustek.com.tw", CompareMethod.Text) > 1 Then '正式用的展旦網址
                xURL = "http://ve.ei.com.tw:80/InvoiceEntitySync/InvoiceAPI"
                Call putIni(App.Path & "\InvPost.ini", "PARAM", "EndPoint", xURL)
                sMsg = "[改用正式網址]" & vbCrLf & xURL
            Else
                sMsg = "電子發票上傳網址:"
                sMsg = sMsg & vbCrLf & xURL
            End If
        End If
        frmMsg.ShowMsg(sMsg, "")

        sId = ""
        ' The POS ID must already be in the registry with at least two characters. It is written
        ' back unchanged.
        sId = GetSetting("BK3", "SYS", "POSID", "")
        If sId.Length < 2 Then
            sMsg = _T("工作站代號設定錯誤:") & sId
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If
        SaveSetting("BK3", "SYS", "POSID", sId)

        xPSW = ""
        sMsg = "請設定商家密碼(如沒有請按直接按確定)"
        ' An empty password is accepted and saved as is.
        If frmANumKey.ShowInput2(xPSW, sMsg) = False Then
            GoTo Bye
        End If
        SaveSetting("BK3", "IP", "APIPassword", xPSW)


        Dim sSubDir As String

        ' The working folder goes on D:\ when that drive exists, otherwise on C:\. An existing
        ' InvE folder is renamed with a yyyyMMddHHmm suffix and a fresh one is made, so earlier
        ' invoice files are kept aside rather than reused.
        xDir = "D:\"
        If Not IO.Directory.Exists(FixPath(xDir)) Then xDir = "C:\"
        xUIPath = xDir & "InvE"
        If Not IO.Directory.Exists(FixPath(xUIPath)) Then
            If Not MakeDirPath(xUIPath) Then
                sMsg = _T("無法建立資料夾:") & xUIPath
                frmMsg.ShowMsg(sMsg, "")
                GoTo Bye
            End If
        Else
            My.Computer.FileSystem.RenameDirectory(FixPath(xUIPath), "InvE_" & FormatFS(Date.Now, "yyyyMMddHHmm"))
            If Not MakeDirPath(xUIPath) Then
                sMsg = _T("無法建立資料夾:") & xUIPath
                frmMsg.ShowMsg(sMsg, "")
                GoTo Bye
            End If
        End If

        ' The ADD, VOID, UNVOID and ERR subfolders are created under the new folder, and any one
        ' that cannot be made stops setup.
        sSubDir = xUIPath & "\" & "ADD"
        If Not DirExists(sSubDir) Then
            If Not MakeDirPath(sSubDir) Then
                sMsg = _T("無法建立資料夾:") & sSubDir
                frmMsg.ShowMsg(sMsg, "")
                GoTo Bye
            End If
        End If
        sSubDir = xUIPath & "\" & "VOID"
        If Not DirExists(sSubDir) Then
            If Not MakeDirPath(sSubDir) Then
                sMsg = _T("無法建立資料夾:") & sSubDir
                frmMsg.ShowMsg(sMsg, "")
                GoTo Bye
            End If
        End If
        sSubDir = xUIPath & "\" & "UNVOID"
        If Not DirExists(sSubDir) Then
            If Not MakeDirPath(sSubDir) Then
                sMsg = _T("無法建立資料夾:") & sSubDir
                frmMsg.ShowMsg(sMsg, "")
                GoTo Bye
            End If
        End If
        sSubDir = xUIPath & "\" & "ERR"
        If Not DirExists(sSubDir) Then
            If Not MakeDirPath(sSubDir) Then
                sMsg = _T("無法建立資料夾:") & sSubDir
                frmMsg.ShowMsg(sMsg, "")
                GoTo Bye
            End If
        End If

        ' InvData.txt is the file InvPost INIT must leave in this folder; if it is absent after
        ' the run, initialisation is reported as failed.
        xIniFile = xUIPath & "\InvData.txt"
        SaveSetting("BK3", "IP", "InvE_Dir", xUIPath)

        ' The form is disabled with a wait cursor while InvPost runs, and Bye restores both on
        ' every exit path.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()
        xFile = "InvPost INIT " & xCo8
        sMsg = gPOSID & ": " & "cmdInvE_init"
        WriteLog(sMsg)
        ' Each InvPost call goes through ShellAndWait with 15 as its third argument. Success is
        ' judged only by whether the expected output file exists afterwards.
        ShellAndWait(xFile, , 15)
        If Not FileExists(xIniFile) Then
            sMsg = _T("初始化未成功, 檔案找不到:" & xIniFile)
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If

        xInvFile = xUIPath & "\" & "InvNoBENext.txt"
        xFile = "InvPost GetNext " & xYear & "," & sTerm
        ShellAndWait(xFile, , 15)
        If Not FileExists(xInvFile) Then
            sMsg = _T("取下一批號碼錯誤, 檔案找不到:" & xInvFile)
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If

        ' SetInvNoBE is given the folder that holds InvNoBENext.txt. A second GetNext follows, and
        ' a missing file from that run is only logged, not treated as a failure.
        If Not SetInvNoBE(xUIPath, "") Then
            sMsg = _T("無法設定使用發票號碼:SetInvNoBE錯誤")
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If
        xFile = "InvPost GetNext " & xYear & "," & sTerm
        ShellAndWait(xFile, , 15)
        If Not FileExists(xInvFile) Then
            sMsg = _T("取下一批號碼錯誤, 檔案找不到:" & xInvFile)
            WriteLog(sMsg)
        End If

        ' Printer type T70E2 and the chosen port are recorded, invoice printing is switched on and
        ' detail printing is blanked before the shared InvE_D parameter is cleared.
        SaveSetting("BK3", "IP", "InvPrintType", "T70E2")
        SaveSetting("BK3", "IP", "InvPrintPort", xPort)
        SaveSetting("BK3", "IP", "PrintInvoice", "Y")
        SaveSetting("BK3", "IP", "PrintDetail", "")


        SaveSetting("BK3", "SYS", "InvE", "Y")
        goFC.SetParamValue("InvE_D", "")
        sMsg = "電子發票作業設定成功"
        frmMsg.ShowMsg(sMsg, "")

Bye:
        On Error Resume Next
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
ErrProc:
        ErrorProc(sN)
        GoTo Bye
        Resume Next
    End Sub
    Private Sub chkPrintCheck58mm_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles chkPrintCheck58mm.CheckedChanged
        SetChkSetting(sender, "KP")
    End Sub
    Private Sub chkPrintOrder58mm_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles chkPrintOrder58mm.CheckedChanged
        SetChkSetting(sender, "KP")
    End Sub
    ''' <summary>
    ''' Clears this station's electronic-invoice setup after a confirmation and a password compared
    ''' with a fixed value. sStep tracks the stage reached so that ErrorProc can report where an
    ''' error occurred.
    ''' </summary>
    Private Sub cmdClearInvSetting_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdClearInvSetting.Click
        Const sN As String = "cmdClearInvSetting"
        On Error GoTo ErrProc
        Dim sMsg As String
        Dim xPass As String
        Dim sPass As String
        Dim xDir As String
        Dim sOld As String
        Dim sStep As String

        sMsg = "確定要清除電子發票設定資料?"
        If frmSure.ShowMsg(sMsg, "") = False Then
            GoTo Bye
        End If
        sPass = "12967293"
        sMsg = "請輸入清除密碼"
        If frmANumKey.ShowInput2(xPass, sMsg, "") = False Then
            GoTo Bye
        End If
        If xPass <> sPass Then
            sMsg = "清除密碼錯誤"
            frmMsg.ShowMsg(sMsg, "")
            GoTo Bye
        End If

        sMsg = gPOSID & ": " & "清除電子發票設定資料"
        WriteLog(sMsg)
        WriteAPLog(App.EXEName, "InvE", sMsg)

        ' Uses the same D:\ then C:\ choice as setup. Renaming the InvE folder is optional and
        ' uses a yyMMddhhmmss suffix, where hh is the 12-hour clock.
        xDir = "D:\"
        If Not IO.Directory.Exists(FixPath(xDir)) Then xDir = "C:\"
        sStep = "03"
        sOld = xDir & "InvE"
        If IO.Directory.Exists(FixPath(sOld)) Then
            sStep = "04"
            sMsg = "是否要將InvE資料夾改名?"
            If frmSure.ShowMsg(sMsg, "") Then
                WriteLog("InvE_" & FormatFS(Date.Now, "yyMMddhhmmss"))
                System.IO.Directory.Move(FixPath(sOld), FixPath(xDir & "\InvE_" & FormatFS(Date.Now, "yyMMddhhmmss")))
            End If
        End If
        sStep = "05"
        ' The invoice keys under BK3\IP (folder, password, number range, QR code and print
        ' settings) and the SYS InvE flag are blanked whether or not the folder was renamed.
        SaveSetting("BK3", "IP", "InvE_Dir", "")
        SaveSetting("BK3", "IP", "APIPassword", "")
        SaveSetting("BK3", "IP", "InvNoBE_Next", "")
        SaveSetting("BK3", "IP", "ApplyNumber", "")
        SaveSetting("BK3", "IP", "MinInvNo", "")
        SaveSetting("BK3", "IP", "MaxInvNo", "")
        SaveSetting("BK3", "IP", "NextInvNo", "")
        SaveSetting("BK3", "IP", "InvYear", "")
        SaveSetting("BK3", "IP", "InvMonth", "")
        SaveSetting("BK3", "IP", "BNO", "")
        SaveSetting("BK3", "IP", "QRCode", "")
        SaveSetting("BK3", "IP", "InvPrintType", "")
        SaveSetting("BK3", "IP", "InvPrintPort", "")
        SaveSetting("BK3", "IP", "PrintInvoice", "")
        SaveSetting("BK3", "IP", "PrintDetail", "")
        SaveSetting("BK3", "SYS", "InvE", "")
        sStep = "06"
        sMsg = _T("是否還有其它機台使用電子發票")
        ' The shared UseInvE and InvE_D parameters are cleared only when the user answers that no
        ' other station still uses electronic invoicing.
        If frmSure.ShowMsg(sMsg, "", "Y", "是", "沒有") = False Then
            goFC.SetParamValue("UseInvE", "")
            goFC.SetParamValue("InvE_D", "")
        End If
        sMsg = _T("已清除電子發票設定")
        frmMsg.ShowMsg(sMsg, "")
Bye:
        On Error Resume Next
        Exit Sub
ErrProc:
        ' The reported name carries the stage, for example "cmdClearInvSetting:05" for a failure
        ' while blanking registry keys.
        ErrorProc(sN & ":" & sStep)
        GoTo Bye
        Resume Next
    End Sub
End Class
