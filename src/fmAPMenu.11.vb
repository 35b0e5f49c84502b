' Runs diagnostic and maintenance actions for the electronic-invoice setup and for the sub-machine
' cash report. The settings check reads registry values and shop parameters into label/value rows.
' It compares those values with the text files kept in the invoice data directory and shows the
' rows in a list window. It then warns about missing companion programs. The restore handler picks
' a COM port and passes it, with the cleaned invoice header, to RestoreInvE_Reg. The report
' handler queries OCHECK and ORDERH for one picked date, draws a two-table printout in a preview
' form, and each button handler sends run-time errors through ErrorProc before leaving by its exit
' label.
Option Strict Off
Option Explicit On


Imports System.IO
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Math


Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds each setting to vM as a label, a tab and a value, so the list window's rows follow the
    ''' order of the Add calls. Mismatch rows and OK rows from the file checks use different labels
    ''' but the same two-part form.
    ''' </summary>
    Private Sub cmdCheckInvSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckInvSetting.Click
        '-----------------------------------
        ' 檢查電子發票設定
        '-----------------------------------
        Dim aMsg As String = ""

        ' Any run-time error, such as a short line in one of the data files, jumps to ERR1. ERR1
        ' logs through ErrorProc and resumes at ExitPro, so neither the list window nor the
        ' installation checks appear.
        On Error GoTo ERR1

        Dim APIPassword As String
        Dim InvPrintType As String
        Dim aUseInvE As String
        Dim aUseInvE_D As String

        Dim InvPrintPort As String
        Dim PrintInvoice As String
        Dim PrintDetail As String
        Dim QRCode As String
        Dim InvYear As String
        Dim InvMonth As String
        Dim POSID As String
        Dim InvE As String
        Dim InvE_Dir As String
        Dim MinInvNo As String
        Dim MaxInvNo As String
        Dim NextInvNo As String
        Dim LInvNo As String

        Dim Tmps() As String
        Dim BNO As String
        Dim BNO1 As String
        Dim Terminal As String
        Dim MinNO As String

        Dim InvYear1 As String
        Dim InvMonth1 As String
        Dim MaxInvNO1 As String
        Dim InvNOBE_Next As String
        Dim ApplyNumber As String

        Dim Line As String
        Dim vM As New List(Of String)

        Dim fn As String
        Dim objFile As StreamReader

        Line = ""
        ' Each read uses GetSetting with an empty default, so a missing registry value compares as
        ' "" in the checks below instead of raising an error. Most keys come from the BK3\IP
        ' section; POSID and InvE come from BK3\SYS.
        APIPassword = GetSetting("BK3", "IP", "APIPassword", "")

        InvE_Dir = GetSetting("BK3", "IP", "InvE_Dir", "")
        MinInvNo = GetSetting("BK3", "IP", "MinInvNo", "")
        MaxInvNo = GetSetting("BK3", "IP", "MaxInvNo", "")
        NextInvNo = GetSetting("BK3", "IP", "NextInvNo", "")

        InvYear = GetSetting("BK3", "IP", "InvYear", "")
        InvMonth = GetSetting("BK3", "IP", "InvMonth", "")
        InvPrintType = GetSetting("BK3", "IP", "InvPrintType", "")
        InvPrintPort = GetSetting("BK3", "IP", "InvPrintPort", "")
        PrintInvoice = GetSetting("BK3", "IP", "PrintInvoice", "")
        PrintDetail = GetSetting("BK3", "IP", "PrintDetail", "")

        BNO = GetSetting("BK3", "IP", "BNO", "")
        POSID = GetSetting("BK3", "SYS", "POSID", "")
        QRCode = GetSetting("BK3", "IP", "QRCode", "")


        InvNOBE_Next = GetSetting("BK3", "IP", "InvNoBE_Next", "")
        ApplyNumber = GetSetting("BK3", "IP", "ApplyNumber", "")

        ' InvE is the local registry flag and aUseInvE the shop parameter. Both are uppercased, so
        ' the later test against "Y" also accepts "y".
        InvE = UCase(GetSetting("BK3", "SYS", "InvE", ""))
        aUseInvE = ""
        If GoFC.GetParamValue("UseInvE", aUseInvE) = False Then aUseInvE = ""
        aUseInvE = UCase(aUseInvE)

        aUseInvE_D = ""
        ' Unlike aUseInvE, this value is uppercased only when the parameter lookup succeeds; the
        ' failure branch does nothing.
        If GoFC.GetParamValue("InvE_D", aUseInvE_D) = False Then  '依系統參數設定
        Else
            aUseInvE_D = UCase(aUseInvE_D)
        End If


        ' The two-column header handed to ShowList names parameter name and parameter content,
        ' matching the label and value on each side of the tab.
        Line = "發票印表機型別" & vbTab & InvPrintType
        vM.Add(Line)

        Line = "發票機連接埠" & vbTab & InvPrintPort
        vM.Add(Line)

        Line = "是否預設開立發票" & vbTab & PrintInvoice
        vM.Add(Line)
        Line = "發票是否列印明細" & vbTab & PrintDetail
        vM.Add(Line)
        Line = "下一張開立發票" & vbTab & NextInvNo
        vM.Add(Line)

        Line = "本機開立電子發票" & vbTab & InvE
        vM.Add(Line)
        Line = "本店使用電子發票" & vbTab & aUseInvE
        vM.Add(Line)

        ' Rows whose value is a run of dashes act as section dividers in the list.
        Line = "---電子發票設定檢查---" & vbTab & "--------------------------"
        vM.Add(Line)
        Line = "電子發票QRKey" & vbTab & QRCode
        vM.Add(Line)
        Line = "電子發票列印明細" & vbTab & aUseInvE_D
        vM.Add(Line)
        Dim aDirLabel As String = InvE_Dir
        If aDirLabel = "" Then aDirLabel = "未設定目錄"
        ' An empty setting is replaced by a label that is not an existing directory, so the list
        ' then shows the second label. InvE_Dir itself keeps the configured path.
        If DirExists(InvE_Dir) = False Then aDirLabel = "目錄不存在"
        Line = "電子發票資料目錄" & vbTab & aDirLabel
        vM.Add(Line)

        ' The ADD, VOID, UNVOID and ERR subfolders are created when missing, if the data directory
        ' exists. Any failure shows a message and jumps to ExitPro, which skips the list window and
        ' the installation checks.
        Dim aPath As String = InvE_Dir & "\ADD"
        ' With no data directory there is nowhere to create subfolders, so creation is skipped.
        ' The missing directory is reported again in the backup-file section further down.
        If DirExists(InvE_Dir) = False Then GoTo SubDirDone

        If DirExists(aPath) = False Then
            If MakeDirPath(aPath) = False Then
                aMsg = _T("無法建立資料夾:", "") & aPath
                frmMsg.ShowMsg(aMsg, "", False)
                GoTo ExitPro
            End If
        End If

        aPath = InvE_Dir & "\VOID"
        If DirExists(aPath) = False Then
            If MakeDirPath(aPath) = False Then
                aMsg = _T("無法建立資料夾:", "") & aPath
                frmMsg.ShowMsg(aMsg, "", False)
                GoTo ExitPro
            End If
        End If

        aPath = InvE_Dir & "\UNVOID"
        If DirExists(aPath) = False Then
            If MakeDirPath(aPath) = False Then
                aMsg = _T("無法建立資料夾:", "") & aPath
                frmMsg.ShowMsg(aMsg, "", False)
                GoTo ExitPro
            End If
        End If

        aPath = InvE_Dir & "\ERR"
        If DirExists(aPath) = False Then
            If MakeDirPath(aPath) = False Then
                aMsg = _T("無法建立資料夾:", "") & aPath
                frmMsg.ShowMsg(aMsg, "", False)
                GoTo ExitPro
            End If
        End If
SubDirDone:
        Line = "商家統編" & vbTab & BNO
        vM.Add(Line)
        ' The import from the legacy InvSrv.ini is offered only when no APIPassword is stored
        ' locally and the ini holds a non-empty value. Accepting saves the value to the registry
        ' at once, so later runs skip the prompt. Declining leaves the displayed password empty.
        If APIPassword = "" Then '檢查是否有既有設定, 提示導入既有設定
            If FileExists("C:\InvSrv\InvSrv.ini") Then
                Dim aAPIPassword As String = getIni("C:\InvSrv\InvSrv.ini", "PARAM", "APIPassword")
                If aAPIPassword = "" Then
                Else
                    aMsg = _T("是否導入舊系統(InvSrv)的API密碼設定", "")
                    If frmSure.ShowMsg(aMsg, "", True) Then
                        APIPassword = aAPIPassword
                        SaveSetting("BK3", "IP", "APIPassword", APIPassword)
                    End If
                End If
            End If
        End If
        Line = "商家密碼" & vbTab & APIPassword
        vM.Add(Line)

        Line = "工作站代號" & vbTab & POSID
        vM.Add(Line)

        Line = "發票年度" & vbTab & InvYear
        vM.Add(Line)

        Line = "發票期別" & vbTab & InvMonth
        vM.Add(Line)

        Line = "本批次最小發票號碼" & vbTab & MinInvNo
        vM.Add(Line)
        Line = "本批次最大發票號碼" & vbTab & MaxInvNo
        vM.Add(Line)

        Line = "--- 核對電子發票備份檔 ---" & vbTab & "--------------------------"
        vM.Add(Line)
        ' Exit1 still shows the list and runs the installation checks, so a missing directory
        ' gives a partial list instead of aborting.
        If DirExists(InvE_Dir) = False Then
            Line = "沒找到備份資料夾" & vbTab & aDirLabel
            vM.Add(Line)
            GoTo Exit1
        End If
        ' Each backup file is read for its first line only, which is trimmed and split on commas.
        ' The stream is closed straight after ReadLine, and Encoding.Default means the system ANSI
        ' code page.
        fn = AddBackslash(InvE_Dir, "\") & "InvData.txt"
        BNO1 = ""
        Terminal = ""
        MinNO = ""
        MaxInvNO1 = ""
        LInvNo = ""
        InvMonth1 = ""
        InvYear1 = ""
        If FileExists(fn) = False Then
            Line = "發票基本資料備份檔" & vbTab & "找不到"
            vM.Add(Line)
        Else
            ' An empty file yields a Nothing line, which Trim turns into "". Split of "" gives a
            ' one-element array, so Tmps(1) fails and the handler ends through ERR1. The first
            ' line therefore needs at least two fields.
            objFile = New StreamReader(FixPath(fn), System.Text.Encoding.Default)
            Line = objFile.ReadLine()
            objFile.Close()
            Line = Trim(Line)
            Tmps = Split(Line, ",")
            BNO1 = Tmps(0) '商家統一編號()
            Terminal = Tmps(1)
            ' The checks in this section are plain string comparisons, so values that differ only
            ' in padding or spacing, such as "01" and "1", count as mismatches. Each row shows the
            ' file's value, not the registry's.
            If BNO <> BNO1 Then
                Line = "店家統編不合" & vbTab & BNO1
                vM.Add(Line)
            Else
                Line = "店家統編檢查OK" & vbTab & BNO1
                vM.Add(Line)
            End If
            If Terminal <> POSID Then
                Line = "工作站代號不合" & vbTab & Terminal
                vM.Add(Line)
            Else
                Line = "工作站代號檢查OK" & vbTab & Terminal
                vM.Add(Line)
            End If
        End If
        fn = AddBackslash(InvE_Dir, "\") & "invNOBE.txt"
        If FileExists(fn) = False Then
            Line = "本批發票資料檔" & vbTab & "找不到"
            vM.Add(Line)
        Else
            objFile = New StreamReader(fn, System.Text.Encoding.Default)
            Line = objFile.ReadLine()
            objFile.Close()
            Line = Trim(Line)
            ' This line needs at least five fields: field 0 is the lowest number, 1 the highest, 3
            ' the year and 4 the period, and field 2 is never read. For a line "A,B,C,D,E", the
            ' checks compare D, E, A and B against InvYear, InvMonth, MinInvNo and MaxInvNo.
            Tmps = Split(Line, ",")
            MinNO = Tmps(0) '最小發票號碼()
            MaxInvNO1 = Tmps(1) '最大發票號碼()
            InvYear1 = Tmps(3) '發票年度()
            InvMonth1 = Tmps(4) '發票期別()

            If InvYear1 <> InvYear Then
                Line = "本批發票年度不合" & vbTab & InvYear1
                vM.Add(Line)
            Else
                Line = "本批發票年度檢查OK" & vbTab & InvYear1
                vM.Add(Line)
            End If

            If InvMonth1 <> InvMonth Then
                Line = "本批發票期別不合" & vbTab & InvMonth1
                vM.Add(Line)
            Else
                Line = "本批發票期別檢查OK" & vbTab & InvMonth1
                vM.Add(Line)
            End If

            If MinNO <> MinInvNo Then
                Line = "本批發票最小號碼不合" & vbTab & MinNO
                vM.Add(Line)
            Else
                Line = "本批發票最小號碼檢查OK" & vbTab & MinNO
                vM.Add(Line)
            End If
            If MaxInvNO1 <> MaxInvNo Then
                Line = "本批發票最大號碼不合" & vbTab & MaxInvNO1
                vM.Add(Line)
            Else
                Line = "本批發票最大號碼檢查OK" & vbTab & MaxInvNO1
                vM.Add(Line)
            End If

        End If

        fn = AddBackslash(InvE_Dir, "\") & "invLast.txt"
        If FileExists(fn) = False Then
            Line = "當前發票記錄檔" & vbTab & "找不到"
            vM.Add(Line)
        Else
            objFile = New StreamReader(fn, System.Text.Encoding.Default)
            Line = objFile.ReadLine()
            objFile.Close()
            Line = Trim(Line)
            Tmps = Split(Line, ",")
            ' Only the first field of invLast.txt is used, and it is compared with the NextInvNo
            ' registry value.
            LInvNo = Tmps(0) '下一張發票號碼()
            If LInvNo <> NextInvNo Then
                Line = "下一張發票號碼與本機設定不符" & vbTab & LInvNo
                vM.Add(Line)
            Else
                Line = "下一張發票號碼與本機設定檢查OK" & vbTab & LInvNo
                vM.Add(Line)
            End If
        End If
        ' invNextTerm.txt is optional. Its absence adds no row, and when present its whole trimmed
        ' first line is shown without any comparison.
        fn = AddBackslash(InvE_Dir, "\") & "invNextTerm.txt"
        If FileExists(fn) = True Then
            objFile = New StreamReader(fn, System.Text.Encoding.Default)
            Line = objFile.ReadLine()
            objFile.Close()
            Line = Trim(Line)
            Line = "已預抓下期發票號(InvNextTerm):" & vbTab & Line
            vM.Add(Line)
        End If
Exit1:
        ' ShowList gets the collected rows, a header whose two column titles are split by |, and
        ' the executable name.
        Dim vForm As New frmSelect
        vForm.ShowList(vM, " 設定參數名稱|參數內容", App.EXEName)

        ' Each missing companion file in the application folder gets its own message, so several
        ' may appear one after another.
        If FileExists(App.Path & "\BKInvoice.exe") = False Then
            aMsg = _T("發票列印程式(BKInvoice.exe)未安裝!", "")
            frmMsg.ShowMsg(aMsg, "", False)
        End If
        If FileExists(App.Path & "\InvPost.exe") = False Then
            aMsg = _T("發票上傳服務程式(InvPost.exe)未安裝!", "")
            frmMsg.ShowMsg(aMsg, "", False)
        End If
        If FileExists(App.Path & "\InvPost.exe.config") = False Then
            aMsg = _T("發票上傳服務程式(InvPost.exe.config)未安裝!", "")
            frmMsg.ShowMsg(aMsg, "", False)
        End If
        If FileExists(App.Path & "\QRDLL.dll") = False Then
            aMsg = _T("發票上傳服務程式(QRDLL.dll)未安裝!", "")
            frmMsg.ShowMsg(aMsg, "", False)
        End If
        If FileExists(App.Path & "\InvPost.ini") = False Then
            aMsg = _T("發票上傳服務程式(InvPost.ini)未安裝!", "")
            frmMsg.ShowMsg(aMsg, "", False)
        End If
        ' The upload endpoint is read from InvPost.ini and shown only when either the local flag
        ' or the shop parameter is "Y". When InStr finds the host text from the code after the
        ' first character, the message starts with a test-address warning. Otherwise the endpoint
        ' is shown as the upload address.
        Dim aPostPoint As String = getIni(App.Path & "\InvPost.ini", "PARAM", "EndPoint")
        If InvE = "Y" Or aUseInvE = "Y" Then
            If InStr(aPostPoint, "invoice.cetustek.com.tw", CompareMethod.Text) > 1 Then
                aMsg = "[使用測試網址!]" & vbNewLine & aPostPoint
            Else
                aMsg = "電子發票上傳網址:"
                aMsg = aMsg & vbNewLine & aPostPoint
            End If
            frmMsg.ShowMsg(aMsg, "", False)
        End If

ExitPro:
        On Error Resume Next
        Exit Sub


ERR1:
        ErrorProc("cmdCheckInvSetting_Click")
        Resume ExitPro
        Resume Next
    End Sub
    ''' <summary>
    ''' Restores the e-invoice registry settings after the user confirms and picks a printer COM
    ''' port. Cancelling the confirmation, a failed pick or an empty port each stop before
    ''' RestoreInvE_Reg is called.
    ''' </summary>
    Private Sub cmdInvE_Restore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInvE_Restore.Click
        '-----------------------------------
        ' 還原電子發票設定(不含基本資料)
        '-----------------------------------
        Dim aMsg As String

        On Error GoTo ERR1


        Dim InvHead1 As String
        Dim ComPort As String
        Dim Param1 As String
        aMsg = "復原電子發票設定, 執行前應先復原基本資料及載入備份Reg檔, 要繼續作業嗎?"
        If frmSure.ShowMsg(aMsg, "", True) = False Then Exit Sub

        If GoFC.GetParamValue("InvHead1", InvHead1) = False Then
            InvHead1 = ""
        Else
            InvHead1 = UCase(InvHead1)
        End If
        ' The value is uppercased before the replace, so a stored "no:" prefix is removed too. For
        ' example, "no:AB" becomes "NO:AB" and then "AB". When the parameter is missing, the
        ' header stays "".
        InvHead1 = InvHead1.Replace("NO:", "")

        Param1 = ""
        If PickCOMPORT(ComPort, _T("設定發票機連接埠", "")) = False Then
            aMsg = _T("設定錯誤", "")
            frmMsg.ShowMsg(aMsg, "", False)
            GoTo ExitPro
        ElseIf ComPort = "" Then
            aMsg = _T("需指定連接埠", "")
            frmMsg.ShowMsg(aMsg, "", False)
            GoTo ExitPro
        Else
            Param1 = ComPort
        End If

        ' The log line names the POS id and this action before the restore runs, so the attempt is
        ' recorded even if RestoreInvE_Reg fails.
        aMsg = gPOSID & ": cmdInvE_Restore"
        WriteLog(aMsg)
        ' A False result exits without a message from this handler; success shows a confirmation.
        If RestoreInvE_Reg(InvHead1, Param1, "") = False Then
            GoTo ExitPro
        Else
            aMsg = _T("電子發票設定還原OK", "")
            frmMsg.ShowMsg(aMsg, "", False)
        End If
