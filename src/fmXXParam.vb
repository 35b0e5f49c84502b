' Maintenance screen for the rows of the xxPARAM table. It lists the parameter records in the
' fgList grid, copies the selected row into text boxes, and lets the user search, add, edit and
' delete them. The string in mvFormMode drives the screen: the Set...Mode routines switch it
' between INITMODE, BROWSEMODE, ADDNEWMODE and UPDATEMODE and enable the matching buttons, while
' the grid row-change, cmdExec and cmdCancel handlers branch on it. Rows reach the grid through
' GridFunc loads built on mvQuerySQL, reach the text boxes through DataDisp, and go back to the
' database through xxPARAM objects or goFC. Most routines trap errors and pass their own name to
' ErrorProc.
Option Strict Off
Option Explicit On
Imports System.IO


Public Class fmXXParam
    ''' <summary>
    ''' Current screen mode as a string (INITMODE, BROWSEMODE, ADDNEWMODE or UPDATEMODE), also
    ''' passed to _T to fill lblMode; with Option Strict Off, comparisons against it are late-bound
    ''' string compares.
    ''' </summary>
    Private mvFormMode As Object
    ''' <summary>
    ''' Base SELECT, set in initForm; ExecQuery and RefreshFGListRow append their WHERE and ORDER BY
    ''' clauses to it.
    ''' </summary>
    Private mvQuerySQL As Object

    ''' <summary>
    ''' Forces INITMODE first so ExecQuery lists every row without prompting for a search key, then
    ''' shows the form modally until cmdExit hides it.
    ''' </summary>
    Public Sub ShowForm()
        On Error GoTo L1
        '參數列表
        mvFormMode = "INITMODE"
        ExecQuery()
        Me.ShowDialog()
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("ShowForm")
        Resume L0
    End Sub

    ''' <summary>
    ''' Empty state used when the grid has no data rows: fields cleared and locked, only Add New and
    ''' Query enabled.
    ''' </summary>
    Public Sub SetInitMode()
        On Error GoTo L1

        ClearForm(Me)
        LockForm(Me)
        mvFormMode = "INITMODE"
        lblMode.Text = _T(mvFormMode, "")
        lblMsg.Text = ""
        cmdAddnew.Enabled = True
        cmdQuery.Enabled = True
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdPrint.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = False
        cmdCancel.Enabled = False
        EnableEdit(False)
L0:
        ' The focus call runs under Resume Next, so a failure to take focus is ignored rather than
        ' reported.
        On Error Resume Next
        cmdAddnew.Focus()
        Exit Sub
L1:
        ErrorProc("SetInitMode")
        Resume L0
    End Sub

    ''' <summary>
    ''' True disables the grid so the user cannot move to another row while editing, and enables the
    ''' clear and default buttons for the value field; False reverses both.
    ''' </summary>
    Private Sub EnableEdit(ByVal pbEditMode As Boolean)
        On Error GoTo L1
        lblMsg.Text = ""
        If pbEditMode = True Then
            fgList.Enabled = False


            If mvFormMode = "AddNewMode" Then
            End If
            txtParamID.Focus()
            cmdClear.Enabled = True
            cmdSetDefault.Enabled = True
        Else
            fgList.Enabled = True
            cmdClear.Enabled = False
            cmdSetDefault.Enabled = False
        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("EnableEdit")
        Resume L0
    End Sub

    ''' <summary>
    ''' Runs from the constructor once the controls exist. mvQuerySQL and the grid header must be
    ''' set before SetInitMode and ExecQuery, because the query is built on that string and loaded
    ''' into those columns.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo L1
        C1SizerLight1.Enabled = False
        Cursor = Cursors.WaitCursor
        DoEvents()
        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(lblProgID, App.UpdateDate)
        Me.Text = ""
        initCaption(Me, False)
        lblDate.Text = Format(Date.Now, gCalendar)
        ' Overwritten almost at once, because SetInitMode writes the mode text into lblMode.
        lblMode.Text = gUserID
        Timer1.Interval = 1000
        Timer1.Enabled = False

        mvQuerySQL = "SELECT * FROM xxPARAM "
        ' Seven columns, in the order DataDisp reads them as indexes 0 to 6: record number, ID,
        ' name, value, remark, file date, update time.
        GridFunc.FGSetHeader(fgList, _T("序號|參數代號|參數名稱|參數設定|備註說明|建檔日期|修改時間", ""))

        SetInitMode()
        ExecQuery()
        Cursor = Cursors.Default
        DoEvents()
        C1SizerLight1.Enabled = True
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("initForm")
        Resume L0
    End Sub

    ''' <summary>
    ''' Opens the log file named by gLOGFile if it exists; otherwise reports the missing path in
    ''' lblMsg.
    ''' </summary>
    Private Sub lblDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo L1
        Dim msg As String = ""
        Dim Str As String = ""
        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            msg = _T("沒找到檔案:", "") + gLOGFile
            DisplblMsg(lblMsg, msg, 0)
        End If
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("lblDate_DoubleClick")
        Resume L0
    End Sub

    ''' <summary>
    ''' Same as the date label but for the error file gERRFile.
    ''' </summary>
    Private Sub lblMode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo L1
        Dim msg As String = ""
        Dim Str As String = ""
        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)
        Else
            msg = _T("沒找到檔案:", "") + gERRFile
            DisplblMsg(lblMsg, msg, 0)
        End If
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("lblMode_DoubleClick")
        Resume L0
    End Sub


    ''' <summary>
    ''' Returns False until the load finishes, so an error leaves it False. In INITMODE it loads
    ''' every row; in any other mode it asks for a key, e.g. "PR" gives Where ParamID like 'PR%' OR
    ''' ParamName like '%PR%' Order By ParamID. Cancelling the prompt falls back to the full list.
    ''' </summary>
    Private Function ExecQuery()
        On Error GoTo L0
        lblMsg.Text = ""
        ExecQuery = False
        Dim vKey As String
        If mvFormMode = "INITMODE" Then
            vSQL = mvQuerySQL & " Order By ParamID "
        Else
            vMsg = _T("請輸入查詢條件", "")
            If frmANumKey.ShowInput2(vKey, vMsg, "") = True Then
                vSQL = mvQuerySQL & " Where ParamID like " & QuotStr("" & vKey & "%", False)
                vSQL = vSQL & "   OR ParamName like " & QuotStr("%" & vKey & "%", False)
                vSQL = vSQL & " Order By ParamID "
            Else
                vSQL = mvQuerySQL & " Order By ParamID "
            End If
        End If
        GridFunc.FGLoad(fgList, vSQL)

        ' Fits every column, from 0 to Cols - 1, to the loaded data.
        fgList.AutoSize(0, fgList.Cols - 1)

        ' Row 0 is the header, so Rows > 1 means at least one record. The first record is selected
        ' before browse mode is set, so RowColChange ignores that change and DataDisp is called
        ' directly; with no records the mode and text boxes are left as they were.
        If fgList.Rows > 1 Then
            fgList.Row = 1
            SetBrowseMode()
            DataDisp()
        End If

        ExecQuery = True
        Exit Function
L0:
        ErrorProc("ExecQuery")
        Exit Function
    End Function

    ''' <summary>
    ''' Copies columns 0 to 6 of the current grid row into the text boxes. The row counter leaves
    ''' out the header row, e.g. Row 3 with Rows 11 shows 3/10.
    ''' </summary>
    Public Sub DataDisp()
        On Error GoTo L1
        lblMsg.Text = ""
        Cursor = Cursors.WaitCursor
        Dim row As Object
        If fgList.Rows > 1 Then
            row = fgList.Row
            txtRNo.Text = fgList.Item(row, 0)
            txtParamID.Text = fgList.Item(row, 1)
            txtParamName.Text = fgList.Item(row, 2)
            txtParamValue.Text = fgList.Item(row, 3)
            txtRemark.Text = fgList.Item(row, 4)
            txtFileDate.Text = fgList.Item(row, 5)
            txtUpdDate.Text = fgList.Item(row, 6)

            lblMsg.Text = _T("第", "") & fgList.Row & "/" & fgList.Rows - 1 & _T("筆資料", "")
        End If
L0:
        ' Runs on both the normal and the error path, so the wait cursor is always restored.
        On Error Resume Next
        Cursor = Cursors.Default
        Exit Sub
L1:
        ErrorProc("DataDisp")
        Resume L0
    End Sub

    ''' <summary>
    ''' Read-only view of the current record with navigation, edit, delete and print enabled; Exec
    ''' and Cancel are only for the add and update modes.
    ''' </summary>
    Public Sub SetBrowseMode()
        On Error GoTo L1
        LockForm(Me)
        mvFormMode = "BROWSEMODE"
        lblMode.Text = _T(mvFormMode, "")
        lblMsg.Text = ""
        cmdAddnew.Enabled = True
        cmdQuery.Enabled = True
        cmdUpdate.Enabled = True
        cmdDelete.Enabled = True
        cmdPrint.Enabled = True
        cmdFirst.Enabled = True
        cmdPrevious.Enabled = True
        cmdNext.Enabled = True
        cmdLast.Enabled = True
        cmdExec.Enabled = False
        cmdCancel.Enabled = False
        EnableEdit(False)
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("SetBrowseMode")
        Resume L0
    End Sub

    ''' <summary>
    ''' ClearForm empties txtRNo, so ExecAddNew sends a blank record number and reads the assigned
    ''' one back afterwards.
    ''' </summary>
    Public Sub SetADDNEWMODE()
        On Error GoTo L1
        ClearForm(Me)
        UnlockForm(Me)
        mvFormMode = "ADDNEWMODE"
        lblMode.Text = _T(mvFormMode, "")
        lblMsg.Text = ""
        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdPrint.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True
        EnableEdit(True)
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("SetAddNewMode")
        Resume L0
    End Sub


    ''' <summary>
    ''' Unlike add mode the fields are not cleared, so the user edits the values DataDisp loaded.
    ''' </summary>
    Private Sub SetUpdateMode()
        On Error GoTo L1
        UnlockForm(Me)
        mvFormMode = "UPDATEMODE"
        lblMode.Text = _T(mvFormMode, "")
        lblMsg.Text = ""
        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdPrint.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True
        EnableEdit(True)
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("SetUpdateMode")
        Resume L0
    End Sub


    ''' <summary>
    ''' Hides instead of closing, which ends ShowForm's ShowDialog while keeping this form instance
    ''' and its state.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Hide()
    End Sub

    Private Sub fmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Puts the clock time into lblMode each tick; initForm sets a one-second interval but leaves
    ''' the timer disabled.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim vNoteDateTime As String
        vNoteDateTime = Format(Now, "HH:mm:ss")
        lblMode.Text = vNoteDateTime
    End Sub

    ''' <summary>
    ''' Sets the tooltip to the creation time of the running assembly file in the startup folder.
    ''' The Static ToolTip is reused on later clicks instead of a new one being made each time.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo L1
        Dim folderName As String = Application.StartupPath
        Dim filePath As String = Reflection.Assembly.GetExecutingAssembly().Location
        Dim fileName As String = System.IO.Path.GetFileName(filePath)
        Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(folderName + "\" + fileName)
        Dim cTime As Object = fi.CreationTime
        Static toolTip1 As New ToolTip()
        toolTip1.SetToolTip(lblProgID, cTime)

L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("lblProgID_Click")
        Resume L0

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it is not wired to any event; cmdExec clicks go to
    ''' cmdExec_Click_1.
    ''' </summary>
    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Also has no Handles clause, so nothing calls it.
    ''' </summary>
    Private Sub cmdViewLog_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()
        ' Must follow InitializeComponent because it touches the controls; the grid is therefore
        ' loaded at construction and loaded again by ShowForm.
        initForm()
        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。

    End Sub

    ''' <summary>
    ''' Moving the row fires RowColChange, which refreshes the text boxes; if the last record is
    ''' already selected, only the end-of-records message is shown.
    ''' </summary>
    Private Sub cmdLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        On Error GoTo L1
        Dim msg As String = ""
        Dim Str As String = ""
        lblMsg.Text = ""
        If fgList.Rows > 1 Then
            If fgList.Row = fgList.Rows - 1 Then
                lblMsg.Text = _T("RecEOF", "")
            Else
                fgList.Row = fgList.Rows - 1
            End If
        End If
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("cmdLast_Click")
        Resume L0
    End Sub

    Private Sub cmdFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFirst.Click
        On Error GoTo L1
        Dim msg As String = ""
        Dim Str As String = ""
        lblMsg.Text = ""
        If fgList.Rows > 1 Then
            If fgList.Row <> 1 Then
                fgList.Row = 1
            End If
        End If
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("cmdFirst_Click")
        Resume L0
    End Sub

    ''' <summary>
    ''' Stops silently on the last record, e.g. Rows 5 with Row 4 gives 5 &gt;= 5 and no move.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        On Error GoTo L0
        lblMsg.Text = ""
        If fgList.Rows <= 1 Then Exit Sub
        If fgList.Row + 1 >= fgList.Rows Then
            Exit Sub
        Else
            fgList.Row = fgList.Row + 1
        End If
        Exit Sub
