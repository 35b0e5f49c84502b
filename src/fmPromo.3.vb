' Maintains PromoL2 promotion records through a two-tab form, with a grid (fgList, with mfgList
' used for named-column access) on tab 1 and text boxes for one record on tab 0. ExecQuery loads
' the grid from mvQuerySQL, optionally limited to records valid on the operating date for the
' current store, and DataDisp copies the selected grid row into the text boxes. The buttons set
' mMode, and cmdExec acts on it: add and update validate with DataCheck, write a PROMOL2 inside a
' goFC transaction, then query again. Delete removes the selected row's record by RNo in its own
' transaction, and the navigation buttons move fgList.Row within data rows 1 to Rows-1.
Partial Public Class fmPromo
    Inherits System.Windows.Forms.Form

    '促銷類型


    Private Function DataCheck()
        ' Runs the checks in a fixed order and stops at the first failure, showing its message and
        ' leaving the result False. It also writes defaults into txtMatchQty and the check fields,
        ' and those changes stay on the form even when a later check fails.
        On Error GoTo ErrorHandler

        lblMsg.Text = ""
        DataCheck = False

        If Trim(txtPromoName.Text) = "" Then
            bmBase.vMsg = bmBase._T("促銷方案名稱一定要輸入", "")
            frmMsg.ShowMsg(bmBase.vMsg, "", False)
            Exit Function
        End If
        ' A date range may be open on one side, but at least one end must be entered.
        If Trim(txtPDateB.Text) = "" And Trim(txtPDateE.Text) = "" Then
            bmBase.vMsg = bmBase._T("有效日期至少要輸入一個", "")
            frmMsg.ShowMsg(bmBase.vMsg, "", False)
            Exit Function
        End If

        ' The order of the two dates is compared only when both are entered. For example, 2/10 as
        ' start and 2/01 as end is rejected.
        If Trim(txtPDateB.Text) <> "" And Trim(txtPDateE.Text) <> "" Then
            If bmBase.CVDate(Trim(txtPDateB.Text)) > bmBase.CVDate(Trim(txtPDateE.Text)) Then
                bmBase.vMsg = bmBase._T("有效日期起日大於迄日", "")
                frmMsg.ShowMsg(bmBase.vMsg, "", False)
                Exit Function
            End If
        End If
        ' Val gives 0 for empty or non-numeric text, and 0 equals Nothing for a number, so "",
        ' "abc" and "0" all become "1".
        If Val(txtMatchQty.Text) = Nothing Then
            txtMatchQty.Text = "1"
        End If
        Select Case Trim(txtPromoType.Text)
            ' A blank promotion type is accepted together with the listed type constants.
            Case PromoType_AB, PromoType_GG, PromoType_II, PromoType_KK, PromoType_TA, PromoType_TD, "", PromoType_JJ, PromoType_SD, PromoType_ABPlus, PromoType_TP
                '正確
            Case Else
                bmBase.vMsg = bmBase._T("促銷類型錯誤", "")
                frmMsg.ShowMsg(bmBase.vMsg, "", False)
                Exit Function
        End Select
        If Trim(txtMatchItem.Text) = "" And Trim(txtMatchGroup.Text) = "" Then
            bmBase.vMsg = bmBase._T("促銷商品和促銷群組至少要輸入一個", "")
            frmMsg.ShowMsg(bmBase.vMsg, "", False)
            Exit Function
        End If
        ' When both check fields are blank, they take the match item and group as typed
        ' (untrimmed). The discount then covers the same goods as the match condition.
        If Trim(txtCheckItem.Text) = "" And Trim(txtCheckGroup.Text) = "" Then
            txtCheckItem.Text = txtMatchItem.Text
            txtCheckGroup.Text = txtMatchGroup.Text
        End If

        If Trim(txtCheckItem.Text) = "" And Trim(txtCheckGroup.Text) = "" Then
            bmBase.vMsg = bmBase._T("折扣商品和折扣群組至少要輸入一個", "")
            frmMsg.ShowMsg(bmBase.vMsg, "", False)
            Exit Function
        End If


        ' The result becomes True only after every check has passed.
        DataCheck = True
        Exit Function

