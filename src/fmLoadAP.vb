' Lets an operator keep eight account and menu tables in step with text files in one folder, and
' move a per-store daily menu file to and from an FTP host. Each grid row names both a table and a
' "<name>.TXT" file in the folder in txtDir. CheckFiles marks which files are present. The load
' handlers empty each table and refill it from its file inside a transaction on goFC_IDMENU, and
' cmdDumpAll writes the tables back out to the same files. The constructor runs initForm after the
' designer setup, ShowForm shows the form modally, and cmdExit hides it so that ShowDialog
' returns.
Option Explicit On

Imports System.Math
Imports System.IO

Public Class fmLoadAP
    ''' <summary>
    ''' Centers the form through bmBase, then blocks in ShowDialog until cmdExit hides the form. Any
    ''' error goes to bmBase.ErrorProc and the method then leaves through L0.
    ''' </summary>
    Public Sub ShowForm()
        On Error GoTo L1

        bmBase.CCenterForm(Me)
        Me.ShowDialog()
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("ShowForm")
        Resume L0
        Resume Next
    End Sub

    Private Sub initForm()
        On Error GoTo L1

        ' The sizer stays disabled and the wait cursor stays on while the grid and folder are set
        ' up. Both are restored at the end of the method.
        Me.C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        bmBase.DoEvents()

        Dim oTip As New ToolTip
        ' The first tooltip shows App.UpdateDate. Clicking lblProgID later replaces it with the
        ' executable's creation time.
        oTip.SetToolTip(Me.lblProgID, App.UpdateDate)
        Me.Text = ""

        initCaption(Me, False)

        lblDate.Text = Format(Date.Now, gCalendar)
        ' lblMode shows the user ID. The timer is set to one second but left disabled; if it is
        ' enabled, Timer1_Tick overwrites this label with the clock.
        lblMode.Text = gUserID
        Timer1.Interval = 1000
        Timer1.Enabled = False

        ' The three columns are file name, status and detail. CheckFiles and every load or dump
        ' handler write their results into columns 1 and 2 of the same row.
        GridFunc.FGSetHeader(fgList, _T("<資料檔名|^狀態|>作業說明"))

        With fgList
            ' Setting Rows to 1 keeps only the header, so the eight AddItem calls give data rows 1
            ' to 8 in this order. Every loop in the form walks rows 1 to Rows - 1.
            .Rows = 1
            .ColWidth(0) = 133
            .ColWidth(1) = 80
            .AddItem("ID_APSYS")
            .AddItem("ID_MENU")
            .AddItem("ID_MENUITEM")
            .AddItem("ID_PROG")
            .AddItem("ID_GRP")
            .AddItem("ID_USER")
            .AddItem("ID_RIGHT")
            .AddItem("xxPARAM")
            ' Row 1 starts as the current row, so cmdLoadFile and the grid clicks have a data row
            ' to act on before the user picks one.
            .Row = 1
        End With
        ' List-box selection makes a click select the whole row. fgList.Row is what cmdLoadFile,
        ' fgList_Click and fgList_DoubleClick read.
        fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox

        fgList.RowHeightMin = 28
        ' The base folder starts at the default. GetParamValue may replace it with the "BakPath"
        ' parameter, and when that call returns False the default is set again.
        Dim eWorkDir As String = "C:\BK35_SD"
        If Not FitsDB.goFC.GetParamValue("BakPath", eWorkDir) Then
            eWorkDir = "C:\BK35_SD"
        End If
        ' The folder is created when it does not exist. If it still cannot be found afterwards,
        ' the default folder is used and created instead.
        If Not bmBase.DirExists(eWorkDir) Then
            MkDir(eWorkDir)
        End If
        If Not bmBase.DirExists(eWorkDir) Then
            eWorkDir = "C:\BK35_SD"
            MkDir(eWorkDir)
        End If

        ' The tables' files live in an "IDMenu" subfolder, so the default base gives
        ' C:\BK35_SD\IDMenu. CheckFiles then marks the rows against that folder right away.
        txtDir.Text = eWorkDir & "\IDMenu"
        Call CheckFiles()
        pag1.Text = _T("轉檔作業")

        tabPage.SelectedIndex = 0
        ' Only the first tab page is used; the second stays hidden.
        tabPage.TabPages(1).TabVisible = False
        Me.Cursor = Cursors.Default
        bmBase.DoEvents()
        Me.C1SizerLight1.Enabled = True
        bmBase.SetDispPM(Me)