L0:
        ErrorProc("cmdNext_Click")
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        On Error GoTo L0
        lblMsg.Text = ""
        If fgList.Rows <= 1 Then Exit Sub
        ' Stops at row 1, because row 0 is the header.
        If fgList.Row - 1 <= 0 Then
            Exit Sub
        Else
            fgList.Row = fgList.Row - 1
        End If
        Exit Sub
L0:
        ErrorProc("cmdPrevious_Click")
    End Sub

    ''' <summary>
    ''' Last row shown by RowColChange, so a change of column within the same row does not reload
    ''' the fields; it starts at 0, so the first move to row 1 always displays.
    ''' </summary>
    Dim t As Long
    Private Sub fgList_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgList.RowColChange
        On Error GoTo L1
        ' Row changes made during add or update, such as RefreshFGListRow selecting the new row,
        ' must not overwrite the fields being edited.
        If mvFormMode <> "BROWSEMODE" Then Exit Sub
        If t <> fgList.Row Then
            DataDisp()
            t = fgList.Row
        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fgList_RowColChange")
        Resume L0
    End Sub

    Private Sub cmdAddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddnew.Click
        On Error Resume Next
        lblMsg.Text = ""
        SetADDNEWMODE()
    End Sub

    ''' <summary>
    ''' Exec is disabled while saving so a second click cannot submit twice, and is re-enabled only
    ''' on failure. RefreshFGListRow must run before SetBrowseMode because it checks for ADDNEWMODE
    ''' to decide whether to append a grid row.
    ''' </summary>
    Private Sub cmdExec_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        On Error GoTo L1
        lblMsg.Text = ""
        Cursor = Cursors.WaitCursor
        cmdExec.Enabled = False
        Select Case mvFormMode
            Case "ADDNEWMODE"
                If ExecAddNew() = True Then
                    lblMsg.Text = _T("資料已新增", "")
                    RefreshFGListRow()
                    SetBrowseMode()
                Else
                    lblMsg.Text = _T("資料新增失敗", "")
                    cmdExec.Enabled = True
                End If

            Case "UPDATEMODE"
                If ExecUpdate() = True Then
                    lblMsg.Text = _T("資料已修改", "")
                    RefreshFGListRow()
                    SetBrowseMode()
                Else
                    lblMsg.Text = _T("資料修改失敗", "")
                    cmdExec.Enabled = True
                End If
            Case Else
                cmdExec.Enabled = True
        End Select
L0:
        On Error Resume Next
        Cursor = Cursors.Default
        Exit Sub
L1:
        ErrorProc("cmdExec_Click")
        Resume L0
    End Sub

    ''' <summary>
    ''' Returns True only after AddNew succeeds. Copying the returned RNo back into txtRNo is
    ''' needed, because RefreshFGListRow reloads the new row by that number.
    ''' </summary>
    Private Function ExecAddNew()
        On Error GoTo L1
        ExecAddNew = False
        Dim moParam As xxPARAM
        moParam = New xxPARAM

        If DataCheck() = False Then
            Exit Function
        End If

        moParam.RNo = bmBase.ValFS(txtRNo.Text)
        moParam.ParamID = txtParamID.Text
        moParam.ParamName = txtParamName.Text
        moParam.ParamValue = txtParamValue.Text
        moParam.Remark = txtRemark.Text

        If moParam.AddNew(goFC) = False Then Exit Function
        txtRNo.Text = moParam.RNo

        ExecAddNew = True
L0:
        On Error GoTo 0
        Exit Function
L1:
        ErrorProc("ExecAddNew")
        Resume L0
    End Function

    ''' <summary>
    ''' Validation hook for add and update; as written it returns True unless an error occurs
    ''' between its two assignments.
    ''' </summary>
    Private Function DataCheck() As Boolean
        On Error GoTo L0
        lblMsg.Text = ""
        DataCheck = False

        DataCheck = True
        Exit Function
L0:
        ErrorProc("DataCheck")
    End Function

    ''' <summary>
    ''' In add mode it appends a placeholder row and selects it; then, in either mode, it reloads
    ''' the selected grid row from the database by record number, e.g. txtRNo "15" gives SELECT *
    ''' FROM xxPARAM  Where RNo = 15.
    ''' </summary>
    Private Sub RefreshFGListRow()
        On Error GoTo L1
        Dim Str As String
        If mvFormMode = "ADDNEWMODE" Then
            Str = "0" & vbTab
            Str &= "" & vbTab
            fgList.AddItem(Str)
            fgList.Row = fgList.Rows - 1
        End If

        Dim rowx As Object
        rowx = fgList.Row '記錄原資料列row號
        vSQL = mvQuerySQL & " Where RNo = " & CLng(bmBase.ValFS(txtRNo.Text))
        GridFunc.FGLoadRow(fgList, vSQL, 0)

        lblMsg.Text = _T("第", "") & fgList.Row & "/" & fgList.Rows - 1 & _T("筆資料", "")
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("RefreshFGListRow")
        Resume L0
    End Sub

    ''' <summary>
    ''' Same field mapping as ExecAddNew, but txtRNo already holds the record number, so nothing is
    ''' copied back.
    ''' </summary>
    Private Function ExecUpdate()
        On Error GoTo L1
        ExecUpdate = False
        Dim moParam As xxPARAM
        moParam = New xxPARAM

        If DataCheck() = False Then
            Exit Function
        End If


        moParam.RNo = bmBase.ValFS(txtRNo.Text)
        moParam.ParamID = txtParamID.Text
        moParam.ParamName = txtParamName.Text
        moParam.ParamValue = txtParamValue.Text
        moParam.Remark = txtRemark.Text

        If moParam.Update(goFC) = False Then
            Exit Function
        End If


        ExecUpdate = True
