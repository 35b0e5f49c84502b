''' <summary>
''' A modal picker dialog that fills the fgList grid, through the FitsGrid wrapper in _grid, from a
''' SQL query, a FitsRS recordset, a list of strings or a list of FitsData, then reports what the
''' user chose. Each entry point loads the grid, sets the caption and which buttons show, sets
''' mvCancel to True and calls ShowDialog. After the dialog closes it reads the result from PickCode
''' and PickDscp, from _selectKey, from the grid row, or from rows marked "S" in RowData.
''' cmdOK_Click is the only handler that sets mvCancel to False, and the _selectCol and _selectName
''' fields tell it where to take the key from. The pre-order region shows one ship date's HP orders,
''' and its buttons delete an order, move it to another date or print it, working on fgList
''' directly.
''' </summary>
Public Class fmPickPO
    ''' <summary>
    ''' Created in the constructor around fgList; several entry points also create it again if it is
    ''' Nothing.
    ''' </summary>
    Private _grid As FitsGrid = Nothing
    ''' <summary>
    ''' Filled by cmdOK_Click from the chosen row; the ShowSelect overload that takes a recordset
    ''' returns it through psKey.
    ''' </summary>
    Private _selectKey As String = ""
    ''' <summary>
    ''' Index of the column whose value cmdOK_Click copies into _selectKey; -1 turns this lookup
    ''' off.
    ''' </summary>
    Private _selectCol As Integer = -1
    ''' <summary>
    ''' Column name used instead of _selectCol; when it is empty, cmdOK_Click hides the form rather
    ''' than setting DialogResult.
    ''' </summary>
    Private _selectName As String = ""

    ''' <summary>
    ''' Set from columns 0 and 1 of the row chosen with OK; cleared to empty by the exit button and
    ''' at the start of each PickList and PickRST call.
    ''' </summary>
    Public PickCode As Object
    Public PickDscp As Object
    ''' <summary>
    ''' Set to True before each ShowDialog and to False only by cmdOK_Click after a valid row check,
    ''' so closing the dialog any other way counts as a cancel.
    ''' </summary>
    Private mvCancel As Object

    ''' <summary>
    ''' Grid row numbers, not data indexes, of the rows marked "S" when a PickList call was
    ''' confirmed.
    ''' </summary>
    Private mSelectedRows As List(Of Integer) = New List(Of Integer)
    ''' <summary>
    ''' Lets fgList_Click toggle row marks; only the SQL overload of PickList sets it to True, and
    ''' both PickList overloads reset it on the way out.
    ''' </summary>
    Private mbMultiple As Boolean = False

    Public ReadOnly Property SelectedRows() As List(Of Integer)
        Get
            Return mSelectedRows
        End Get
    End Property

    ''' <summary>
    ''' Default indexer that passes straight through to the grid, so callers can read cells after a
    ''' pick, for example form(2, 0).
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal piRow As Integer, ByVal piCol As Integer) As String
        Get
            Return _grid.Item(piRow, piCol)
        End Get
    End Property

    ''' <summary>
    ''' Shows whatever the grid already holds and, once the user confirms, collects the rows whose
    ''' RowData is "S"; returns True only on confirm.
    ''' </summary>
    Public Function PickList(Optional ByVal psTitle As String = "") As Boolean
        Dim lsMsg As String
        Dim lbRet As Boolean = False
        On Error GoTo L1
        Dim i As Integer

        lsMsg = ""
        mSelectedRows.Clear()

        ' Single-select mode turns off click toggling in fgList_Click, so only marks left from an
        ' earlier load are collected.
        mbMultiple = False  '單選
        PickCode = ""
        PickDscp = ""

        _grid.AutoSize(0, -1)
        _grid.Row = 0        '避免資料量太大時  FillingGrd 太慢
        If psTitle = "" Then
            psTitle = _T("資料選擇視窗", "")
        End If
        Me.Text = _T(psTitle, "")
        Me.WindowState = FormWindowState.Normal
        Call CCenterForm(Me)
        mvCancel = True
        DoEvents()
        Me.ShowDialog()

        ' This Exit Function skips L0, so mbMultiple is not reset here; it is already False in
        ' this overload.
        If mvCancel = True Then Exit Function

        ' Row 0 is the header row, so the scan starts at 1.
        For i = 1 To _grid.LastRow
            If _grid.RowData(i) = "S" Then
                mSelectedRows.Add(i)
            End If
        Next

        lbRet = True
