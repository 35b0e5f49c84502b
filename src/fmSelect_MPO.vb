' A modal pick-and-browse dialog built on one grid wrapper, `_grid` over `fgList`. Each public
' entry point fills the grid from a recordset, SQL text, a string list or a FitsData list, sets
' the header format and caption, then blocks in ShowDialog. Results come back through shared
' fields: `cmdOK_Click` copies columns 0 and 1 of the current row into `PickCode` and `PickDscp`
' and clears `mvCancel`, and it may also store a key column in `_selectKey` and set DialogResult
' OK. Multi-select works only while a PickList call holds `mbMultiple` True: clicks toggle an "S"
' flag in each row's RowData, and after the dialog the flagged row numbers are gathered into
' `SelectedRows`. Double-clicking a row looks up the PO_I detail lines for the order number in
' column 0.
Imports ADODB
Partial Public Class fmSelect_MPO

#Region "變數宣告"
    ''' <summary>
    ''' Created in the constructor around `fgList`; PickList(sql) and PickRST create it again if it
    ''' is Nothing.
    ''' </summary>
    Private _grid As FitsGrid = Nothing
    Private _selectKey As String = ""
    ''' <summary>
    ''' Column index whose value `cmdOK_Click` copies into `_selectKey`; -1 means no index-based
    ''' key.
    ''' </summary>
    Private _selectCol As Integer = -1
    ''' <summary>
    ''' Column name read into `_selectKey` by `cmdOK_Click`; only the recordset ShowSelect sets it
    ''' non-empty.
    ''' </summary>
    Private _selectName As String = ""
    ''' <summary>
    ''' Untyped outputs holding columns 0 and 1 of the row accepted by `cmdOK_Click`, reset to "" at
    ''' the start of each Pick call and by `cmdExit`.
    ''' </summary>
    Public PickCode, PickDscp
    ''' <summary>
    ''' Set True before each Pick dialog; only `cmdOK_Click` with a valid row sets it False, so any
    ''' other way of closing counts as cancel.
    ''' </summary>
    Private mvCancel

    ''多筆選擇的變數
    Private mSelectedRows As New List(Of Integer)
    ''多筆選擇要用同一按檢的旗號
    Private mbMultiple As Boolean = False