L0:
        On Error GoTo 0
        Exit Function
L1:
        ErrorProc("ExecUpdate")
        Resume L0
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo L1
        Dim msg As String = ""
        Dim Str As String = ""
        lblMsg.Text = ""
        Select Case mvFormMode
            ' ClearForm emptied the fields on entering add mode, so DataDisp redisplays the
            ' selected row; with no records the screen returns to INITMODE.
            Case "ADDNEWMODE"
                If (fgList.Rows > 1) Then
                    DataDisp()
                    SetBrowseMode()
                Else
                    SetInitMode()
                End If
            Case "UPDATEMODE"
                ' Reloading from the grid discards the unsaved edits before the edit lock is
                ' released.
                DataDisp()
                ExecLockRelease()
                SetBrowseMode()
        End Select

L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("cmdCancel_Click")
        Resume L0
    End Sub

    ''' <summary>
    ''' Gate checked by cmdUpdate before entering update mode; as written it returns True unless its
    ''' error trap fires.
    ''' </summary>
    Private Function ExecLockEdit()
        On Error GoTo L0
        ExecLockEdit = False

        ExecLockEdit = True

        Exit Function
L0:
        ErrorProc("ExecLockEdit")
    End Function

    ''' <summary>
    ''' Counterpart called when an update is cancelled; its body does nothing beyond the error trap.
    ''' </summary>
    Private Sub ExecLockRelease()
        On Error GoTo L0

        Exit Sub
L0:
        ErrorProc("ExecLockRelease")
    End Sub


    ''' <summary>
    ''' The button is disabled while ExecQuery runs and re-enabled in L0 on every path. In INITMODE
    ''' the query lists every row with no prompt; the search prompt appears only after the mode has
    ''' moved on.
    ''' </summary>
    Private Sub cmdQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuery.Click
        On Error GoTo L1
        Dim msg As String = ""
        Dim Str As String = ""
        lblMsg.Text = ""
        Cursor = Cursors.WaitCursor
        cmdQuery.Enabled = False
        If ExecQuery() = False Then
            cmdQuery.Focus()
        End If