L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("initForm")
        Resume L0
        Resume Next
    End Sub

    '------------------------------
    Private Sub lblDate_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lblDate.DoubleClick
        On Error GoTo L1

        Dim eOutText As String = ""
        Dim eString As String = ""

        ' Opens the log file named by gLOGFile when it exists. Otherwise the missing path is shown
        ' in lblMsg.
        If bmBase.FileExists(gLOGFile) Then
            bmBase.OpenTxtFile(gLOGFile)
        Else
            eOutText = _T("沒找到檔案:") & gLOGFile
            DisplblMsg(lblMsg, eOutText, 0)
        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("lblDate_DoubleClick")
        Resume L0
        Resume Next
    End Sub

    '------------------------------
    Private Sub lblMode_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lblMode.DoubleClick
        On Error GoTo L1

        Dim eOutText As String = ""
        Dim eString As String = ""

        ' Does the same as the date label's double-click, but for the error file in gERRFile.
        If bmBase.FileExists(gERRFile) Then
            bmBase.OpenTxtFile(gERRFile)
        Else
            eOutText = _T("沒找到檔案:") & gERRFile
            DisplblMsg(lblMsg, eOutText, 0)
        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("lblMode_DoubleClick")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Refreshes columns 1 and 2 for every data row from whether the row's file exists. It is
    ''' called at startup and again after a new folder is picked.
    ''' </summary>
    Private Sub CheckFiles()
        On Error GoTo L1

        Dim ePath As String
        Dim eStr As String
        Dim eFile As String

        Dim eList As String
        Dim eIDX As Integer
        ' The result of AddBackslash is used as a prefix for each file name. For the default
        ' folder, row ID_MENU becomes C:\BK35_SD\IDMenu\ID_MENU.TXT.
        ePath = bmBase.AddBackslash(txtDir.Text, "\")

        With fgList
            For eIDX = 1 To .Rows - 1
                eList = .Item(eIDX, 0)
                eFile = ePath & eList & ".TXT"
                eStr = ""
                ' A missing file sets eStr to "X". The row then shows "-" with an empty detail,
                ' while a file that is present shows "V" and its file name.
                If Not bmBase.FileExists(eFile) Then eStr = "X"
                If eStr = "" Then
                    .Item(eIDX, 1) = "V"
                    .Item(eIDX, 2) = eList & ".TXT"
                Else
                    .Item(eIDX, 1) = "-"
                    .Item(eIDX, 2) = ""
                End If
            Next
        End With
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("fmLoadAP_CheckFiles")
        Resume L0
        Resume Next
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Hiding rather than closing keeps this instance and its grid state, and lets ShowDialog
        ' in ShowForm return.
        Me.Hide()
    End Sub

    Private Sub fmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Shows the current time as hours, minutes and seconds in lblMode on each tick.
        Dim eTime As String = Format(Now, "HH:mm:ss")
        lblMode.Text = eTime
    End Sub

    Private Sub cmdViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1
        Dim eWriteLog As Boolean
        Dim ePath As String = Application.StartupPath
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("cmdViewLog_Click")
        Resume L0
        Resume Next
    End Sub


    Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo L1
        Dim myFile As System.IO.FileInfo
        Dim eFile As String
        Dim ePath As String = Application.StartupPath
        ' The path is rebuilt from Application.StartupPath plus the file name of the running
        ' assembly, and then its FileInfo is read.
        eFile = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim fileName1 As String = Path.GetFileName(eFile)

        myFile = My.Computer.FileSystem.GetFileInfo(ePath & "\" & fileName1)
        Dim creationTime1 = myFile.CreationTime
        Static oTip As New ToolTip
        ' One ToolTip is kept for the label. It shows the executable's creation time in place of
        ' App.UpdateDate.
        oTip.SetToolTip(Me.lblProgID, creationTime1)
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("lblProgID_Click")
        Resume L0
        Resume Next
    End Sub


    '----------------------
    '     執行載入
    '----------------------
    Private Sub cmdLoadMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reloads every listed table from its file. Before doing so, it asks for confirmation when
        ' unclosed orders exist, and it skips a fixed set of names.
        Dim goRS As FitsRS
        Dim ePath As String
        Dim eStr As String
        Dim eCheck As String
        Dim eFile As String
        Dim eList As String
        Dim eRec As Integer
        Dim eRtnCode As Integer
        Dim eLines As Integer
        Dim eIDX As Integer
        lblMsg.Text = ""
        ePath = bmBase.AddBackslash(txtDir.Text, "\")
        ' An empty folder stops the method here, and so does a grid with no data rows.
        If ePath = "" Then
            lblMsg.Text = _T("請先選擇目錄")
            Exit Sub
        End If
        If (fgList.Rows <= 1) Then
            lblMsg.Text = _T("目錄下沒有載入資料檔")
            Exit Sub
        End If

        ' An ORDERH row with a NULL OPDate counts as unclosed. When the query returns any row, the
        ' operator must confirm through frmSure.Sure, or nothing is loaded.
        goFC_IDMENU.SQL = "SELECT OrderPID FROM ORDERH WHERE OPDate is NULL "
        goRS = goFC_IDMENU.Execute("", 0)
        If Not (goRS.EOF) Then
            vMsg = _T("還有未結帳資料! ") & vbCrLf & _T("進行本作業可能會使交易資料對應錯誤") & vbCrLf _
                 & _T("確定要執行嗎??")
            If Not frmSure.Sure(vMsg, lblTitle.Text, "", "") Then Exit Sub
        End If

        eCheck = ""
        eLines = 0
        With fgList
            For eIDX = 1 To .Rows - 1
                eList = .Item(eIDX, 0)
                eFile = ePath & eList & ".TXT"
                ' eCheck is cleared for every row. An empty eCheck at L0 means the row loaded, and
                ' any text in it is the reason the row did not.
                eCheck = ""
                If Not bmBase.FileExists(eFile) Then
                    eCheck = _T("檔案不存在")
                Else
                    ' The names are compared in upper case, so the grid's "xxPARAM" matches
                    ' "XXPARAM" and is skipped. Skipped rows jump to the L0 status step inside the
                    ' loop, and the loop then goes on to the next row.
                    Select Case UCase(eList)
                        Case "APINI", "XXPARAM", "TBLAREA", "TBLINFO", "KPORT"
                            eCheck = _T("不載入本檔案")
                            GoTo L0
                    End Select
                    ' The grid name is used both as the table name in this DELETE and as the file
                    ' base name, so each row must match an existing table and a file "<name>.TXT".
                    ' The DELETE and the load are one transaction, so a failed load keeps the old rows.
                    goFC_IDMENU.BeginTrans()
                    vSQL = "DELETE FROM " & eList
                    goFC_IDMENU.Execute(vSQL, vRecAffected)
                    lblMsg.Text = eList & _T("資料清除筆數:") & vRecAffected
                    bmBase.DoEvents()
                    '--清除檔案, 載入檔案
                    If Not goFC_IDMENU.LoadText(eFile, eList, eLines, vRecAffected, System.Text.Encoding.Default) Then
                        eCheck = _T("轉置失敗")
                        goFC_IDMENU.RollbackTrans()
                    Else
                        goFC_IDMENU.CommitTrans()
                    End If
                End If
L0:
                If eCheck = "" Then
                    .Item(eIDX, 1) = _T("載入") & "OK"
                    .Item(eIDX, 2) = eLines
                    vMsg = eList & _T("載入")
                    lblMsg.Text = vMsg
                Else
                    ' A skipped row shows a "not processed" status, and every other failure shows
                    ' "abnormal". In both cases the reason is written in column 2.
                    .Item(eIDX, 1) = If(eCheck = _T("不載入本檔案"), _T("不處理"), _T("異常"))
                    .Item(eIDX, 2) = eCheck
                End If
                bmBase.DoEvents()
            Next
        End With
L99:
        On Error Resume Next
        ' Runs once the loop ends. Errors from this rollback are ignored under Resume Next.
        goFC_IDMENU.RollbackTrans()
        Exit Sub
L1:
        bmBase.ErrorProc("fmLoadAP_cmdLoadMenu_Click")
        Resume L99
        Resume Next
    End Sub

    '-----------------
    '   選取資料目錄
    '-----------------
    Private Sub cmdSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectFile.Click
        Dim ePath As String
        lblMsg.Text = ""
        ' An empty SelectedPath leaves the folder and the grid unchanged. Any other path becomes
        ' the folder and triggers a fresh CheckFiles.
        FolderBrowserDialog1.ShowDialog()
        ePath = FolderBrowserDialog1.SelectedPath
        If ePath = "" Then Exit Sub
        txtDir.Text = ePath
        Call CheckFiles()
        Exit Sub
L1:
        bmBase.ErrorProc("cmdSelectFile_Click")
        Exit Sub
        Resume Next
    End Sub

    '---- EXEC
    '-----------------
    '   執行載入
    '-----------------
    Private Sub cmdEXEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEXEC.Click
        ' Loads every row's file in grid order. Unlike cmdLoadMenu, it does not check for unclosed
        ' orders and it skips no names.
        On Error GoTo L1

        Dim goRS As FitsRS
        Dim ePath As String
        Dim eStr As String
        Dim eFile As String
        Dim eList As String
        Dim eRec As Integer
        Dim eRtnCode As Integer
        Dim eLines As Integer
        Dim eIDX As Integer
        lblMsg.Text = ""
        ePath = bmBase.AddBackslash(txtDir.Text, "\")
        ' An empty folder skips the loop and goes straight to the cleanup at L0.
        If ePath = "" Then
            lblMsg.Text = _T("請先選擇目錄")
            GoTo L0
        End If

        With fgList
            For eIDX = 1 To .Rows - 1
                eList = .Item(eIDX, 0)
                eFile = ePath & eList & ".TXT"
                eStr = ""
                ' eRtnCode is reset for each row. It is passed to LoadText and then shown in
                ' column 2 when the row succeeds.
                eRtnCode = 0
                If Not bmBase.FileExists(eFile) Then
                    eStr = _T("檔案不存在")
                Else
                    ' A row named "APINI" is copied as a file to AP7.INI in the DAT folder beside
                    ' App.Path, and no table is touched. When that folder is missing, the row is
                    ' marked instead. Its count column shows 1.
                    If eList = "APINI" Then
                        If (Not bmBase.DirExists(App.Path & "\..\DAT\")) Then
                            eStr = _T("目錄不存在")
                        Else
                            FileCopy(eFile, App.Path & "\..\DAT\AP7.INI")
                        End If
                        eRtnCode = 1
                    Else
                        ' The table is emptied before LoadText runs, in one transaction with the
                        ' load, so when LoadText fails the rollback puts the old rows back and the
                        ' row shows the failure.
                        goFC_IDMENU.BeginTrans()
                        bmADODB.vSQL = "DELETE FROM " & eList
                        goFC_IDMENU.Execute(bmADODB.vSQL, bmADODB.vRecAffected)
                        lblMsg.Text = eList & _T("資料清除筆數") & ":" & bmADODB.vRecAffected
                        bmBase.DoEvents()
                        '--清除檔案, 載入檔案
                        If Not goFC_IDMENU.LoadText(eFile, eList, eRtnCode, bmADODB.vRecAffected, System.Text.Encoding.Default) Then
                            eStr = _T("轉置失敗")
                            goFC_IDMENU.RollbackTrans()
                        Else
                            goFC_IDMENU.CommitTrans()
                        End If
                    End If
                End If
                If eStr = "" Then
                    .Item(eIDX, 1) = _T("載入") & "OK"
                    .Item(eIDX, 2) = eRtnCode
                Else
                    ' A failed row shows "->" with the reason. The loop still goes on, so one bad
                    ' file does not stop the other rows.
                    .Item(eIDX, 1) = "->"
                    .Item(eIDX, 2) = eStr
                End If
                lblMsg.Text = eList & _T("載入")
                bmBase.DoEvents()
            Next
            ' The completion message is set only when the loop finishes without an error.
            lblMsg.Text = _T("載入作業完成")
        End With
L0:
        On Error Resume Next
        ' This runs after the loop and after any error handled at L1. On the error path, a
        ' transaction opened for the current row is rolled back here, and errors from the rollback
        ' itself are ignored.
        goFC_IDMENU.RollbackTrans()
        Exit Sub
L1:
        bmBase.ErrorProc("cmdEXEC_Click")
        Resume L0
        Resume Next
    End Sub

    '---- fgList_Click
    Private Sub fgList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles fgList.Click
        On Error GoTo L1

        Dim eFileDate As Object
        Dim eFile As String
        ' The lower-case ".txt" still finds the same file that the loading handlers use, because
        ' Windows file names ignore case.
        eFile = bmBase.AddBackslash(txtDir.Text, "\") & fgList.Item(fgList.Row, 0) & ".txt"
        If bmBase.FileExists(eFile) Then
            ' FileDateTime gives the date the file was created or last changed. Nothing is shown
            ' when the current row's file is missing.
            eFileDate = FileDateTime(eFile)
            lblMsg.Text = _T("建檔日期") & ":" & eFileDate
        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("fmBK0104_fgList_Click")
        Resume L0
        Resume Next
    End Sub

    '------------------------------
    Private Sub fgList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles fgList.DoubleClick
        On Error GoTo L1
        Dim eFile As String

        ' With only the header row there is no file to open. Otherwise the current row's file is
        ' opened through bmBase.StartDoc.
        If fgList.Rows = 1 Then
            Exit Sub
        End If

        '--資料檔目錄
        eFile = bmBase.AddBackslash(txtDir.Text, "\") & fgList.Item(fgList.Row, 0) & ".TXT"
        lblMsg.Text = _T("瀏覽檔案") + ":" + eFile
        bmBase.StartDoc(eFile, 1)
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("fgList_DblClick")
        Resume L0
        Resume Next
    End Sub

    Private Sub lblTitle_Click(sender As Object, e As EventArgs) Handles lblTitle.Click
        On Error GoTo L1

        Dim EMSG As String = ""
        Dim eRet As String = ""
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("lblTitle_Click")
        Resume L0
        Resume Next
    End Sub

    Private Sub cmdDDMenuDownload_Click(sender As Object, e As EventArgs) Handles cmdDDMenuDownload.Click
        Dim eLocalFName As String
        On Error GoTo L2

        Dim eFTP As FitsFTP
        Dim eFName As String
        Dim eFPWD As String
        Dim eList As String
        Dim eFile As String

        ' Without an authorization code in gsAP7CID, the method shows a message and goes to the
        ' cleanup at L1.
        If (gsAP7CID = "") Then
            eList = _T("未設定授權碼, 無法作業")
            frmMsg.ShowMsg(eList, "", False)
            GoTo L1
        End If

        eList = _T("店代號:") & bmBK3.gStoreID & vbCrLf
        eList = eList & _T("授權碼(AP7CID):") & gsAP7CID & vbCrLf
        eList = eList & _T("請注意本作業不能在營業中作!") & vbCrLf
        eList = eList & _T("要繼續作業嗎?")
        ' The prompt shows the store ID and the code and warns that this must not run during
        ' business hours. Declining goes to L1, which restores the cursor and the button.
        If Not frmSure.ShowMsg(eList, "", True) Then GoTo L1

        ' The button is hidden while the method runs. DoEvents lets the form handle clicks, and
        ' with the button hidden a second download cannot start on top of this one.
        cmdDDMenuDownload.Visible = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()

        eFName = "<ftp-user>"
        eFPWD = "<ftp-password>"
        eFTP = New FitsFTP(gsAP7Host, eFName, eFPWD, "", "")
        ' A failed login goes to L1, so Close is not called on a connection that never opened.
        If Not eFTP.Open() Then
            eList = _T("FTP登入失敗")
            WriteLog(eList)
            lblMsg.Text = eList
            GoTo L1
        End If

        ' When the remote folder cannot be entered, it is created and then entered again. Either
        ' failure goes to L0, which closes the connection.
        If Not eFTP.ChDir(gsAP7UpDir) Then
            If Not eFTP.MKDir(gsAP7UpDir) Then
                eList = _T("建立主機備份資料夾失敗:") & gsAP7UpDir
                WriteLog(eList)
                lblMsg.Text = eList
                GoTo L0
            End If
            If Not eFTP.ChDir(gsAP7UpDir) Then
                eList = _T("下載資料夾檢查錯誤:") & gsAP7UpDir
                WriteLog(eList)
                lblMsg.Text = eList
                GoTo L0
            End If
        End If
        eList = _T("下載資料夾檢查OK:") & gsAP7UpDir
        WriteLog(eList)

        eFile = ""
        eLocalFName = ""

        '--下載資料檔
        eFile = "DDMenu_" & bmBK3.gStoreID & ".TXT"
        eLocalFName = gWorkDir & "\" & eFile
        ' A failed download clears eLocalFName. The FileExists check after L0 then stops the
        ' restore even if an older local copy exists.
        If Not eFTP.GetFile(gWorkDir, "DDMenu_" & bmBK3.gStoreID & ".TXT", Nothing, "") Then
            eList = _T("雲下載失敗:") & eFile
            WriteLog(eList)
            eLocalFName = ""
        Else
            eList = _T("雲備份OK: ") & gWorkDir & "\" & eFile
            WriteLog(eList)
        End If
L0:
        eFTP.Close()
        ' Whether the restore runs depends only on this file existing. A failed GetFile clears
        ' the path, so an older DDMenu file already sitting in gWorkDir is not loaded.
        If Not FileExists(eLocalFName) Then
            eList = _T("雲下載檔案錯誤:") & eLocalFName
            frmMsg.ShowMsg(eList, "", False)
            GoTo L1
        End If
        ' LoadDDMenu is called with False and the downloaded path. A False result is reported, and
        ' nothing else is done.
        If Not LoadDDMenu(eLocalFName, False) Then
            eList = _T("備份檔更新失敗") & ": " & eLocalFName
            frmMsg.ShowMsg(eList, "", False)
            GoTo L1
        End If
        eList = _T("備份檔更新OK") & ": " & eLocalFName
        frmMsg.ShowMsg(eList, "", False)
        '-------------------------------------
L1:
        On Error Resume Next
        ' Cleanup for every exit path: errors are ignored from here on, the FTP object is
        ' released, and the cursor and the download button are restored.
        eFTP = Nothing
        Me.Cursor = Cursors.Default
        cmdDDMenuDownload.Visible = True
        Exit Sub
L2:
        bmBase.ErrorProc("cmdDDMenuDownload_Click")
        Resume L1
        Resume Next
    End Sub

    Private Sub cmdDDMenuUpload_Click(sender As Object, e As EventArgs)
        On Error GoTo L2
        Dim eFTP As FitsFTP
        Dim eFName As String
        Dim eFPWD As String
        Dim eMSG As String
        Dim eFile As String

        eFile = ""
        ' Uses the same authorization check and confirmation as the download, with a prompt that
        ' asks the operator to check the store ID and code.
        If (gsAP7CID = "") Then
            eMSG = _T("未設定授權碼, 無法作業")
            frmMsg.ShowMsg(eMSG, "", False)
            GoTo L1
        End If
        eMSG = _T("店代號:") & bmBK3.gStoreID & vbCrLf
        eMSG = eMSG & _T("授權碼(AP7CID):") & gsAP7CID & vbCrLf
        eMSG = eMSG & _T("請確認是否正確")
        If Not frmSure.ShowMsg(eMSG, "", True) Then GoTo L1
        Me.Cursor = Cursors.WaitCursor
        DoEvents()

        Dim eDailyMenuFile As String = gWorkDir & "\DDMenu_" & bmBK3.gStoreID & ".TXT"
        ' Any existing local DDMenu file is deleted first, with errors ignored, so the file sent
        ' is the one DailyMenuBackup writes next.
        If (FileExists(eDailyMenuFile)) Then
            On Error Resume Next
            Kill(eDailyMenuFile)
            On Error GoTo L2
        End If
        ' DailyMenuBackup writes the current store's daily menu to eDailyMenuFile. This file is
        ' then the upload's only source.
        bmBK3.DailyMenuBackup(bmBK3.gStoreID, eDailyMenuFile)
        eMSG = _T("轉出DDMenu檔") & ":" & eDailyMenuFile
        lblMsg.Text = eMSG

        eFName = "<ftp-user>"
        eFPWD = "<ftp-password>"
        eFTP = New FitsFTP(gsAP7Host, eFName, eFPWD, "", "")

        If Not eFTP.Open() Then
            eMSG = _T("FTP登入失敗")
            WriteLog(eMSG)
            lblMsg.Text = eMSG
            GoTo L1
        End If

        ' Remote folder handling matches the download: the folder is created if needed and entered
        ' again, and failures go to L0 to close the connection.
        If Not eFTP.ChDir(gsAP7UpDir) Then
            If Not eFTP.MKDir(gsAP7UpDir) Then
                eMSG = _T("建立主機備份資料夾失敗:") & gsAP7UpDir
                WriteLog(eMSG)
                lblMsg.Text = eMSG
                GoTo L0
            End If
            If Not eFTP.ChDir(gsAP7UpDir) Then
                eMSG = _T("下載資料夾檢查錯誤:") & gsAP7UpDir
                WriteLog(eMSG)
                lblMsg.Text = eMSG
                GoTo L0
            End If
        End If
        eMSG = _T("下載資料夾檢查OK:") & gsAP7UpDir
        WriteLog(eMSG)

        eFile = eDailyMenuFile
        ' PutFile sends the local file under its bare file name into the current remote folder.
        ' The success or failure message is shown in both cases.
        If Not eFTP.PutFile(eFile, GetFileName(eFile), eMSG) Then
            eMSG = _T("雲備份失敗:") & eFile
            WriteLog(eMSG)
        Else
            eMSG = _T("雲備份OK: ") & eFile
            WriteLog(eMSG)
        End If
        frmMsg.ShowMsg(eMSG, "", False)
        '-------------------------------------
L0:
        ' Login failures skip this Close by going straight to L1.
        eFTP.Close()
L1:
        On Error Resume Next
        eFTP = Nothing
        Me.Cursor = Cursors.Default
        Exit Sub
L2:
        bmBase.ErrorProc("cmdDDMenuUpload_Click")
        GoTo L1
        Resume Next
    End Sub

    '-- Load
    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()
        ' 在 Call InitializeComponent() 之後加入任何初始設定。
        initForm()
    End Sub


    Private Sub cmdLoadFile_Click(sender As Object, e As EventArgs) Handles cmdLoadFile.Click
        ' Reloads only the current row's table from its file. The DELETE and LoadText steps match
        ' the batch load, and the transaction rules are the same.
        On Error GoTo L1
        Dim eStr As String
        Dim eFile As String
        Dim eList As String
        Dim eRec As Integer
        Dim eLines As Integer
        Dim eRow As Integer
        lblMsg.Text = ""
        Dim ePath As String = bmBase.AddBackslash(txtDir.Text, "\")
        If ePath = "" Then
            lblMsg.Text = _T("請先選擇目錄")
            GoTo L0
        End If

        eRow = fgList.Row
        ' Row values below 1 mean no data row is selected, for example the header row. Nothing is
        ' loaded in that case.
        If eRow < 1 Then
            lblMsg.Text = _T("請先選擇載入資料檔")
            GoTo L0
        End If
        eList = fgList.Item(eRow, 0)
        eFile = ePath & eList & ".TXT"
        ' A missing file stops the method before any transaction is begun, so the table keeps its
        ' rows.
        If Not bmBase.FileExists(eFile) Then
            lblMsg.Text = _T("找不到要載入的資料檔")
            GoTo L0
        End If

        ' Same order as the batch load: the DELETE runs before LoadText, and is rolled back if the
        ' load fails.
        goFC_IDMENU.BeginTrans()
        bmADODB.vSQL = "DELETE FROM " & eList
        goFC_IDMENU.Execute(bmADODB.vSQL, bmADODB.vRecAffected)
        lblMsg.Text = eList & _T("資料清除筆數") & ":" & bmADODB.vRecAffected
        bmBase.DoEvents()
        eLines = 0
        eStr = ""
        If Not goFC_IDMENU.LoadText(eFile, eList, eLines, bmADODB.vRecAffected, System.Text.Encoding.Default) Then
            eStr = _T("轉置失敗")
            goFC_IDMENU.RollbackTrans()
        Else
            goFC_IDMENU.CommitTrans()
        End If

        If eStr = "" Then
            fgList.Item(eRow, 1) = _T("載入") & "OK"
            fgList.Item(eRow, 2) = eLines
        Else
            fgList.Item(eRow, 1) = "->"
            fgList.Item(eRow, 2) = eStr
        End If
        lblMsg.Text = eList & _T("載入")
        bmBase.DoEvents()

L0:
        On Error Resume Next
        ' Runs both after a normal finish and after an error handled at L1. On the error path, it
        ' rolls back a transaction left open by the DELETE or by LoadText.
        goFC_IDMENU.RollbackTrans()
        Exit Sub
L1:
        bmBase.ErrorProc("cmdLoadFile_Click")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes each listed table to "&lt;name&gt;.TXT" in the folder, using a fixed column list and
    ''' ordering for each table. These are the same files that CheckFiles and the load handlers look
    ''' for.
    ''' </summary>
    Private Sub cmdDumpAll_Click(sender As Object, e As EventArgs) Handles cmdDumpAll.Click
        On Error GoTo L2
        Dim eStr As String
        Dim eList As String
        Dim eFile As String
        Dim eRow As Integer
        Dim goRS As FitsRS
        lblMsg.Text = ""
        Dim ePath As String = bmBase.AddBackslash(txtDir.Text, "\")
        If ePath = "" Then
            lblMsg.Text = _T("請先選擇目錄")
            Exit Sub
        End If
        ' A missing folder ends the method without writing anything, and the grid status is left
        ' as it was.
        If Not bmBase.DirExists(ePath) Then
            lblMsg.Text = _T("目錄不存在") & ":" & ePath
            GoTo L1
        End If

        With fgList
            For eRow = 1 To .Rows - 1
                eList = .Item(eRow, 0)
                eFile = ePath & eList & ".TXT"
                eStr = ""
                ' The match is case-sensitive, so each name must be spelled exactly as in the
                ' grid. A name with no query here jumps straight to the status step with eStr
                ' still empty.
                Select Case eList
                    Case "ID_APSYS"
                        bmADODB.vSQL = "SELECT  APID, APName, ServerPath,"
                        bmADODB.vSQL &= " ClientPath, ClientEXEPath,ADOCntStr, DBPWD, "
                        bmADODB.vSQL &= " DBServer, DBName, Remark"
                        bmADODB.vSQL &= " From ID_APSYS"
                        ' Each query sorts by its key columns, so repeated dumps of unchanged
                        ' tables write rows in the same order.
                        bmADODB.vSQL &= " Order BY APID "
                    Case "ID_MENU"
                        bmADODB.vSQL = "SELECT APID, MenuNo, Caption, Remark "
                        bmADODB.vSQL &= " From ID_MENU"
                        bmADODB.vSQL &= " Order By APID, MenuNo"
                    Case "ID_MENUITEM"
                        bmADODB.vSQL = "SELECT APID, MenuNo, ItemNo, ProgID, Remark "
                        bmADODB.vSQL &= " From ID_MENUITEM"
                        bmADODB.vSQL &= " Order By APID, MenuNo, ItemNo "
                    Case "ID_PROG"
                        bmADODB.vSQL = "SELECT APID, ProgID, ProgName, ProgType , Remark"
                        bmADODB.vSQL &= " From ID_PROG"
                        bmADODB.vSQL &= " Order By APID, ProgID "
                    Case "ID_GRP"
                        bmADODB.vSQL = "SELECT GrpID, GrpName, Remark"
                        bmADODB.vSQL &= " From ID_GRP"
                        bmADODB.vSQL &= " ORDER BY GrpID"
                    Case "ID_USER"
                        bmADODB.vSQL = "SELECT GrpID, UserID, UserName, "
                        bmADODB.vSQL &= "   UserPwd, LoginWS, PwdUpdDate, FreezeDate,"
                        bmADODB.vSQL &= "   Remark"
                        bmADODB.vSQL &= " From ID_USER"
                        bmADODB.vSQL &= "   ORDER BY GrpID, UserID"
                    Case "ID_RIGHT"
                        bmADODB.vSQL = "SELECT GrpID, APID, ProgID, "
                        bmADODB.vSQL &= " RFlag, AFlag, DFlag, UFlag,"
                        bmADODB.vSQL &= " QFlag , PFlag, CFlag, Remark"
                        bmADODB.vSQL &= " From ID_RIGHT"
                        bmADODB.vSQL &= " ORDER BY GrpID, APID, ProgID"
                    Case "xxPARAM"
                        bmADODB.vSQL = "SELECT ParamID, ParamName, ParamValue, Remark"
                        bmADODB.vSQL &= " FROM xxPARAM  ORDER BY ParamID"
                    Case Else
                        GoTo L0

                End Select
                goRS = goFC_IDMENU.Execute(bmADODB.vSQL, 0)
                ' An empty table is reported as having no data, and WriteToFile is not called. Any
                ' file from an earlier dump is left as it was.
                If goRS.EOF Then
                    eStr = eList & "-" & _T("沒有資料")
                ElseIf goRS.WriteToFile(eFile, System.Text.Encoding.Default, "", False, True, ",") = False Then
                    eStr = eList & "-" & _T("轉出錯誤")
                End If
L0:
                ' Success writes the export OK status and the file name. Failure writes the
                ' abnormal status with the reason text built above.
                If eStr = "" Then
                    .Item(eRow, 1) = _T("轉出") & "OK"
                    .Item(eRow, 2) = eList & ".TXT"
                Else
                    .Item(eRow, 1) = _T("異常")
                    .Item(eRow, 2) = eStr
                End If
                bmBase.DoEvents()
                lblMsg.Text = eList & _T("資料轉出")
            Next
            lblMsg.Text = _T("轉出作業完成")
        End With
L1:
        On Error Resume Next
        Exit Sub
L2:
        bmBase.ErrorProc("cmdDumpAll_Click")
        Resume L1
        Resume Next
    End Sub
End Class
