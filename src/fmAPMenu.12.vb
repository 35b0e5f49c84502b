' Handlers for the maintenance and settings page of the main form. They rebuild a day's M_CHECK
' summary from OCHECK, test invoice and kitchen printers, start the e-invoice upload program and
' count the files still waiting, update programs through the FTP helpers, and save options to the
' registry, ini files or database parameters. Every handler uses the same On Error GoTo ErrHand /
' ErrExit layout. Handlers that hide a button, disable the form or show the wait cursor undo that
' in ErrExit, so the control comes back after an error or an early jump. Queries are built in the
' shared vSQL string and run through goFC.
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports ADODB
Imports C1.Win.C1Command

Imports System.Drawing.Printing
Imports System.IO.Ports

Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds or refreshes the one M_CHECK row for a business date and returns True only when the
    ''' insert or update succeeds. The totals come from two sources: summed OCHECK columns for that
    ''' date, and CalcDailySales.
    ''' </summary>
    Function Update_M_Check(pvOPDate As String, Optional psDWDscp As String = "") As Boolean
        On Error GoTo ErrHand
        Dim rs As FitsRS, bOK As Boolean = False
        Dim mCheck As M_CHECK
        Dim pvCheckAmt As Decimal, pvCashAmt As Decimal, pvServiceAmt As Decimal, pvDiscount As Decimal
        Dim pvTax As Decimal, pvCardAmt As Decimal, pvSignAmt As Decimal
        Dim pvCustTotal As Integer, pvOrderAmt As Decimal
        Dim vDesc As String

        vDesc = psDWDscp

        ' One aggregate row per call, summed over every OCHECK record whose OPDate matches; the
        ' Sum columns can be null when no checks exist, hence the & "" before ValFS further down.
        vSQL = "SELECT Sum(CustTotal) as SumCustTotal"
        vSQL &= " , Sum(OrderAmt) as SumOrderAmt"
        vSQL &= " , Sum(Service) as SumService"
        vSQL &= " , Sum(Discount) as SumDiscount"
        vSQL &= " , Sum(Tax) as SumTax"
        vSQL &= " , Sum(CheckAmt) as SumCheckAmt"
        vSQL &= " , Sum(CashAmt) as SumCashAmt"
        vSQL &= " , Sum(PayAmt1) as SumPayAmt1"
        vSQL &= " , Sum(PayAmt2) as SumPayAmt2"
        vSQL &= " , Sum(PayAmt3) as SumPayAmt3"
        vSQL &= " , Sum(PayAmt4) as SumPayAmt4"

        vSQL &= " From OCHECK"
        vSQL &= "  Where OPDate = " & goFC.QuotDate(pvOPDate)
        rs = FitsDB.goFC.Execute(vSQL)
        ' An early exit here leaves the function's default value, so the caller sees False.
        If rs.EOF Then Exit Function
        '彙總該天每張OCheck 帳計算取得銷售資料-------------------
        pvCheckAmt = 0 : pvCashAmt = 0 : pvServiceAmt = 0 : pvDiscount = 0 : pvTax = 0
        pvOrderAmt = 0
        pvCustTotal = 0 : pvCardAmt = 0 : pvSignAmt = 0

        '取銷售統計(map8801.fmx)
        CalcDailySales(pvOPDate, "", pvCheckAmt, pvCashAmt, pvServiceAmt,
                       pvTax, pvDiscount, pvOrderAmt, pvCustTotal,
                       pvCardAmt, pvSignAmt, 0, 0)

        'M_CHECK 帳
        mCheck = New M_CHECK
        ' CustTotal, OrderAmt and CheckAmt take the CalcDailySales results. Service, tax,
        ' discount, cash and the four PayAmt columns take the OCHECK sums from the first query.
        mCheck.OPDate = pvOPDate
        mCheck.UserID = gUserID
        mCheck.CustTotal = pvCustTotal
        mCheck.OrderAmt = pvOrderAmt
        mCheck.Service = ValFS(rs("sumService") & "")
        mCheck.Tax = ValFS(rs("SumTax") & "")
        mCheck.Discount = ValFS(rs("SumDiscount") & "")
        mCheck.CheckAmt = pvCheckAmt
        mCheck.CashAmt = ValFS(rs("sumCashAmt") & "")
        mCheck.Remark = vDesc
        mCheck.CardAmt = ValFS(rs("sumPayAmt1") & "")
        mCheck.SignAmt = ValFS(rs("SumPayAmt2") & "")
        mCheck.PPayAmt = ValFS(rs("SumPayAmt3") & "")
        mCheck.OtherAmt = ValFS(rs("SumPayAmt4") & "")

        vSQL = "Select * From M_CHECK"
        vSQL &= " WHERE OPDate = " & goFC.QuotDate(pvOPDate)
        rs = FitsDB.goFC.Execute(vSQL)
        ' No row for the date means insert. Otherwise the existing RNo identifies the row to
        ' update and its stored Remark replaces vDesc, so psDWDscp is written only when the row is
        ' first created.
        If rs.EOF Then
            If mCheck.AddNew(FitsDB.goFC) = False Then
                Exit Function
            End If
        Else
            mCheck.RNo = ValFS(rs("RNo") & "")
            mCheck.Remark = rs("Remark") & ""
            If mCheck.Update(FitsDB.goFC) = False Then Exit Function
        End If
        ' Reached only after AddNew or Update returned True.
        bOK = True
ErrExit:
        On Error Resume Next
        Update_M_Check = bOK
        Exit Function
' Resume ErrExit skips the remaining steps, so the result stays False.
ErrHand:
        ErrorProc("Update_M_Check")
        Resume ErrExit
    End Function


    ''' <summary>
    ''' Reads the invoice printer type and port from the BK3/IP registry section and reports whether
    ''' CheckINVPrint can reach the printer on that port.
    ''' </summary>
    Private Sub cmdTestInvPrinter_Click(sender As Object, e As System.EventArgs) Handles cmdTestInvPrinter.Click
        On Error GoTo ErrHand
        Dim mInvPort As String, mInvType As String
        Dim sMsg As String
        mInvPort = GetSetting("BK3", "IP", "InvPrintPort", "")
        mInvType = GetSetting("BK3", "IP", "InvPrintType", "")

        ' Without a port there is nothing to test, so the check is skipped.
        If mInvPort = "" Then
            sMsg = _T("沒有設定連接端口")
            frmMsg.ShowMsg(sMsg)
            Exit Sub
        End If
        If CheckINVPrint(mInvType, mInvPort) = False Then
            '雖無法連線, 但發票機可能依舊可以正常列印,
            sMsg = "發票機無法連線" & vbCrLf
            sMsg += "紙卷位置不正常或其它狀態錯誤"
            sMsg += "請把發票機關機重開"
        Else
            sMsg = _T("端口") & mInvPort & _T("檢測回應正常")
        End If
        frmMsg.ShowMsg(sMsg)

ErrExit:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdTestInvPrinter_Click")
        ' Resume Next continues with the statement after the one that failed, so the handler may
        ' still show a message after an error.
        Resume Next
    End Sub


    ''' <summary>
    ''' Runs InvPost.exe twice, first for newly issued invoices and then with "DU" for voided ones.
    ''' After each run it counts the files left in the backup folder's ADD and VOID subfolders and
    ''' reports how many are still pending.
    ''' </summary>
    Private Sub cmdInvPostDU_Click(sender As Object, e As System.EventArgs) Handles cmdInvPostDU.Click
        On Error GoTo ErrHand
        Dim lDir As String, sMsg As String, lCount As Integer
        Dim lVoidCnt As Integer, lVoidCnt2 As Integer, lVoidTot As Integer

        Me.Cursor = Cursors.WaitCursor

        lDir = GetSetting("BK3", "IP", "InvE_Dir", "")
        If lDir = "" Then
            sMsg = "未設定電子發票備份路徑"
            frmMsg.ShowMsg(sMsg)
            ' Jumping to ErrExit instead of exiting directly restores the default cursor set to
            ' WaitCursor above.
            GoTo ErrExit
        End If
        ShellAndWait("InvPost.exe", 1, 30)   '二聯通路資料
        lCount = 0
        ' Each .txt file left in ADD counts as one invoice not yet uploaded.
        Call CountInvEFile(lDir & "\ADD", "txt", lCount)
        If lCount > 0 Then
            sMsg = "還有" & lCount & "張發票資料未上傳"
        Else
            sMsg = "新開發票資料已全部上傳"
        End If
        frmMsg.ShowMsg(sMsg)


        lVoidCnt = 0 : lVoidCnt2 = 0
        WriteLog("作廢發票上傳InvPost DU=>" & App.Path)
        StartProg("InvPost.exe", "DU")
        Pause(1.5)
        DoEvents()
        Call CountInvEFile(lDir & "\VOID", "del", lVoidCnt)
        Call CountInvEFile(lDir & "\VOID", "txt", lVoidCnt2)
        ' Voids may be left as .del or .txt files, so both counts are added; for example, 2 .del
        ' and 3 .txt files produce a message reporting 5 voided invoices still pending.
        lVoidTot = lVoidCnt + lVoidCnt2
        If lVoidTot > 0 Then
            sMsg = "還有" & lVoidTot & "張發票作廢資料未上傳"
        Else
            sMsg = "作廢發票資料已全部上傳"
        End If
        frmMsg.ShowMsg(sMsg)

