''' <summary>
''' Maintains item promotion records through a list grid and a set of edit fields, and moves between
''' init, add-new, browse, update and print modes. Each mode is entered by a Set...Mode routine that
''' records it in mMode, toggles the command buttons and locks or unlocks the fields. cmdExec_Click
''' and cmdCancel_Click then branch on mMode. Saves go through ITEMPROMO inside a transaction on the
''' shared goFC connection; RefreshFGListRow then reloads the saved row into the grid, and DataDisp
''' copies the current grid row back into the fields. CheckItem, public for other code, prices an
''' item from the first matching promotion, and cmdExportData_Click writes current promoL2 rows to a
''' dated text file.
''' </summary>
Public Class fmItemPromo

    ''' <summary>
    ''' Set to True only by ShowForm; cmdExit_Click then closes the dialog with Cancel instead of
    ''' ending the whole application.
    ''' </summary>
    Private mByCall As Boolean

    ''' <summary>
    ''' Current form mode, read by EnableEdit, RefreshFGListRow, cmdExec_Click and cmdCancel_Click,
    ''' so it must be set before any of them runs.
    ''' </summary>
    Private mMode As FormMode
    ''' <summary>
    ''' Column-name wrapper around fgList, used through Item(row, "name"), ColNames and
    ''' LoadRowByRecordSet; it is created in initForm, so code that uses it must run after the
    ''' constructor.
    ''' </summary>
    Private mfgList As FitsGrid

    ''' <summary>
    ''' Builds the grid and header labels, then enters Init mode; the sizer is turned off while the
    ''' layout is built and turned back on at the end of the normal path.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo ErrorHandler
        mfgList = New FitsGrid(fgList)
        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor show before the setup work blocks the message loop.
        DoEvents()

        Dim objToolTip As ToolTip
        objToolTip = New ToolTip
        objToolTip.SetToolTip(lblProgID, App.UpdateDate)

        Me.Text = ""
        Call initCaption(Me, False)
        lblDate.Text = Format(System.DateTime.Now, gCalendar)
        lblMode.Text = gUserID

        Timer1.Interval = 1000
        Timer1.Enabled = False

        With mfgList
            ' Fourteen columns with one fixed header row and no fixed columns, so row 0 is the
            ' header and data rows start at 1, which the navigation buttons rely on.
            .Cols = 14
            .Rows = 1
            .FixedCols = 0
            .FixedRows = 1
            ' FormatString and ColNames must list the same fourteen columns in the same order,
            ' because ColumnName(i) and Item(row, "name") map a grid position to the field name
            ' used by LoadRowByRecordSet.
            .FormatString = "記錄序號|促銷日期-起|促銷日期-迄|促銷時間-起|促銷時間-迄|" & _
                             "客戶等級|促銷商品名稱|促銷代碼名稱|折扣率|促銷單價|備註|人員代號|建檔日|更新日"
            .ColNames = "rno|pdateb|pdatee|ptimeb|ptimee|custtype|itemname|itemcode|discountrate|" & _
                        "specialprice|remark|userid|filedate|upddate"
            Dim i As Integer
            ' Every header cell ends up right aligned for the two numeric columns (special price
            ' and discount rate) and left aligned for the rest; the CenterCenter setting is
            ' replaced on each pass.
            For i = 0 To .LastCol
                .FixedColAlign(i) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                If .ColumnName(i) = "specialprice" OrElse .ColumnName(i) = "discountrate" Then
                    .FixedColAlign(i) = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Else
                    .FixedColAlign(i) = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                End If
            Next
            .AutoSize(0, -1)
        End With
        ' SetInitMode calls EnableEdit(False), which in Init mode clicks cmdQuery, so the first
        ' query runs from here, inside the constructor.
        SetInitMode()
        tabPage.SelectedIndex = 0
        Me.Cursor = Cursors.Default
        DoEvents()
        Me.C1SizerLight1.Enabled = True
EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ' ErrorProc receives the routine name for reporting; Resume EndSub then leaves through the
        ' common exit, the same pattern the other routines use.
        ErrorProc("initForm")
        Resume EndSub
        Resume Next
    End Sub



    '雙按日期顯示 LOG 檔
    Private Sub lblDate_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo ErrorHandler
        Dim lsMsg As String = ""
        Dim lsFNInCSV As String = ""
        ' Double-clicking the date label opens the log file named in gLOGFile if it exists,
        ' otherwise shows the missing path in lblMsg.
        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            lsMsg = _T("沒找到檔案:", "") & gLOGFile
            DisplblMsg(lblMsg, lsMsg, 0)
        End If
EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("lblDate_DoubleClick")
        Resume EndSub
        Resume Next
    End Sub
    Private Sub lblMode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo ErrorHandler
        Dim lsMsg As String = ""
        Dim lsFNInCSV As String = ""
        ' Same behaviour as the date label, but for the error file named in gERRFile.
        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)
        Else
            lsMsg = _T("沒找到檔案:", "") & gERRFile
            DisplblMsg(lblMsg, lsMsg, 0)
        End If
EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("lblMode_DoubleClick")
        Resume EndSub
        Resume Next
    End Sub

    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrorHandler
        Dim lsAppPath As String
        lsAppPath = Application.StartupPath
EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdViewLog_Click")
        Resume EndSub
        Resume Next
    End Sub

    Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo ErrorHandler
        Dim lsAppPath, lsEXEName As String
        Dim objFileInfo As System.IO.FileInfo

        lsAppPath = Application.StartupPath
        ' The executable name comes from the running assembly's location and is joined to the
        ' startup folder to get its file info.
        lsEXEName = System.Reflection.Assembly.GetExecutingAssembly().Location
        lsEXEName = System.IO.Path.GetFileName(lsEXEName)

        objFileInfo = My.Computer.FileSystem.GetFileInfo(lsAppPath & "\" & lsEXEName)
        Dim vFileDate As Object = objFileInfo.CreationTime

        ' Static keeps one ToolTip for the life of the form, so repeated clicks reuse it rather
        ' than creating a new one each time.
        Static objToolTip As New ToolTip
        objToolTip.SetToolTip(lblProgID, CStr(vFileDate))
EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("lblProgID_Click")
        Resume EndSub
        Resume Next
    End Sub
    ''' <summary>
    ''' Clears and locks every field, leaving only AddNew and Query enabled.
    ''' </summary>
    Private Sub SetInitMode()
        Call ClearForm(Me)
        Call LockForm(Me)

        ' mMode must already be Init when EnableEdit(False) runs below, or the automatic query
        ' click would not happen.
        mMode = FormMode.Init

        lblMsg.Text = ""

        cmdAddnew.Enabled = True
        cmdQuery.Enabled = True
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = False
        cmdCancel.Enabled = False

        Call EnableEdit(False)

    End Sub

    ''' <summary>
    ''' Starts from cleared fields so the new record is blank; only Exec and Cancel stay enabled, so
    ''' the user must commit or cancel before doing anything else.
    ''' </summary>
    Public Sub SetADDNEWMODE()

        On Error GoTo ErrorHandler
        Call ClearForm(Me)
        Call UnlockForm(Me)

        mMode = FormMode.AddNew

        lblMsg.Text = ""

        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True

        Call EnableEdit(True)

EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("SetAddNewMode")
        Resume EndSub
        Resume Next
    End Sub


    ''' <summary>
    ''' Does not clear the fields, so the values shown by DataDisp or left after a save stay visible
    ''' while all navigation buttons are enabled.
    ''' </summary>
    Public Sub SetBrowseMode()
        On Error GoTo ErrorHandler
        Call LockForm(Me)

        mMode = FormMode.Browse

        lblMsg.Text = ""

        cmdAddnew.Enabled = True
        cmdQuery.Enabled = True
        cmdUpdate.Enabled = True
        cmdDelete.Enabled = True
        cmdBrowse.Enabled = True
        cmdFirst.Enabled = True
        cmdPrevious.Enabled = True
        cmdNext.Enabled = True
        cmdLast.Enabled = True
        cmdExec.Enabled = False
        cmdCancel.Enabled = False

        Call EnableEdit(False)
EndSub:
        On Error Resume Next
        ' Sits in EndSub so the grid gets focus on the error path as well.
        Call fgList.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc("SetBrowseMode")
        Resume EndSub
        Resume Next
    End Sub


    ''' <summary>
    ''' Keeps the current field contents, normally the selected row placed there by DataDisp, and
    ''' unlocks them for editing.
    ''' </summary>
    Private Sub SetUpdateMode()
        On Error GoTo ErrorHandler
        Call UnlockForm(Me)

        mMode = FormMode.Update

        lblMsg.Text = ""

        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True

        Call EnableEdit(True)
EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("SetUpdateMode")
        Resume EndSub
        Resume Next
    End Sub
    ''' <summary>
    ''' Saves the grid layout to a temporary file named after the executable before allowing column
    ''' moves and column selection; cmdExec_Click and cmdCancel_Click reload that file to restore
    ''' the layout.
    ''' </summary>
    Private Sub SetPrintCfgMode()
        On Error GoTo ErrorHandler

        mMode = FormMode.Print

        lblMsg.Text = ""

        ' The same path string is used by LoadGrid in cmdCancel_Click and cmdExec_Click; they must
        ' stay identical for the restore to find the saved file.
        fgList.SaveGrid(App.Path + "\Fg" + App.EXEName + ".Ptmp", CType(1, C1.Win.C1FlexGrid.FileFormatEnum))

        mfgList.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExMove
        mfgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByColumn

        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True

        Call EnableEdit(False)
EndSub:
        On Error Resume Next
        cmdExec.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc("SetPrintCfgMode")
        Resume EndSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Editing disables the grid so the current row cannot change while fields are being edited;
    ''' leaving edit mode re-enables the grid and, in Init mode only, runs the query.
    ''' </summary>
    Private Sub EnableEdit(ByVal pbEditMode As Boolean)
        On Error GoTo ErrorHandler
        lblMsg.Text = ""

        If pbEditMode Then
            fgList.Enabled = False

            tabPage.SelectedIndex = 0
            If mMode <> FormMode.AddNew Then

            End If

            Call UnlockForm(Me)

            ' Start date is the first field to fill in both add-new and update.
            Call txtPDateB.Focus()

        Else
            fgList.Enabled = True

            If mMode = FormMode.Init Then
                Call cmdQuery.PerformClick()
            End If

        End If
EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("EnableEdit")
        Resume EndSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies the fields into the ITEMPROMO passed in; user and store IDs come from the globals
    ''' gUserID and gStoreID rather than from the form.
    ''' </summary>
    Private Sub MoveData(ByRef pItem As ITEMPROMO)
        On Error GoTo ErrorHandler

        pItem.RNo = txtRNo.Text
        pItem.PDateB = txtPDateB.Text
        pItem.PDateE = txtPDateE.Text
        pItem.PTimeB = txtPTimeB.Text
        pItem.PTimeE = txtPTimeE.Text
        pItem.CustType = txtCustType.Text
        pItem.ItemName = txtItemName.Text
        pItem.ItemCode = txtItemCode.Text
        pItem.SpecialPrice = txtSpecialPrice.Text
        pItem.DiscountRate = txtDiscountRate.Text
        pItem.UserID = gUserID
        pItem.Remark = txtRemark.Text
        pItem.StoreID = gStoreID
        ' A blank start date is stored as the 0000/00/00 marker, which RefreshFGListRow turns back
        ' into a blank cell for display.
        If pItem.PDateB = "" Then
            pItem.PDateB = "0000/00/00"
        End If
        If pItem.PDateE = "" Then
            pItem.PDateB = "9999/99/99"
        End If

EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fmPromo_MoveData")
        Resume EndSub
        Resume Next

    End Sub

    ''' <summary>
    ''' Shows a message and returns False at the first failing rule; an exception also ends in False
    ''' through the handler. With no As clause the result is an Object, and callers compare it with
    ''' False.
    ''' </summary>
    Private Function DataCheck()
        On Error GoTo ErrorHandler
        lblMsg.Text = ""
        Dim fnDataCheck As Boolean = False

        ' Both dates are required; Trim means a field holding only spaces counts as empty.
        If Trim(txtPDateB.Text) = "" OrElse Trim(txtPDateE.Text) = "" Then
            vMsg = _T("有效日期必須輸入", "")
            frmMsg.ShowMsg(vMsg, "", False)
            Return fnDataCheck
        End If
        ' Compares real dates rather than text; the Validating handler has already rewritten valid
        ' entries as yyyy/MM/dd.
        If CVDate(Trim(txtPDateB.Text)) > CVDate(Trim(txtPDateE.Text)) Then
            vMsg = _T("有效日期起日大於迄日", "")
            frmMsg.ShowMsg(vMsg, "", False)
            Return fnDataCheck
        End If

        ' Exactly one of a discount rate and a special price is entered. CheckItem relies on this:
        ' it uses the special price whenever it is nonzero, else the rate.
        If (Trim(txtDiscountRate.Text) <> "") = (Trim(txtSpecialPrice.Text) <> "") Then
            vMsg = _T("促銷折扣和促銷單價只能選一個", "")
            frmMsg.ShowMsg(vMsg, "", False)
            Return fnDataCheck
        End If
        fnDataCheck = True

        Return fnDataCheck
ErrorHandler:
        ErrorProc("DataCheck")
        Return fnDataCheck
        Resume Next
        Return fnDataCheck
    End Function


    ''' <summary>
    ''' Validates, copies the fields into a new ITEMPROMO and inserts it inside a transaction;
    ''' lbTransStarted tells EndSub whether an open transaction must be rolled back.
    ''' </summary>
    Private Function ExecAddNew() As Boolean

        On Error GoTo ErrorHandler

        Dim lbTransStarted As Boolean = False
        Dim lbRet As Boolean = False

        Dim lItem As New ITEMPROMO

        If DataCheck() = False Then
            ' Leaves before any transaction starts, so the function returns its default False.
            Exit Function
        End If

        Call MoveData(lItem)

        goFC.BeginTrans()
        lbTransStarted = True
        ' A False result jumps to EndSub with the transaction still open, where it is rolled back.
        If lItem.AddNew(goFC) = False Then

            GoTo EndSub
        End If

        ' The record number set by AddNew must be in txtRNo before RefreshFGListRow reloads the
        ' row by it.
        txtRNo.Text = lItem.RNo

        goFC.CommitTrans()
        ' Cleared immediately after the commit so the EndSub rollback cannot touch committed work.
        lbTransStarted = False

        lbRet = True

EndSub:
        On Error Resume Next
        ' Reached on success, on a failed AddNew and after an error, so every path out of a
        ' started transaction ends in a commit or a rollback.
        If lbTransStarted Then
            goFC.RollbackTrans()
        End If
        ExecAddNew = lbRet
        Exit Function

ErrorHandler:
        ErrorProc("ExecAddNew")
        Resume EndSub
        Resume Next
    End Function

    ''' <summary>
    ''' Same validate, copy, transaction and rollback sequence as ExecAddNew, but calls Update and
    ''' returns an Object holding True or False.
    ''' </summary>
    Private Function ExecUpdate()

        On Error GoTo ErrorHandler

        Dim lbTransStarted As Boolean = False
        Dim lvRet As Object = False

        Dim lItem As New ITEMPROMO

        If DataCheck() = False Then
            Exit Function
        End If

        Call MoveData(lItem)

        goFC.BeginTrans()
        lbTransStarted = True
        If lItem.Update(goFC) = False Then

            GoTo EndSub
        End If
        goFC.CommitTrans()
        lbTransStarted = False

        lvRet = True
EndSub:
        On Error Resume Next
        If lbTransStarted Then
            goFC.RollbackTrans()
        End If
        ExecUpdate = lvRet
        Exit Function
ErrorHandler:
        ErrorProc("ExecUpdate")
        Resume EndSub
        Resume Next
    End Function

    Private Function ExecPrintQry()

        On Error GoTo ErrorHandler
        lblMsg.Text = ""
        Dim lvRet As Object = False

        lvRet = True
EndSub:
        ExecPrintQry = lvRet
        Exit Function
ErrorHandler:
        ErrorProc("ExecPrintQry")
        Resume EndSub
        Resume Next
    End Function

    ''' <summary>
    ''' Refreshes one grid row from the database after a save; in AddNew mode it first appends a
    ''' placeholder row and selects it. cmdExec_Click calls it before SetBrowseMode, because a
    ''' changed mMode would make it overwrite the selected row instead of appending.
    ''' </summary>
    Private Sub RefreshFGListRow()

        On Error GoTo ErrorHandler

        Dim lvRow, lvRet As Object
        Dim lrs As FitsRS


        If mMode = FormMode.AddNew Then
            ' Placeholder row with 0 in the first column; LoadRowByRecordSet fills every column
            ' from the record below.
            lvRow = "0" & vbTab
            lvRow = lvRow & "" & vbTab

            fgList.AddItem(lvRow)
            fgList.Row = fgList.Rows - 1
        End If

        lvRow = fgList.Row

        ' Selects the record by the number in txtRNo, which ExecAddNew fills after the insert and
        ' DataDisp fills from the grid.
        vSQL = "select * from itempromo " _
         & " Where RNo = " & ValFS(txtRNo.Text) & ""

        lrs = goFC.Execute(vSQL, 0)

        Call mfgList.LoadRowByRecordSet(lrs, lvRow, True)
        ' Turns the stored 0000/00/00 and 9999/99/99 boundary markers back into blanks for
        ' display.
        If mfgList.Item(lvRow, "PDateB") = "0000/00/00" Then
            mfgList.Item(lvRow, "PDateB") = ""
        End If
        If mfgList.Item(lvRow, "PDateE") = "9999/99/99" Then
            mfgList.Item(lvRow, "PDateE") = ""
        End If

        ' Position excludes the header row: on row 3 of a grid with 11 rows this reads 3/10.
        lblMsg.Text = _T("第%%筆資料", fgList.Row & "/" & fgList.Rows - 1)
EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("RefreshFGListRow")
        Resume EndSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies the selected grid row into the fields by column name; with only the header row
    ''' present it leaves the fields as they are.
    ''' </summary>
    Public Sub DataDisp()
        On Error GoTo ErrorHandler
        lblMsg.Text = ""
        Me.Cursor = Cursors.WaitCursor

        ' Rows of 1 or less means the header row is the only row.
        If fgList.Rows <= 1 Then GoTo EndSub

        Dim lvRow As Object

        lvRow = fgList.Row
        txtRNo.Text = mfgList.Item(lvRow, "RNo")
        txtPTimeB.Text = mfgList.Item(lvRow, "PTimeB")
        txtPTimeE.Text = mfgList.Item(lvRow, "PTimeE")
        txtPDateB.Text = mfgList.Item(lvRow, "PDateB")
        txtPDateE.Text = mfgList.Item(lvRow, "PDateE")
        txtItemName.Text = mfgList.Item(lvRow, "ItemName")
        txtItemCode.Text = mfgList.Item(lvRow, "ItemCode")
        txtCustType.Text = mfgList.Item(lvRow, "CustType")
        txtDiscountRate.Text = mfgList.Item(lvRow, "DiscountRate")
        txtSpecialPrice.Text = mfgList.Item(lvRow, "SpecialPrice")
        txtRemark.Text = mfgList.Item(lvRow, "Remark")
        ' txtUserID is filled for display only; MoveData takes the user from gUserID instead.
        txtUserID.Text = mfgList.Item(lvRow, "UserID")

        lblMsg.Text = _T(" 第%%筆資料", fgList.Row & "/" & fgList.Rows - 1)

EndSub:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        ErrorProc("DataDisp")
        Resume EndSub
        Resume Next
    End Sub


    Private Sub cmdAddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddnew.Click
        '產生一筆空白資料
        On Error Resume Next
        lblMsg.Text = ""
        SetADDNEWMODE()
    End Sub

    Private Sub cmdQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuery.Click
        On Error GoTo ErrorHandler
        lblMsg.Text = ""
        Me.Cursor = Cursors.WaitCursor
        ' Disabled while the query runs to block a second click; it is re-enabled only when
        ' ExecQuery reports failure.
        cmdQuery.Enabled = False

        If ExecQuery(False) = False Then
            cmdQuery.Enabled = True
            cmdQuery.Focus()
        End If
EndSub:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        ErrorProc("cmdQuery_Click")
        Resume EndSub
        Resume Next
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        On Error Resume Next
        lblMsg.Text = ""

        ' Edits whatever the fields hold now, then returns to the first tab where the fields are.
        Call SetUpdateMode()

        tabPage.SelectedIndex = 0
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

    End Sub

    ''' <summary>
    ''' Toggles between tab 0, the fields, and tab 1, the grid, moving focus to match.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        On Error Resume Next
        lblMsg.Text = ""
        If tabPage.SelectedIndex = 0 Then
            tabPage.SelectedIndex = 1
            Call fgList.Focus()
        Else
            tabPage.SelectedIndex = 0
            Call cmdBrowse.Focus()
        End If
    End Sub

    ''' <summary>
    ''' In dialog use the form just closes with Cancel; otherwise End stops the whole application.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        If mByCall Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
        End
    End Sub

    Private Function ExecQuery(ByVal pbQueryALL As Boolean)

        On Error GoTo ErrorHandler

        Dim lbRet As Object = True

EndSub:
        ExecQuery = lbRet
        Exit Function

ErrorHandler:
        ErrorProc("ExecQuery")
        Resume EndSub
        Resume Next
    End Function

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        On Error GoTo ErrorHandler

        lblMsg.Text = ""

        If fgList.Rows <= 1 Then GoTo EndSub
        ' Row 0 is the header, so a target row of 0 or less means the first data row is already
        ' selected.
        If fgList.Row - 1 <= 0 Then
            lblMsg.Text = _T("已到第一筆記錄", "")
            GoTo EndSub
        End If

        fgList.Row = fgList.Row - 1

        If tabPage.SelectedIndex = 1 Then Call fgList.Focus()
EndSub:
        Exit Sub
ErrorHandler:
        ErrorProc("cmdPrevious_Click")
        Resume EndSub
        Resume Next
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        On Error GoTo ErrorHandler

        lblMsg.Text = ""

        If fgList.Rows <= 1 Then GoTo EndSub
        ' Rows counts the header, so the last data row is Rows - 1; for example with Rows = 6,
        ' moving from row 5 is refused.
        If fgList.Row + 1 >= fgList.Rows Then
            lblMsg.Text = _T("已至最後一筆記錄", "")
            GoTo EndSub
        End If

        fgList.Row = fgList.Row + 1

        If tabPage.SelectedIndex = 1 Then Call fgList.Focus()
EndSub:
        Exit Sub
ErrorHandler:
        ErrorProc("cmdNext_Click")
        Resume EndSub
        Resume Next
    End Sub

    Private Sub cmdFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFirst.Click
        On Error GoTo ErrorHandler

        lblMsg.Text = ""

        If fgList.Rows <= 1 Then GoTo EndSub
        ' Row 1 is the first data row, since row 0 is the header.
        If fgList.Row = 1 Then
            lblMsg.Text = _T("已到第一筆記錄", "")
            GoTo EndSub
        End If

        fgList.Row = 1

        If tabPage.SelectedIndex = 1 Then Call fgList.Focus()
EndSub:
        Exit Sub
ErrorHandler:
        ErrorProc("cmdFirst_Click")
        Resume EndSub
        Resume Next
    End Sub

    Private Sub cmdLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        On Error GoTo ErrorHandler

        lblMsg.Text = ""

        If fgList.Rows <= 1 Then GoTo EndSub
        ' Rows - 1 is the last data row because Rows includes the header row.
        If fgList.Row = fgList.Rows - 1 Then
            lblMsg.Text = _T("已至最後一筆記錄", "")
            GoTo EndSub
        End If

        fgList.Row = fgList.Rows - 1

        If tabPage.SelectedIndex = 1 Then Call fgList.Focus()
EndSub:
        Exit Sub
ErrorHandler:
        ErrorProc("cmdLast_Click")
        Resume EndSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Discards the pending action according to mMode; other modes do nothing here.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo ErrorHandler

        lblMsg.Text = ""

        Select Case mMode

            Case FormMode.AddNew

                ' With data rows present the selected row is shown again and browsing resumes;
                ' with an empty grid the form returns to Init, which runs the query again.
                If fgList.Rows > 1 Then
                    Call DataDisp()
                    Call SetBrowseMode()
                Else
                    Call SetInitMode()
                End If

            Case FormMode.Update

                ' DataDisp reloads the fields from the grid row, dropping any unsaved edits.
                Call DataDisp()
                Call SetBrowseMode()

            Case FormMode.Print

                ' Restores the layout saved by SetPrintCfgMode and puts the explorer bar back to
                ' sorting.
                fgList.LoadGrid(App.Path + "\Fg" + App.EXEName + ".Ptmp", CType(1, C1.Win.C1FlexGrid.FileFormatEnum))

                mfgList.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSort

                Call SetBrowseMode()

        End Select
EndSub:
        Exit Sub
ErrorHandler:
        ErrorProc("cmdCancel_Click")
        Resume EndSub
        Resume Next
    End Sub


    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        On Error GoTo ErrorHandler

        lblMsg.Text = ""
        Me.Cursor = Cursors.WaitCursor
        ' Disabled during the save so a double click cannot insert twice; failure paths enable it
        ' again so the user can correct the data and retry.
        cmdExec.Enabled = False

        Select Case mMode
            Case FormMode.AddNew
                If ExecAddNew() Then
                    lblMsg.Text = _T("已新增", "")
                    ' Must run before SetBrowseMode changes mMode, since RefreshFGListRow appends
                    ' a row only in AddNew mode.
                    Call RefreshFGListRow()
                    Call SetBrowseMode()
                Else
                    lblMsg.Text = _T("寫入錯誤", "")
                    cmdExec.Enabled = True
                End If
            Case FormMode.Update
                If ExecUpdate() = True Then
                    lblMsg.Text = _T("已更新", "")
                    Call RefreshFGListRow()
                    Call SetBrowseMode()
                Else
                    lblMsg.Text = _T("更新錯誤", "")
                    cmdExec.Enabled = True
                End If
            Case FormMode.Print
                If ExecPrintQry() = True Then
                    lblMsg.Text = _T("己列印", "")
                Else
                    lblMsg.Text = _T("列印錯誤", "")
                End If
                ' Restores the saved layout whether or not printing succeeded.
                fgList.LoadGrid(App.Path + "\Fg" + App.EXEName + ".Ptmp", CType(1, C1.Win.C1FlexGrid.FileFormatEnum))
                fgList.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSort
                Call SetBrowseMode()

            ' Init and Browse have nothing to execute, so the button is simply enabled again.
            Case Else
                cmdExec.Enabled = True
        End Select
EndSub:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        ErrorProc("cmdExec_Click")
        Resume EndSub
        Resume Next

    End Sub

    ''' <summary>
    ''' Exports current promoL2 rows to PP plus the current date as yyyyMMdd plus .txt in a chosen
    ''' folder, first renaming any existing PP*.txt files there to .bak; the form is disabled during
    ''' the export and re-enabled in EndSub.
    ''' </summary>
    Private Sub cmdExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportData.Click
        Dim lrs As FitsRS
        Dim lvDestDIR, lvDestDIR0, lvFEX, lvFN, lvMsg
        On Error GoTo ErrorHandler

        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then GoTo EndSub
        lvDestDIR = FolderBrowserDialog1.SelectedPath

        If DirExists(lvDestDIR) = False Then GoTo EndSub

        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        ' Dir with a pattern starts the listing and each Dir() with no arguments returns the next
        ' match, until it returns an empty string.
        lvFEX = Dir(AddBackslash(lvDestDIR, "\") & "PP" & "*.txt", vbNormal)
        Do While Not lvFEX = ""
            lvFN = AddBackslash(lvDestDIR, "\") & lvFEX
            ' Keeps the base name and changes the extension, so PPabc.txt becomes PPabc.bak; an
            ' older .bak with that name is deleted first so the rename can succeed.
            lvDestDIR0 = GetFileNameNoExt(CStr(lvFEX)) & ".bak"
            If FileExists(CStr(AddBackslash(lvDestDIR, "\") & lvDestDIR0)) Then
                Kill(CStr(AddBackslash(lvDestDIR, "\") & lvDestDIR0))
            End If
            ' RenameFile takes only the new file name, not a path, so the .bak file stays in the
            ' same folder.
            My.Computer.FileSystem.RenameFile(CStr(lvFN), CStr(lvDestDIR0))
            DoEvents()

            lvFEX = Dir()
        Loop

        vSQL = "Select promoname , matchitem , matchGroup ,  matchitem2 , matchgroup2 ,"
        vSQL = vSQL & " pDateb , pdatee, promotype , checkitem , "
        vSQL = vSQL & " checkgroup , PriceCode , matchqty , remark ,"
        vSQL = vSQL & " storeid , userid , filedate , upddate from promoL2 "
        ' Keeps only promotions whose end date is later than now, comparing against the date text
        ' formatted with gCalendar.
        vSQL = vSQL & " where pdatee > " & QuotStr(FormatFS(DateTime.Now, gCalendar), False)

        lrs = goFC.Execute(vSQL, 0)
        ' EOF straight after the query means no rows matched, so no file is written.
        If lrs.EOF Then
            lvMsg = "沒有促銷資料"
            WriteLog(CStr(lvMsg))
            frmSure.ShowMsg(CStr(lvMsg), "", False)
            GoTo EndSub
        End If

        '匯出CSV
        lvFN = AddBackslash(lvDestDIR, "\") & "PP" & Format(Now, "yyyyMMdd") & ".txt"
        ' Any earlier file with this name was already renamed to .bak by the loop above, so this
        ' write starts a fresh file.
        If SaveRST2CSV(lrs, CStr(lvFN), False) = False Then
            lvMsg = "促銷資料轉出錯誤"
            WriteLog(CStr(lvMsg))
            frmSure.ShowMsg(CStr(lvMsg), "", False)
            GoTo EndSub
        End If

        vMsg = "成功轉出促銷資料:" & GetFileNameNoExt(lvFN)
        frmSure.ShowMsg(vMsg, "", False)
EndSub:
        On Error Resume Next
        Me.Enabled = True
        Me.Cursor = Cursors.Default

        Exit Sub
ErrorHandler:
        ErrorProc("fmPromo_cmdExportData_Click")
        Resume EndSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Opens the form as a modal dialog with the item name filled in; mByCall changes what the exit
    ''' button does.
    ''' </summary>
    Public Sub ShowForm(Optional ByVal psItemName As String = "")
        mByCall = True
        txtItemName.Text = psItemName
        Me.ShowDialog()
    End Sub

    Private Sub txtPromoName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItemName.Enter, _
                                             txtSpecialPrice.Enter, _
                                             txtCustType.Enter, txtItemCode.Enter, _
                                             txtDiscountRate.Enter, txtRemark.Enter, _
                                             txtPDateB.Enter, txtPDateE.Enter, _
                                             txtPTimeB.Enter, txtPTimeE.Enter, _
                                             txtUserID.Enter
        ' Selecting all text on entry means typing replaces the old value instead of adding to it.
        Dim obo As TextBox = TryCast(sender, TextBox)
        obo.SelectAll()
    End Sub

    Private Sub txtPromoName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItemName.KeyDown, _
                                               txtSpecialPrice.KeyDown, _
                                               txtCustType.KeyDown, txtItemCode.KeyDown, _
                                               txtDiscountRate.KeyDown, txtRemark.KeyDown, _
                                               txtPDateB.KeyDown, txtPDateE.KeyDown, _
                                               txtPTimeB.KeyDown, txtPTimeE.KeyDown, _
                                               txtUserID.KeyDown
        Call KeyMove(e.KeyCode)
    End Sub
    Private Sub txtPromoName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtItemName.KeyPress, _
                                               txtSpecialPrice.KeyPress, _
                                               txtCustType.KeyPress, txtItemCode.KeyPress, _
                                               txtDiscountRate.KeyPress, txtRemark.KeyPress, _
                                               txtPDateB.KeyPress, txtPDateE.KeyPress, _
                                               txtPTimeB.KeyPress, txtPTimeE.KeyPress, _
                                               txtUserID.KeyPress
        ' Swallows the Enter key by replacing it with character 0, so the text box does not take
        ' the carriage return.
        If e.KeyChar = vbCr Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Only the two date fields are checked, and blank or read-only ones are skipped. The trimmed
    ''' text goes through DateAddSep and bmBase.IsDate; a valid date is rewritten as yyyy/MM/dd, and
    ''' an invalid one sets e.Cancel, which keeps focus in the box.
    ''' </summary>
    Private Sub txtPromoName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtItemName.Validating, _
                                               txtSpecialPrice.Validating, _
                                               txtCustType.Validating, txtItemCode.Validating, _
                                               txtDiscountRate.Validating, txtRemark.Validating, _
                                               txtPDateB.Validating, txtPDateE.Validating, _
                                               txtPTimeB.Validating, txtPTimeE.Validating, _
                                               txtUserID.Validating
        On Error GoTo ErrorHandler
        Dim objDate As TextBox
        objDate = TryCast(sender, TextBox)
        Dim lsValue As String
        If Trim(objDate.Text) = "" Then GoTo EndSub
        If objDate.ReadOnly Then GoTo EndSub
        If objDate Is txtPDateB OrElse objDate Is txtPDateE Then
            lsValue = Trim(objDate.Text)
            lsValue = DateAddSep(lsValue)
            If bmBase.IsDate(lsValue) = False Then
                lblMsg.Text = _T("日期格式錯誤", "")
                objDate.SelectAll()
                e.Cancel = True
            Else
                objDate.Text = Format(CVDate(lsValue), "yyyy/MM/dd")
            End If

        End If
EndSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fmPromo_Validating")
        Resume EndSub
        Resume Next
    End Sub
    Private Sub txtPDateB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPDateB.DoubleClick, _
                                                                                                  txtPDateE.DoubleClick
        Dim objTextBox As TextBox
        objTextBox = TryCast(sender, TextBox)
        ' A read-only date box ignores the picker; otherwise the picked date replaces the text
        ' only when PickDate returns True.
        If objTextBox.ReadOnly Then Exit Sub
        If frmDate.PickDate("", "") = True Then
            objTextBox.Text = frmDate.DatePicked
        End If
    End Sub
    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()
        ' Must follow InitializeComponent because initForm uses the designer-created controls and
        ' triggers the first query.
        initForm()
        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。

    End Sub
    ''' <summary>
    ''' Finds a promotion for the item on the operating date gOPDate for the given customer type,
    ''' either with both times blank or with psOrderTime inside its time range, and returns True if
    ''' one is found. Times are compared as text, so a value like 09:30 falls between 09:00 and
    ''' 12:00 only if all times share one fixed-width format.
    ''' </summary>
    Public Function CheckItem(ByVal psItemName As String, ByVal psCustType As String, _
                              ByVal psOrderTime As String, ByVal piPrice As Decimal, _
                              ByRef piNewPrice As Decimal) As Boolean
        On Error GoTo ErrorHandler

        Dim lobjItemPromo As ITEMPROMO
        Dim lrs As FitsRS
        Dim lvNewDate As String = ""
        Dim lvNewTime As String = ""
        Dim vRet As Boolean = False

        ' An empty item name returns False without querying and leaves piNewPrice unchanged.
        If psItemName = "" Then GoTo EndSub
        goFC.SQL = " select * from itempromo " & _
                   " where itemname = " & QuotStr(psItemName, False) & _
                   "     and pdateb <= " & goFC.QuotDate(gOPDate) & _
                   "     and pdatee >= " & goFC.QuotDate(gOPDate) & _
                   "     and ( ( ptimeb = '' and ptimee = '' ) " & _
                   "       or  ( ptimeb <= " & QuotStr(psOrderTime, False) & _
                   "     and  ptimee >= " & QuotStr(psOrderTime, False) & _
                   ") ) "


        goFC.SQL = goFC.SQL & " and custtype = " & QuotStr(psCustType, False)

        ' Only the first row is used, so among several matches the one ending earliest, by date
        ' and then time, wins.
        goFC.SQL = goFC.SQL & " order by pdatee , ptimee , custtype desc "

        lrs = goFC.Execute("", 0)
        ' No match returns False and leaves piNewPrice unchanged.
        If lrs.EOF Then GoTo EndSub
        lobjItemPromo = New ITEMPROMO(lrs)
        ' A nonzero special price replaces the price outright; otherwise piNewPrice is multiplied
        ' by DiscountRate / 100, so a rate of 85 keeps 85 percent of it.
        If lobjItemPromo.SpecialPrice <> 0 Then
            piNewPrice = lobjItemPromo.SpecialPrice
        Else
            piNewPrice = piNewPrice * lobjItemPromo.DiscountRate / 100
        End If

        vRet = True
EndSub:
        On Error Resume Next
        Return vRet
ErrorHandler:
        ErrorProc("CheckItem")
        Resume EndSub
        Resume Next
        Return vRet

    End Function

    Private Sub txtPDateB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPDateB.TextChanged

    End Sub
End Class