L0:
        On Error Resume Next
        Cursor = Cursors.Default
        cmdQuery.Enabled = True
        Exit Sub
L1:
        ErrorProc("cmdQuery_Click")
        Resume L0
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        On Error GoTo L1
        Dim msg As String = ""
        Dim Str As String = ""
        lblMsg.Text = ""

        ' UCase makes the check case-insensitive; the message tells the user that the
        ' business-date parameter OPDATE must be changed through the business-date setting
        ' function, not here.
        If UCase(txtParamID.Text) = "OPDATE" Then
            msg = _T("營業日參數不可直接修改.請用設定營業日作業修改", "")
            frmMsg.ShowMsg(msg, "", False)
            Exit Sub
        End If

        If ExecLockEdit() = True Then
            SetUpdateMode()
        End If

L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("cmdUpdate_Click")
        Resume L0
    End Sub

    ''' <summary>
    ''' Deletes by record number through goFC.DelByRNo; a blank or zero number returns False without
    ''' calling it.
    ''' </summary>
    Private Function ExecDelete()
        On Error GoTo L1
        ExecDelete = False
        Dim vTBLName As String
        Dim vRNo As Long
        vTBLName = "xxPARAM"
        vRNo = bmBase.ValFS(Trim(txtRNo.Text))
        If vRNo > 0 Then
            If goFC.DelByRNo(vTBLName, vRNo) = False Then Exit Function
            ExecDelete = True
        End If