ErrExit:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Exit Sub
ErrHand:
        ErrorProc("cmdInvPostDU_Click")
        Resume Next
    End Sub


    ''' <summary>
    ''' Counts the files matching *.&lt;psFileType&gt; in psDir and returns the number through
    ''' piCount. On error piCount keeps whatever the caller put there, which is why the callers zero
    ''' it first, and the function returns False.
    ''' </summary>
    Private Function CountInvEFile(psDir As String, psFileType As String, ByRef piCount As Integer) As Boolean
        On Error GoTo ErrHand
        Dim bOK As Boolean = False, fname As String
        Dim i As Integer
        i = 0
        ' Dir with a pattern starts a new enumeration, and each Dir() with no argument returns the
        ' next match from that same enumeration. An empty string means no more matches, so an
        ' empty or missing folder gives a count of 0.
        fname = Dir(psDir & "\*." & psFileType)
        Do While fname <> ""
            i += 1
            fname = Dir()
        Loop
        piCount = i
        bOK = True
ErrExit:
        On Error Resume Next
        Return bOK
ErrHand:
        ErrorProc("CountInvEFile")
        Resume ErrExit
    End Function

    ''' <summary>
    ''' Each checkbox handler of this form hands the checkbox itself to SetChkParam rather than
    ''' passing a value.
    ''' </summary>
    Private Sub chkUseKPortSrv_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseKPortSrv.CheckedChanged
        SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Lets the operator pick a default login account from ID_User and saves it under
    ''' AP7/SYS/DefUserID.
    ''' </summary>
    Private Sub cmdAutoLoginID_Click(sender As Object, e As EventArgs) Handles cmdDefUserID.Click
        Dim sUserID As String
        On Error GoTo ErrHand
        Dim frm As frmCombo, rs As FitsRS
        Dim vCode As String = "", vValue As String = ""


        frm = New frmCombo
        vSQL = "Select GrpID, UserID From ID_User "
        ' The IDSA account is left out of the list, which is sorted by group and then by account.
        vSQL &= " Where UserID <> 'IDSA'  order by GrpID, UserID"
        rs = goFC_IDMENU.Execute(vSQL)
        ' When the pick is cancelled the account is cleared, so an empty string is saved and
        ' shown.
        If frm.PickRST(rs, vValue, sUserID, _T("組別"), _T("帳號")) = False Then
            sUserID = ""
        End If
        txtDefUserID.Text = sUserID
        SaveSetting("AP7", "SYS", "DefUserID", sUserID)
ErrExit:
        On Error Resume Next
        frm = Nothing
        Exit Sub
ErrHand:
        ErrorProc("cmdAutoLoginID_Click")
        Resume Next
    End Sub

    Private Sub cmdCheckPrinterIP_Click(sender As Object, e As EventArgs) Handles cmdCheckPrinterIP.Click
        On Error GoTo ErrHand
        Dim sCode As String = "", sValue As String = ""

        ' The entered IP goes both into the text box and into the ini file through the
        ' two-argument putIni.
        If frmANumKey.ShowInput2(sValue, _T("請輸入IP:") & "(192.168.X.XX)") = False Then Exit Sub
        txtCheckPrinterIP.Text = sValue
        putIni("CheckPrinterIP", sValue)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdCheckPrinterIP_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Prints a test invoice with an empty item list and a blank invoice number, after checking
    ''' that the company-name parameter fits on the invoice header.
    ''' </summary>
    Private Sub cmdPrintInvTest_Click(sender As Object, e As EventArgs) Handles cmdPrintInvTest.Click
        Dim sValue As String
        On Error GoTo ErrHand

        Dim mInvType As String, mInvPort As String
        Dim sMsg As String

        If goFC.GetParamValue("InvHead0", sValue) Then
            ' The limit is in bytes of the system default code page. On a double-byte code page
            ' each Chinese character takes 2 bytes, so 17 characters (34 bytes) pass and 18 (36
            ' bytes) are rejected.
            Dim lLen As Integer = System.Text.Encoding.Default.GetBytes(sValue).Length
            If lLen > 34 Then
                sMsg = "發票公司名稱參數設定錯誤, 需小於17個中文字"
                frmMsg.ShowMsg(sMsg)
                Exit Sub
            End If
        End If


        mInvType = GetSetting("BK3", "IP", "InvPrintType", "")
        mInvPort = GetSetting("BK3", "IP", "InvPrintPort", "")
        ' Both the printer type and the port must be configured before a printer object can be set
        ' up.
        If mInvType = "" Or mInvPort = "" Then Exit Sub

        Dim pvInvPrinter As New InvPrinter
        Dim lProdList As New List(Of String)

        ' setInvPrinter fills pvInvPrinter from the type and port before printing.
        Call setInvPrinter(mInvType, mInvPort, pvInvPrinter)
        pvInvPrinter.InvNO = ""
        pvInvPrinter.PrintInv_T70E2(lProdList, False)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdPrintInvTest_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Stores "Y" when checked and an empty string when cleared.
    ''' </summary>
    Private Sub chkWP_K650_CheckedChanged(sender As Object, e As EventArgs) Handles chkWP_K650.CheckedChanged
        If chkWP_K650.Checked Then
            SaveSetting("BK3", "IP", "WP-K650", "Y")
        Else
            SaveSetting("BK3", "IP", "WP-K650", "")
        End If
    End Sub

    Private Sub chkUseMultiDiscount_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseMultiDiscount.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkUseItemDiscount_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseItemDiscount.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkUseItemDO_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseItemDO.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkDiscountNDItem_CheckedChanged(sender As Object, e As EventArgs) Handles chkDiscountNDItem.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub cmdTestAllPrinters_Click(sender As Object, e As EventArgs) Handles cmdTestAllPrinters.Click
        Dim sMsg As String
        On Error GoTo ErrHand
        ' The button is hidden while the printers are checked, and DoEvents repaints the form
        ' first so the change shows. ErrExit brings the button back.
        cmdTestAllPrinters.Visible = False
        DoEvents()
        ' sMsg is passed to CheckAllPrinters and its contents are shown afterwards.
        CheckAllPrinters(sMsg)
        frmMsg.ShowMsg(sMsg)
