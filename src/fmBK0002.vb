' Maintains the KPORT table, which maps kitchen output ports to printer names and holds their
' print flags, through the fgKPort grid on this form. The constructor calls initForm, which labels
' and loads the grid. The button handlers then add or delete rows, toggle the PrintList or
' PrintItem flag, or repoint ports to another printer. Each handler writes with goFC.Execute, most
' reload the grid with the same ordered select, and most record the change through WriteAPLog.
' Direct cell edits are saved per column in fgKPort_ValidateEdit, keyed by the hidden RNo. The
' grid's column order, the FGKPORT_ constants, the header captions and every select list must stay
' in step.
Option Strict Off
Option Explicit On

Public Class fmBK0002
    ''' <summary>
    ''' Zero-based grid column indexes in the same order as the columns in every "Select RNo, KPort,
    ''' ..." query and in the header captions, so reordering one of these means reordering all of
    ''' them.
    ''' </summary>
    Const FGKPORT_RNo As Integer = 0
    Const FGKPORT_KPort As Integer = 1
    Const FGKPORT_KPortType As Integer = 2
    Const FGKPORT_KPortName As Integer = 3
    Const FGKPORT_PrintList As Integer = 4
    Const FGKPORT_PrintItem As Integer = 5
    Const FGKPORT_Remark As Integer = 6
    Const FGKPORT_FileDate As Integer = 7
    Const FGKPORT_UpdDate As Integer = 8
    ''' <summary>
    ''' Shared by initForm, which sets lblProgID's tip to App.UpdateDate, and lblProgID_Click, which
    ''' replaces that tip with the executable's creation time.
    ''' </summary>
    Private toolTip1 As New ToolTip() '宣告一個提示對象

    Private Sub initForm()
        ' At L1, ErrorProc reports the error and Resume Next continues with the following
        ' statement, so a failed step does not stop the rest of the setup; C1SizerLight1 is still
        ' re-enabled and the cursor is still reset.
        On Error GoTo L1

        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()
        Dim sMsg As String
        toolTip1.SetToolTip(lblProgID, App.UpdateDate)

        Me.Text = ""
        Call initCaption(Me, False)
        lblDate.Text = Format(Now, gCalendar)
        lblMode.Text = gUserID
        ' System Manager Idle Timeout
        Timer1.Interval = 1000
        Timer1.Enabled = False

        pag1.Text = _T("作業", "")
        pag2.Text = _T("設定", "")

        ' Load kport
        sMsg = _T("序號|送廚出口|印表機型|印表機名稱|印出菜單|印出菜條|備註[備援機]|建檔日期|修改時間", "")
        Call FGSetHeader(fgKPort, sMsg)

        '序號隱藏, 建檔日期
        fgKPort.ColHidden(FGKPORT_RNo) = True
        fgKPort.ColHidden(FGKPORT_FileDate) = True

        ' Sizes columns 1 through the last one to their content; column 0 is hidden anyway.
        fgKPort.AutoSize(1, fgKPort.Cols - 1)
        ' Keyboard and mouse editing is on, so every cell change passes through
        ' fgKPort_ValidateEdit, which writes it straight to KPORT.
        fgKPort.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse

        vSQL = "Select RNo, KPort, KPortType, KPortName, "
        vSQL = vSQL & " PrintList, PrintItem, Remark, FileDate, UpdDate "
        vSQL = vSQL & " From KPORT "
        vSQL = vSQL & " Order By KPort "

        ' Ordering by KPort gives a fixed row order; the later handlers reload with the same
        ' select, so rows keep their places after a change.
        Call FGLoad(fgKPort, vSQL)

        '隱藏pag2
        TabPage.TabPages.Item(1).TabVisible = False

        Me.Cursor = Cursors.Default
        DoEvents()

        C1SizerLight1.Enabled = True
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("initForm")
        Resume Next
    End Sub

    Private Sub lblDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo L1

        Dim sMsg As String = ""
        Dim sFile As String = ""

        ' Double-clicking the date label opens the general log file if it exists; otherwise the
        ' missing path is shown in lblMsg.
        If FileExists(gLOGFile) Then
            Call OpenTxtFile(gLOGFile)
        Else
            sMsg = _T("沒找到檔案:", "") & gLOGFile
            Call DisplblMsg(lblMsg, sMsg, 0)
        End If
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("lblDate_DoubleClick")
        Resume Next
    End Sub

    Private Sub lblMode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo L1

        Dim sMsg As String = ""
        Dim sFile As String = ""

        ' Double-clicking the user/mode label opens the error file instead, with the same fallback
        ' message.
        If FileExists(gERRFile) Then
            Call OpenTxtFile(gERRFile)
        Else
            sMsg = _T("沒找到檔案:", "") & gERRFile
            Call DisplblMsg(lblMsg, sMsg, 0)
        End If
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("lblMode_DoubleClick")
        Resume Next
    End Sub

    ''' <summary>
    ''' Pass "-" for both arguments to clear the grid down to its header row. Any other pair appends
    ''' one tab-separated row of timestamp, type and message, then writes "type:message" to the log.
    ''' For example, ("N", "done") adds a three-cell row and logs "N:done".
    ''' </summary>
    Private Sub writeFG(ByVal psType As String, _
                        ByVal psMessage As String)
        On Error GoTo L1
        Dim psText As String

        If psType = "-" And psMessage = "-" Then
            fgKPort.Rows = 1
            Exit Sub
        End If

        '06-05 12:38:47 N 告訴 fmBK0001 destroy 完成
        psText = Format(Now(), "yyyy-MM-dd HH:mm:ss") & _
                 vbTab & psType & vbTab & psMessage
        fgKPort.AddItem(psText)

        Call WriteLog(psType & ":" & psMessage)

Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("writeFG")
        Resume Next
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' 程式作業結束
        Me.Hide()
    End Sub

    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ' System Manager Idle Timeout
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Display system time
        Dim s As String = Format(Now(), "HH:mm:ss")
        lblMode.Text = s
    End Sub

    Private Sub cmdViewLog_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo L1

        Dim sPath As String = System.Windows.Forms.Application.StartupPath
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdViewLog_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Rebuilds the running assembly's path from the startup folder and its file name, then shows
    ''' that file's creation time as lblProgID's tooltip. With Option Strict Off, the Date held in
    ''' the Object converts implicitly to a string.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo L1
        Dim fi As System.IO.FileInfo
        Dim fullname1 As String
        Dim filename1 As String
        Dim path1 As String
        Dim liststr As Object

        path1 = System.Windows.Forms.Application.StartupPath
        fullname1 = System.Reflection.Assembly.GetExecutingAssembly.Location
        filename1 = System.IO.Path.GetFileName(fullname1)
        fi = My.Computer.FileSystem.GetFileInfo(path1 & "\" & filename1)

        liststr = fi.CreationTime
        toolTip1.SetToolTip(lblProgID, liststr)
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("lblProgID_Click")
        Resume Next
    End Sub

    Private Sub cmdExec_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmdViewLog_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' initForm must run after InitializeComponent because it works on the controls that
    ''' InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        ' 這項呼叫為 Windows Form 設計工具所需的程式碼。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Call initForm()
    End Sub

    ''' <summary>
    ''' Adds a KPORT row in two steps: the user picks a department code, then a printer. Cancelling
    ''' the printer pick exits before anything is written.
    ''' </summary>
    Private Sub cmdAddKPort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddKPort.Click
        On Error GoTo L1
        Dim rc As frmCombo
        Dim i As Integer, rs As FitsRS
        Dim sMsg As String = ""
        Dim sKPortType As String, dscp As String = ""
        Dim psPrinterName As String

        ' Department codes come from xxCode rows whose CodeType is KPTYPE, listed in code order.
        vSQL = "Select Code, Dscp From xxCode"
        vSQL = vSQL & " Where CodeType = 'KPTYPE' "
        vSQL = vSQL & " Order By Code"
        rs = goFC.Execute(vSQL, 0)
        If Not rs.EOF Then
            ' A chosen code is prefixed with "P", so code "BAR" becomes "PBAR"; cancelling this
            ' pick falls back to "PKT".
            If frmCombo.PickRST(rs, sKPortType, dscp, "代碼", "部門") Then
                sKPortType = "P" & sKPortType
            Else
                sKPortType = "PKT"
            End If
        End If

        ' A fresh frmCombo instance is filled with the printer devices known to frmVSPBlank.vsp.
        ' Column 0 is widened to the grid and column 1 is hidden, so only the device names show.
        rc = New frmCombo
        rc.fgCode.Rows = 1
        '設定欄位大小
        rc.fgCode.ColWidth(0) = rc.fgCode.Width - 3
        rc.fgCode.ColHidden(1) = True

        For i = 0 To frmVSPBlank.vsp.NDevices - 1
            rc.fgCode.AddItem(frmVSPBlank.vsp.Devices(i))
        Next

        psPrinterName = ""

        Dim sPickDscp As String = ""
        If rc.PickList(psPrinterName, sPickDscp, _T("選擇出單機", ""), "") Then
            ' OK
        Else
            ' Cancel
            Exit Sub
        End If

        ' To write KPort
        vSQL = "INSERT INTO KPort (KPort, KPortType, KPortName, PrintList, PrintItem, FileDate)"
        vSQL = vSQL & " Values ( '" & sKPortType & "', 'EPSONTM', "
        ' The printer name goes through QuotStr, while the port code built above is concatenated
        ' inside literal quotes.
        vSQL = vSQL & QuotStr(psPrinterName, False)
        vSQL = vSQL & " , 'Y', '', " & goFC.GetDateString & ") "
        goFC.Execute(vSQL, 0)

        ' Reloads the whole grid so the new row appears in KPort order, with the RNo that the
        ' database row now holds.
        vSQL = "Select RNo, KPort, KPortType, KPortName, "
        vSQL = vSQL & " PrintList, PrintItem, Remark, FileDate, UpdDate "
        vSQL = vSQL & " From KPORT"
        vSQL = vSQL & " Order By KPort "
        Call FGLoad(fgKPort, vSQL)
        DoEvents()
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdAddKPort_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Deletes the selected row after confirmation. The port name is used only in the prompt and
    ''' the log; the delete itself is keyed on the hidden RNo.
    ''' </summary>
    Private Sub cmdDelKPort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelKPort.Click
        On Error GoTo L1
        Dim iRNo As Integer
        Dim sMsg As String = "", sTemp1 As String = ""
        Dim psKPort As String

        psKPort = fgKPort.Item(fgKPort.Row, FGKPORT_KPort)

        sMsg = _T("確定要刪除設定?", "") & "(" & psKPort & ")"
        If frmSure.ShowMsg(sMsg, "", True) = False Then Exit Sub

        iRNo = ValFS(fgKPort.Item(fgKPort.Row, FGKPORT_RNo))
        ' Keying on RNo rather than KPort removes only the selected row, even when other rows
        ' share the same KPort text.
        vSQL = "Delete From KPort Where RNo = " & iRNo
        goFC.Execute(vSQL, 0)

        vSQL = "Select RNo, KPort, KPortType, KPortName, "
        vSQL = vSQL & " PrintList, PrintItem, Remark, FileDate, UpdDate "
        vSQL = vSQL & " From KPORT "
        vSQL = vSQL & " Order By KPort "
        Call FGLoad(fgKPort, vSQL)
        DoEvents()

        sMsg = "KPort" & _T("刪除", "") & ":" & psKPort

        Call WriteAPLog(App.EXEName, "BK0002", sMsg, Nothing)
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdDelKPort_Click")
        ' Unlike the handlers that use Resume Next, an error here jumps to Exit_Sub, so the rest
        ' of the delete, reload and log steps are skipped.
        Resume Exit_Sub
    End Sub

    ''' <summary>
    ''' Flips the selected row's PrintItem between "Y" and empty. The row guard needs a data row,
    ''' because row 0 is the header.
    ''' </summary>
    Private Sub cmdPrintItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintItem.Click
        On Error GoTo L1
        Dim sMsg As String = "", sTemp1 As String = ""
        Dim psKPort As String, psFlag As String, piCol As Integer

        If fgKPort.Row < 1 Or fgKPort.Rows <= 1 Then
            sMsg = _T("請先選擇部門", "")
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Sub
        End If

        piCol = FGKPORT_PrintItem

        psKPort = fgKPort.Item(fgKPort.Row, FGKPORT_KPort)
        psFlag = fgKPort.Item(fgKPort.Row, piCol)
        ' Only an exact "Y" turns off; empty or any other text becomes "Y".
        If psFlag = "Y" Then
            psFlag = ""
        Else
            psFlag = "Y"
        End If
        ' The grid cell is changed before the database, and the grid is not reloaded, so the
        ' UpdDate cell keeps its old value.
        fgKPort.Item(fgKPort.Row, piCol) = psFlag

        vSQL = "Update KPORT SET PrintItem = " & QuotStr(psFlag, False)
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        ' The update matches on KPort, so every row with the same KPort value changes in the
        ' database, not just the selected one.
        vSQL = vSQL & "  WHERE KPort = " & QuotStr(psKPort, False)
        goFC.Execute(vSQL, 0)
        DoEvents()

        sMsg = _T("修改出單設定", "") & ":" & psKPort & _
               ", PrintItem=>" & psFlag

        Call WriteAPLog(App.EXEName, "BK0002", sMsg, Nothing)
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdPrintItem_Click")
        Resume Exit_Sub
    End Sub

    ''' <summary>
    ''' Same toggle as cmdPrintItem_Click, applied to the PrintList column, with the update again
    ''' matched on KPort.
    ''' </summary>
    Private Sub cmdPrintList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintList.Click
        On Error GoTo L1
        Dim sMsg As String = "", sTemp1 As String = ""
        Dim psKPort As String, psFlag As String, piCol As Integer

        If fgKPort.Row < 1 Or fgKPort.Rows <= 1 Then
            sMsg = _T("請先選擇部門", "")
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Sub
        End If

        piCol = FGKPORT_PrintList
        psKPort = fgKPort.Item(fgKPort.Row, FGKPORT_KPort)
        psFlag = fgKPort.Item(fgKPort.Row, piCol)
        If psFlag = "Y" Then
            psFlag = ""
        Else
            psFlag = "Y"
        End If
        fgKPort.Item(fgKPort.Row, piCol) = psFlag

        vSQL = "Update KPORT SET PrintList = " & QuotStr(psFlag, False)
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & "  WHERE KPort = " & QuotStr(psKPort, False)
        goFC.Execute(vSQL, 0)
        DoEvents()

        sMsg = _T("修改出單設定", "") & ":" & psKPort & _
               ", PrintList=>" & psFlag

        Call WriteAPLog(App.EXEName, "BK0002", sMsg, Nothing)
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdPrintList_Click")
        Resume Exit_Sub
    End Sub

    ''' <summary>
    ''' Points the selected port (column 1, the KPort column) at a printer the user picks, after a
    ''' confirmation prompt.
    ''' </summary>
    Private Sub cmdSetKportPrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetKportPrinter.Click
        On Error GoTo L1
        Dim i As Integer
        Dim sMsg As String = ""
        Dim psKPort As String
        Dim psPrinterName As String
        If fgKPort.Row < 1 Or fgKPort.Rows <= 1 Then
            sMsg = _T("請先選擇出菜部門", "")
            Call DisplblMsg(lblMsg, sMsg, 0)
            Exit Sub
        End If

        psKPort = fgKPort.Item(fgKPort.Row, 1)

        ' Resets the default frmCombo instance to a single column with only its header row before
        ' refilling it.
        frmCombo.fgCode.Rows = 1
        frmCombo.fgCode.Cols = 1

        Dim ServerFile As System.IO.StreamReader
        Dim ServerLine As String = ""

        ' Printer choices come from the first line of ServerPrinter.txt in the folder above
        ' App.Path, split on commas, so "A,B,C" gives three choices. Without that file, the local
        ' vsp devices are listed instead.
        If FileExists(App.Path & "\..\ServerPrinter.txt") Then
            ServerFile = New System.IO.StreamReader(App.Path & "\..\ServerPrinter.txt", System.Text.Encoding.Default)
            ServerLine = ServerFile.ReadLine()
            ServerFile.Close()
            For Each line As String In Split(ServerLine, ",")
                frmCombo.fgCode.AddItem(line)
            Next
        Else
            For i = 0 To frmVSPBlank.vsp.NDevices - 1
                frmCombo.fgCode.AddItem(frmVSPBlank.vsp.Devices(i))
            Next
        End If

        Dim sPickDscp As String = ""
        If frmCombo.PickList(psPrinterName, sPickDscp, _T("印表機名稱", ""), "") = False Then Exit Sub

        sMsg = "要將出菜口" & psKPort & _
               "的出菜單"
        sMsg = sMsg & "改送到" & psPrinterName & _
               "去印, 確定嗎?"
        ' The whole assembled sentence, printer name included, is passed through _T.
        sMsg = _T(sMsg, "")
        If frmSure.ShowMsg(sMsg, "", True) = False Then Exit Sub

        vSQL = "Update KPORT SET KPortName = " & QuotStr(psPrinterName, False)
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & "  WHERE KPort = " & QuotStr(psKPort, False)
        goFC.Execute(vSQL, 0)
        DoEvents()

        vSQL = "Select RNo, KPort, KPortType, KPortName, "
        vSQL = vSQL & " PrintList, PrintItem, Remark, FileDate, UpdDate "
        vSQL = vSQL & " From KPORT"
        vSQL = vSQL & " Order By KPort "
        Call FGLoad(fgKPort, vSQL)
        DoEvents()

        sMsg = "修改出單機設定:" & psKPort & "出單到=>" & psPrinterName
        sMsg = _T(sMsg, "")
        Call WriteAPLog(App.EXEName, "BK0002", sMsg, Nothing)
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdSetKportPrinter_Click")
        Resume Exit_Sub
    End Sub

    ''' <summary>
    ''' Repoints every port that uses the selected row's printer (column 3, KPortName) to a newly
    ''' picked printer.
    ''' </summary>
    Private Sub cmdChangePrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdChangePrinter.Click
        On Error GoTo L1
        Dim i As Integer
        Dim sMsg As String = ""
        Dim psOldPrintName As String
        Dim psPrinterName As String

        If fgKPort.Row < 1 Or fgKPort.Rows <= 1 Then
            sMsg = _T("請先選擇出菜部門", "")
            Call DisplblMsg(lblMsg, sMsg, 0)
            Exit Sub
        End If

        psOldPrintName = fgKPort.Item(fgKPort.Row, 3)

        frmCombo.fgCode.Rows = 1
        frmCombo.fgCode.Cols = 1

        Dim ServerFile As System.IO.StreamReader
        Dim ServerLine As String = ""

        If FileExists(App.Path & "\..\ServerPrinter.txt") Then
            ServerFile = New System.IO.StreamReader(App.Path & "\..\ServerPrinter.txt", System.Text.Encoding.Default)
            ServerLine = ServerFile.ReadLine()
            ServerFile.Close()
            For Each line As String In Split(ServerLine, ",")
                frmCombo.fgCode.AddItem(line)
            Next
        Else
            For i = 0 To frmVSPBlank.vsp.NDevices - 1
                frmCombo.fgCode.AddItem(frmVSPBlank.vsp.Devices(i))
            Next
        End If

        Dim sPickDscp As String = ""
        If frmCombo.PickList(psPrinterName, sPickDscp, _T("印表機名稱", ""), "") = False Then Exit Sub

        sMsg = "要將所有送到" & psOldPrintName & _
               "印表機的工作"
        sMsg = sMsg & "改送到" & psPrinterName & _
               "去印, 確定嗎?"
        sMsg = _T(sMsg, "")
        If frmSure.ShowMsg(sMsg, "", True) = False Then Exit Sub

        vSQL = "Update KPORT SET KPortName = " & QuotStr(psPrinterName, False)
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        ' The update matches on the old printer name, so if two ports both print to printer X,
        ' both move to the new printer, whichever row was selected.
        vSQL = vSQL & "  WHERE KPortName = " & QuotStr(psOldPrintName, False)
        goFC.Execute(vSQL, 0)
        DoEvents()

        vSQL = "Select RNo, KPort, KPortType, KPortName, "
        vSQL = vSQL & " PrintList, PrintItem, Remark, FileDate, UpdDate "
        vSQL = vSQL & " From KPORT"
        vSQL = vSQL & " Order By KPort "
        Call FGLoad(fgKPort, vSQL)
        DoEvents()

        sMsg = "修改出單機設定:" & psOldPrintName & "改出到=>" & psPrinterName
        sMsg = _T(sMsg, "")
        Call WriteAPLog(App.EXEName, "BK0002", sMsg, Nothing)
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdChangePrinter_Click")
        Resume Exit_Sub
    End Sub

    ''' <summary>
    ''' Runs before the grid commits a cell edit. EditText holds the typed value, and the update is
    ''' keyed on the row's hidden RNo.
    ''' </summary>
    Private Sub fgKPort_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgKPort.ValidateEdit
        On Error GoTo L1
        Dim rs As FitsRS
        Dim vEdit As String
        Dim vOld As String = ""
        Dim iCol As Integer, iRow As Integer
        Dim sMsg As String = ""
        Dim sql As String
        Dim psOldValue As String, psRNo As String

        iCol = e.Col
        iRow = e.Row
        vEdit = fgKPort.EditText
        psOldValue = fgKPort.Item(e.Row, e.Col)
        psRNo = fgKPort.Item(e.Row, FGKPORT_RNo)

        ' Shows column, row, new text and RNo in lblMsg as a trace of each edit.
        sMsg = iCol & "," & iRow & "," & vEdit & "," & psRNo
        lblMsg.Text = sMsg

        Select Case iCol
            ' RNo is hidden and has no update; an edit here still falls through to the re-read
            ' below.
            Case FGKPORT_RNo

            Case FGKPORT_KPort
                ' Update
                sql = "update KPOrt set KPort =  " & QuotStr(vEdit, False)
                sql = sql & " , updDate  = " & goFC.GetDateString
                sql = sql & " Where Rno =  " & psRNo
                goFC.Execute(sql, 0)

            Case FGKPORT_KPortType
                ' Update
                sql = "update KPOrt set KPortType =  " & QuotStr(vEdit, False)
                sql = sql & " , updDate  = " & goFC.GetDateString
                sql = sql & " Where Rno =  " & psRNo
                goFC.Execute(sql, 0)

            Case FGKPORT_KPortName
                ' Update
                sql = "update KPOrt set KPortName =  " & QuotStr(vEdit, False)
                sql = sql & " , updDate  = " & goFC.GetDateString
                sql = sql & " Where Rno =  " & psRNo
                goFC.Execute(sql, 0)

            Case FGKPORT_PrintList
                ' Update
                sql = "update KPOrt set PrintList =  " & QuotStr(vEdit, False)
                sql = sql & " , updDate  = " & goFC.GetDateString
                sql = sql & " Where Rno =  " & psRNo
                goFC.Execute(sql, 0)

            Case FGKPORT_PrintItem
                ' Update
                sql = "update KPOrt set PrintItem =  " & QuotStr(vEdit, False)
                sql = sql & " , updDate  = " & goFC.GetDateString
                sql = sql & " Where Rno =  " & psRNo
                goFC.Execute(sql, 0)

            Case FGKPORT_Remark
                ' Update
                sql = "update KPOrt set Remark =  " & QuotStr(vEdit, False)
                sql = sql & " , updDate  = " & goFC.GetDateString
                sql = sql & " Where Rno =  " & psRNo
                goFC.Execute(sql, 0)

            ' Edits to the two date columns are rejected and the cell keeps its value; these
            ' columns are only set by the update statements.
            Case FGKPORT_FileDate
                e.Cancel = True
                Exit Sub
            Case FGKPORT_UpdDate
                e.Cancel = True
                Exit Sub
        End Select

        '濫用VB語法, 但..
        sql = "select * from KPOrt "
        sql = sql & " Where Rno =  " & psRNo
        rs = goFC.Execute(sql, 0)

        fgKPort.TextMatrix(iRow, FGKPORT_UpdDate) = rs("UpdDate")
Exit_Sub:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("fgKPort_ValidateEdit")
        Resume Next
    End Sub
End Class
