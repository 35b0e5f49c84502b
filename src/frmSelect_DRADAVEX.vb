' A modal picker dialog that fills a FitsGrid wrapper around fgList from a FitsRS recordset, from
' SQL run through FitsDB.goFC.Execute, from a list of strings or from a list of FitsData, then
' shows it with ShowDialog and reports the user's choice. Single-pick callers read PickCode and
' PickDscp, which are columns 0 and 1 of the clicked row, or the key cmdOK_Click copies into
' _selectKey. PickList callers read SelectedRows, which is built from rows that fgList_Click
' toggled to "S" in RowData while mbMultiple was True. mvCancel is set True before each PickList
' or PickRST dialog, and only cmdOK_Click clears it. The one grid instance is reused across calls,
' so each loader resets FormatString and Rows before it fills the grid.
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports ADODB

Public Class frmSelect
    ''' <summary>
    ''' Created in New. PickList and PickRST also recreate it if it is Nothing; the other loaders
    ''' assume it exists.
    ''' </summary>
    Private _grid As FitsGrid = Nothing
    Private _selectKey As String = ""
    ''' <summary>
    ''' Index of the column whose value cmdOK_Click copies into _selectKey; -1 turns this path off.
    ''' </summary>
    Private _selectCol As Integer = -1
    ''' <summary>
    ''' Column name used the same way as _selectCol. When it is non-empty, OK closes the dialog
    ''' through DialogResult; when it is empty, cmdOK_Click hides the form instead.
    ''' </summary>
    Private _selectName As String = ""
    Public PickCode
    Public PickDscp
    ''' <summary>
    ''' Left True when the dialog closes by any way other than a valid OK click, which PickList and
    ''' PickRST treat as a cancel.
    ''' </summary>
    Private mvCancel

    ''' <summary>
    ''' Grid row numbers, where row 0 is the header. The list is cleared at the start of each
    ''' PickList call.
    ''' </summary>
    Dim mSelectedRows As New List(Of Integer)
    ''' <summary>
    ''' True only while a PickList call is running; fgList_Click ignores clicks otherwise.
    ''' </summary>
    Private mbMultiple As Boolean = False

    Public ReadOnly Property SelectedRows() As List(Of Integer)
        Get
            Return mSelectedRows
        End Get
    End Property

    ''' <summary>
    ''' Reads straight from the grid, so callers can still read cells after the dialog is hidden.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal piRow As Integer, ByVal piCol As Integer) As String
        Get
            Return _grid.Item(piRow, piCol)
        End Get
    End Property
    ''' <summary>
    ''' View-only: both selectors are cleared and cmdOK is hidden. The result is True when at least
    ''' one data row was loaded (Rows &gt; 1), however the dialog is closed. A given title is also
    ''' shown in txtInfo.
    ''' </summary>
    Public Function ShowRST(ByVal pData As FitsRS, ByVal psFieldTitles As String, Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo L1
        Dim lsName As String = ""
        Dim lsMsg As String = ""
        _grid.FormatString = psFieldTitles
        _grid.Rows = 1
        _grid.FixedCols = 0

        If psTitle = "" Then
            psTitle = "資料選擇視窗"
        Else
            txtInfo.Text = psTitle
            txtInfo.Visible = True
        End If
        Me.Text = _T(psTitle, "")
        _selectCol = -1 ' 強迫回傳
        _selectName = "" ' 強迫回傳

        cmdOK.Visible = False
        _grid.LoadRecordSet(pData, False)
        _grid.AutoSize(0, -1)
        _grid.Row = 0
        If Me.ShowDialog = Windows.Forms.DialogResult.OK Then
        End If
        If _grid.Rows > 1 Then
            Return True
        Else
            Return False
        End If
L0:
        On Error Resume Next
        Exit Function
' On error, ErrorProc logs the fault and control jumps to L0, which exits with the default False.
L1:
        ErrorProc("ShowSelect")
        GoTo L0
        Resume Next

    End Function


    ''' <summary>
    ''' Reuses whatever rows are already in the grid and does not reload them. Unlike the SQL
    ''' overload, it leaves cmdOK visibility as it was.
    ''' </summary>
    Public Function PickList(Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo L1
        Dim Rtn As Boolean = False
        Dim lsMsg As String = ""

        mSelectedRows.Clear()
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

        ' Starting at True means that closing through cmdExit or the window counts as a cancel.
        mvCancel = True
        DoEvents()

        '表示由開窗點選
        Me.ShowDialog()

        If mvCancel = True Then
            '點取消離開
        Else
            ' 取得已標記選取的列號
            For intJ As Integer = 1 To _grid.LastRow
                If _grid.RowData(intJ) = "S" Then
                    mSelectedRows.Add(intJ) ' 把標記的列號加入到 SelectedRows 參考中
                End If
            Next intJ

            Rtn = True

        End If

' Both the normal path and the error path pass through here, so mbMultiple is always reset.
L0:

        mbMultiple = False
        Return Rtn

L1:
        ErrorProc("frmSelect_DRADAVEX_PickList(1)")
        GoTo L0
        Resume Next

        Return Rtn
    End Function
    ''' <summary>
    ''' Runs psSQL. An empty or Nothing result shows a message and returns False without opening the
    ''' dialog.
    ''' </summary>
    Public Function PickList(ByRef psSQL As String, ByVal psHead As String, Optional ByVal psTitle As String = "", Optional ByVal pbSingleButton As Boolean = False) As Boolean
        On Error GoTo L1
        Dim Rtn As Boolean = False
        Dim rst As FitsRS
        Dim lsMsg As String = ""

        mSelectedRows.Clear()
        mbMultiple = True

        PickCode = ""
        PickDscp = ""

        If IsNothing(_grid) Then _grid = New FitsGrid(fgList)
        _grid.FormatString = psHead
        _grid.Rows = 1
        _grid.FixedCols = 0

        rst = FitsDB.goFC.Execute(psSQL, 0)
        If rst Is Nothing OrElse rst.EOF Then
            lsMsg = _T("查不到資料", "")
            frmMsg.ShowMsg(lsMsg, "", False)
        Else
            _grid.LoadRecordSet(rst, False)
            _grid.AutoSize(0, -1)
            _grid.Row = 0

            If psTitle = "" Then
                psTitle = _T("資料選擇視窗", "")
            End If
            Me.Text = _T(psTitle, "")

            ' With cmdOK hidden, no shown handler clears mvCancel, so the call returns False.
            If pbSingleButton Then
                cmdOK.Visible = False
            Else
                cmdOK.Visible = True
            End If

            Me.WindowState = FormWindowState.Normal
            CCenterForm(Me)

            mvCancel = True
            DoEvents()

            '表示由開窗點選
            Me.ShowDialog()

            If mvCancel = True Then
                '點取消離開
            Else
                ' 取得已標記選取的列號
                For intJ As Integer = 1 To _grid.LastRow
                    If _grid.RowData(intJ) = "S" Then
                        mSelectedRows.Add(intJ) ' 把標記的列號加入到 SelectedRows 參考中
                    End If
                Next intJ

                Rtn = True

            End If


        End If

L0:

        mbMultiple = False
        Return Rtn

L1:
        ErrorProc("frmSelect_DRADAVEX_PickList_2")
        GoTo L0
        Resume Next

        Return Rtn
    End Function

    ''' <summary>
    ''' Single pick with no multi-select marking. True means OK was pressed on a data row, and the
    ''' caller then reads PickCode and PickDscp.
    ''' </summary>
    Public Function PickRST(ByRef pRST As FitsRS, ByVal psHead As String, Optional ByVal psTitle As String = "", Optional ByVal pbSingleButton As Boolean = False, Optional ByVal piRowHeight As Integer = 0) As Boolean
        On Error GoTo L0
        Dim Rtn As Boolean = False

        PickCode = ""
        PickDscp = ""

        If IsNothing(_grid) Then _grid = New FitsGrid(fgList)
        _grid.FormatString = psHead
        _grid.Rows = 1
        _grid.FixedCols = 0

        ' Sets a minimum row height only when a positive height is passed; otherwise the grid
        ' keeps its current value.
        If piRowHeight > 0 Then
            _grid.Grid.RowHeightMin = piRowHeight
        End If

        _grid.LoadRecordSet(pRST, False)
        _grid.AutoSize(0, -1)
        _grid.Row = 0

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
        CCenterForm(Me)

        mvCancel = True
        DoEvents()

        '表示由開窗點選
        Me.ShowDialog()

        If mvCancel = True Then
            Return Rtn '點取消離開
        End If

        Rtn = True
        Return Rtn

' The error handler logs the fault and returns False directly.
L0:
        ErrorProc("frmSelect_DRADAVEX_PickRST")
        Return Rtn
        Resume Next

        Return Rtn
    End Function
    ''' <summary>
    ''' Accepts only data rows 1..LastRow. The loaders set Row to 0 (the header), so the user must
    ''' click a row first.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo L1
        Dim lRow As Integer
        Dim lsMsg As String = ""
        Dim LsName As String = ""
        lRow = _grid.Row
        If lRow < 1 OrElse lRow > _grid.LastRow Then
            lsMsg = _T("請選擇一筆資料, 或按[取消]", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        mvCancel = False
        PickCode = _grid.Item(lRow, 0)
        PickDscp = _grid.Item(lRow, 1)
        ' Setting DialogResult to OK ends ShowDialog. For example, ShowSelect over a list sets
        ' _selectCol to 0 and _selectName to "", so this branch sets OK and the Else branch below
        ' also hides the form.
        If _selectCol >= 0 Then
            _selectKey = _grid.Item(lRow, _selectCol)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        ' This is the named-column path used by the recordset ShowSelect. The key is read from the
        ' column whose name matches psReturnFieldName.
        If _selectName <> "" Then
            _selectKey = _grid.Item(lRow, _selectName)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.Hide()
        End If

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("cmdOK_Click")
        GoTo L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Does not touch mvCancel, so PickList and PickRST still see the True they set before the
    ''' dialog.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        PickCode = ""
        PickDscp = ""
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each string becomes one row through AddRow. cmdOK is hidden and the exit button is
    ''' relabelled, so the dialog is display-only.
    ''' </summary>
    Public Sub ShowList(ByVal pData As List(Of String), ByVal psFieldTiltes As String, Optional ByVal psTitle As String = "")
        _grid.FormatString = psFieldTiltes
        _grid.Rows = 1
        _grid.FixedCols = 0
        MsgBox("cols:" & _grid.Cols)

        If psTitle = "" Then
            psTitle = _T("資料視窗", "")
        End If
        MyBase.Text = _T(psTitle, "")
        _selectCol = 0
        _selectName = ""
        cmdOK.Visible = False
        cmdExit.Text = _T("離開", "")

        For i As Integer = 0 To pData.Count - 1
            _grid.AddRow(pData(i))
        Next

        _grid.AutoSize(0, -1)
        _grid.Row = 0

        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' ColNames maps grid columns to FitsData field names; a column with an empty name stays blank.
    ''' piIndex receives the grid row, so grid row r holds pData(r - 1). For example, picking the
    ''' third data row gives piIndex 3, which is pData(2).
    ''' </summary>
    Public Function ShowSelect(ByRef piIndex As Integer, ByVal pData As List(Of FitsData), ByVal psFieldTiltes As String, ByVal psFieldNames As String, Optional ByVal psTitle As String = "", Optional ByVal pbReturn As Boolean = True) As Boolean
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
        If pbReturn = False Then
            cmdOK.Visible = False
        Else
            cmdOK.Visible = True
        End If

        For intI As Integer = 0 To pData.Count - 1
            _grid.AddRow("")
            For intJ As Integer = 0 To _grid.LastCol
                Dim Colname As String = _grid.ColumnName(intJ) ' 若是內定的欄位，ColumnName = ""
                If Colname <> "" Then
                    _grid.Item(_grid.LastRow, intJ) = pData(intI).Item(Colname)
                End If
            Next
        Next

        _grid.AutoSize(0, -1)
        _grid.Row = 0

        If Me.ShowDialog = Windows.Forms.DialogResult.OK Then
            piIndex = _grid.Row
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' psKey receives the value of the psReturnFieldName column in the picked row. When that name
    ''' is empty, cmdOK is hidden and no OK result is produced here, so the call returns False.
    ''' </summary>
    Public Function ShowSelect(ByRef psKey As String, ByVal pData As FitsRS, ByVal psFieldTitles As String, Optional ByVal psTitle As String = "", Optional ByVal psReturnFieldName As String = "") As Boolean
        On Error GoTo L1
        Dim lsName As String = ""
        Dim lsMsg As String = ""
        _grid.FormatString = psFieldTitles
        _grid.Rows = 1
        _grid.FixedCols = 0

        If psTitle = "" Then
            psTitle = "資料選擇視窗"
        End If
        Me.Text = _T(psTitle, "")
        _selectCol = -1 ' 強迫回傳
        _selectName = psReturnFieldName ' 強迫回傳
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
        Else
            Return False
        End If
L0:
        On Error Resume Next
        Exit Function
L1:
        ErrorProc("ShowSelect")
        GoTo L0
        Resume Next
    End Function

    ''' <summary>
    ''' Runs the query and passes the recordset to the overload above. Any exception is logged
    ''' through WriteErr and gives False.
    ''' </summary>
    Public Function ShowSelect(ByRef psKey As String, ByVal psSQL As String, ByVal psFieldTiltes As String, Optional ByVal psTitle As String = "", Optional ByVal piReturnFieldName As String = "") As Boolean
        Try

            Dim Rs As FitsRS = FitsDB.goFC.Execute(psSQL, 0)
            Return ShowSelect(psKey, Rs, psFieldTiltes, psTitle, piReturnFieldName)


        Catch ex As Exception
            WriteErr(ex, "fmSelect.ShowSelect(sql)")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Shows the grid's current contents with both selectors cleared, so cmdOK_Click never sets
    ''' DialogResult to OK here.
    ''' </summary>
    Public Function ShowForm(Optional ByVal psTitle As String = "") As Boolean

        If psTitle = "" Then
            psTitle = _T("資料瀏覽視窗", "")
        End If
        MyBase.Text = _T(psTitle, "")
        _selectCol = -1 ' 強迫回傳
        _selectName = "" ' 強迫回傳
        If Me.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub fmSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Toggles a data row between marked ("S", PowderBlue) and unmarked ("", light yellow) on each
    ''' click. The toggle works only during PickList.
    ''' </summary>
    Private Sub fgList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgList.Click
        On Error GoTo L1
        If mbMultiple = False Then Exit Sub

        Dim lRow As Integer = _grid.Row
        If lRow >= 1 AndAlso lRow <= _grid.LastRow Then
            ' 取得選取的列標示
            Dim lsData As String = _grid.RowData(lRow)

            ' A second click on a marked row restores the light yellow colour and clears the mark,
            ' so a row is selected only after an odd number of clicks.
            If lsData = "S" Then '滑鼠再點選清除歸透明色
                _grid.SetRowBackColor(lRow, Color.FromArgb(255, 255, 192))
                lsData = ""
            Else                  '讓選到的那列顯示顏色, 作為操作依據
                _grid.SetRowBackColor(lRow, Color.PowderBlue)
                lsData = "S"
            End If
            _grid.RowData(lRow) = lsData   ' 標記成已選, 或 取消標記
        End If

L0:
        On Error Resume Next
        Exit Sub


L1:
        ErrorProc("frmSelect_DRADAVEX.fgList_Click")
        GoTo L0
        Resume Next
    End Sub
    ''' <summary>
    ''' The grid wrapper can be built only after InitializeComponent, because fgList does not exist
    ''' before that call.
    ''' </summary>
    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定項。
        _grid = New FitsGrid(fgList)
    End Sub

End Class