ErrExit:
        On Error Resume Next
        cmdTestAllPrinters.Visible = True
        Exit Sub
ErrHand:
        ErrorProc("cmdTestAllPrinters_Click")
        Resume Next
    End Sub

    Private Sub chkUseChangeItem_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseChangeItem.CheckedChanged
        SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Opens the card reader once and then loads a key into it, showing a message after each step.
    ''' </summary>
    Private Sub cmdD8Test_Click(sender As Object, e As EventArgs) Handles cmdD8Test.Click
        On Error GoTo ErrHand
        Dim pass As String
        Dim sMsg As String

        ' A negative icdev means the reader has not been opened yet. A handle from an earlier
        ' click is reused, so dc_init runs only until it succeeds.
        If bmD8Lib.icdev < 0 Then
            '語法 int dc_init(int port,long baud);
            '參數 port 表示介面模式,介面模式的對映為:
            '0:USB 介面 100-108:COM1-9 介面
            '說明 初始化讀卡器,返回與讀卡器通訊的標示符.
            bmD8Lib.icdev = dc_init(100, 115200)
        End If
        If bmD8Lib.icdev < 0 Then
            sMsg = "dc_init Error!"
            frmMsg.ShowMsg(sMsg)
            Exit Sub
        End If
        sMsg = "dc_init OK."
        frmMsg.ShowMsg(sMsg)

        pass = "ffffffffffff"
        bmD8Lib.st = dc_load_key_hex(bmD8Lib.icdev, 0, 1, pass)
        ' dc_load_key_hex returns 0 on success; any other status stops the test.
        If bmD8Lib.st <> 0 Then
            sMsg = "dc_init Error!"
            frmMsg.ShowMsg(sMsg)
            Exit Sub
        End If
        sMsg = "dc_Load_key_hex() OK."
        frmMsg.ShowMsg(sMsg)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("ProcessName")
        Resume Next
    End Sub

    Private Sub cmdEscP_SpaceL_Click(sender As Object, e As EventArgs) Handles cmdEscP_SpaceL.Click
        On Error GoTo ErrHand
        Dim sCode As String = "", sValue As String = ""

        ' The default is 70, and the value is saved under AP7/KP/EscP_SpaceL exactly as typed.
        If frmNumKey.ShowInput(sValue, _T("輸入行距(0-255)"), "70") = False Then Exit Sub
        txtEscP_SpaceL.Text = sValue
        SaveSetting("AP7", "KP", "EscP_SpaceL", sValue)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdEscP_SpaceL_Click")
        Resume Next
    End Sub

    Private Sub chkPrintNoSeqNo_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintNoSeqNo.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkPrintCheckNoNo_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintCheckNoNo.CheckedChanged
        SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' First fetches APClient.exe and BKSaveLocal.exe from the FTP source into the AP7 folder, but
    ''' only when they are missing from the program folder. Then it updates the running program's
    ''' own executable.
    ''' </summary>
    Private Sub cmdUpdateProg_Click(sender As Object, e As EventArgs) Handles cmdUpdateProg.Click
        On Error GoTo ErrHand
        Dim sFileName As String
        Dim sMsg As String

        cmdUpdateProg.Visible = False
        DoEvents()
        sMsg = _T("本作業需在主機執行")
        lblMsg.Text = sMsg

        If Not FileExists(App.Path & "\APClient.exe") Then
            FTPUpdateAP7("APClient.exe", "C:\BK35\AP7")
        End If
        If Not FileExists(App.Path & "\BKSaveLocal.exe") Then
            FTPUpdateAP7("BKSaveLocal.exe", "C:\BK35\AP7")
        End If


        ' App.EXEName gives the running program's name, so this step updates whichever executable
        ' is running.
        sFileName = App.EXEName & ".EXE"
        FTPUpdateProg(sFileName, True)
