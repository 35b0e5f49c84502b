' Kitchen-printing status form. It lists the kitchen print ports, shows recent kitchen orders,
' reprints order sheets or item slips, and switches failing EPSON printers to a backup printer.
' ShowQry fills fgKPort from the KPORT table and appends the local PK/PB printers from registry
' settings. It then checks whether the BKKPortSrv service starts with Windows and is running,
' shows the day's KP_ERR log, and opens the form modally. Clicking a port row copies its code into
' txtKPort1/txtKPort2. Switching to tab 1 or 2 reloads fgKPList or fgKPItem filtered by that code,
' and the reprint buttons read both the list grid and the selected fgKPort row.
Imports C1.Win.C1FlexGrid.Classic

Public Class fmKPQuery
  Private Const FG1_Remark = 15
  Private Const FG1_CheckNo = 3
  Private Const FG1_CheckDate = 1

  Private Const FG2_OrderAmt = 6
  Private Const FG2_CheckNo = 7
  Private Const FG2_BillTime = 8

  ''' <summary>
  ''' Column indexes into fgKPList, following the order in which DispKPList selects its fields;
  ''' cmdReprint reads the chosen list row through them.
  ''' </summary>
  Private Const FGKPLIST_OrderPID = 3
  Private Const FGKPLIST_OrderTime = 4
  ''' <summary>
  ''' Upper-cased KPbyArea parameter, or "N" when the parameter is missing; ShowQry uses it to
  ''' decide how many leading characters to strip from a port code before the department lookup.
  ''' </summary>
  Private mvKPbyArea As String

  Private Sub initform()
    On Error GoTo ErrorHandler
    ' The sizer is switched off while controls are set up and switched back on at the end.
    ' DoEvents lets the wait cursor paint before the slower steps run.
    C1SizerLight1.Enabled = False

    Me.Cursor = Cursors.WaitCursor
    DoEvents()
    '顯示程式名稱
    Dim vToolTips As New ToolTip()
    vToolTips.SetToolTip(Me.lblProgID, App.UpdateDate)
    '時間顯示
    Timer1.Interval = 1000
    Timer1.Enabled = True

    initCaption(Me, False)
    lblDate.Text = _T("營業日:", "") & gOPDate
    lblMode.Text = _T("當日查詢", "")

    TabPage.SelectedIndex = 0

    ' A missing KPbyArea parameter falls back to "N". Upper-casing means "y" also counts as "Y" in
    ' ShowQry's comparison.
    If Not GetParamValue("KPbyArea", mvKPbyArea, Nothing) Then
      mvKPbyArea = "N"
    Else
      mvKPbyArea = UCase(mvKPbyArea)
    End If

    Call FGSetHeader(fgKPort, _T("送廚方式|送廚出口|印表機型|印表機名稱|印出菜單|印出菜條|備註[出單備援]|部門", ""))
    ' Rows = 1 leaves only the header row, so each grid starts empty until ShowQry or a tab change
    ' fills it.
    fgKPort.Rows = 1

    Call FGSetHeader(fgKPList, _T("桌  號|送廚出口|出菜單號|桌  次|點單時間|點單人員", ""))
    fgKPList.Rows = 1
    fgKPList.SelectionMode = 3

    Call FGSetHeader(fgKPItem, _T("RNo|送廚出口|出菜單號|點單桌次|菜條號|點單時間|菜式說明|價別|數量|口味備註|點單人員|Mark||", ""))
    fgKPItem.Rows = 1
    fgKPItem.SelectionMode = 3

    Me.WindowState = FormWindowState.Maximized

    Me.Cursor = Cursors.Default
    DoEvents()
    C1SizerLight1.Enabled = True

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("initForm")
    ' Resume Next carries on with the statement after the one that failed, so a failing setup step
    ' is reported through ErrorProc and the rest of the setup still runs.
    Resume Next
  End Sub

  ''' <summary>
  ''' Entry point for showing the form. It reloads the port grid, adds the local PK/PB printers,
  ''' labels every row with its department, and checks the print service and error log. It ends in
  ''' ShowDialog, so the caller waits here until cmdExit hides the form.
  ''' </summary>
  Public Sub ShowQry()
    Dim vPrinterName
    Dim sFileName As String
    Dim r0 As System.IO.StreamReader
    Dim sImgName As String
    Dim vRow As Object
    Dim vCodeName As Object
    Dim vSYSDev, vKPortName, vPrintList, vPrintItem, vKPType, vKPort
    Dim bRunAutoStart, bKPSrvRunning
    Dim vKPSysFolder, vBKKPortSrvName
    Dim vLinkFile, vDirFile

    On Error GoTo ErrorHandler
    TabPage.SelectedIndex = 0

    fgKPort.Rows = 1
    ' Columns come out as 0 source label, 1 KPort, 2 KPortType, 3 KPortName, 4 PrintList, 5
    ' PrintItem, 6 Remark, 7 department name (filled in later). Other handlers read fgKPort by
    ' these indexes.
    vSQL = "Select '送廚服務' as S_Name, KPort, KPortType, KPortName, "
    vSQL = vSQL & " PrintList, PrintItem, Remark, '' as KPName "
    vSQL = vSQL & " From KPORT"
    vSQL = vSQL & " WHERE KPortType <> '' "
    Call FGLoad(fgKPort, vSQL)
    fgKPort.SelectionMode = 3

    If mvKPbyArea = "" Then
    End If

    ' Preselects the first port so the filter boxes on both tabs and the printer boxes have a
    ' value before the user clicks anything.
    If fgKPort.Rows > 1 Then
      fgKPort.Row = 1
      lblKPName0.Text = fgKPort(fgKPort.Row, 7)
      lblKPName1.Text = fgKPort(fgKPort.Row, 7)
      txtKPort1.Text = fgKPort(fgKPort.Row, 1)
      txtKPort2.Text = fgKPort(fgKPort.Row, 1)
      txtKPortPrinter1.Text = fgKPort(fgKPort.Row, 3)
      txtKPortPrinter2.Text = fgKPort(fgKPort.Row, 3)
    End If

    '檢查PK設定是否存在
    lblPKNote.Text = ""
    lblPKNote.BackColor = pag1.BackColor
    vKPort = "PK"
    ' The PK printer is set per machine in the registry (BK3\KP), not in KPORT. An empty printer
    ' type means no local PK printer, and no row is added.
    vKPType = GetSetting("BK3", "KP", "KPrinterType", "")
    vPrinterName = GetSetting("BK3", "KP", "KPrinter", "")
    vPrintList = GetSetting("BK3", "KP", "KPrintList", "")
    vPrintItem = GetSetting("BK3", "KP", "KPrintItem", "")
    If vKPType <> "" Then
      ' When KPORT already has a row with code PK in column 1, the label turns red, because the
      ' local setting and the table would then both claim the same port.
      If fgKPort.FindRow(vKPort, 1, 1) > 0 Then
        lblPKNote.BackColor = System.Drawing.Color.Red
        lblPKNote.Text = _T("PK設定有重覆!!!", "")
      End If
      ' The tab-separated text fills the columns in the same order as the KPORT query. The
      ' trailing tab leaves Remark (column 6) empty, and column 7 is filled by the loop below.
      vSYSDev = _T("本機送單", "") & vbTab & vKPort & vbTab
      vSYSDev = vSYSDev & vKPType & vbTab & vPrinterName & vbTab
      vSYSDev = vSYSDev & vPrintList & vbTab & vPrintItem & vbTab
      fgKPort.AddItem(vSYSDev)
    End If

    '檢查PB設定是否存在
    lblPBNote.Text = ""
    lblPBNote.BackColor = pag1.BackColor
    vKPort = "PB"
    ' Same check as for PK, using the B-prefixed registry values for the PB port.
    vKPType = GetSetting("BK3", "KP", "BPrinterType", "")
    vPrinterName = GetSetting("BK3", "KP", "BPrinter", "")
    vPrintList = GetSetting("BK3", "KP", "BPrintList", "")
    vPrintItem = GetSetting("BK3", "KP", "BPrintItem", "")
    If vKPType <> "" Then
      If fgKPort.FindRow(vKPort, 1, 1) > 0 Then
        lblPBNote.BackColor = System.Drawing.Color.Red
        lblPBNote.Text = _T("PB設定有重覆!!!", "")
      End If
      vSYSDev = _T("本機送單", "") & vbTab & vKPort & vbTab
      vSYSDev = vSYSDev & vKPType & vbTab & vPrinterName & vbTab
      vSYSDev = vSYSDev & vPrintList & vbTab & vPrintItem & vbTab
      fgKPort.AddItem(vSYSDev)
    End If

    ' Builds the department label for every row, including the added PK/PB rows. With KPbyArea "Y"
    ' the first two characters of the code are dropped, otherwise only the first. For example,
    ' code "K05" becomes "05" under "N", and that value is looked up in the KPTYPE codes.
    For vRow = 1 To fgKPort.Rows - 1
      vKPortName = fgKPort(vRow, 1)
      If mvKPbyArea = "Y" Then
        vKPortName = Mid(vKPortName, 3)
      Else
        vKPortName = Mid(vKPortName, 2)
      End If
      ' When the code table has no entry, the stripped code itself is shown, e.g. "[部門_05]".
      If Not GetCodeDscp("KPTYPE", vKPortName, vCodeName, "", Nothing) Then
        vCodeName = vKPortName
      End If
      vCodeName = _T("[部門_", "") & vCodeName & "]"
      fgKPort(vRow, 7) = vCodeName
    Next
    fgKPort.AutoSize(0, fgKPort.Cols - 1)
    If fgKPort.Row >= 1 Then
      lblKPName0.Text = fgKPort(fgKPort.Row, 7)
      lblKPName1.Text = fgKPort(fgKPort.Row, 7)
    End If

    vBKKPortSrvName = GetUserName()
    bRunAutoStart = False
    bKPSrvRunning = False

    ' Looks for a startup shortcut in a fixed order: two fixed shortcut paths first, then any .lnk
    ' whose name contains BKKPortSrv (case-insensitive) in three folders. The first match jumps to
    ' End_Check with bRunAutoStart set.
    vLinkFile = _T("C:\Documents and Settings\All Users\「開始」功能表\程式集\啟動\送廚印表服務程式.lnk", "")
    '檢查該檔案是否存在於該目錄
    If FileExists(vLinkFile) Then
      bRunAutoStart = True
      GoTo End_Check
    End If

    vLinkFile = _T("C:\Documents and Settings\All Users\Start Menu\送廚印表服務程式.lnk", "")

    If FileExists(vLinkFile) Then
      bRunAutoStart = True
      GoTo End_Check
    End If

    vKPSysFolder = _T("C:\Documents and Settings\All Users\「開始」功能表\程式集\啟動\", "")

    vDirFile = Dir(vKPSysFolder & "*.lnk")
    sImgName = ""
    Do While vDirFile <> ""
      sImgName = GetFileNameNoExt(vDirFile)
      If InStr(1, sImgName, "BKKPortSrv", CompareMethod.Text) > 0 Then
        bRunAutoStart = True
        GoTo End_Check
      End If
      DoEvents()
      ' Dir() with no argument returns the next match of the previous pattern, or "" when none
      ' remain, which ends the loop.
      vDirFile = Dir()
    Loop

    ' Same scan in the startup folder of the current Windows user name.
    vKPSysFolder = _T("C:\Documents and Settings\" & vBKKPortSrvName & "\「開始」功能表\程式集\啟動\", "")

    vDirFile = Dir(vKPSysFolder & "*.lnk")
    sImgName = ""
    Do While vDirFile <> ""
      sImgName = GetFileNameNoExt(vDirFile)
      If InStr(1, sImgName, "BKKPortSrv", CompareMethod.Text) > 0 Then
        bRunAutoStart = True
        GoTo End_Check
      End If
      DoEvents()
      vDirFile = Dir()
    Loop

    vKPSysFolder = "C:\Documents and Settings\All Users\Start Menu\"

    vDirFile = Dir(vKPSysFolder & "*.lnk")
    sImgName = ""
    Do While vDirFile <> ""
      sImgName = GetFileNameNoExt(vDirFile)
      If InStr(1, sImgName, "BKKPortSrv", CompareMethod.Text) > 0 Then
        bRunAutoStart = True
        GoTo End_Check
      End If
      DoEvents()
      vDirFile = Dir()
    Loop

End_Check:
    lblBKKPortSrv.BackColor = pag1.BackColor
    lblBKKPortSrv.Text = ""

    ' Running state is checked separately from autostart. Red marks the two mismatches: it should
    ' start but is not running, or it should not start but is running.
    If IsProcessRunning("BKKPortSrv") Then
      bKPSrvRunning = True
    End If

    vSYSDev = _T("送廚印表服務", "") & vbTab
    If bRunAutoStart = True Then
      ' This assignment replaces the text built on the line above rather than appending to it.
      vSYSDev = _T("開機有啟動[送廚印表服務]", "")
      If bKPSrvRunning = True Then
        vSYSDev = vSYSDev & _T(", 目前程式在執行中.", "")
      Else
        vSYSDev = vSYSDev & _T(", 但送廚服務程式被關掉了!!!!", "")
        lblBKKPortSrv.BackColor = System.Drawing.Color.Red
      End If
    Else
      vSYSDev = _T("本機不負責執行[送廚印表服務]", "")
      If bKPSrvRunning = True Then
        vSYSDev = vSYSDev & _T(", 但送廚服務程式卻被開啟了??", "")
        lblBKKPortSrv.BackColor = System.Drawing.Color.Red
      End If
    End If
    lblBKKPortSrv.Text = vSYSDev
    '---[檢查送廚出單狀況]---------------------------------------
    sFileName = "C:\BK35\EXE\KP_ERR_" & gvNoByDate & ".TXT"
    If Not FileExists(sFileName) Then
      txtErrMsg.Text = ""
      txtErrMsg.Visible = False
    Else
      r0 = New System.IO.StreamReader(FixPath(sFileName), System.Text.Encoding.Default)
      vSYSDev = ""
      While Not r0.EndOfStream
        vSYSDev = vSYSDev & r0.ReadLine & vbCrLf
      End While
      r0.Close()
      txtErrMsg.Text = vSYSDev
      txtErrMsg.Visible = True
    End If
    '-----------------------------------------------------------
    ShowDialog()

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("fmKPQuery_ShowQry")
    Resume Next
  End Sub

  ''' <summary>
  ''' Loads the item-slip grid (tab 2) with orders that are still open (OPDate null) or were filed
  ''' in the last two hours. Only rows with both slip and sheet marks are included, optionally
  ''' limited to the port in txtKPort2.
  ''' </summary>
  Public Sub DispKPItem()
    Dim vItemLimit
    Dim vDateBegin
    Dim vKPort As String

    On Error GoTo ErrorHandler
    vKPort = txtKPort2.Text

    vDateBegin = -2
    ' Two hours before now: at 14:30 the cutoff is 12:30, so closed orders filed after 12:30 still
    ' appear.
    vItemLimit = DateAdd("h", vDateBegin, Now)

    vSQL = "SELECT  RNo, KPort, KPMark, OrderPID, KSMark, OrderTime, "
    vSQL = vSQL & " ItemName, PriceCap, Qty, Remark, "
    vSQL = vSQL & " OrderUserID, DelMark, "
    vSQL = vSQL & " FileDate, UpdDate"
    vSQL = vSQL & " FROM ORDERI "
    vSQL = vSQL & "  WHERE  ( OPDate is Null "
    vSQL = vSQL & "    OR FileDate > " & goFC.QuotDate(vItemLimit)
    vSQL = vSQL & " ) "
    vSQL = vSQL & "    And KSMark <> '' "
    vSQL = vSQL & "    And KPMark <> '' "
    ' An empty txtKPort2 drops the port condition, and every port's items are listed.
    If vKPort <> "" Then
      vSQL = vSQL & "  AND KPort = " & QuotStr(vKPort, False)
    End If
    vSQL = vSQL & " ORDER BY RNo "

    Call FGLoad(fgKPItem, vSQL)
    fgKPItem.AutoSize(0, fgKPItem.Cols - 1)
    With fgKPItem
      If .Rows > 1 Then
        ' Colours column 4 (KSMark in this query's column order) yellow, then selects and scrolls
        ' to the last row so the highest RNo is in view.
        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 4, .Rows - 1, 4) = System.Drawing.Color.Yellow
        .Row = .Rows - 1
        .TopRow = .Row
      End If
    End With

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("DispKPItem")
    Resume Next
  End Sub

  ''' <summary>
  ''' Loads the order-sheet grid (tab 1) with distinct table/port/sheet combinations. It uses the
  ''' same two-hour window as DispKPItem and filters on txtKPort1.
  ''' </summary>
  Public Sub DispKPList()

    Dim vItemLimit
    Dim vDateBegin
    Dim vKPort As String

    On Error GoTo ErrorHandler

    vDateBegin = -2
    vItemLimit = DateAdd("h", vDateBegin, Now)

    vKPort = txtKPort1.Text

    vSQL = "SELECT  Distinct TblName, KPort, KPMark, OrderPID, OrderTime, OrderUserID "
    vSQL = vSQL & " FROM ORDERI "
    vSQL = vSQL & "  WHERE  ( OPDate is Null "
    vSQL = vSQL & "    OR FileDate > " & goFC.QuotDate(vItemLimit)
    vSQL = vSQL & " ) "
    vSQL = vSQL & "    And KPMark <> '' "
    If vKPort <> "" Then
      vSQL = vSQL & "  AND KPort = " & QuotStr(vKPort, False)
    End If
    vSQL = vSQL & " ORDER BY KPMark "

    Call FGLoad(fgKPList, vSQL)
    fgKPList.AutoSize(0, fgKPList.Cols - 1)

    With fgKPList
      If .Rows > 1 Then
        ' Highlights column 2 (KPMark) and moves to the last row, which holds the highest KPMark
        ' because of the ORDER BY.
        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 2, .Rows - 1, 2) = System.Drawing.Color.Yellow
        .Row = .Rows - 1
        .TopRow = .Row
      End If
    End With

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("fmKPQuery_DispKPList")
    Resume Next
  End Sub

  Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
    On Error Resume Next
    Me.Hide()
  End Sub

  Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

  End Sub

  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    Dim vMsg As String = Format(Now, "HH:mm:ss")
    ' After the first tick the clock text replaces the mode caption set in initform.
    lblMode.Text = vMsg
  End Sub

  ''' <summary>
  ''' Sets the label's tooltip to the creation time of the running executable. The Static ToolTip is
  ''' created once and reused on later clicks.
  ''' </summary>
  Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProgID.Click
    On Error GoTo ErrorHandler
    Dim vFileInfo As IO.FileInfo
    Dim vAssemblyPath As String
    Dim filePath As String
    Dim fileName As String

    filePath = System.Windows.Forms.Application.StartupPath
    vAssemblyPath = Reflection.Assembly.GetExecutingAssembly.Location
    fileName = System.IO.Path.GetFileName(vAssemblyPath)
    vFileInfo = My.Computer.FileSystem.GetFileInfo(filePath & "\" & fileName)
    Dim vMsg As Object = vFileInfo.CreationTime
    Static vToolTips As New ToolTip()
    vToolTips.SetToolTip(Me.lblProgID, vMsg)

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("lblProgID_Click")
    Resume Next
  End Sub

  Public Sub New()
    InitializeComponent()
    ' initform works on the designer controls, so it has to run after InitializeComponent.
    initform()
  End Sub

  Private Sub fgKPort_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgKPort.AfterRowColChange
    On Error GoTo ErrorHandler
    Dim vCheckNo As String = ""
    Dim vRemark As String = ""

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("fgKPort_AfterRowColChange")
    Resume Next
  End Sub

  ''' <summary>
  ''' Copies the clicked port's code into both tab filters and its printer name into both printer
  ''' boxes. DispKPList and DispKPItem then filter by this port the next time their tab is selected.
  ''' </summary>
  Private Sub fgKPort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgKPort.Click
    On Error GoTo ErrorHandler
    Dim vKPort As String

    If fgKPort.Row >= 1 Then
      vKPort = fgKPort(fgKPort.Row, 1)
      lblKPName0.Text = fgKPort(fgKPort.Row, 7)
      lblKPName1.Text = fgKPort(fgKPort.Row, 7)

      txtKPort1.Text = vKPort
      txtKPort2.Text = vKPort
      txtKPortPrinter1.Text = fgKPort(fgKPort.Row, 3)
      txtKPortPrinter2.Text = fgKPort(fgKPort.Row, 3)
    End If

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("fgKPort_Click")
    Resume Next
  End Sub

  Private Sub fg5_AfterSort(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.SortColEventArgs) Handles fgKPItem.AfterSort
    On Error GoTo ErrorHandler
    Dim vCheckNo As String = ""
    Dim vRemark As String = ""

    ' After a sort, scrolls so that the first selected row is at the top of the grid.
    Dim vMyRow = fgKPItem.SelectedRow(0)
    fgKPItem.TopRow = vMyRow

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("fg5_AfterSort")
    Resume Next
  End Sub

  ''' <summary>
  ''' Reprints one order sheet. It uses the selected fgKPList row and the port, printer and flags
  ''' from the current fgKPort row, optionally sends it to another installed printer, and logs the
  ''' reprint.
  ''' </summary>
  Private Sub cmdReprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReprint.Click
    Dim vWinCaption, vPrinterTypeNew, vKPort As String
    Dim vPrinterName, vBackupPrinter
    Dim vKPMark, vKSMark, vKPType, vPreview, vKSType
    Dim vRow
    Dim vForm As frmCombo
    Dim I

    On Error GoTo ErrorHandler

    vWinCaption = ""
    vPrinterTypeNew = ""

    vRow = fgKPList.Row
    If vRow < 1 Then
      vWinCaption = _T("請選擇要補印的出菜單號..", "")
      DisplblMsg(lblMsg, vWinCaption, 0)
      Exit Sub
    End If

    vKPMark = fgKPList(vRow, FGKPLIST_OrderPID)
    vKSMark = fgKPList(vRow, FGKPLIST_OrderTime)
    vKPort = txtKPort1.Text
    vKPType = fgKPort(fgKPort.Row, 2)
    vPrinterName = fgKPort(fgKPort.Row, 3)
    vKSType = fgKPort(fgKPort.Row, 4)
    vPreview = ""
    vBackupPrinter = fgKPort(fgKPort.Row, 6)

    ' For the label printer types the sheet is reprinted only when PrintList (column 4) is "Y". It
    ' then goes to the backup printer held in Remark (column 6) with preview "N". Otherwise the
    ' handler exits without a message.
    Select Case vKPType
      Case "L90P35", "WINP35", "WINP40"
        If vKSType <> "Y" Then
          Exit Sub
        Else
          vPrinterName = vBackupPrinter
          vPreview = "N"
        End If
    End Select

    vWinCaption = _T("是否使用原印表機:", "") & vPrinterName & "?"
    ' Declining the original printer opens a picker filled with frmTM88's device list; cancelling
    ' the picker aborts the reprint.
    If Not frmSure.ShowMsg(vWinCaption, "", True) Then

      vForm = New frmCombo
      vForm.fgCode.Rows = 1
      vForm.fgCode.ColWidth(0) = vForm.fgCode.Width - 3
      vForm.fgCode.ColHidden(1) = True
      For I = 0 To frmTM88.vsp.NDevices - 1
        vForm.fgCode.AddItem(frmTM88.vsp.Devices(I))
      Next
      If Not vForm.PickList(vPrinterTypeNew, "", "", "") Then
        Exit Sub
      End If

      vPrinterName = vPrinterTypeNew
    End If

    ' The attempt is written to the log before printing; the application log entry and the "OK"
    ' message appear only when PrintKPort returns True.
    WriteLog(_T("補印出菜單", "") & ", " & _T("桌次:", "") & vKPMark & "/" & vKSMark & "/" & vKPort)

    If frmTM88.PrintKPort(vKPMark, vKSMark, vKPort, vPrinterName, vKSType, vPreview, False) = True Then
      vWinCaption = _T("補印OK.", "")
      DisplblMsg(lblMsg, vWinCaption, 0)
      WriteAPLog(App.EXEName, _T("補印出菜單", ""), _T("桌次:", "") & vKPMark & "/" & vKSMark & "/" & vKPort, Nothing)
    End If

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("cmdReprint_Click")
    Resume Next
  End Sub

  ''' <summary>
  ''' Reprints item slips for the rows selected in fgKPItem. The selection is turned into an RNo
  ''' range, then sent to the label or EPSON routine according to the port's printer type.
  ''' </summary>
  Private Sub cmdReprintItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReprintItem.Click
    Dim vWinCaption, vPrinterTypeNew, vKPort As String
    Dim vPrinterName, vKPType, vPrintList, vPrintItem
    Dim vRow
    Dim vForm As frmCombo
    Dim I
    Dim vRNoBegin As Object
    Dim vRNoEnd As Object
    Dim vCheckRow As Object

    On Error GoTo ErrorHandler

    vWinCaption = ""
    vPrinterTypeNew = ""

    If fgKPItem.Rows = 1 Then Exit Sub

    vRow = fgKPItem.Row
    If vRow < 1 Then
      vWinCaption = _T("請選擇要補印的出菜條號..", "")
      frmMsg.ShowMsg(vWinCaption, "", False)
      Exit Sub
    End If
    vRNoBegin = 0 : vRNoEnd = 0

    ' Takes the lowest and highest RNo among the selected rows; the first selected row seeds both.
    ' Selecting RNo 105, 102 and 108 gives the range 102–108, so rows 103–107 are covered by the
    ' reprint query too.
    For vRow = 1 To fgKPItem.Rows - 1
      If fgKPItem.IsSelected(vRow) Then
        vCheckRow = ValFS(fgKPItem(vRow, 0))
        If vRNoBegin = 0 And vRNoEnd = 0 Then
          vRNoBegin = vCheckRow
          vRNoEnd = vRNoBegin
        End If

        If vCheckRow < vRNoBegin Then
          vRNoBegin = vCheckRow
        End If

        If vCheckRow > vRNoEnd Then
          vRNoEnd = vCheckRow
        End If
      End If
    Next

    vKPort = txtKPort2.Text
    ' Type, printer and the PrintList/PrintItem flags are taken from the row currently selected in
    ' fgKPort, not from the item rows.
    vKPType = fgKPort(fgKPort.Row, 2)
    vPrinterName = fgKPort(fgKPort.Row, 3)
    vPrintList = fgKPort(fgKPort.Row, 4)
    vPrintItem = fgKPort(fgKPort.Row, 5)
    vWinCaption = _T("是否使用原印表機:", "") & vPrinterName & "?"
    If Not frmSure.ShowMsg(vWinCaption, "", True) Then

      vForm = New frmCombo
      vForm.fgCode.Rows = 1
      vForm.fgCode.ColWidth(0) = vForm.fgCode.Width - 3
      vForm.fgCode.ColHidden(1) = True
      For I = 0 To frmTM88.vsp.NDevices - 1
        vForm.fgCode.AddItem(frmTM88.vsp.Devices(I))
      Next
      If Not vForm.PickList(vPrinterTypeNew, "", "", "") Then
        Exit Sub
      End If

      vPrinterName = vPrinterTypeNew
    End If

    ' Only the listed label types and EPSONTM lead to printing; any other printer type ends the
    ' handler without output or a message.
    Select Case vKPType
      Case "L90P35", "WINP35", "WINP40"
        If PrintKPortItem_Label(vRNoBegin, vRNoEnd, vKPort, vPrinterName, vKPType) Then
          vWinCaption = "補印OK."
          DisplblMsg(lblMsg, vWinCaption, 0)
        End If
      Case "EPSONTM"
        If PrintKPortItem(vRNoBegin, vRNoEnd, vKPort, vPrinterName, False) Then
          vWinCaption = "補印出菜條OK"
          WriteAPLog(App.EXEName, "補印出菜單", "RNo序號:" & vRNoBegin & "-" & vRNoEnd & "/" & vKPort, Nothing)
          DisplblMsg(lblMsg, vWinCaption, 0)
        End If
    End Select

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("cmdReprintItem_Click")
    Resume Next
  End Sub

  ''' <summary>
  ''' Prints one slip per matching ORDERI row in the RNo range for the given port on pvPrinter. It
  ''' returns False when the printer name is empty or not installed, or when an error occurs. It
  ''' returns True when the loop finishes or nothing matches.
  ''' </summary>
  Function PrintKPortItem(ByVal pvRNoBegin, ByVal pvRNoEnd, ByVal pvKPort, ByVal pvPrinter, ByVal pvPreview) As Boolean
    Dim vPreview As Object
    Dim vRs As FitsRS, vRs0 As FitsRS, vRs1 As FitsRS
    Dim vMsg As String
    Dim vKSort
    Dim vAreaNo, vAreaRemark, vCheckNo
    Dim vKPTypeScale As Object, vItemQty, vPrtRNo, vKSMark, vPrtKSMark
    Dim vKSType, vKPType, vTblName
    Dim bPage1
    Dim I

    On Error GoTo ErrorHandler
    PrintKPortItem = False

    If pvPrinter = "" Then
      vMsg = _T("廚房印表機設定錯誤(pvPrinter), 無法列印:", "") & pvPrinter
      WriteLog(vMsg)
      Exit Function
    End If

    If frmTM88.IsPrinterInstalled(pvPrinter) = False Then
      vMsg = _T("廚房印表機尚未安裝(pvPrinter), 無法列印:", "") & pvPrinter
      WriteLog(vMsg)
      Exit Function
    End If

    ' Every slip printed below goes to this device through frmTM88.
    frmTM88.vsp.Device = pvPrinter
    Call DoEvents()

    If GetSetting("BK3", "KP", "chkNoBell", "") = "Y" Then
      vPreview = True
    Else
      vPreview = False
    End If

    '=====找出賴則設定-> 分類印或依出單時間的順序列印
    'gvKPSortByType = -> Y:分類印; N:依出單時間的順序列印
    If GetParamValue("KPSortByType", vKSort, Nothing) Then
      vKSort = UCase(vKSort)
    End If

    '=====找出該出單號所有點單資料
    vSQL = " SELECT * "
    vSQL = vSQL & " From ORDERI"
    vSQL = vSQL & " WHERE OPDate Is Null"
    vSQL = vSQL & "   AND Rno >= " & pvRNoBegin
    vSQL = vSQL & "   AND Rno <= " & pvRNoEnd
    vSQL = vSQL & "   AND KSMark <> '' "
    vSQL = vSQL & "   AND KPort = " & QuotStr(pvKPort, False)
    vSQL = vSQL & "   ORDER BY RNo"
    vRs = goFC.ExecuteSet(vSQL)

    ' A range with no matching rows counts as success. A failure partway through the loop ends
    ' the reprint with False.
    If vRs.EOF Then
      PrintKPortItem = True
      GoTo PrintEnd
    End If

    ' The printer type is resolved once from the first row's RefKPType, through the KPTYPE code
    ' table or as the raw value, and is used for every row in the range.
    vKPTypeScale = "" & vRs.Item("RefKPType")

    vKPType = ""
    If GetCodeDscp("KPTYPE", vKPTypeScale, vKPType, "", Nothing) Then
    Else
      vKPType = vKPTypeScale
    End If

    '=====進入 point_LOOP
    While Not vRs.EOF
      '=======找每張菜條的內容
      vKSType = "" & vRs.Item("ItemType")
      vItemQty = ValFS("" & vRs.Item("Qty"))
      vPrtRNo = "" & vRs.Item("RNo")
      vKSMark = "" & vRs.Item("KSMark")
      vCheckNo = "" & vRs.Item("ServType")

      vTblName = "" & vRs.Item("TblName")

      ' Each row's table name is mapped to an area through TblInfo. A missing table yields "",
      ' which Val turns into area 0 in the TBLAREA lookup.
      vSQL = "Select AreaNo from TblInfo "
      vSQL = vSQL & " Where TblName  = " & QuotStr(vTblName, False)
      vRs1 = goFC.Execute(vSQL, 0)

      If vRs1.EOF Then
        vAreaNo = ""
      Else
        vAreaNo = "" & vRs1.Item("AreaNo")
      End If

      vSQL = "Select * From TBLAREA"
      vSQL = vSQL & " WHERE AreaNo = " & Val(vAreaNo)

      vRs0 = goFC.Execute(vSQL, 0)
      If Not vRs0.EOF Then
        vAreaRemark = "" & vRs0.Item("Remark")
      Else
        vAreaRemark = ""
      End If
      ' Reprinted slips carry a prefix on their slip number so they can be told apart from the
      ' first print.
      vPrtKSMark = _T("補", "") & vKSMark

      '------建立跳出印表機的flag ---------------
      bPage1 = False

      '  Point_With_KSType_Select
      Select Case vKSType
        Case "S1", "SN"
          If gvKPSplitS1item = "Y" And vItemQty > 1 Then
            bPage1 = True
          End If
        Case "S2", "S3", "SX"
          If gvKPSplitS2item = "Y" And vItemQty > 1 Then
            bPage1 = True
          End If
      End Select
      '  END_Point_With_KSType_Select
      Select Case vCheckNo
        Case _T("外帶", "")
          bPage1 = False
      End Select
      If bPage1 = True Then
        ' With an S1 item of quantity 3 and splitting on, three slips are printed with sequence 1,
        ' 2 and 3. Without splitting, one slip is printed with sequence 0.
        For I = 1 To vItemQty
          ' An area whose Remark is exactly "RED" uses the red print routine; every other area
          ' uses the short-size layout.
          If vAreaRemark = "RED" Then
            Call frmTM88.PrintKPortRed(vRs, vPrtKSMark, I, 0, vKPType)
          Else
            Call frmTM88.PrintKPortShortSize(vRs, vPrtKSMark, I, 0, vKPType)
          End If
        Next I
      Else
        If vAreaRemark = "RED" Then
          Call frmTM88.PrintKPortRed(vRs, vPrtKSMark, 0, 0, vKPType)
        Else
          Call frmTM88.PrintKPortShortSize(vRs, vPrtKSMark, 0, 0, vKPType)
        End If
      End If

      vRs.MoveNext()
    End While
    '  END_Point_LOOP

    PrintKPortItem = True

PrintEnd:
    On Error Resume Next
    Exit Function

ErrorHandler:
    ErrorProc("fmKPQuery_PrintKPortItem")
    Resume PrintEnd
  End Function

  Public Function PrintKPortItem_Label(ByVal pvRNoBegin, ByVal pvRNoEnd, ByVal pvKPort, ByVal pvPrinter, ByVal pvPrintType) As Boolean
    On Error GoTo ErrorHandler
    PrintKPortItem_Label = False

    PrintKPortItem_Label = True

ExitHere:
    On Error Resume Next
    Exit Function

ErrorHandler:
    ErrorProc("fmKPQuery_PrintKPortItem_Label")
    Resume Next
  End Function

  ''' <summary>
  ''' Toggles the PrintList flag of the selected port: "Y" becomes "", and any other value,
  ''' including empty, becomes "Y". The grid, the KPORT row with the same code and the application
  ''' log are all updated.
  ''' </summary>
  Private Sub cmdPrintList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintList.Click
    Dim vKPort As Object, vCount As Object
    Dim vPrintList As Object

    On Error GoTo ErrorHandler

    Dim vMsg As String

    vMsg = ""
    ' The check on Rows also covers an empty grid, where the selected row would point at the
    ' header.
    If fgKPort.Row < 1 Or fgKPort.Rows <= 1 Then
      vMsg = _T("請先選擇出菜部門", "")
      frmMsg.ShowMsg(vMsg, "", False)
      Exit Sub
    End If

    vCount = 4
    vKPort = fgKPort(fgKPort.Row, 1)
    vPrintList = fgKPort.Item(fgKPort.Row, vCount)
    If vPrintList = "Y" Then
      vPrintList = ""
    Else
      vPrintList = "Y"
    End If
    ' The grid is updated before the SQL runs, so the displayed value changes even if the database
    ' update fails.
    fgKPort.Item(fgKPort.Row, vCount) = vPrintList
    vSQL = "Update KPORT SET PrintList = " & QuotStr(vPrintList, False)
    vSQL = vSQL & " , UpdDate = " & gGetDate
    vSQL = vSQL & "  WHERE KPort = " & QuotStr(vKPort, False)

    goFC.Execute(vSQL, 0)
    DoEvents()

    vMsg = _T("修改出菜單設定:", "") & vKPort & "=>" & vPrintList
    WriteAPLog(App.EXEName, "KPQuery", vMsg, Nothing)

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("cmdPrintList_Click")
    Resume Next
  End Sub

  ''' <summary>
  ''' Same toggle as cmdPrintList_Click, applied to PrintItem (column 5) and the KPORT PrintItem
  ''' field.
  ''' </summary>
  Private Sub cmdPrintItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintItem.Click
    Dim vKPort As Object, vCount As Object
    Dim vPrintItem As Object

    On Error GoTo ErrorHandler

    Dim vMsg As String

    vMsg = ""
    If fgKPort.Row < 1 Or fgKPort.Rows <= 1 Then
      vMsg = _T("請先選擇出菜部門", "")
      frmMsg.ShowMsg(vMsg, "", False)
      Exit Sub
    End If

    vCount = 5
    vKPort = fgKPort(fgKPort.Row, 1)
    vPrintItem = fgKPort.Item(fgKPort.Row, vCount)
    If vPrintItem = "Y" Then
      vPrintItem = ""
    Else
      vPrintItem = "Y"
    End If
    fgKPort.Item(fgKPort.Row, vCount) = vPrintItem
    vSQL = "Update KPORT SET PrintItem = " & QuotStr(vPrintItem, False)
    vSQL = vSQL & " , UpdDate = " & gGetDate
    vSQL = vSQL & "  WHERE KPort = " & QuotStr(vKPort, False)

    goFC.Execute(vSQL, 0)
    DoEvents()

    vMsg = _T("修改出菜條設定:", "") & vKPort & "=>" & vPrintItem
    WriteAPLog(App.EXEName, "KPQuery", vMsg, Nothing)

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("cmdPrintItem_Click")
    Resume Next
  End Sub

  ''' <summary>
  ''' Moves all work for one printer to a backup device. The picked device name is stored in
  ''' KPORT.Remark for every port that uses the same printer name, and the matching grid rows are
  ''' updated to show it.
  ''' </summary>
  Private Sub cmdChangePrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePrinter.Click
    Dim vSysDev, vKPort, vKPortName, vRowKPortName
    Dim vPrintItemNew As Object
    Dim vRow As Object
    Dim I As Integer
    Dim vForm As frmCombo
    Dim vMsg As String
    Dim vKPortType As String

    On Error GoTo ErrorHandler

    vMsg = ""
    vKPortType = ""
    If fgKPort.Row < 1 Or fgKPort.Rows <= 1 Then
      vMsg = _T("請先選擇有問題的出單機[部門]", "")
      frmMsg.ShowMsg(vMsg, "", False)
      GoTo ExitHere
    End If

    vSysDev = fgKPort(fgKPort.Row, 0)
    ' Despite its name, vKPort holds the printer type (column 2) here; column 3 is the printer
    ' name that the update matches on.
    vKPort = fgKPort(fgKPort.Row, 2)
    vKPortName = fgKPort(fgKPort.Row, 3)

    ' Local PK/PB rows live in the registry, not in KPORT, so they cannot take a backup setting.
    Select Case vSysDev
      Case _T("本機送單", "")
        vMsg = _T("本機送單的部門無法進行備援設定", "")
        frmMsg.ShowMsg(vMsg, "", False)
        GoTo ExitHere
    End Select

    ' Only EPSONTM passes; L90P35 gets its own message and every other type gets the generic one.
    Select Case vKPort
      Case "L90P35"
        vMsg = _T("標籤出單無法進行備援設定", "")
        frmMsg.ShowMsg(vMsg, "", False)
        GoTo ExitHere
      Case "EPSONTM"
      Case Else
        vMsg = _T("備援設定只支援EPSONTM型式的出單機", "")
        frmMsg.ShowMsg(vMsg, "", False)
        GoTo ExitHere
    End Select

    vForm = New frmCombo
    vForm.fgCode.Rows = 1
    vForm.fgCode.ColWidth(0) = vForm.fgCode.Width - 3
    vForm.fgCode.ColHidden(1) = True
    For I = 0 To frmTM88.vsp.NDevices - 1
      vForm.fgCode.AddItem(frmTM88.vsp.Devices(I))
    Next
    If Not vForm.PickList(vKPortType, "", "", "") Then
      GoTo ExitHere
    End If

    vPrintItemNew = vKPortType
    vMsg = _T("要將所有送到", "") & vKPortName & _T("出單機的工作", "") & _T("改送到", "") & vPrintItemNew & _T("去印", "")

    If Not frmSure.ShowMsg(vMsg, "", True) Then
      GoTo ExitHere
    End If

    '===修改資料至KPORT資料表
    vSQL = "Update KPORT SET Remark = " & QuotStr(vPrintItemNew, False)
    ' Matching on KPortName updates every port that shares this printer, not just the selected
    ' row.
    vSQL = vSQL & "  WHERE KPortName = " & QuotStr(vKPortName, False)

    goFC.Execute(vSQL, 0)
    DoEvents()

    For vRow = 1 To fgKPort.Rows - 1
      vSysDev = fgKPort(vRow, 0)
      vRowKPortName = fgKPort(vRow, 3)
      ' Only service rows (source label 送廚服務) with the same printer name are updated in the grid,
      ' mirroring the rows the SQL changed.
      If vSysDev = _T("送廚服務", "") And vRowKPortName = vKPortName Then
        fgKPort(vRow, 6) = vPrintItemNew
      End If
    Next

ExitHere:
    On Error Resume Next
    ' The cursor reset sits after ExitHere so that every exit path, including the early GoTo
    ' ExitHere jumps, goes through it.
    Me.Cursor = Cursors.Default
    Exit Sub

ErrorHandler:
    ErrorProc("cmdChangePrinter_Click")
    Resume Next
  End Sub

  ''' <summary>
  ''' Removes every backup-printer setting at once, without asking: Remark is cleared for all
  ''' EPSONTM ports in KPORT and in the matching service rows of the grid.
  ''' </summary>
  Private Sub cmdClearRemark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearRemark.Click
    Dim vMsg As String
    Dim vRow As Object
    Dim vSysDev As Object, vKPType As Object

    On Error GoTo ErrorHandler

    vMsg = ""

    vSQL = "Update KPORT SET Remark = '' "
    vSQL = vSQL & "  WHERE ( KPortType = 'EPSONTM' ) "
    goFC.Execute(vSQL, 0)
    DoEvents()

    For vRow = 1 To fgKPort.Rows - 1
      vSysDev = fgKPort(vRow, 0)
      vKPType = fgKPort(vRow, 2)
      ' Local PK/PB rows are skipped because their Remark column does not come from KPORT.
      If vSysDev <> _T("送廚服務", "") Then
        Continue For
      End If
      If vKPType = "EPSONTM" Then
        fgKPort(vRow, 6) = ""
      End If
    Next

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("cmdClearRemark_Click")
    Resume Next
  End Sub

  Private Sub TabPage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage.SelectedIndexChanged
    On Error GoTo ErrorHandler

    ' Each time a tab is selected its grid is queried again, so tab 1 or 2 always reflects the
    ' current filter box and the current two-hour window. Tab 0 loads nothing here.
    Select Case TabPage.SelectedIndex
      Case 1
        Call DispKPList()
      Case 2
        Call DispKPItem()
      Case Else
    End Select

ExitHere:
    On Error Resume Next
    Exit Sub

ErrorHandler:
    ErrorProc("TabPage_SelectedIndexChanged")
    Resume Next
  End Sub
End Class