L0:
        On Error GoTo 0
        Exit Function
L1:
        ErrorProc("ExecDelete")
        Resume L0
    End Function

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        On Error GoTo L1
        Dim msg As String = ""
        Dim Str As String = ""
        lblMsg.Text = ""
        cmdDelete.Enabled = False
        Dim rowx As Object
        If fgList.Rows <= 1 Then
            msg = _T("沒有資料 ", "")
            lblMsg.Text = msg
            Exit Sub
        End If
        msg = _T("確定要刪除本筆資料嗎", "")

        ' Only a confirmed prompt reaches the delete; declining does nothing.
        If (frmSure.ShowMsg(msg, "", True) = False) Then
        Else
            If ExecDelete() = False Then
                msg = _T("刪除資料失敗", "")
                frmMsg.ShowMsg(msg, "", False)
            Else
                rowx = fgList.Row '記錄原資料列row號
                fgList.RemoveItem(fgList.Row)

                If fgList.Rows <= 1 Then
                    SetInitMode()
                    Exit Sub
                End If

                ' Keeps the same row index, clamped to the last record, e.g. deleting row 5 of 5
                ' leaves Rows 5 and moves to row 4. DataDisp is called directly, because when the
                ' index is unchanged t still matches and RowColChange would not refresh the
                ' fields.
                If rowx > (fgList.Rows - 1) Then
                    fgList.Row = fgList.Rows - 1
                Else
                    fgList.Row = rowx
                End If

                DataDisp()
                fgList.RowSel = fgList.Row
                fgList.Focus()
            End If
        End If
L0:
        On Error Resume Next
        cmdDelete.Enabled = True
        Exit Sub
L1:
        ErrorProc("cmdDelete_Click")
        Resume L0
    End Sub

    ''' <summary>
    ''' Fills the value with "Y", except CASHDRAWERTYPE, which gets its own fixed value.
    ''' </summary>
    Private Sub cmdSetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetDefault.Click
        On Error GoTo L1
        Dim msg As String = ""
        Dim Str As String = ""
        'PARAMVALUE 參數設定

        txtParamValue.Text = "Y"
        Select Case UCase(txtParamID.Text)
            Case "CASHDRAWERTYPE"
                txtParamValue.Text = "EPSON"
        End Select

L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("cmdSetDefault_Click")
        Resume L0
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        On Error GoTo L1
        ' This replaces the L1 trap, so any error while clearing the value is ignored.
        On Error Resume Next
        txtParamValue.Text = ""
L0:
        On Error GoTo 0
        Exit Sub
L1:
        ErrorProc("cmdClear_Click")
        Resume L0
    End Sub


    Private Sub fgList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgList.Click

    End Sub
End Class