#End Region


    '' 多筆選擇的讀取屬性
    Public ReadOnly Property SelectedRows() As List(Of Integer)
        Get
            ' Returns the same list instance each time; PickList clears it on entry and fills it
            ' only when the user confirms.
            Return mSelectedRows
        End Get
    End Property

    ''' <summary>
    ''' 取得datagrid中任一cell的值
    ''' </summary>
    ''' <param name="piRow">指定Row</param>
    ''' <param name="piCol">指定Col</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property val(ByVal piRow As Integer, ByVal piCol As Integer) As String
        Get
            ' Default property, so callers can read a cell as `form(row, col)`.
            Return _grid.Item(piRow, piCol)
        End Get
    End Property

    ''' <summary>
    ''' Loads `pData` under the given headers and shows it. The result only reports whether any data
    ''' row was loaded (Rows &gt; 1, since row 0 is the header), not which button closed the dialog.
    ''' On error, `ErrorProc` logs it and Resume Next continues with the next statement.
    ''' </summary>
    Public Function ShowRST(ByVal pData As FitsRS, ByVal psFieldTitles As String, Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo L1

        Dim vSQL As String = ""


        _grid.FormatString = psFieldTitles
        _grid.Rows = 1
        _grid.FixedCols = 0

        If psTitle = "" Then
            psTitle = "資料選擇視窗"
        End If
        Me.Text = _T(psTitle, "")

        _selectCol = -1
        _selectName = ""
        cmdOK.Visible = False

        _grid.LoadRecordSet(pData, False)

        _grid.AutoSize(0, -1)
        _grid.Row = 0
        If Me.ShowDialog = Windows.Forms.DialogResult.OK Then
        End If

        If _grid.Rows > 1 Then Return True

        Return False
L0:
        On Error Resume Next
        Exit Function
L1:
        ErrorProc("ShowSelect")
        Resume Next

    End Function
    ''' <summary>
    ''' Reuses whatever rows are already in the grid, since it loads nothing, and shows them in
    ''' multi-select mode.
    ''' </summary>
    Public Function PickList(Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo L1

        Dim vSQL As String = ""
        PickList = False
        mSelectedRows.Clear()

        ' Must be True before ShowDialog so `fgList_Click` toggles rows; L0 sets it back to False
        ' once the call ends.
        mbMultiple = True

        PickCode = ""
        PickDscp = ""


        _grid.AutoSize(0, -1)
        _grid.Row = 0

        If psTitle = "" Then
            psTitle = _T("資料選擇視窗", "")
        End If
        Me.Text = _T(psTitle, "")

        Me.WindowState = FormWindowState.Normal
        CCenterForm(Me)
        ' Preset to cancelled; closing through `cmdExit` or the window leaves it True, so no rows
        ' are collected.
        mvCancel = True
        DoEvents()
        Me.ShowDialog()

        If mvCancel = True Then   '' 取消
        Else
            Dim liRow As Integer
            ' Row 0 is the header, so scanning starts at 1. For example, clicking rows 2, 5, then
            ' 2 again leaves only row 5 flagged "S", so `SelectedRows` becomes {5}.
            For liRow = 1 To _grid.LastRow
                If _grid.RowData(liRow) = "S" Then
                    mSelectedRows.Add(liRow)
                End If
            Next
            PickList = True
        End If

L0:
        mbMultiple = False
        Exit Function
L1:
        ErrorProc("frmSelect_PickList(1)")
        Resume Next
        Return PickList
    End Function

    ''' <summary>
    ''' Same flow as the other PickList, but first runs `psSQL` and loads its rows into the grid.
    ''' </summary>
    Public Function PickList(ByRef psSQL As String, ByVal psHead As String, Optional ByVal psTitle As String = "", Optional ByVal pbSingleButton As Boolean = False) As Boolean
        On Error GoTo L1

        Dim BRST As FitsRS
        Dim StrMsg As String = ""
        Dim i As Integer

        PickList = False
        mSelectedRows.Clear()

        mbMultiple = True

        PickCode = ""
        PickDscp = ""
        If IsNothing(_grid) Then _grid = New FitsGrid(fgList)

        _grid.FormatString = psHead
        _grid.Rows = 1
        _grid.FixedCols = 0

        BRST = goFC.Execute(psSQL, 0)
        ' No rows: shows a message and returns False through L0 without ever opening the dialog.
        If BRST Is Nothing OrElse BRST.EOF Then
            StrMsg = _T("查不到資料", "")
            frmMsg.ShowMsg(StrMsg, "", False)
            GoTo L0
        End If

        _grid.LoadRecordSet(BRST, False)

        _grid.AutoSize(0, -1)
        _grid.Row = 0


        If psTitle = "" Then
            psTitle = _T("資料選擇視窗", "")
        End If
        Me.Text = _T(psTitle, "")

        ' With OK hidden, the user can only leave through `cmdExit`, so `mvCancel` stays True and
        ' the dialog acts as a viewer.
        If pbSingleButton Then
            Me.cmdOK.Visible = False
        Else
            Me.cmdOK.Visible = True
        End If
        Me.WindowState = FormWindowState.Normal
        CCenterForm(Me)
        mvCancel = True
        DoEvents()
        Me.ShowDialog()
        If mvCancel = True Then
            GoTo L0
        End If


        For i = 1 To _grid.LastRow
            If _grid.RowData(i) = "S" Then mSelectedRows.Add(i)
        Next

        PickList = True
L0:
        mbMultiple = False
        Exit Function
L1:
        ErrorProc("frmSelect_PickList_2")
        Resume Next
        Return PickList
    End Function

#Region "PickList"

    ''' <summary>
    ''' Single-select pick over a supplied recordset. It returns True only when `cmdOK` accepted a
    ''' row, leaving that row's first two columns in `PickCode` and `PickDscp`.
    ''' </summary>
    Public Function PickRST(ByRef pRST As FitsRS, ByVal psHead As String, Optional ByVal psTitle As String = "", Optional ByVal pbSingleButton As Boolean = False, Optional ByVal piRowHeight As Integer = 0) As Boolean
        On Error GoTo L0
        PickRST = False
        PickCode = ""
        PickDscp = ""
        If IsNothing(_grid) Then _grid = New FitsGrid(fgList)
        _grid.FormatString = psHead
        _grid.Rows = 1
        _grid.FixedCols = 0
        ' A positive height sets a minimum row height; 0 keeps the grid's current setting.
        If piRowHeight > 0 Then _grid.Grid.RowHeightMin = piRowHeight
        _grid.LoadRecordSet(pRST, False)
        _grid.AutoSize(0, -1)
        _grid.Row = 0

        If psTitle = "" Then
            psTitle = _T("資料選擇視窗", "")
        End If
        Me.Text = _T(psTitle, "")

        If pbSingleButton Then
            Me.cmdOK.Visible = False
        Else
            Me.cmdOK.Visible = True
        End If
        Me.WindowState = FormWindowState.Normal
        CCenterForm(Me)
        mvCancel = True
        DoEvents()
        Me.ShowDialog()
        If mvCancel = True Then
            Exit Function
        End If

        PickRST = True
        Exit Function
L0:
        ErrorProc("frmSelect_PickRST")
        Resume Next
        Return PickRST
    End Function

#End Region


#Region "Button Part"
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo L1

        Dim liRow As Integer
        Dim vMsg As String = ""
        Dim vSQL As String = ""


        liRow = _grid.Row
        ' Only data rows 1 to LastRow are accepted; the header row 0 or an out-of-range row just
        ' shows a prompt and keeps the dialog open.
        If liRow < 1 OrElse liRow > _grid.LastRow Then
            vMsg = _T("請選擇一筆資料, 或按[取消]", "")
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo L0
        Else

            mvCancel = False

            PickCode = _grid.Item(liRow, 0)
            PickDscp = _grid.Item(liRow, 1)
            ' `_selectCol` is 0 only after ShowList or ShowSelect(list). In that case column 0
            ' becomes the key and DialogResult OK ends the modal loop. If `_selectName` is empty,
            ' the Else branch below also calls Hide.
            If _selectCol >= 0 Then
                _selectKey = _grid.Item(liRow, _selectCol)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

            ' The key is looked up by column name, so the name passed to ShowSelect must match a
            ' loaded column.
            If _selectName <> "" Then
                _selectKey = _grid.Item(liRow, _selectName)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.Hide()
            End If
        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdOK_Click")
        Resume Next

    End Sub

    ''' <summary>
    ''' Clears the outputs and hides the form without touching `mvCancel`, so Pick calls report a
    ''' cancel.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        PickCode = ""
        PickDscp = ""
        Me.Hide()
    End Sub
#End Region

    ''' <summary>
    ''' Display-only list: each string becomes one grid row through AddRow. OK is hidden and nothing
    ''' is returned.
    ''' </summary>
    Public Sub ShowList(ByVal pData As List(Of String), ByVal psFieldTiltes As String, Optional ByVal psTitle As String = "")
        Dim iMax As Integer
        Dim i As Integer

        _grid.FormatString = psFieldTiltes
        _grid.Rows = 1
        _grid.FixedCols = 0

        If psTitle = "" Then
            psTitle = _T("資料視窗", "")
        End If
        Me.Text = _T(psTitle, "")

        _selectCol = 0
        _selectName = "" '需為有效的欄名
        cmdOK.Visible = False
        cmdExit.Text = _T("離開", "")

        iMax = pData.Count - 1
        For i = 0 To iMax
            _grid.AddRow(pData(i))
        Next

        _grid.AutoSize(0, -1)
        _grid.Row = 0

        ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds rows from FitsData objects by matching each grid column's name against the object's
    ''' keys. It returns True and the chosen grid row through `piIndex` when `cmdOK` sets
    ''' DialogResult OK.
    ''' </summary>
    Public Function ShowSelect(ByRef piIndex As Integer, ByVal pData As List(Of FitsData), ByVal psFieldTiltes As String, ByVal psFieldNames As String, Optional ByVal psTitle As String = "", Optional ByVal pbReturn As Boolean = True) As Boolean
        Dim iMax As Integer
        Dim i As Integer
        Dim j As Integer
        Dim vKey As String

        _grid.FormatString = psFieldTiltes
        _grid.ColNames = psFieldNames
        _grid.Rows = 1
        _grid.FixedCols = 0

        If psTitle = "" Then
            psTitle = "資料選擇視窗"
        End If
        Me.Text = _T(psTitle, "")

        _selectCol = 0
        _selectName = "" '需為有效的欄名
        If pbReturn = False Then
            cmdOK.Visible = False
        Else
            cmdOK.Visible = True
        End If

        iMax = pData.Count - 1
        For i = 0 To iMax
            _grid.AddRow("")
            ' Columns with an empty name stay blank; the others take `pData(i).Item(name)` in the
            ' row just added.
            For j = 0 To _grid.LastCol
                vKey = _grid.ColumnName(j)
                If vKey <> "" Then
                    _grid.Item(_grid.LastRow, j) = pData(i).Item(vKey)
                End If
            Next
        Next

        _grid.AutoSize(0, -1)
        _grid.Row = 0

        If Me.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Row 0 is the header and rows are appended after it, so the first list item is row 1.
            ' For example, choosing `pData(2)` gives `piIndex` 3.
            piIndex = _grid.Row
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' OK is shown only when a return field name is given. `psKey` then receives that field's value
    ''' from the accepted row, and the result is True.
    ''' </summary>
    Public Function ShowSelect(ByRef psKey As String, ByVal pData As FitsRS, ByVal psFieldTitles As String, Optional ByVal psTitle As String = "", Optional ByVal psReturnFieldName As String = "") As Boolean
        On Error GoTo L1

        Dim vSQL As String = ""


        _grid.FormatString = psFieldTitles
        _grid.Rows = 1
        _grid.FixedCols = 0

        If psTitle = "" Then
            psTitle = "資料選擇視窗"
        End If
        Me.Text = _T(psTitle, "")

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
            Return True
        End If
        Return False
L0:
        On Error Resume Next
        Exit Function
L1:
        ErrorProc("ShowSelect")
        Resume Next

    End Function
    ''' <summary>
    ''' Runs the SQL and hands the recordset to the overload above; any exception is logged through
    ''' `WriteErr` and the result is False.
    ''' </summary>
    Public Function ShowSelect(ByRef psKey As String, ByVal psSQL As String, ByVal psFieldTiltes As String, Optional ByVal psTitle As String = "", Optional ByVal piReturnFieldName As String = "") As Boolean

        Try
            Dim orst As FitsRS

            orst = goFC.Execute(psSQL, 0)

            Return ShowSelect(psKey, orst, psFieldTiltes, psTitle, piReturnFieldName)

        Catch ex As Exception
            WriteErr(ex, "fmSelect.ShowSelect(sql)")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shows the grid exactly as previous calls left it, without reloading. It returns True only if
    ''' the dialog closes with DialogResult OK.
    ''' </summary>
    Public Function ShowForm(Optional ByVal psTitle As String = "") As Boolean
        If psTitle = "" Then
            psTitle = _T("資料瀏覽視窗", "")
        End If
        Me.Text = _T(psTitle, "")

        _selectCol = -1
        _selectName = ""
        If Me.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Initializes a new instance of the fmSelect_MPO class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _grid = New FitsGrid(fgList)
    End Sub

    Private Sub fmSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub fgList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgList.Click
        On Error GoTo L1

        Dim liRow As Integer
        Dim vMsg As String = ""
        Dim vSQL, vFlg As String

        ' In single-select mode a click does nothing; the choice is left to the OK button or
        ' double-click.
        If Not mbMultiple Then  '' 非選多筆
            Exit Sub   '' 單筆交由dblclick執行
        End If

        liRow = _grid.Row
        If liRow < 1 OrElse liRow > _grid.LastRow Then
            GoTo L0
        End If

        ' RowData holds the selection flag: "S" means selected (PowderBlue) and "" means
        ' unselected (pale yellow). Each click flips the flag and the colour together.
        vFlg = _grid.RowData(liRow)
        If vFlg = "S" Then   ''已選過
            _grid.SetRowBackColor(liRow, Color.FromArgb(255, 255, 192))
            vFlg = ""
        Else
            _grid.SetRowBackColor(liRow, Color.PowderBlue)
            vFlg = "S"
        End If
        _grid.RowData(liRow) = vFlg

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("frmSelect.fgList_Click")
        Resume Next

    End Sub

    Private Sub fgList_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgList.DoubleClick
        On Error GoTo L1

        Dim liRow As Integer
        Dim vMsg As String = ""
        Dim orst As FitsRS
        Dim vTitle, vNum As String

        ' Reads the row directly from `fgList`; row 0 is the header, so it is rejected.
        liRow = fgList.Row
        If liRow <= 0 Then
            vMsg = "請選擇一筆資料, 或按[取消]"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo L0
        End If

        ' Column 0 is taken as the order number whose detail lines are listed.
        vNum = fgList(fgList.Row, 0)
        If vNum = "" Then
            vMsg = "訂單號不可為空白"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo L0
        End If


        vSQL = "Select ItemName , Qty , Amt , remark  from PO_I "
        ' `QuotStr` turns the order number into the SQL literal; the lines come back in ListNo
        ' order.
        vSQL = vSQL & " Where OrderNo = " & QuotStr(vNum, False)
        vSQL = vSQL & " Order by ListNo "

        orst = goFC.Execute(vSQL, 0)
        If orst.EOF Then
            vMsg = _T("找不到訂單明細,訂單號:", "") & vNum
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo L0
        End If

        vTitle = _T("品名|數量|金額|備註", "")


        ' Shows the details in the separate `frmSelect` form with a single button, so it is
        ' view-only and its result only decides the jump to L0.
        If Not frmSelect.PickRST(orst, vTitle, _T("訂單號:", "") & vNum, True, 0) Then GoTo L0

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fgList_DoubleClick")
        Resume Next
    End Sub
End Class