ErrorHandler:
        bmBase.ErrorProc("DataCheck")
        Exit Function
        Resume Next
    End Function


    Private Function ExecAddNew() As Boolean
        ' Returns True only when validation, AddNew and the commit all succeed. Every failure path
        ' goes through ExitHandler, which rolls back an open transaction.
        On Error GoTo ErrorHandler

        ExecAddNew = False

        Dim vPromoL2 As New PROMOL2
        Dim vTransOn As Boolean

        If DataCheck() = False Then
            Exit Function
        Else
            MoveData(vPromoL2)

            goFC.BeginTrans()
            ' vTransOn marks an open transaction so that ExitHandler knows whether to roll back.
            ' It is cleared right after the commit so that a committed insert is never rolled
            ' back.
            vTransOn = True
            If vPromoL2.AddNew(goFC) = False Then
                GoTo ExitHandler
            End If
            ' Shows the record number that vPromoL2 holds after AddNew, so the new row can be
            ' found again by RNo.
            txtRNo.Text = vPromoL2.RNo

            goFC.CommitTrans()
            vTransOn = False
            ExecAddNew = True
        End If

' Reached after a failed AddNew or from ErrorHandler. On a successful path vTransOn is already
' False, so nothing is rolled back.
ExitHandler:
        On Error Resume Next
        If vTransOn = True Then
            goFC.RollbackTrans()
        End If
        Exit Function

ErrorHandler:
        bmBase.ErrorProc("ExecAddNew")
        GoTo ExitHandler
        Resume Next
    End Function


    ''' <summary>
    ''' Same transaction pattern as ExecAddNew, but it calls Update and leaves txtRNo unchanged.
    ''' </summary>
    Private Function ExecUpdate()
        On Error GoTo ErrorHandler

        ExecUpdate = False

        Dim vPromoL2 As New PROMOL2
        Dim vTransOn As Boolean

        If DataCheck() = False Then
            Exit Function
        Else
            MoveData(vPromoL2)

            goFC.BeginTrans()
            vTransOn = True
            If vPromoL2.Update(goFC) = False Then
                GoTo ExitHandler
            End If

            goFC.CommitTrans()
            vTransOn = False
            ExecUpdate = True
        End If

ExitHandler:
        On Error Resume Next
        If vTransOn = True Then
            goFC.RollbackTrans()
        End If
        Exit Function

ErrorHandler:
        bmBase.ErrorProc("ExecUpdate")
        GoTo ExitHandler
        Resume Next
    End Function


    ''' <summary>
    ''' Clears the message and returns True. cmdExec relies on that result in Print mode.
    ''' </summary>
    Private Function ExecPrintQry()

        On Error GoTo ErrorHandler

        lblMsg.Text = ""
        ExecPrintQry = False


        ExecPrintQry = True
        Exit Function

ErrorHandler:
        bmBase.ErrorProc("ExecPrintQry")
        Exit Function
        Resume Next
    End Function

    Private Sub RefreshFGListRow()
        On Error GoTo ErrorHandler
        Dim vRS As FitsRS
        Dim vRowInx
        Dim s

        ' In add mode a placeholder row ("0" and an empty cell) is appended and selected, so the
        ' new record is loaded into its own grid row.
        If mMode = FormMode.AddNew Then
            s = "0" & vbTab
            s = s & "" & vbTab
            fgList.AddItem(s)
            fgList.Row = fgList.Rows - 1
        End If

        vRowInx = fgList.Row
        ' Reloads the selected row from the database by the RNo shown in txtRNo, so the grid shows
        ' the stored values.
        bmADODB.vSQL = "select * from promol2 " & _
                       " Where RNo = " & bmBase.ValFS(txtRNo.Text)
        vRS = goFC.Execute(bmADODB.vSQL, 0)

        mfgList.LoadRowByRecordSet(vRS, vRowInx, True)
        ' "0000/00/00" and "9999/99/99" mark an open start or end date and are shown as blanks.
        If mfgList.Item(vRowInx, "PDateB") = "0000/00/00" Then
            mfgList.Item(vRowInx, "PDateB") = ""
        End If
        If mfgList.Item(vRowInx, "PDateE") = "9999/99/99" Then
            mfgList.Item(vRowInx, "PDateE") = ""
        End If

        ' The %% placeholder receives "row/total", where total excludes the header row. For
        ' example, Row 3 with Rows 11 gives "3/10".
        lblMsg.Text = bmBase._T("第%%筆資料", fgList.Row & "/" & fgList.Rows - 1)