L0:
        mbMultiple = False
        Return lbRet
L1:
        Call ErrorProc("frmSelect_PickList(1)")
        Resume Next
    End Function

    ''' <summary>
    ''' Runs psSQL, loads the result and lets the user toggle rows; on an empty or missing result it
    ''' shows a message and returns False without opening the dialog.
    ''' </summary>
    Public Function PickList(ByRef psSQL As String, ByVal psHead As String, Optional ByVal psTitle As String = "", Optional ByVal pbSingleButton As Boolean = False) As Boolean
        Dim lsMsg As String
        Dim lbRet As Boolean = False
        On Error GoTo L1
        Dim lrs As FitsRS
        lsMsg = ""

        mSelectedRows.Clear()

        ' Multi-select mode lets each grid click flip that row's "S" mark and colour until L0
        ' clears the flag.
        mbMultiple = True
        PickCode = ""
        PickDscp = ""
        If IsNothing(_grid) Then
            _grid = New FitsGrid(fgList)
        End If
        ' Setting FormatString before Rows = 1 leaves only the header row, so loaded data starts
        ' at row 1.
        _grid.FormatString = psHead
        _grid.Rows = 1
        _grid.FixedCols = 0

        lrs = goFC.Execute(psSQL, 0)
        If lrs Is Nothing OrElse lrs.EOF Then
            lsMsg = _T("查不到資料", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If

        _grid.LoadRecordSet(lrs, False)
        _grid.AutoSize(0, -1)

        _grid.Row = 0        '避免資料量太大時  FillingGrd 太慢
        If psTitle = "" Then
            psTitle = _T("資料選擇視窗", "")
        End If
        Me.Text = _T(psTitle, "")
        ' With the single-button option the OK button is hidden, so the dialog can only be left by
        ' cancelling and the call returns False.
        If pbSingleButton Then
            cmdOK.Visible = False
        Else
            cmdOK.Visible = True
        End If
        Me.WindowState = FormWindowState.Normal
        Call CCenterForm(Me)
        mvCancel = True
        DoEvents()
        ShowDialog()
        ' Any error in the steps above is logged by ErrorProc and execution resumes at the next
        ' statement, so the dialog can still open on a partly loaded grid.
        If mvCancel = True Then GoTo L0

        Dim i As Integer
        For i = 1 To _grid.LastRow
            If _grid.RowData(i) = "S" Then
                mSelectedRows.Add(i)
            End If
        Next
        lbRet = True
L0:
        mbMultiple = False
        Return lbRet
L1:
        Call ErrorProc("frmSelect_PickList_2")
        Resume Next
    End Function

    ''' <param name="piRowHeight">如果不是0, 就是設定的高度</param>
    Public Function PickRST(ByRef pRST As FitsRS, ByVal psHead As String, Optional ByVal psTitle As String = "", Optional ByVal pbSingleButton As Boolean = False, Optional ByVal piRowHeight As Integer = 0) As Boolean
        ' Shows a recordset the caller already holds, with no multi-select; a positive piRowHeight
        ' sets the grid's minimum row height first.
        Dim lsMsg As String
        Dim lbRet As Boolean = False
        ' An error jumps straight to L0, which logs it and returns False without showing the
        ' dialog.
        On Error GoTo L0

        PickCode = ""
        PickDscp = ""
        If IsNothing(_grid) Then
            _grid = New FitsGrid(fgList)
        End If
        _grid.FormatString = psHead
        _grid.Rows = 1
        _grid.FixedCols = 0
        If piRowHeight > 0 Then
            _grid.Grid.RowHeightMin = piRowHeight
        End If

        _grid.LoadRecordSet(pRST, False)
        _grid.AutoSize(0, -1)
        _grid.Row = 0        '避免資料量太大時  FillingGrd 太慢
        If psTitle = "" Then
            psTitle = _T("資料選擇視窗", "")
        End If
        Me.Text = _T(psTitle, "")
        If pbSingleButton Then
            cmdOK.Visible = False
        Else
            cmdOK.Visible = True
        End If
        Me.WindowState = FormWindowState.Normal
        Call CCenterForm(Me)
        mvCancel = True
        DoEvents()
        ShowDialog()
        ' A cancel leaves the function with lbRet still False, its default value.
        If mvCancel = True Then Exit Function
        lbRet = True
        Return lbRet

L0:
        ErrorProc("frmSelect_PickRST")
        Return lbRet
        Resume Next
    End Function

    ''' <summary>
    ''' Checks that a data row is selected, then records the pick and closes the dialog one of two
    ''' ways, depending on the select fields.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim lsMsg As String = ""
        On Error GoTo L1


        Dim liRow As Integer
        Dim lsData As String = ""

        liRow = _grid.Row
        ' Row 0 is the header and rows past LastRow do not exist, so both cases are rejected and
        ' the dialog stays open.
        If liRow < 1 OrElse liRow > _grid.LastRow Then
            lsMsg = _T("請選擇一筆資料, 或按[取消]", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        mvCancel = False
        Me.PickCode = _grid.Item(liRow, 0)
        Me.PickDscp = _grid.Item(liRow, 1)
        ' When _selectCol is set and _selectName is empty, both DialogResult is set to OK and the
        ' Else branch below hides the form.
        If _selectCol >= 0 Then
            _selectKey = _grid.Item(liRow, _selectCol)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        ' Passing a name rather than an index looks the column up by ColNames or the recordset
        ' field name.
        If _selectName <> "" Then
            _selectKey = _grid.Item(liRow, _selectName)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.Hide()
        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdOK_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Leaves mvCancel at True, so every caller treats this as a cancel.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.PickCode = ""
        Me.PickDscp = ""
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Read-only display: each string becomes one grid row through AddRow, OK is hidden and the
    ''' exit button is relabelled, so nothing is returned.
    ''' </summary>
    Public Sub ShowList(ByVal pData As List(Of String), ByVal psFieldTiltes As String, Optional ByVal psTitle As String = "")
        Dim i As Integer
        _grid.FormatString = psFieldTiltes
        _grid.Rows = 1
        _grid.FixedCols = 0
        If psTitle = "" Then
            psTitle = "資料選擇視窗"
        End If
        Me.Text = _T(psTitle, "")

        _selectCol = 0
        _selectName = ""

        cmdOK.Visible = False
        cmdExit.Text = _T("離開", "")
        For i = 0 To pData.Count - 1
            _grid.AddRow(pData(i))
        Next
        _grid.AutoSize(0, -1)
        _grid.Row = 0

        ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills one grid row per FitsData, copying each named column from the matching item field;
    ''' piIndex gets the grid row, so the first list item comes back as 1.
    ''' </summary>
    Public Function ShowSelect(ByRef piIndex As Integer, ByVal pData As List(Of FitsData), ByVal psFieldTiltes As String, ByVal psFieldNames As String, Optional ByVal psTitle As String = "", Optional ByVal pbReturn As Boolean = True) As Boolean
        Dim lbRet As Boolean = False
        Dim liRow As Integer
        Dim liCol As Integer
        Dim lsFldName As String

        _grid.FormatString = psFieldTiltes
        _grid.ColNames = psFieldNames
        _grid.Rows = 1
        _grid.FixedCols = 0

        If psTitle = "" Then
            psTitle = "資料選擇視窗"
        End If
        Me.Text = _T(psTitle, "")

        _selectCol = 0
        _selectName = ""
        ' With pbReturn False the OK button is hidden, so the call can only return False.
        If pbReturn = False Then
            cmdOK.Visible = False
        Else
            cmdOK.Visible = True
        End If
        For liRow = 0 To pData.Count - 1
            _grid.AddRow("")
            For liCol = 0 To _grid.LastCol
                lsFldName = _grid.ColumnName(liCol)
                If lsFldName <> "" Then
                    _grid.Item(_grid.LastRow, liCol) = pData(liRow).Item(lsFldName)
                End If
            Next
        Next
        _grid.AutoSize(0, -1)
        _grid.Row = 0
        ' _selectCol = 0 makes cmdOK_Click set DialogResult to OK, and that closes the modal
        ' dialog and reaches this test.
        If Me.ShowDialog = Windows.Forms.DialogResult.OK Then
            piIndex = _grid.Row
            lbRet = True
        End If
        Return lbRet
    End Function

    ''' <summary>
    ''' Returns the value of the field named psReturnFieldName from the confirmed row; with no name
    ''' given, OK is hidden and the result is always False.
    ''' </summary>
    Public Function ShowSelect(ByRef psKey As String, ByVal pData As FitsRS, ByVal psFieldTitles As String, Optional ByVal psTitle As String = "", Optional ByVal psReturnFieldName As String = "") As Boolean
        Dim lbRet As Boolean

        Dim lsMsg As String = ""
        Dim lsDate As String = ""
        On Error GoTo L1

        _grid.FormatString = psFieldTitles
        _grid.Rows = 1
        _grid.FixedCols = 0

        If psTitle = "" Then
            psTitle = "資料選擇視窗"
        End If
        Me.Text = _T(psTitle, "")

        ' Turning off the index lookup leaves the name lookup in cmdOK_Click to fill _selectKey.
        _selectCol = -1
        _selectName = psReturnFieldName
        If _selectName = "" Then
            cmdOK.Visible = False
        Else
            cmdOK.Visible = True
        End If

        _grid.LoadRecordSet(pData, False)
        _grid.AutoSize(0, -1)
        _grid.Row = 0
        If Me.ShowDialog = Windows.Forms.DialogResult.OK Then
            psKey = _selectKey
            lbRet = True
        End If

L0:
        On Error Resume Next
        Return lbRet
L1:
        Call ErrorProc("ShowSelect")
        Resume Next
    End Function

    ''' <summary>
    ''' Runs the query and hands the recordset to the overload above; an exception is written with
    ''' WriteErr and the call returns False.
    ''' </summary>
    Public Function ShowSelect(ByRef psKey As String, ByVal psSQL As String, ByVal psFieldTiltes As String, Optional ByVal psTitle As String = "", Optional ByVal piReturnFieldName As String = "") As Boolean
        Dim lbRet As Boolean
        Dim lrs As FitsRS
        Try
            lrs = goFC.Execute(psSQL, 0)
            lbRet = ShowSelect(psKey, lrs, psFieldTiltes, psTitle, piReturnFieldName)
        Catch ex As Exception
            WriteErr(ex, "fmSelect.ShowSelect(sql)")
            lbRet = False
        End Try
        Return lbRet
    End Function

    ''' <summary>
    ''' Shows the grid as it stands; returns True if OK was pressed, whichever way the dialog then
    ''' closed.
    ''' </summary>
    Public Function ShowForm(Optional ByVal psTitle As String = "") As Boolean

        If psTitle = "" Then
            psTitle = _T("資料瀏覽視窗", "")
        End If
        Me.Text = _T(psTitle, "")

        _selectCol = -1
        _selectName = ""
        mvCancel = True
        ' Both select fields are cleared, so OK only hides the form and clears mvCancel; the CBool
        ' test catches that close even when ShowDialog does not return OK.
        If Me.ShowDialog = Windows.Forms.DialogResult.OK OrElse Not CBool(mvCancel) Then
            Return True
        End If

        Return False

    End Function

    Private Sub fmSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' In multi-select mode a click on a data row flips its RowData between "S" and empty, painting
    ''' it light blue when marked and pale yellow when cleared.
    ''' </summary>
    Private Sub fgList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgList.Click
        Dim lsMsg As String
        Dim liRow As Integer
        On Error GoTo L1

        lsMsg = ""

        If mbMultiple = False Then Exit Sub

        liRow = _grid.Row
        If liRow < 1 Then Exit Sub
        If liRow > _grid.LastRow Then Exit Sub
        lsMsg = _grid.RowData(liRow)

        If lsMsg = "S" Then
            _grid.SetRowBackColor(liRow, Color.FromArgb(255, 255, 192))
            lsMsg = ""

        Else
            _grid.SetRowBackColor(liRow, Color.PowderBlue)
            lsMsg = "S"
        End If

        _grid.RowData(liRow) = lsMsg

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("frmSelect.fgList_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' The wrapper is created right after InitializeComponent, because fgList only exists from that
    ''' point.
    ''' </summary>
    Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        _grid = New FitsGrid(fgList)
    End Sub
#Region "預點十二月"

    ''' <summary>
    ''' Lists the HP orders shipping on psDate; psOrderNo is set only when OK confirms a row, and
    ''' deleting, re-dating or printing never sets it.
    ''' </summary>
    Public Function ShowPick(ByVal psDate As String, ByRef psOrderNo As String) As Boolean
        Dim lrs As FitsRS
        Dim lbRet As Boolean = False
        Dim lsSQL As String
        Dim lsHead As String
        Dim lsMsg As String
        Dim liIdx As Integer

        On Error GoTo L1

        If IsNothing(_grid) Then
            _grid = New FitsGrid(fgList)
        End If

        Me.Text = psDate
        ' cmdUpdateDate_Click compares the newly picked date with this Tag.
        Me.Tag = psDate '記錄原日期, 避免修改會同一天


        lsHead = _T("||電話|手機|下單日期|", "")

        _grid.FormatString = lsHead
        _grid.Rows = 1
        _grid.FixedCols = 0

        ' The header has six titles, one for each selected field; column 0 (OrderNo) gets an empty
        ' title and is hidden below.
        _grid.Grid.RowHeightMin = 40

        vSQL = "Select OrderNo, ShipCustName, Tel1, Tel2, OrderDate, Remark "
        vSQL += " From PO_H"
        vSQL += " Where ShipDate = " + goFC.QuotDate(psDate)
        vSQL += "   And OrderType = 'HP' "

        vSQL += "   Order by areacode "
        lrs = goFC.Execute(vSQL, 0)

        If lrs.EOF Then
            lsMsg = _T("當日無預點單", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If

        ' Loads fgList directly rather than through _grid.LoadRecordSet, so no RowData marks are
        ' set.
        Call GridFunc.FGLoad(fgList, lrs)

        ' The order number stays in hidden column 0, where the delete, re-date and print buttons
        ' read it.
        _grid.ColHidden(0) = True
        _grid.AutoSize(0, -1)
        _grid.ColWidth(1) = _grid.ColWidth(1) + 50
        _grid.Row = 0        '避免資料量太大時  FillingGrd 太慢

        Call CCenterForm(Me)

        mvCancel = True
        DoEvents()
        ShowDialog()

        If mvCancel = True Then Exit Function

        ' Read from fgList rather than _grid; both refer to the same control.
        psOrderNo = fgList.Item(fgList.Row, 0)
        lbRet = True

L0:
        On Error Resume Next
        Return lbRet
L1:
        Call ErrorProc("ShowPick")
        Resume Next
    End Function

    ''' <summary>
    ''' Deletes the selected order's PO_H header and PO_I lines, logs the number and hides the form;
    ''' ShowPick then sees mvCancel still True and returns False.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim lsMsg As String
        Dim lsNo As String
        Dim liRow As Integer
        On Error GoTo L1

        liRow = fgList.Row
        ' Rows - 1 is the last data row, and row 0 is the header.
        If liRow < 1 Or liRow > fgList.Rows - 1 Then
            lsMsg = _T("請選擇預點單", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If
        lsNo = fgList.Item(liRow, 0)

        ' On error, Resume L0 jumps to the exit, so a failed header delete also skips the line
        ' delete and the log entry.
        vSQL = "Delete From PO_H Where OrderNo = " + QuotStr(lsNo, False)
        goFC.Execute(vSQL, 0)
        vSQL = "Delete From PO_I Where OrderNo = " + QuotStr(lsNo, False)
        goFC.Execute(vSQL, 0)

        lsMsg = _T("刪除預點單", "") + lsNo
        Call WriteLog(lsMsg)

        '關掉視窗
        Me.Hide()

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdDelete_Click")
        Resume L0
    End Sub


    ''' <summary>
    ''' Moves the selected order to another ship date and gives it a new number taken from that
    ''' date's HP sequence in both PO_H and PO_I.
    ''' </summary>
    Private Sub cmdUpdateDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateDate.Click
        Dim lsNo, lsDate As String
        Dim llDate As String
        Dim liRow As Integer
        Dim lsIXNo As String
        Dim liIXNo As Integer
        Dim lsNewData As String
        Dim lsMsg As String

        On Error GoTo L1

        liRow = fgList.Row
        If liRow < 1 Or liRow > fgList.Rows - 1 Then
            lsMsg = _T("請選擇預點單", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If
        lsNo = fgList.Item(liRow, 0)

        ' Cancelling the date picker leaves the order as it is.
        If frmDate.PickDate("", "") = False Then Exit Sub
        llDate = frmDate.DatePicked

        If llDate = Me.Tag Then
            lsMsg = _T("請選不同日期", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        ' If GetNextXXNo fails, a message is shown and nothing is written.
        lsDate = FormatFS(llDate, "yyyyMMdd")

        'Get Next No:
        If goFC.GetNextXXNo("HP", lsDate, liIXNo, lsIXNo) = False Then
            lsMsg = _T("取號錯誤", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        ' Mid(lsDate, 3, 6) drops the century from yyyyMMdd, and the sequence number is padded to
        ' three digits, so 7 gives "HP" + yyMMdd + "-007".
        lsNewData = "HP" + Mid(lsDate, 3, 6) + "-" + FormatFS(liIXNo, "000")
        lsIXNo = CStr(liIXNo)
        lsMsg = _T("預點", "") + lsIXNo + _T("號", "")

        ' AreaCode takes the bare sequence number, and ShowPick sorts by it, while both customer
        ' names are replaced with the pre-order label plus that number.
        vSQL = "Update PO_H Set OrderNo = " + QuotStr(lsNewData, False)
        vSQL += " , AreaCode = " + QuotStr(lsIXNo, False)
        vSQL += " , ShipDate = " + goFC.QuotDate(llDate)
        vSQL += " , ShipCustName = " + QuotStr(lsMsg, False)
        vSQL += " , INVCustName = " + QuotStr(lsMsg, False)
        vSQL += " Where OrderNo = " + QuotStr(lsNo, False)
        ' L2 logs the error and leaves the sub, so PO_I and the log are not touched when the
        ' header update fails.
        On Error GoTo L2
        goFC.Execute(vSQL, 0)
        On Error GoTo L1

        ' Apart from the PO_H update, a failed statement is reported by ErrorProc and then skipped,
        ' and the steps after it still run.
        vSQL = "Update PO_I Set OrderNo = " + QuotStr(lsNewData, False)
        vSQL += " , ShipDate = " + goFC.QuotDate(llDate)
        vSQL += " Where OrderNo = " + QuotStr(lsNo, False)
        goFC.Execute(vSQL, 0)

        lsMsg = _T("預點單修改:", "") + lsNo + "=>" + lsNewData
        Call WriteLog(lsMsg)

        '關掉視窗
        Me.Hide()

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdUpdateDate_Click")
        Resume Next
L2:
        Call ErrorProc("cmdUpdateDate_Click")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sends the selected order number to frmTM88.Print_PH with the "CPrinter" argument; the dialog
    ''' stays open afterwards.
    ''' </summary>
    Private Sub cmdPrintPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPO.Click
        Dim lsNo As String
        Dim liRow As Integer
        Dim lsMsg As String

        On Error GoTo L1

        liRow = fgList.Row
        If liRow < 1 Or liRow > fgList.Rows - 1 Then
            lsMsg = _T("請選擇預點單", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If
        lsNo = fgList.Item(liRow, 0)

        frmTM88.Print_PH("CPrinter", lsNo)
L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdPrintPO_Click")
        Resume Next
    End Sub

#End Region
End Class