ErrExit:
        On Error Resume Next
        cmdUpdateProg.Visible = True
        Exit Sub
ErrHand:
        ErrorProc("cmdUpdateProg_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves the entered customer ID as the AP7CID parameter. It then looks for a registry entry
    ''' keyed by that ID under AP7/AP7CID.
    ''' </summary>
    Private Sub cmdAP7CID_Click(sender As Object, e As EventArgs) Handles cmdAP7CID.Click
        On Error GoTo ErrHand
        Dim sCode As String = "", sValue As String = ""

        If frmANumKey.ShowInput2(sValue, _T("請輸入用戶識別碼") & "(AP7CID)") = False Then Exit Sub
        txtAP7CID.Text = sValue
        goFC.SetParamValue("AP7CID", sValue)

        If txtAP7CID.Text <> "" Then
            ' Only when an entry exists is the value shown in txtMCDateE and the global gsAP7CID
            ' set; with no entry the parameter is still saved but the global keeps its old value.
            sValue = GetSetting("AP7", "AP7CID", txtAP7CID.Text, "")
            If sValue <> "" Then
                txtMCDateE.Text = sValue
                gsAP7CID = txtAP7CID.Text
                goFC.SetParamValue("AP7CID", gsAP7CID)
            End If
        End If
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdAP7CID_Click")
        Resume Next
    End Sub

    Private Sub cmdUpd_EXE_Click(sender As Object, e As EventArgs) Handles cmdUpd_EXE.Click
        Dim sValue As String
        On Error GoTo ErrHand
        Dim sDefault As String, sMsg As String, sFileName As String, sCode As String

        ' sender is typed Object, so Visible is set through late binding; this hides whichever
        ' button raised the click.
        sender.Visible = False
        DoEvents()

        If gvCustApp <> "" Then
            sDefault = "UPD" & gvCustApp
        Else
            sDefault = "UPDEXE"
        End If

        sMsg = _T("本作業需在主機執行")
        lblMsg.Text = sMsg

        If frmANumKey.ShowInput2(sValue, sMsg, sDefault) = False Then GoTo ErrExit
        ' The name is upper-cased and ".EXE" is appended when missing. For example, "kds" becomes
        ' "KDS.EXE", which the Select below sends to C:\KDS; any name not listed there goes to
        ' C:\BK35\AP7.
        sValue = UCase(sValue)
        If sValue.Contains(".EXE") Then
            sDefault = sValue
        Else
            sDefault = sValue & ".EXE"
        End If

        ' The match uses sDefault without ".EXE", so both "KDS" and "KDS.EXE" go to C:\KDS.
        Select Case Replace(sDefault, ".EXE", "")
            Case "BNSERV"
                UpdateAP7(sDefault, "C:\BNServ", "/")
            Case "BKKPORTSRV"
                UpdateAP7(sDefault, "C:\BKKPortSrv", "/")
            Case "BKTCPSRV"
                UpdateAP7(sDefault, "C:\BKTCPSrv", "/")
            Case "KDS"
                UpdateAP7(sDefault, "C:\KDS", "/")
            Case Else
                UpdateAP7(sDefault, "C:\BK35\AP7", "AP7")
        End Select
ErrExit:
        On Error Resume Next
        sender.Visible = True
        Exit Sub
ErrHand:
        ErrorProc("cmdUpd_EXE_Click")
        Resume Next
    End Sub

    Private Sub chkUseDrawLine_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseDrawLine.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkUseItemUpDn_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseItemUpDn.CheckedChanged
        SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Lets the operator pick any file, confirm it, and push it through one of two FTP update
    ''' routines chosen by the file name.
    ''' </summary>
    Private Sub cmdUpdateAPProg_Click(sender As Object, e As EventArgs) Handles cmdUpdateAPProg.Click
        On Error GoTo ErrHand

        Dim sFileName As String, sValue As String, sMsg As String, sCode As String, sPath As String
        Dim FDlgB As New OpenFileDialog
        FDlgB.DefaultExt = "exe"
        FDlgB.InitialDirectory = "c:\BK35\AP7"
        FDlgB.Filter = "EXE files|*.exe|DLL files|*.dll|All files|*.*"
        FDlgB.Title = _T("請選擇要更新的檔案...")
        ' Cancelling the dialog skips the update, but ErrExit still runs and restores the form
        ' state.
        If FDlgB.ShowDialog <> DialogResult.Cancel Then
            sFileName = FDlgB.FileName
            sValue = GetFileName(sFileName)
            sPath = GetPath(sFileName)

            sMsg = _T("確定要更新程式:") & sFileName & "?"
            If frmSure.ShowMsg(sMsg, "", True) = False Then GoTo ErrExit

            sender.visible = False
            Me.Cursor = Cursors.WaitCursor
            ' The whole form is disabled during the transfer, and ErrExit re-enables it on
            ' success, failure or error.
            Me.Enabled = False
            Pause(0.5)
            DoEvents()
            ' Only ".EXE" is removed, so a picked DLL keeps its extension and falls to Case Else.
            ' For example, "bk0214.exe" becomes "BK0214" and goes to FTPUpdateBK35.
            sCode = Replace(UCase(sValue), ".EXE", "")
            Select Case sCode
                Case "BK0214", "BK0003", "BK0216", "BKPUNCH"
                    If FTPUpdateBK35(sValue, sPath) = False Then GoTo ErrExit
                Case Else
                    If FTPUpdateAP7(sValue, sPath) = False Then GoTo ErrExit
            End Select
            sMsg = _T("更新程式") & ":" & sFileName
        End If
ErrExit:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        sender.visible = True
        Me.Enabled = True
        Exit Sub
ErrHand:
        ErrorProc("cmdUpdateAP7EXE_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' The default is 1, and the value is saved under AP7/KP/EscP_SpaceC exactly as typed.
    ''' </summary>
    Private Sub cmdEscP_SpaceC_Click(sender As Object, e As EventArgs) Handles cmdEscP_SpaceC.Click
        On Error GoTo ErrHand
        Dim sCode As String = "", sValue As String = ""

        If frmNumKey.ShowInput(sValue, _T("輸入字距(0-10)"), "1") = False Then Exit Sub
        txtEscP_SpaceC.Text = sValue
        SaveSetting("AP7", "KP", "EscP_SpaceC", sValue)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdEscP_SpaceC_Click")
        Resume Next
    End Sub

    Private Sub chkUseJoinCheck_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseJoinCheck.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub cmdMenuTypeRow_Click(sender As Object, e As EventArgs) Handles cmdMenuTypeRow.Click
        ProcTxtParam(txtMenuTypeRow)
    End Sub

    ''' <summary>
    ''' Besides SetChkSetting with the "AP03" key, the flag is copied into the PARAM section of the
    ''' APClient ini file as NoMenu = "Y" or an empty value.
    ''' </summary>
    Private Sub chkNoMenu_CheckedChanged(sender As Object, e As EventArgs) Handles chkNoMenu.CheckedChanged
        SetChkSetting(sender, "AP03")

        Dim psFile As String = "C:\APClient\APClient.ini"
        If chkNoMenu.Checked Then
            putIni(psFile, "PARAM", "NoMenu", "Y")
        Else
            putIni(psFile, "PARAM", "NoMenu", "")
        End If
    End Sub

    Private Sub chkUseSplitCheck_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseSplitCheck.CheckedChanged
        SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Updates AVM03.EXE and then AVM05.EXE, one after the other, with the same flag.
    ''' </summary>
    Private Sub cmdUpdateAVM01_Click(sender As Object, e As EventArgs) Handles cmdUpdateAVM01.Click
        On Error GoTo ErrHand
        Dim sFileName As String
        Dim sMsg As String

        cmdUpdateAVM01.Visible = False
        DoEvents()
        sFileName = "AVM03.EXE"
        FTPUpdateProg(sFileName, False)

        sFileName = "AVM05.EXE"
        FTPUpdateProg(sFileName, False)
ErrExit:
        On Error Resume Next
        cmdUpdateAVM01.Visible = True
        Exit Sub
ErrHand:
        ErrorProc("cmdUpdateAVM01_Click")
        Resume Next
    End Sub

    Private Sub chkPrintCheckItemRemark_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintCheckItemRemark.CheckedChanged
        SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Updates the three invoice programs in a fixed order, with the button hidden until ErrExit.
    ''' </summary>
    Private Sub cmdUpdateInvProg_Click(sender As Object, e As EventArgs) Handles cmdUpdateInvProg.Click
        On Error GoTo ErrHand
        Dim sFileName As String
        Dim sMsg As String
        cmdUpdateInvProg.Visible = False
        DoEvents()
        sFileName = "BKInvoice.EXE"
        FTPUpdateProg(sFileName, False) '強制更新

        sFileName = "InvPost.EXE"
        FTPUpdateProg(sFileName, False)

        sFileName = "BKPrintInv.EXE"
        FTPUpdateProg(sFileName, False)

ErrExit:
        On Error Resume Next
        cmdUpdateInvProg.Visible = True
        Exit Sub
ErrHand:
        ErrorProc("cmdUpdateInvProg_Click")
        Resume Next
    End Sub

    Private Sub cmdKPFire_Click(sender As Object, e As EventArgs) Handles cmdKPFire.Click
        ProcTxtParam(txtKPFire)
    End Sub

    ''' <summary>
    ''' Lists the devices known to frmVSPBlank.vsp, lets the operator pick one, and sends a test
    ''' print to it.
    ''' </summary>
    Private Sub cmdTestU220_Click(sender As Object, e As EventArgs) Handles cmdTestU220.Click
        On Error GoTo ErrHand
        Dim vCode As String = ""
        Dim vPara1 As String = "", vPara2 As String = ""
        Dim frm As New frmCombo
        Dim rs As FitsRS
        Dim lRet As Integer, i As Short, sCode As String, sValue As String, sMsg As String

        ' Rows = 1 leaves only the header row. The first column is widened to fill the grid, and
        ' column 1 is hidden because only the device name is shown.
        frm.fgCode.Rows = 1
        frm.fgCode.ColWidth(0) = frm.fgCode.Width - 3
        frm.fgCode.ColHidden(1) = True
        ' With no devices the loop does not run, and the pick list opens empty.
        For i = 0 To frmVSPBlank.vsp.NDevices - 1
            frm.fgCode.AddItem(frmVSPBlank.vsp.Devices(i))
        Next

        ' The selected device name comes back in vCode; cancelling ends the test before anything
        ' is printed.
        If frm.PickList(vCode, "") = False Then Exit Sub
        sCode = vCode
        frmTM88.TestPrintU220(sCode, 2)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdTestU220_Click")
        Resume Next
    End Sub
End Class