ExitHandler:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        bmBase.ErrorProc("RefreshFGListRow")
        GoTo ExitHandler
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies the selected grid row into the text boxes by column name. The wait cursor is restored
    ''' in ExitHandler on both the normal and the error path.
    ''' </summary>
    Public Sub DataDisp()
        On Error GoTo ErrorHandler
        Dim vRow
        lblMsg.Text = ""
        Me.Cursor = Cursors.WaitCursor

        ' Row 0 is the header, so there is a record to show only when Rows is greater than 1.
        If fgList.Rows > 1 Then
            vRow = fgList.Row

            txtRNo.Text = mfgList.Item(vRow, "RNo")

            txtPromoName.Text = mfgList.Item(vRow, "PromoName")

            txtMatchItem.Text = mfgList.Item(vRow, "MatchItem")

            txtMatchGroup.Text = mfgList.Item(vRow, "MatchGroup")

            txtPDateB.Text = mfgList.Item(vRow, "PDateB")

            txtPDateE.Text = mfgList.Item(vRow, "PDateE")

            txtCheckItem.Text = mfgList.Item(vRow, "CheckItem")

            txtCheckGroup.Text = mfgList.Item(vRow, "CheckGroup")

            txtPromoType.Text = mfgList.Item(vRow, "PromoType")

            txtPriceCode.Text = mfgList.Item(vRow, "PriceCode")

            txtMatchQty.Text = mfgList.Item(vRow, "MatchQty")

            txtRemark.Text = mfgList.Item(vRow, "Remark")

            txtStoreID.Text = mfgList.Item(vRow, "StoreID")

            txtUserID.Text = mfgList.Item(vRow, "UserID")

            txtAvailTime.Text = mfgList.Item(vRow, "AvailTime")
            lblMsg.Text = bmBase._T(" 第%%筆資料", fgList.Row & "/" & fgList.Rows - 1)
        End If

ExitHandler:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Exit Sub

ErrorHandler:
        bmBase.ErrorProc("DataDisp")
        GoTo ExitHandler
        Resume Next
    End Sub


    Private Sub cmdAddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddnew.Click
        On Error Resume Next
        lblMsg.Text = ""

        SetADDNEWMODE()
    End Sub


    Private Sub cmdQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuery.Click
        ' The button is disabled while the query runs and re-enabled in ExitHandler, which also
        ' runs after an error.
        On Error GoTo ErrorHandler
        lblMsg.Text = ""
        Me.Cursor = Cursors.WaitCursor
        cmdQuery.Enabled = False

        ' ExecQuery sets True only on its normal path. After an error, focus goes back to the
        ' query button.
        If ExecQuery(False) = False Then
            cmdQuery.Focus()
        End If

ExitHandler:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        cmdQuery.Enabled = True
        Exit Sub

ErrorHandler:
        bmBase.ErrorProc("cmdQuery_Click")
        GoTo ExitHandler
        Resume Next
    End Sub


    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        On Error Resume Next
        lblMsg.Text = ""

        SetUpdateMode()
        ' Switches to tab 0, where the editable fields are.
        tabPage.SelectedIndex = 0
    End Sub


    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        On Error GoTo ErrorHandler
        lblMsg.Text = ""
        cmdDelete.Enabled = False

        ' With only the header row there is nothing to delete, so the message goes to the label
        ' instead of a dialog.
        If fgList.Rows <= 1 Then
            bmBase.vMsg = bmBase._T("沒有要刪除的資料", "")
            lblMsg.Text = bmBase.vMsg
            Exit Sub
        End If
        bmBase.vMsg = bmBase._T("是否確定要刪除此筆資料", "")
        If frmSure.ShowMsg(bmBase.vMsg, "", True) = False Then
            GoTo ExitHandler
        End If

        ' The grid row is removed only after the database delete has committed.
        If ExecDelete() = False Then
            bmBase.vMsg = bmBase._T("刪除資料失敗", "")
            frmSure.ShowMsg(bmBase.vMsg, "", False)
            GoTo ExitHandler
        Else
            fgList.RemoveItem(fgList.Row)
            If fgList.Rows <= 1 Then
                SetInitMode()
                Exit Sub
            Else
                ' If removing the row leaves no current row, the last remaining row is selected
                ' before it is displayed.
                If fgList.Row = -1 Then
                    fgList.Row = fgList.Rows - 1
                End If
                DataDisp()
                fgList.RowSel = fgList.Row
            End If
        End If