ExitPro:
        On Error Resume Next
        Exit Sub

ERR1:
        ErrorProc("cmdInvE_Restore_Click")
        Resume ExitPro
        Resume Next

    End Sub
    ''' <summary>
    ''' Passes the checkbox itself, not its checked state, to SetChkParam.
    ''' </summary>
    Private Sub chkSingleSEQ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSingleSEQ.CheckedChanged
        SetChkParam(sender)
    End Sub

#Region "帳號及設定備份還原"


    ''' <summary>
    ''' Lets the user pick any file and stores its full path both in txtAVMTestPath and under
    ''' AP7\AVM\AVMTestPath in the registry. Cancelling leaves both unchanged.
    ''' </summary>
    Private Sub cmdAVMTestPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAVMTestPath.Click
        '------------
        ' windows file open
        '------------
        On Error GoTo cmdAVMTestPath_Click_Error

        Dim myopen As New OpenFileDialog()

        myopen.InitialDirectory = "C:\"
        ' The filter lists the same all-files entry twice, and FilterIndex is 1-based, so 2
        ' selects the second entry. RestoreDirectory puts the process's current directory back
        ' after the dialog closes.
        myopen.Filter = "All files (*.*)|*.*|All files (*.*)|*.*"
        myopen.FilterIndex = 2
        myopen.RestoreDirectory = True

        If (myopen.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            txtAVMTestPath.Text = myopen.FileName
            SaveSetting("AP7", "AVM", "AVMTestPath", txtAVMTestPath.Text)
        End If

cmdAVMTestPath_Click_Exit:
        On Error Resume Next
        Exit Sub
cmdAVMTestPath_Click_Error:
        ErrorProc("cmdAVMTestPath_Click")
        Resume cmdAVMTestPath_Click_Exit
        Resume Next
    End Sub

    ''' <summary>
    ''' Prints a cash check sheet for one picked date: a per-check table from OCHECK, summary
    ''' totals, then a coin table comparing ORDERH counts with OCHECK counts. Everything is drawn
    ''' into the preview form's vsp and mirrored row by row with AddFGLine.
    ''' </summary>
    Private Sub cmdAVMReport1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAVMReport1.Click
        '-------------------
        ' 子母機收銀統計表
        '-------------------
        Dim aCheckDate As String
        Dim vForm As frmVSPBlank
        Dim rs As FitsRS
        Dim aHeader As String
        Dim aFormat As String
        Dim TextLine As String
        Dim aCheckNo As String
        Dim aCheckAmt As Decimal
        Dim aPayType As String
        Dim aPayAmt1 As Decimal
        Dim aPayAmt2 As Decimal
        Dim aPrePayAmt As Decimal
        Dim aDOAmt As Decimal
        Dim aRoomAmt As Decimal
        Dim aMiscAmt As Decimal
        Dim aCPrinter
        Dim aCount01 As Integer
        Dim aCount02 As Integer
        Dim aCount03 As Integer
        Dim aCount04 As Integer
        Dim aSCount01 As Integer
        Dim aSCount02 As Integer
        Dim aSCount03 As Integer
        Dim aSCount04 As Integer
        Dim aTRCash As Decimal
        Dim aTDOCash As Decimal
        Dim aTRPay1 As Decimal
        Dim aTRPay2 As Decimal
        Dim aTRRoom As Decimal
        Dim aTRPayAmt1 As Decimal
        Dim aTRPayAmt2 As Decimal


        On Error GoTo cmdAVMReport1_Click_Error
        If frmDate.PickDate("", "") = False Then GoTo ExitPro
        aTRPayAmt1 = 0
        aTRPayAmt2 = 0
        Dim aErr As String

        aCheckDate = frmDate.DatePicked

        ' If the configured printer is not installed, the device is left as vsp's default.
        aCPrinter = GetSetting("AP7", "KP", "CPrinter", "")


        vForm = New frmVSPBlank
        vForm.ResetPage(5, "")

        If vForm.IsPrinterInstalled(aCPrinter) = False Then
        Else
            vForm.vsp.Device = aCPrinter
        End If

        Me.Cursor = Cursors.WaitCursor

        ' vSQL is not declared in this method, so it is a shared string used elsewhere too, and it
        ' is rebuilt in full before each Execute. The query takes the picked date's rows from
        ' shift M or shift name AVM, in check-number order.
        vSQL = " SELECT * From OCHECK "
        vSQL = vSQL & " Where CheckDate = " & GoFC.QuotDate(aCheckDate)
        vSQL = vSQL & " And (ShiftID = 'M' or ShiftName = 'AVM') "
        vSQL = vSQL & " ORDER BY CheckNo "
        rs = GoFC.Execute(vSQL, 0)
        ' When no rows match, the loop below does not run and the sheet still prints with zero
        ' totals.
        If rs.EOF Then
            aErr = _T("沒有找到資料", "")
        End If

        vForm.fvHeader = _T("收鈔檢查表", "") & FormatFS(aCheckDate, "YYYYMMDD")
        With vForm.vsp
            .StartDoc()
            ' The separators match the # between columns and the ; at row end used in every format
            ' and row string below, so new columns must follow the same form.
            .TableSep = "#;"

            .Paragraph = _T("收銀檢查表", "")
            .CurrentY = .CurrentY + 200
            .Paragraph = _T("日期:", "") & aCheckDate
            .FontBold = False
            .FontSize = 10
            aFormat = "<600#>750#>1050#>1050;"


            TextLine = _T("單號#結帳額#收鈔+幣#退鈔+幣;", "")
            aHeader = TextLine
            .AddTable(aFormat, "", aHeader)
            vForm.AddFGLine(aHeader)
            Do While Not rs.EOF
                aCheckNo = rs("CheckNo") & ""
                ' Only the last four characters of the check number are printed.
                aCheckNo = RightFS(aCheckNo, 4)
                aCheckAmt = ValFS(rs("CheckAmt") & "")
                aPayType = rs("PayType") & ""
                aPayAmt1 = ValFS(rs("PayAmt1") & "")
                aPayAmt2 = ValFS(rs("PayAmt2") & "")
                aPrePayAmt = ValFS(rs("PrePayAmt") & "")
                aDOAmt = ValFS(rs("DOAmt") & "")
                aRoomAmt = ValFS(rs("RoomAmt") & "")
                aMiscAmt = ValFS(rs("MiscAmt") & "")

                TextLine = aCheckNo
                TextLine = TextLine & "#" & aCheckAmt
                ' Pay type 1 prints the card label with PayAmt1, and type 2 prints a second label
                ' with PayAmt2. Every other type fills the last two columns with cash in and cash
                ' out, each followed by "+amount" only when the extra amount is positive. For
                ' example, PrePayAmt 500, DOAmt 30, RoomAmt 0 and MiscAmt 5 give "…#500+30#0+5;".
                Select Case aPayType
                    Case "1"
                        TextLine = TextLine & "#" & "信用卡"
                        TextLine = TextLine & "#" & aPayAmt1
                        TextLine = TextLine & ";"
                    Case "2"
                        TextLine = TextLine & "#" & "LINEPAY"
                        TextLine = TextLine & "#" & aPayAmt2
                        TextLine = TextLine & ";"
                    Case Else
                        TextLine = TextLine & "#" & aPrePayAmt
                        If aDOAmt > 0 Then
                            TextLine = TextLine & "+" & aDOAmt
                        End If
                        TextLine = TextLine & "#" & aRoomAmt
                        If aMiscAmt > 0 Then
                            TextLine = TextLine & "+" & aMiscAmt
                        End If
                        TextLine = TextLine & ";"
                End Select
                .AddTable(aFormat, "", TextLine)
                vForm.AddFGLine(TextLine)
                ' Each total adds every row whatever its pay type. CheckAmt feeds the sales total,
                ' PrePayAmt the notes received, DOAmt the coins received, RoomAmt the notes
                ' refunded and MiscAmt the coins refunded, in the order of the printed lines
                ' below. The Decimal locals start at zero by default.
                aTRCash = aTRCash + aCheckAmt
                aTDOCash = aTDOCash + aPrePayAmt
                aTRRoom = aTRRoom + aDOAmt
                aTRPay1 = aTRPay1 + aRoomAmt
                aTRPay2 = aTRPay2 + aMiscAmt
                aTRPayAmt1 = aTRPayAmt1 + aPayAmt1
                aTRPayAmt2 = aTRPayAmt2 + aPayAmt2
                rs.MoveNext()
            Loop
            .CurrentY = .CurrentY + 200
            TextLine = _T(" 營業總額: ", "") & FormatFS(aTRCash, gAmtFmt)
            .Paragraph = TextLine
            vForm.AddFGLine(TextLine)
            ' The two pay-type totals are printed only when positive; the sales, note and coin
            ' totals are always printed.
            If aTRPayAmt1 > 0 Then
                TextLine = _T(" 刷卡總額: ", "") & FormatFS(aTRPayAmt1, gAmtFmt)
                .Paragraph = TextLine
                vForm.AddFGLine(TextLine)
            End If

            If aTRPayAmt2 > 0 Then
                TextLine = _T(" LINEPAY: ", "") & FormatFS(aTRPayAmt2, gAmtFmt)
                .Paragraph = TextLine
                vForm.AddFGLine(TextLine)
            End If

            TextLine = _T(" 收鈔總額: ", "") & FormatFS(aTDOCash, gAmtFmt)
            .Paragraph = TextLine
            vForm.AddFGLine(TextLine)

            TextLine = _T(" 收幣總額: ", "") & FormatFS(aTRRoom, gAmtFmt)
            .Paragraph = TextLine
            vForm.AddFGLine(TextLine)

            TextLine = _T(" 退鈔總額: ", "") & FormatFS(aTRPay1, gAmtFmt)
            .Paragraph = TextLine
            vForm.AddFGLine(TextLine)

            TextLine = _T(" 退幣總額: ", "") & FormatFS(aTRPay2, gAmtFmt)
            .Paragraph = TextLine
            vForm.AddFGLine(TextLine)


            ' This aggregate still returns one row when no records match, with null sums; & ""
            ' turns them into empty strings before ValFS.
            vSQL = " SELECT Sum(CustCount01) as Count01 , "
            vSQL = vSQL & "  Sum(CustCount02) as Count02 , "
            vSQL = vSQL & "  Sum(CustCount03) as Count03 , "
            vSQL = vSQL & "  Sum(CustCount04) as Count04  "
            vSQL = vSQL & "  From OCHECK "
            vSQL = vSQL & " Where CheckDate = " & GoFC.QuotDate(aCheckDate)
            vSQL = vSQL & " And (ShiftID = 'M' or ShiftName = 'AVM') "
            rs = GoFC.Execute(vSQL, 0)
            If Not rs.EOF Then
                aCount01 = ValFS(rs("Count01") & "")
                aCount02 = ValFS(rs("Count02") & "")
                aCount03 = ValFS(rs("Count03") & "")
                aCount04 = ValFS(rs("Count04") & "")

            End If
            ' ORDERH is filtered by order date and by AVM as server or user id, while OCHECK above
            ' uses the shift filter. The two sums can therefore come from different sets of
            ' records.
            vSQL = " SELECT Sum(CustCount01) as Count01 , "
            vSQL = vSQL & "  Sum(CustCount02) as Count02 , "
            vSQL = vSQL & "  Sum(CustCount03) as Count03 , "
            vSQL = vSQL & "  Sum(CustCount04) as Count04  "
            vSQL = vSQL & "  From ORDERH "
            vSQL = vSQL & " Where OrderDate = " & GoFC.QuotDate(aCheckDate)
            vSQL = vSQL & " And (ServID = 'AVM' or UserID = 'AVM') "
            rs = GoFC.Execute(vSQL, 0)
            If Not rs.EOF Then
                aSCount01 = ValFS(rs("Count01") & "")
                aSCount02 = ValFS(rs("Count02") & "")
                aSCount03 = ValFS(rs("Count03") & "")
                aSCount04 = ValFS(rs("Count04") & "")
            End If
            ' Count04 through Count01 map to the 50, 10, 5 and 1 dollar rows. The received column
            ' holds the ORDERH sums and the refunded column the OCHECK sums, and the change column
            ' is ORDERH minus OCHECK.
            aFormat = "<900#^750#^750#>900;"
            TextLine = _T("幣別#收幣#退幣#增減數;", "")
            aHeader = TextLine
            .AddTable(aFormat, "", aHeader)
            vForm.AddFGLine(aHeader)
            TextLine = "50元"
            TextLine = TextLine & "#" & aSCount04
            TextLine = TextLine & "#" & aCount04
            ' Subtraction binds tighter than &, so the difference is computed before joining. For
            ' 12 received and 5 refunded, the row reads "50元#12#5#7;".
            TextLine = TextLine & "#" & aSCount04 - aCount04 & ";"
            .AddTable(aFormat, "", TextLine)
            vForm.AddFGLine(TextLine)
            TextLine = "10元"
            TextLine = TextLine & "#" & aSCount03
            TextLine = TextLine & "#" & aCount03
            TextLine = TextLine & "#" & aSCount03 - aCount03 & ";"
            .AddTable(aFormat, "", TextLine)
            vForm.AddFGLine(TextLine)
            TextLine = "5元"
            TextLine = TextLine & "#" & aSCount02
            TextLine = TextLine & "#" & aCount02
            TextLine = TextLine & "#" & aSCount02 - aCount02 & ";"
            .AddTable(aFormat, "", TextLine)
            vForm.AddFGLine(TextLine)
            TextLine = "1元"
            TextLine = TextLine & "#" & aSCount01
            TextLine = TextLine & "#" & aCount01
            TextLine = TextLine & "#" & aSCount01 - aCount01 & ";"
            .AddTable(aFormat, "", TextLine)
            vForm.AddFGLine(TextLine)


        End With
        ' EndDoc must follow all drawing before the preview is shown modally. The cursor is reset
        ' first so it does not stay busy over the dialog.
        vForm.vsp.EndDoc()
        Me.Cursor = Cursors.Default
        vForm.ShowDialog()

ExitPro:
        On Error Resume Next
        ' The error path also lands here, so the wait cursor is cleared even when a query or print
        ' step fails.
        Me.Cursor = Cursors.Default
        Exit Sub
cmdAVMReport1_Click_Error:
        ErrorProc("cmdAVMReport1_Click")
        Resume ExitPro
        Resume Next

    End Sub

    Private Sub cmdAVMClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAVMClear.Click

        On Error GoTo cmdAVMClear_Click_Click_Error

cmdAVMClear_Click_Exit:
        On Error Resume Next
        Exit Sub
cmdAVMClear_Click_Click_Error:
        ErrorProc("cmdAVMClear_Click_Click")
        Resume cmdAVMClear_Click_Exit
        Resume Next

    End Sub

#End Region

End Class