ExitHandler:
        On Error Resume Next
        cmdDelete.Enabled = True
        Exit Sub

ErrorHandler:
        bmBase.ErrorProc("cmdDelete_Click")
        GoTo ExitHandler
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True only when a data row is selected, its RNo is not blank, and DelByRNo and the
    ''' commit both succeed. The rollback works the same way as in ExecAddNew.
    ''' </summary>
    Private Function ExecDelete()
        On Error GoTo ErrorHandler
        Dim vTransOn As Boolean
        Dim vRowInx As Integer
        Dim vRNo

        ExecDelete = False


        vRowInx = fgList.Row

        If vRowInx >= 1 Then
            ' The record number is read from grid column 0 of the selected row.
            vRNo = fgList(vRowInx, 0)

            If Trim(vRNo) = "" Then
                GoTo ExitHandler
            End If

            goFC.BeginTrans()
            vTransOn = True

            If goFC.DelByRNo("PromoL2", vRNo) = False Then
                GoTo ExitHandler
            End If

            goFC.CommitTrans()
            vTransOn = False

            ExecDelete = True
        End If

ExitHandler:
        On Error Resume Next
        If vTransOn = True Then
            goFC.RollbackTrans()
        End If
        Exit Function

ErrorHandler:
        bmBase.ErrorProc("ExecDelete")
        GoTo ExitHandler
        Resume Next
    End Function

    ''' <summary>
    ''' Probes for the AvailTime and AvailWDay columns with a query that returns no rows. If the
    ''' probe raises an error, it adds AvailTime, AvailWDay, Flag1 and Flag2, using per-database
    ''' ALTER syntax.
    ''' </summary>
    Private Function CheckPromoL2() As Boolean
        CheckPromoL2 = False
        ' Resume Next lets the probe error be read from Err instead of jumping to a handler, and
        ' lets each ALTER run even when an earlier one fails.
        On Error Resume Next
        goFC.SQL = "select  AvailTime, AvailWDay from promoL2 where 1 <> 1 "
        goFC.Execute("", 0)
        If Err.Number <> 0 Then
            If goFC.Dscp = DBType.Postgres Then
                goFC.SQL = "Alter Table PromoL2 Add Column AvailTime TYPE varchar(40) "
            Else
                goFC.SQL = "Alter Table PromoL2 Add AvailTime varchar(40) NULL"
            End If
            goFC.Execute("", 0)
            If goFC.Dscp = DBType.Postgres Then
                goFC.SQL = "Alter Table PromoL2 Add Column AvailWDay TYPE varchar(10) "
            Else
                goFC.SQL = "Alter Table PromoL2 Add AvailWDay varchar(10) NULL"
            End If
            goFC.Execute("", 0)
            If goFC.Dscp = DBType.Postgres Then
                goFC.SQL = "Alter Table PromoL2 Add Column Flag1 TYPE varchar(40) "
            Else
                goFC.SQL = "Alter Table PromoL2 Add Flag1 varchar(40) NULL"
            End If
            goFC.Execute("", 0)
            If goFC.Dscp = DBType.Postgres Then
                goFC.SQL = "Alter Table PromoL2 add Column Flag2 TYPE varchar(40) "
            Else
                goFC.SQL = "Alter Table PromoL2 add Flag2 varchar(40) NULL"
            End If
            goFC.Execute("", 0)
            ' True means that the columns were missing and the ALTER statements were issued, not
            ' that every ALTER succeeded.
            CheckPromoL2 = True

        End If
ExitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        bmBase.ErrorProc("CheckPromoL2")
        GoTo ExitHandler
        Resume Next
    End Function

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        On Error Resume Next
        lblMsg.Text = ""
        ' Toggles between tab 0 (fields) and tab 1 (grid) and moves focus to the matching control.
        If tabPage.SelectedIndex = 0 Then
            tabPage.SelectedIndex = 1
            fgList.Focus()
        Else
            tabPage.SelectedIndex = 0
            cmdBrowse.Focus()
        End If
    End Sub


    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' When the form is opened by another caller, it returns Cancel as its dialog result.
        ' Otherwise End terminates the whole application.
        If mByCall = True Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            End
        End If
    End Sub


    ''' <summary>
    ''' With pbQueryALL False, only records whose date range covers bmBK3.gOPDate are loaded, and
    ''' only those for an empty storeid or the current store.
    ''' </summary>
    Private Function ExecQuery(ByVal pbQueryALL As Boolean)

        On Error GoTo ErrorHandler
        bmADODB.vSQL = mvQuerySQL
        If pbQueryALL = False Then
            ' Compares the dates as strings. This depends on blank ends having been stored as
            ' "0000/00/00" and "9999/99/99", so that an open end always passes the comparison.
            bmADODB.vSQL = bmADODB.vSQL & " where ( pdateB <= " & bmBase.QuotStr(bmBK3.gOPDate, False)
            bmADODB.vSQL = bmADODB.vSQL & "   and pdateE >= " & bmBase.QuotStr(bmBK3.gOPDate, False)
            bmADODB.vSQL = bmADODB.vSQL & "  )  and ( storeid = '' or storeid = " & bmBase.QuotStr(bmBK3.gStoreID, False) & ")"
        End If
        bmADODB.vSQL = bmADODB.vSQL & " Order By pDateB , PDateE, RNo , promoname "

        GridFunc.FGLoad(fgList, bmADODB.vSQL)


        'for Postgres
        Dim r As Integer
        ' Columns 6 and 7 are checked for the same open-date markers as PDateB and PDateE, in both
        ' the slash and the dash form, and blanked.
        For r = 1 To fgList.Rows - 1
            If fgList(r, 6) = "0000/00/00" Or fgList(r, 6) = "0000-00-00" Then
                fgList(r, 6) = ""
            End If
            If fgList(r, 7) = "9999/99/99" Or fgList(r, 7) = "9999-99-99" Then
                fgList(r, 7) = ""
            End If
        Next


        fgList.AutoSize(0, fgList.Cols - 1)

        ' When rows are found, the first data row is selected and displayed. Otherwise the form is
        ' cleared, and update and delete are disabled because there is no record to act on.
        If fgList.Rows > 1 Then
            fgList.Row = 1
            SetBrowseMode()

            DataDisp()
        Else
            ClearForm(Me)
            cmdDelete.Enabled = False
            cmdUpdate.Enabled = False
        End If

        ExecQuery = True
        ' The grid tab is shown whether or not any rows were found.
        tabPage.SelectedIndex = 1
        Exit Function

ErrorHandler:
        bmBase.ErrorProc("ExecQuery")
        Exit Function
        Resume Next
    End Function


    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        On Error GoTo ErrorHandler
        lblMsg.Text = ""

        If fgList.Rows <= 1 Then Exit Sub
        ' Data rows start at 1, so moving up from row 1 only shows the "first record" message.
        If fgList.Row - 1 <= 0 Then
            lblMsg.Text = bmBase._T("已到第一筆記錄", "")
            Exit Sub
        End If
        fgList.Row = fgList.Row - 1

        If tabPage.SelectedIndex = 1 Then
            fgList.Focus()
        End If
        Exit Sub
ErrorHandler:
        bmBase.ErrorProc("cmdPrevious_Click")
        Exit Sub
        Resume Next
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        On Error GoTo ErrorHandler
        lblMsg.Text = ""

        If fgList.Rows <= 1 Then Exit Sub
        ' The last data row is Rows-1. For example, with Rows 5 the rows are 1 to 4, and Next on
        ' row 4 gives 5 >= 5, so only the message is shown.
        If fgList.Row + 1 >= fgList.Rows Then
            lblMsg.Text = bmBase._T("已至最後一筆記錄", "")
            Exit Sub
        End If
        fgList.Row = fgList.Row + 1

        If tabPage.SelectedIndex = 1 Then
            fgList.Focus()
        End If
        Exit Sub
ErrorHandler:
        bmBase.ErrorProc("cmdNext_Click")
        Exit Sub
        Resume Next
    End Sub

    Private Sub cmdFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFirst.Click
        On Error GoTo ErrorHandler
        lblMsg.Text = ""

        If fgList.Rows <= 1 Then Exit Sub
        If fgList.Row = 1 Then
            lblMsg.Text = bmBase._T("已到第一筆記錄", "")
            Exit Sub
        End If
        fgList.Row = 1

        If tabPage.SelectedIndex = 1 Then
            fgList.Focus()
        End If
        Exit Sub
ErrorHandler:
        bmBase.ErrorProc("cmdFirst_Click")
        Exit Sub
        Resume Next
    End Sub

    Private Sub cmdLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        On Error GoTo ErrorHandler
        lblMsg.Text = ""

        If fgList.Rows <= 1 Then Exit Sub
        ' If the last row is already selected, only the message is shown.
        If fgList.Row = fgList.Rows - 1 Then
            lblMsg.Text = bmBase._T("已至最後一筆記錄", "")
            Exit Sub
        End If
        fgList.Row = fgList.Rows - 1

        If tabPage.SelectedIndex = 1 Then
            fgList.Focus()
        End If
        Exit Sub
ErrorHandler:
        bmBase.ErrorProc("cmdLast_Click")
        Exit Sub
        Resume Next
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo ErrorHandler
        lblMsg.Text = ""

        ' Cancel returns to browse mode with the selected row shown again. If an add is cancelled
        ' and the grid has no rows, the form goes back to its initial mode.
        Select Case mMode
            Case FormMode.AddNew
                If fgList.Rows > 1 Then
                    DataDisp()
                    SetBrowseMode()
                Else
                    SetInitMode()
                End If
            Case FormMode.Update
                DataDisp()
                SetBrowseMode()
            Case FormMode.Print
                ' In Print mode the grid is reloaded from the tab-delimited file Fg<EXEName>.Ptmp
                ' in the application folder, and sorting by column header is turned back on.
                fgList.LoadGrid(App.Path & "\Fg" & App.EXEName & ".Ptmp", C1.Win.C1FlexGrid.FileFormatEnum.TextTab)
                mfgList.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSort
                SetBrowseMode()
        End Select

        Exit Sub
ErrorHandler:
        bmBase.ErrorProc("cmdCancel_Click")
        Exit Sub
        Resume Next
    End Sub

    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        On Error GoTo ErrorHandler
        lblMsg.Text = ""
        Me.Cursor = Cursors.WaitCursor
        ' Disabled while the operation runs. It is re-enabled only on failure or for an unknown
        ' mode, because on success browse mode takes over.
        cmdExec.Enabled = False

        Select Case mMode
            Case FormMode.AddNew
                If ExecAddNew() = True Then
                    lblMsg.Text = bmBase._T("已新增", "")
                    ' Queries again with the date and store filter, so a record that has just been
                    ' saved outside today's range or the current store will not appear in the
                    ' grid.
                    ExecQuery(False)
                    SetBrowseMode()
                Else
                    lblMsg.Text = bmBase._T("寫入錯誤", "")
                    cmdExec.Enabled = True
                End If
            Case FormMode.Update
                If ExecUpdate() = True Then
                    lblMsg.Text = bmBase._T("已更新", "")
                    ExecQuery(False)
                    SetBrowseMode()
                Else
                    lblMsg.Text = bmBase._T("更新錯誤", "")
                    cmdExec.Enabled = True
                End If
            Case FormMode.Print
                If ExecPrintQry() = True Then
                    lblMsg.Text = bmBase._T("己列印", "")
                Else
                    lblMsg.Text = bmBase._T("列印錯誤", "")
                End If
                ' After the print step the grid is restored from the same temporary file that
                ' cmdCancel uses.
                fgList.LoadGrid(App.Path & "\Fg" & App.EXEName & ".Ptmp", C1.Win.C1FlexGrid.FileFormatEnum.TextTab)
                fgList.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSort
                SetBrowseMode()
            Case Else
                cmdExec.Enabled = True
        End Select


ExitHandler:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Exit Sub

ErrorHandler:
        bmBase.ErrorProc("cmdExec_Click")
        GoTo ExitHandler
        Resume Next
    End Sub


End Class
