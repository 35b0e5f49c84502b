' Stand-in for ComponentOne's C1FlexGridClassic grid control (not available here): a small
' owner-drawn grid written from the way the program's forms use it. It keeps rows and columns
' (counts include the fixed header rows/columns), cell values, RowData, per-cell colours and
' alignment, hidden rows/columns and widths; draws them with scroll bars; keeps the cursor
' (Row/Col), the selection (free, by row, by column or list-box) and raises the events the
' forms handle; edits cells in place (BeforeEdit / ValidateEdit with EditText); sorts on a
' header click when ExplorerBar allows it; loads and saves comma- or tab-separated text.
' Look properties the designers set are honoured where plain (colours, fonts, ExtendLastCol,
' RowHeightMin, ScrollBars) and otherwise kept.

Imports System.ComponentModel
Imports System.IO
Imports System.Text

Namespace C1.Win.C1FlexGrid.Classic

    Public Class C1FlexGridClassic
        Inherits Control
        Implements ISupportInitialize

        Private Const DefaultColWidth As Integer = 64
        Private Const CellPad As Integer = 3
        Private Const NoAlign As Integer = -1

        Private Class CellStyle
            Public BackColor As Color = Color.Empty
            Public ForeColor As Color = Color.Empty
            Public Align As Object
        End Class

        Private Class RowInfo
            Public Values As Object()
            Public Styles As Dictionary(Of Integer, CellStyle)
            Public Hidden As Boolean
            Public Data As Object
            Public Selected As Boolean
            Public Merge As Boolean
        End Class

        Private Class ColInfo
            Public Width As Integer = -1
            Public Hidden As Boolean
            Public Align As Integer = NoAlign
            Public FixedAlign As Integer = NoAlign
            Public DataType As Type
            Public Key As String = ""
        End Class

        ''' <summary>The editor shown over a cell; it keeps Enter, Tab and Esc for the grid.</summary>
        Private Class CellEditor
            Inherits TextBox

            Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
                Select Case keyData And Keys.KeyCode
                    Case Keys.Enter, Keys.Escape, Keys.Tab, Keys.Up, Keys.Down
                        Return True
                End Select
                Return MyBase.IsInputKey(keyData)
            End Function
        End Class

        Private ReadOnly mRows As New List(Of RowInfo)
        Private ReadOnly mCols As New List(Of ColInfo)
        Private mFixedRows As Integer = 1
        Private mFixedCols As Integer = 1

        Private mRow As Integer = -1
        Private mCol As Integer = -1
        Private mRowSel As Integer = -1
        Private mColSel As Integer = -1

        Private mTopPos As Integer
        Private mScrollX As Integer

        Private mSelectionMode As SelModeSettings = SelModeSettings.flexSelectionFree
        Private mExplorerBar As ExplorerBarSettings = ExplorerBarSettings.None
        Private mEditable As EditableSettings = EditableSettings.flexEDNone
        Private mTabBehavior As TabBehaviorSettings
        Private mAutoSearch As AutoSearchEnum
        Private mHighLight As HighLightEnum = HighLightEnum.Always
        Private mFocusRect As FocusRectEnum = CType(1, FocusRectEnum)
        Private mVisualStyle As Global.C1.Win.C1FlexGrid.VisualStyle
        Private mScrollBars As System.Windows.Forms.ScrollBars = System.Windows.Forms.ScrollBars.Both

        Private mColumnInfo As String = ""
        Private mStyleInfo As String = ""
        Private mExtendLastCol As Boolean
        Private mRowHeightMin As Integer
        Private mMergeCells As Integer
        Private mAutoGenerateColumns As Boolean = True

        Private mBackColorAlternate As Color = Color.Empty
        Private mBackColorFixed As Color = SystemColors.Control
        Private mBackColorSel As Color = SystemColors.Highlight
        Private mForeColorSel As Color = SystemColors.HighlightText
        Private mBackColorBkg As Color = SystemColors.AppWorkspace
        Private mGridColor As Color = Color.FromArgb(210, 210, 210)
        Private mGridColorFixed As Color = SystemColors.ControlDark
        Private mTreeColor As Color = Color.DarkGray
        Private mNodeClosedPicture As Image
        Private mNodeOpenPicture As Image
        Private mOutlineCol As Integer = -1

        Private mSortCol As Integer = -1
        Private mSortAscending As Boolean = True

        Private ReadOnly mVBar As New VScrollBar
        Private ReadOnly mHBar As New HScrollBar
        Private mUpdatingBars As Boolean

        Private mEditor As CellEditor
        Private mEditing As Boolean
        Private mEditRow As Integer
        Private mEditCol As Integer
        Private mEditText As String = ""

        Private mInit As Boolean
        Private mDragging As Boolean
        Private mSearchText As String = ""
        Private mSearchTime As DateTime

        ' Layout worked out by CalcLayout.
        Private mViewW As Integer
        Private mViewH As Integer
        Private mFixedH As Integer
        Private mFixedW As Integer
        Private mScrollRows As New List(Of Integer)
        Private mRowsPerPage As Integer = 1

        Public Event RowColChange As EventHandler
        Public Event AfterRowColChange As EventHandler(Of RangeEventArgs)
        Public Event BeforeEdit As EventHandler(Of RowColEventArgs)
        Public Event ValidateEdit As EventHandler(Of ValidateEditEventArgs)
        ''' <summary>
        ''' Nothing in this stub raises AfterAddRow. The library raises it after the user adds a row
        ''' through the grid's new-row line.
        ''' </summary>
        Public Event AfterAddRow As EventHandler(Of RowColEventArgs)
        Public Event AfterSort As EventHandler(Of SortColEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                     ControlStyles.Selectable, True)
            MyBase.BackColor = SystemColors.Window
            MyBase.ForeColor = SystemColors.WindowText
            mVBar.Visible = False
            mHBar.Visible = False
            mVBar.TabStop = False
            mHBar.TabStop = False
            AddHandler mVBar.ValueChanged, AddressOf VBar_ValueChanged
            AddHandler mHBar.ValueChanged, AddressOf HBar_ValueChanged
            Controls.Add(mVBar)
            Controls.Add(mHBar)
            SetRowCount(1)
            SetColCount(2)
        End Sub

#Region "ISupportInitialize"
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInit = False
            Invalidate()
        End Sub
#End Region

#Region "Rows and columns"
        Private Function NewRow() As RowInfo
            Dim r As New RowInfo
            ReDim r.Values(mCols.Count - 1)
            Return r
        End Function

        Private Sub SetRowCount(ByVal value As Integer)
            If value < 0 Then value = 0
            If mRows.Count > value Then mRows.RemoveRange(value, mRows.Count - value)
            Do While mRows.Count < value
                mRows.Add(NewRow())
            Loop
            If mFixedRows > value Then mFixedRows = value
        End Sub

        Private Sub SetColCount(ByVal value As Integer)
            If value < 0 Then value = 0
            If mCols.Count > value Then mCols.RemoveRange(value, mCols.Count - value)
            Do While mCols.Count < value
                mCols.Add(New ColInfo)
            Loop
            For Each r As RowInfo In mRows
                ReDim Preserve r.Values(value - 1)
                If r.Styles IsNot Nothing Then
                    For Each k As Integer In New List(Of Integer)(r.Styles.Keys)
                        If k >= value Then r.Styles.Remove(k)
                    Next
                End If
            Next
            If mFixedCols > value Then mFixedCols = value
        End Sub

        ''' <summary>Number of rows, the fixed rows included.</summary>
        Public Property Rows As Integer
            Get
                Return mRows.Count
            End Get
            Set(ByVal value As Integer)
                EndEditing(True)
                SetRowCount(value)
                CursorStillValid()
                Invalidate()
            End Set
        End Property

        ''' <summary>Number of columns, the fixed columns included.</summary>
        Public Property Cols As Integer
            Get
                Return mCols.Count
            End Get
            Set(ByVal value As Integer)
                EndEditing(True)
                SetColCount(value)
                CursorStillValid()
                Invalidate()
            End Set
        End Property

        Public Property FixedRows As Integer
            Get
                Return mFixedRows
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                If value > mRows.Count Then SetRowCount(value)
                mFixedRows = value
                Invalidate()
            End Set
        End Property

        Public Property FixedCols As Integer
            Get
                Return mFixedCols
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                If value > mCols.Count Then SetColCount(value)
                mFixedCols = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The designer's column description. Its first two numbers are the column count
        ''' and the number of fixed columns; the rest is kept.</summary>
        Public Property ColumnInfo As String
            Get
                Return mColumnInfo
            End Get
            Set(ByVal value As String)
                mColumnInfo = If(value, "")
                Dim parts() As String = mColumnInfo.Split(","c)
                Dim n As Integer
                If parts.Length > 0 AndAlso Integer.TryParse(parts(0).Trim(), n) AndAlso n >= 0 Then
                    SetColCount(n)
                End If
                If parts.Length > 1 AndAlso Integer.TryParse(parts(1).Trim(), n) AndAlso n >= 0 AndAlso n <= mCols.Count Then
                    mFixedCols = n
                End If
                CursorStillValid()
                Invalidate()
            End Set
        End Property

        Private Sub CheckRow(ByVal row As Integer)
            If row < 0 OrElse row >= mRows.Count Then Throw New IndexOutOfRangeException("Row " & row & " is out of range.")
        End Sub

        Private Sub CheckCol(ByVal col As Integer)
            If col < 0 OrElse col >= mCols.Count Then Throw New IndexOutOfRangeException("Col " & col & " is out of range.")
        End Sub

        ''' <summary>Adds a row whose cells are the tab-separated parts of item, at the end or
        ''' before row index.</summary>
        Public Sub AddItem(ByVal item As String, Optional ByVal index As Integer = -1)
            EndEditing(True)
            Dim r As RowInfo = NewRow()
            Dim parts() As String = If(item, "").Split(ControlChars.Tab)
            For c As Integer = 0 To Math.Min(parts.Length, mCols.Count) - 1
                r.Values(c) = ToCellValue(parts(c), c)
            Next
            If index < 0 OrElse index >= mRows.Count Then
                mRows.Add(r)
            Else
                mRows.Insert(index, r)
            End If
            Invalidate()
        End Sub

        Public Sub RemoveItem(ByVal row As Integer)
            EndEditing(True)
            CheckRow(row)
            mRows.RemoveAt(row)
            If mFixedRows > mRows.Count Then mFixedRows = mRows.Count
            CursorStillValid()
            Invalidate()
        End Sub

        ''' <summary>Stores value as the cell keeps it: empty text for nothing, converted to the
        ''' column's data type where it converts.</summary>
        Private Function ToCellValue(ByVal value As Object, ByVal col As Integer) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            Dim t As Type = mCols(col).DataType
            If t IsNot Nothing AndAlso t IsNot GetType(Object) AndAlso Not t.IsInstanceOfType(value) Then
                If TypeOf value Is String AndAlso CStr(value) = "" Then Return ""
                Try
                    Return Convert.ChangeType(value, t)
                Catch
                    Return value
                End Try
            End If
            Return value
        End Function

        Private Function CellText(ByVal row As Integer, ByVal col As Integer) As String
            Dim v As Object = mRows(row).Values(col)
            If v Is Nothing Then Return ""
            Return v.ToString()
        End Function

        ''' <summary>The cell value.</summary>
        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                CheckRow(row) : CheckCol(col)
                Dim v As Object = mRows(row).Values(col)
                If v Is Nothing Then Return ""
                Return v
            End Get
            Set(ByVal value As Object)
                CheckRow(row) : CheckCol(col)
                mRows(row).Values(col) = ToCellValue(value, col)
                Invalidate()
            End Set
        End Property

        ''' <summary>The cell value in the column whose key is colKey (see ColIndex).</summary>
        Default Public Property Item(ByVal row As Integer, ByVal colKey As String) As Object
            Get
                Return Item(row, ColIndex(colKey))
            End Get
            Set(ByVal value As Object)
                Item(row, ColIndex(colKey)) = value
            End Set
        End Property

        ''' <summary>The key that names column col ("" when none).</summary>
        Public Property ColKey(ByVal col As Integer) As String
            Get
                CheckCol(col)
                Return mCols(col).Key
            End Get
            Set(ByVal value As String)
                CheckCol(col)
                mCols(col).Key = value & ""
            End Set
        End Property

        ''' <summary>The column whose key is key, ignoring case; -1 when none is.</summary>
        Public Function ColIndex(ByVal key As String) As Integer
            Return mCols.FindIndex(Function(c) String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The cell text.</summary>
        Public Property TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Get
                CheckRow(row) : CheckCol(col)
                Return CellText(row, col)
            End Get
            Set(ByVal value As String)
                Item(row, col) = value
            End Set
        End Property

        Public Property RowData(ByVal row As Integer) As Object
            Get
                CheckRow(row)
                Return mRows(row).Data
            End Get
            Set(ByVal value As Object)
                CheckRow(row)
                mRows(row).Data = value
            End Set
        End Property

        Public Property ColWidth(ByVal col As Integer) As Integer
            Get
                CheckCol(col)
                Return If(mCols(col).Width < 0, DefaultColWidth, mCols(col).Width)
            End Get
            Set(ByVal value As Integer)
                CheckCol(col)
                mCols(col).Width = Math.Max(0, value)
                Invalidate()
            End Set
        End Property

        Public Property ColHidden(ByVal col As Integer) As Boolean
            Get
                CheckCol(col)
                Return mCols(col).Hidden
            End Get
            Set(ByVal value As Boolean)
                CheckCol(col)
                mCols(col).Hidden = value
                Invalidate()
            End Set
        End Property

        Public Property RowHidden(ByVal row As Integer) As Boolean
            Get
                CheckRow(row)
                Return mRows(row).Hidden
            End Get
            Set(ByVal value As Boolean)
                CheckRow(row)
                mRows(row).Hidden = value
                Invalidate()
            End Set
        End Property

        Public Property ColAlignment(ByVal col As Integer) As AlignmentSettings
            Get
                CheckCol(col)
                Return CType(mCols(col).Align, AlignmentSettings)
            End Get
            Set(ByVal value As AlignmentSettings)
                CheckCol(col)
                mCols(col).Align = CInt(value)
                Invalidate()
            End Set
        End Property

        ''' <summary>Alignment of the column's fixed (header) cells.</summary>
        Public Property FixedAlignment(ByVal col As Integer) As AlignmentSettings
            Get
                CheckCol(col)
                Return CType(mCols(col).FixedAlign, AlignmentSettings)
            End Get
            Set(ByVal value As AlignmentSettings)
                CheckCol(col)
                mCols(col).FixedAlign = CInt(value)
                Invalidate()
            End Set
        End Property

        ''' <summary>The type the column's values are kept as; existing values are converted.</summary>
        Public Property ColDataType(ByVal col As Integer) As Type
            Get
                CheckCol(col)
                Return If(mCols(col).DataType, GetType(Object))
            End Get
            Set(ByVal value As Type)
                CheckCol(col)
                mCols(col).DataType = value
                For r As Integer = mFixedRows To mRows.Count - 1
                    mRows(r).Values(col) = ToCellValue(mRows(r).Values(col), col)
                Next
                Invalidate()
            End Set
        End Property

        ''' <summary>Merging of equal neighbouring cells, for the rows marked with MergeRow
        ''' (0 = off).</summary>
        Public Property MergeCells As Integer
            Get
                Return mMergeCells
            End Get
            Set(ByVal value As Integer)
                mMergeCells = value
                Invalidate()
            End Set
        End Property

        Public Property MergeRow(ByVal row As Integer) As Boolean
            Get
                CheckRow(row)
                Return mRows(row).Merge
            End Get
            Set(ByVal value As Boolean)
                CheckRow(row)
                mRows(row).Merge = value
                Invalidate()
            End Set
        End Property
#End Region

#Region "Cell properties"
        Private Function CellStyleAt(ByVal row As Integer, ByVal col As Integer, ByVal create As Boolean) As CellStyle
            Dim r As RowInfo = mRows(row)
            Dim s As CellStyle = Nothing
            If r.Styles IsNot Nothing AndAlso r.Styles.TryGetValue(col, s) Then Return s
            If Not create Then Return Nothing
            If r.Styles Is Nothing Then r.Styles = New Dictionary(Of Integer, CellStyle)
            s = New CellStyle
            r.Styles(col) = s
            Return s
        End Function

        ''' <summary>A property of a cell, or of the block r1,c1 to r2,c2. Reading gives the first
        ''' cell's value, except text: a block's text reads as its rows joined by CR and its
        ''' cells by Tab, and such text written to a block fills it cell by cell. Other values
        ''' written to a block go into every cell.</summary>
        Public Property Cell(ByVal setting As CellPropertySettings, ByVal row1 As Integer, ByVal col1 As Integer,
                             Optional ByVal row2 As Integer = -1, Optional ByVal col2 As Integer = -1) As Object
            Get
                If row2 < 0 Then row2 = row1
                If col2 < 0 Then col2 = col1
                OrderRange(row1, row2) : OrderRange(col1, col2)
                CheckRow(row1) : CheckCol(col1) : CheckRow(row2) : CheckCol(col2)
                Select Case setting
                    Case CellPropertySettings.flexcpText
                        Dim sb As New StringBuilder
                        For r As Integer = row1 To row2
                            If r > row1 Then sb.Append(ControlChars.Cr)
                            For c As Integer = col1 To col2
                                If c > col1 Then sb.Append(ControlChars.Tab)
                                sb.Append(CellText(r, c))
                            Next
                        Next
                        Return sb.ToString()
                    Case CellPropertySettings.flexcpBackColor
                        Dim s As CellStyle = CellStyleAt(row1, col1, False)
                        Return If(s Is Nothing, Color.Empty, s.BackColor)
                    Case CellPropertySettings.flexcpForeColor
                        Dim s As CellStyle = CellStyleAt(row1, col1, False)
                        Return If(s Is Nothing, Color.Empty, s.ForeColor)
                    Case CellPropertySettings.flexcpAlignment
                        Dim s As CellStyle = CellStyleAt(row1, col1, False)
                        Return If(s Is Nothing, Nothing, s.Align)
                End Select
                ' Only text, back colour, fore colour and alignment are kept. Any other
                ' CellPropertySettings value, such as a bold font, a picture or a check box, reads
                ' as Nothing here, whereas the library returns what was stored.
                Return Nothing
            End Get
            Set(ByVal value As Object)
                If row2 < 0 Then row2 = row1
                If col2 < 0 Then col2 = col1
                OrderRange(row1, row2) : OrderRange(col1, col2)
                CheckRow(row1) : CheckCol(col1) : CheckRow(row2) : CheckCol(col2)
                Select Case setting
                    Case CellPropertySettings.flexcpText
                        Dim text As String = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
                        If text.IndexOf(ControlChars.Tab) >= 0 OrElse text.IndexOf(ControlChars.Cr) >= 0 OrElse text.IndexOf(ControlChars.Lf) >= 0 Then
                            Dim lines() As String = text.Replace(ControlChars.CrLf, ControlChars.Cr).Replace(ControlChars.Lf, ControlChars.Cr).Split(ControlChars.Cr)
                            For r As Integer = row1 To Math.Min(row2, row1 + lines.Length - 1)
                                Dim parts() As String = lines(r - row1).Split(ControlChars.Tab)
                                For c As Integer = col1 To Math.Min(col2, col1 + parts.Length - 1)
                                    mRows(r).Values(c) = ToCellValue(parts(c - col1), c)
                                Next
                            Next
                        Else
                            For r As Integer = row1 To row2
                                For c As Integer = col1 To col2
                                    mRows(r).Values(c) = ToCellValue(text, c)
                                Next
                            Next
                        End If
                    ' Writing a setting other than the three handled below only creates an empty
                    ' style for each cell in the block and stores nothing. The library applies
                    ' such settings to the cells.
                    Case Else
                        For r As Integer = row1 To row2
                            For c As Integer = col1 To col2
                                Dim s As CellStyle = CellStyleAt(r, c, True)
                                Select Case setting
                                    Case CellPropertySettings.flexcpBackColor
                                        s.BackColor = If(value Is Nothing, Color.Empty, CType(value, Color))
                                    Case CellPropertySettings.flexcpForeColor
                                        s.ForeColor = If(value Is Nothing, Color.Empty, CType(value, Color))
                                    Case CellPropertySettings.flexcpAlignment
                                        s.Align = If(value Is Nothing, Nothing, CObj(CInt(value)))
                                End Select
                            Next
                        Next
                End Select
                Invalidate()
            End Set
        End Property

        Private Shared Sub OrderRange(ByRef a As Integer, ByRef b As Integer)
            If b < a Then
                Dim t As Integer = a : a = b : b = t
            End If
        End Sub
#End Region

#Region "Cursor and selection"
        ''' <summary>Moves the cursor (and collapses the selection to it), raising RowColChange and
        ''' AfterRowColChange when it moved (not while the designer initialises the grid).</summary>
        Private Sub MoveCursor(ByVal row As Integer, ByVal col As Integer)
            Dim oldRange As New CellRange(mRow, mCol, mRowSel, mColSel)
            Dim moved As Boolean = (row <> mRow OrElse col <> mCol)
            mRow = row : mCol = col
            mRowSel = row : mColSel = col
            Invalidate()
            If moved AndAlso Not mInit Then
                RaiseEvent RowColChange(Me, EventArgs.Empty)
                RaiseEvent AfterRowColChange(Me, New RangeEventArgs(oldRange, New CellRange(mRow, mCol, mRowSel, mColSel)))
            End If
        End Sub

        ''' <summary>After rows or columns went away: a cursor past the end moves to the last data row, or to -1 when none is left.</summary>
        Private Sub CursorStillValid()
            Dim r As Integer = mRow, c As Integer = mCol
            If r >= mRows.Count Then r = If(mRows.Count > mFixedRows, mRows.Count - 1, -1)
            If c >= mCols.Count Then c = -1
            If mRowSel >= mRows.Count Then mRowSel = r
            If mColSel >= mCols.Count Then mColSel = c
            If r <> mRow OrElse c <> mCol Then MoveCursor(r, c)
        End Sub

        ''' <summary>Current row (-1 for none).</summary>
        Public Property Row As Integer
            Get
                Return mRow
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= mRows.Count Then Throw New IndexOutOfRangeException("Row " & value & " is out of range.")
                EndEditing(True)
                Dim c As Integer = mCol
                If c < 0 AndAlso mCols.Count > mFixedCols Then c = mFixedCols
                MoveCursor(value, c)
            End Set
        End Property

        ''' <summary>Current column.</summary>
        Public Property Col As Integer
            Get
                Return mCol
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= mCols.Count Then Throw New IndexOutOfRangeException("Col " & value & " is out of range.")
                EndEditing(True)
                MoveCursor(mRow, value)
            End Set
        End Property

        ''' <summary>The other end of the selected block; the rows from Row to RowSel are selected.</summary>
        Public Property RowSel As Integer
            Get
                Return mRowSel
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= mRows.Count Then Throw New IndexOutOfRangeException("Row " & value & " is out of range.")
                mRowSel = value
                Invalidate()
            End Set
        End Property

        Public Property SelectionMode As SelModeSettings
            Get
                Return mSelectionMode
            End Get
            Set(ByVal value As SelModeSettings)
                mSelectionMode = value
                Invalidate()
            End Set
        End Property

        Private Function InCursorRange(ByVal row As Integer) As Boolean
            If mRow < 0 Then Return False
            Dim a As Integer = mRow, b As Integer = If(mRowSel < 0, mRow, mRowSel)
            OrderRange(a, b)
            Return row >= a AndAlso row <= b
        End Function

        Private Function IsRowSelected(ByVal row As Integer) As Boolean
            If row < mFixedRows Then Return False
            If mRows(row).Selected Then Return True
            If mSelectionMode = SelModeSettings.flexSelectionListBox Then Return False
            Return InCursorRange(row)
        End Function

        Private Function IsCellSelected(ByVal row As Integer, ByVal col As Integer) As Boolean
            If row < mFixedRows OrElse col < mFixedCols Then Return False
            Select Case mSelectionMode
                Case SelModeSettings.flexSelectionListBox
                    Return mRows(row).Selected
                Case SelModeSettings.flexSelectionByRow
                    Return mRows(row).Selected OrElse InCursorRange(row)
                Case SelModeSettings.flexSelectionByColumn
                    If mCol < 0 Then Return False
                    Dim a As Integer = mCol, b As Integer = If(mColSel < 0, mCol, mColSel)
                    OrderRange(a, b)
                    Return col >= a AndAlso col <= b
                Case Else
                    If Not InCursorRange(row) OrElse mCol < 0 Then Return False
                    Dim a As Integer = mCol, b As Integer = If(mColSel < 0, mCol, mColSel)
                    OrderRange(a, b)
                    Return col >= a AndAlso col <= b
            End Select
        End Function

        ''' <summary>Whether a row is selected; in list-box mode each row is selected on its own.</summary>
        Public Property IsSelected(ByVal row As Integer) As Boolean
            Get
                CheckRow(row)
                Return IsRowSelected(row)
            End Get
            Set(ByVal value As Boolean)
                CheckRow(row)
                mRows(row).Selected = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The index-th selected row, counting from the top; -1 if there is none.</summary>
        Public ReadOnly Property SelectedRow(ByVal index As Integer) As Integer
            Get
                Dim n As Integer = 0
                For r As Integer = mFixedRows To mRows.Count - 1
                    If IsRowSelected(r) Then
                        If n = index Then Return r
                        n += 1
                    End If
                Next
                Return -1
            End Get
        End Property

        ''' <summary>First row from rowStart whose text in col equals item (or starts with it when
        ''' fullMatch is False); -1 when none.</summary>
        Public Function FindRow(ByVal item As Object, ByVal rowStart As Integer, ByVal col As Integer,
                                Optional ByVal caseSensitive As Boolean = True,
                                Optional ByVal fullMatch As Boolean = True) As Integer
            CheckCol(col)
            Dim want As String = If(item Is Nothing OrElse TypeOf item Is DBNull, "", item.ToString())
            Dim cmp As StringComparison = If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            For r As Integer = Math.Max(0, rowStart) To mRows.Count - 1
                Dim s As String = CellText(r, col)
                If fullMatch Then
                    If String.Equals(s, want, cmp) Then Return r
                Else
                    If s.StartsWith(want, cmp) Then Return r
                End If
            Next
            Return -1
        End Function
#End Region

#Region "Look"
        Public Property ExplorerBar As ExplorerBarSettings
            Get
                Return mExplorerBar
            End Get
            Set(ByVal value As ExplorerBarSettings)
                mExplorerBar = value
                Invalidate()
            End Set
        End Property

        Public Property Editable As EditableSettings
            Get
                Return mEditable
            End Get
            Set(ByVal value As EditableSettings)
                mEditable = value
                If value = EditableSettings.flexEDNone Then EndEditing(False)
            End Set
        End Property

        Public Property TabBehavior As TabBehaviorSettings
            Get
                Return mTabBehavior
            End Get
            Set(ByVal value As TabBehaviorSettings)
                mTabBehavior = value
            End Set
        End Property

        Public Property AutoSearch As AutoSearchEnum
            Get
                Return mAutoSearch
            End Get
            Set(ByVal value As AutoSearchEnum)
                mAutoSearch = value
            End Set
        End Property

        Public Property HighLight As HighLightEnum
            Get
                Return mHighLight
            End Get
            Set(ByVal value As HighLightEnum)
                ' The value is kept but painting never reads it, so DrawCell colours the selection
                ' whatever it is. In the library, Never shows no highlight and WithFocus shows it
                ' only while the grid has focus.
                mHighLight = value
                Invalidate()
            End Set
        End Property

        Public Property FocusRect As FocusRectEnum
            Get
                Return mFocusRect
            End Get
            Set(ByVal value As FocusRectEnum)
                mFocusRect = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Kept, not drawn.</summary>
        Public Property VisualStyle As Global.C1.Win.C1FlexGrid.VisualStyle
            Get
                Return mVisualStyle
            End Get
            Set(ByVal value As Global.C1.Win.C1FlexGrid.VisualStyle)
                mVisualStyle = value
            End Set
        End Property

        ''' <summary>The designer's style text; kept.</summary>
        Public Property StyleInfo As String
            Get
                Return mStyleInfo
            End Get
            Set(ByVal value As String)
                mStyleInfo = If(value, "")
            End Set
        End Property

        Public Property ScrollBars As System.Windows.Forms.ScrollBars
            Get
                Return mScrollBars
            End Get
            Set(ByVal value As System.Windows.Forms.ScrollBars)
                mScrollBars = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The last visible column stretches to the right edge.</summary>
        Public Property ExtendLastCol As Boolean
            Get
                Return mExtendLastCol
            End Get
            Set(ByVal value As Boolean)
                mExtendLastCol = value
                Invalidate()
            End Set
        End Property

        Public Property RowHeightMin As Integer
            Get
                Return mRowHeightMin
            End Get
            Set(ByVal value As Integer)
                mRowHeightMin = Math.Max(0, value)
                Invalidate()
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return Font.SizeInPoints
            End Get
            Set(ByVal value As Single)
                Font = New Font(Font.FontFamily, value, Font.Style, GraphicsUnit.Point)
            End Set
        End Property

        Public Property FontName As String
            Get
                Return Font.Name
            End Get
            Set(ByVal value As String)
                Font = New Font(value, Font.SizeInPoints, Font.Style, GraphicsUnit.Point)
            End Set
        End Property

        Public Property BackColorAlternate As Color
            Get
                Return mBackColorAlternate
            End Get
            Set(ByVal value As Color)
                mBackColorAlternate = value
                Invalidate()
            End Set
        End Property

        Public Property BackColorFixed As Color
            Get
                Return mBackColorFixed
            End Get
            Set(ByVal value As Color)
                mBackColorFixed = value
                Invalidate()
            End Set
        End Property

        Public Property BackColorSel As Color
            Get
                Return mBackColorSel
            End Get
            Set(ByVal value As Color)
                mBackColorSel = value
                Invalidate()
            End Set
        End Property

        Public Property ForeColorSel As Color
            Get
                Return mForeColorSel
            End Get
            Set(ByVal value As Color)
                mForeColorSel = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Colour of the area outside the cells.</summary>
        Public Property BackColorBkg As Color
            Get
                Return mBackColorBkg
            End Get
            Set(ByVal value As Color)
                mBackColorBkg = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Colour of the lines between fixed cells.</summary>
        Public Property GridColorFixed As Color
            Get
                Return mGridColorFixed
            End Get
            Set(ByVal value As Color)
                mGridColorFixed = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Outline-tree settings; kept (the program draws no outline).</summary>
        Public Property TreeColor As Color
            Get
                Return mTreeColor
            End Get
            Set(ByVal value As Color)
                mTreeColor = value
            End Set
        End Property

        Public Property NodeClosedPicture As Image
            Get
                Return mNodeClosedPicture
            End Get
            Set(ByVal value As Image)
                mNodeClosedPicture = value
            End Set
        End Property

        Public Property NodeOpenPicture As Image
            Get
                Return mNodeOpenPicture
            End Get
            Set(ByVal value As Image)
                mNodeOpenPicture = value
            End Set
        End Property

        Public Property OutlineCol As Integer
            Get
                Return mOutlineCol
            End Get
            Set(ByVal value As Integer)
                mOutlineCol = value
            End Set
        End Property

        ''' <summary>Kept.</summary>
        Public Property AutoGenerateColumns As Boolean
            Get
                Return mAutoGenerateColumns
            End Get
            Set(ByVal value As Boolean)
                mAutoGenerateColumns = value
            End Set
        End Property

        Private Function RowHeightPx() As Integer
            Return Math.Max(mRowHeightMin, Font.Height + 6)
        End Function

        Private Function ColPx(ByVal col As Integer) As Integer
            Dim ci As ColInfo = mCols(col)
            If ci.Hidden Then Return 0
            Return If(ci.Width < 0, DefaultColWidth, ci.Width)
        End Function

        ''' <summary>Sets the widths of columns col1 to col2 to fit their text.</summary>
        Public Shadows Sub AutoSize(ByVal col1 As Integer, Optional ByVal col2 As Integer = -1)
            If col2 < col1 Then col2 = col1
            col1 = Math.Max(0, col1)
            col2 = Math.Min(mCols.Count - 1, col2)
            For c As Integer = col1 To col2
                Dim w As Integer = 0
                For r As Integer = 0 To mRows.Count - 1
                    If mRows(r).Hidden Then Continue For
                    Dim s As String = CellText(r, c)
                    If s.Length = 0 Then Continue For
                    Dim sz As Size = TextRenderer.MeasureText(s, Font, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine)
                    If sz.Width > w Then w = sz.Width
                Next
                mCols(c).Width = w + 2 * CellPad + 4
            Next
            Invalidate()
        End Sub

        Public Sub AutoSizeCol(ByVal col As Integer)
            AutoSize(col, col)
        End Sub
#End Region

#Region "Scrolling"
        ''' <summary>Works out which scroll bars show, the visible area, and keeps the scroll
        ''' position inside its range.</summary>
        Private Sub CalcLayout()
            Dim rh As Integer = RowHeightPx()
            mFixedH = 0
            For r As Integer = 0 To mFixedRows - 1
                If Not mRows(r).Hidden Then mFixedH += rh
            Next
            mFixedW = 0
            For c As Integer = 0 To mFixedCols - 1
                mFixedW += ColPx(c)
            Next
            mScrollRows.Clear()
            For r As Integer = mFixedRows To mRows.Count - 1
                If Not mRows(r).Hidden Then mScrollRows.Add(r)
            Next
            Dim totalH As Integer = mFixedH + mScrollRows.Count * rh
            Dim totalW As Integer = 0
            For c As Integer = 0 To mCols.Count - 1
                totalW += ColPx(c)
            Next
            Dim allowV As Boolean = (mScrollBars And System.Windows.Forms.ScrollBars.Vertical) <> 0
            Dim allowH As Boolean = (mScrollBars And System.Windows.Forms.ScrollBars.Horizontal) <> 0
            Dim needV As Boolean = False, needH As Boolean = False
            Dim cw As Integer = ClientSize.Width, ch As Integer = ClientSize.Height
            For pass As Integer = 1 To 2
                mViewW = cw - If(needV, mVBar.Width, 0)
                mViewH = ch - If(needH, mHBar.Height, 0)
                needV = allowV AndAlso totalH > mViewH
                needH = allowH AndAlso totalW > mViewW
            Next
            mViewW = Math.Max(0, cw - If(needV, mVBar.Width, 0))
            mViewH = Math.Max(0, ch - If(needH, mHBar.Height, 0))
            mRowsPerPage = Math.Max(1, (mViewH - mFixedH) \ Math.Max(1, rh))
            Dim maxTop As Integer = Math.Max(0, mScrollRows.Count - mRowsPerPage)
            mTopPos = Math.Max(0, Math.Min(mTopPos, maxTop))
            Dim maxX As Integer = Math.Max(0, totalW - mViewW)
            mScrollX = Math.Max(0, Math.Min(mScrollX, maxX))

            mUpdatingBars = True
            Try
                If needV Then
                    mVBar.SetBounds(cw - mVBar.Width, 0, mVBar.Width, mViewH)
                    mVBar.Minimum = 0
                    mVBar.Maximum = Math.Max(0, mScrollRows.Count - 1)
                    mVBar.LargeChange = mRowsPerPage
                    mVBar.SmallChange = 1
                    mVBar.Value = Math.Min(mTopPos, mVBar.Maximum)
                End If
                If mVBar.Visible <> needV Then mVBar.Visible = needV
                If needH Then
                    mHBar.SetBounds(0, ch - mHBar.Height, mViewW, mHBar.Height)
                    mHBar.Minimum = 0
                    mHBar.Maximum = Math.Max(0, totalW - mFixedW - 1)
                    mHBar.LargeChange = Math.Max(1, mViewW - mFixedW)
                    mHBar.SmallChange = 16
                    mHBar.Value = Math.Min(mScrollX, mHBar.Maximum)
                End If
                If mHBar.Visible <> needH Then mHBar.Visible = needH
            Finally
                mUpdatingBars = False
            End Try
        End Sub

        Private Sub VBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mUpdatingBars Then Return
            EndEditing(True)
            mTopPos = mVBar.Value
            Invalidate()
        End Sub

        Private Sub HBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mUpdatingBars Then Return
            EndEditing(True)
            mScrollX = mHBar.Value
            Invalidate()
        End Sub

        Private Function ScrollPosOf(ByVal row As Integer) As Integer
            Dim i As Integer = mScrollRows.BinarySearch(row)
            If i < 0 Then i = Not i
            Return i
        End Function

        ''' <summary>The first non-fixed row shown at the top.</summary>
        Public Property TopRow As Integer
            Get
                CalcLayout()
                If mScrollRows.Count = 0 Then Return mFixedRows
                Return mScrollRows(Math.Min(mTopPos, mScrollRows.Count - 1))
            End Get
            Set(ByVal value As Integer)
                CalcLayout()
                mTopPos = ScrollPosOf(value)
                CalcLayout()
                Invalidate()
            End Set
        End Property

        ''' <summary>Whether the row is wholly in view.</summary>
        Public Function RowIsVisible(ByVal row As Integer) As Boolean
            CheckRow(row)
            If mRows(row).Hidden Then Return False
            If row < mFixedRows Then Return True
            CalcLayout()
            Dim p As Integer = ScrollPosOf(row)
            Return p >= mTopPos AndAlso p < mTopPos + mRowsPerPage
        End Function

        ''' <summary>Scrolls so that the cell is in view.</summary>
        Public Sub ShowCell(ByVal row As Integer, ByVal col As Integer)
            CalcLayout()
            If row >= mFixedRows AndAlso row < mRows.Count Then
                Dim p As Integer = ScrollPosOf(row)
                If p < mTopPos Then
                    mTopPos = p
                ElseIf p >= mTopPos + mRowsPerPage Then
                    mTopPos = p - mRowsPerPage + 1
                End If
            End If
            If col >= mFixedCols AndAlso col < mCols.Count Then
                Dim x As Integer = 0
                For c As Integer = mFixedCols To col - 1
                    x += ColPx(c)
                Next
                Dim w As Integer = ColPx(col)
                Dim area As Integer = mViewW - mFixedW
                If x < mScrollX Then
                    mScrollX = x
                ElseIf x + w > mScrollX + area Then
                    mScrollX = Math.Max(0, x + w - area)
                End If
            End If
            CalcLayout()
            Invalidate()
        End Sub
#End Region

#Region "Geometry"
        ''' <summary>Visible columns with their left edge and width, in view coordinates.</summary>
        Private Function VisibleCols() As List(Of Integer())
            Dim list As New List(Of Integer())
            Dim x As Integer = 0
            For c As Integer = 0 To mFixedCols - 1
                Dim w As Integer = ColPx(c)
                If w > 0 Then list.Add(New Integer() {c, x, w})
                x += w
            Next
            x = mFixedW - mScrollX
            For c As Integer = mFixedCols To mCols.Count - 1
                Dim w As Integer = ColPx(c)
                If w > 0 Then list.Add(New Integer() {c, x, w})
                x += w
            Next
            If mExtendLastCol AndAlso list.Count > 0 Then
                Dim last() As Integer = list(list.Count - 1)
                If last(1) + last(2) < mViewW Then last(2) = mViewW - last(1)
            End If
            Return list
        End Function

        ''' <summary>Visible rows with their top edge, in view coordinates.</summary>
        Private Function VisibleRows() As List(Of Integer())
            Dim rh As Integer = RowHeightPx()
            Dim list As New List(Of Integer())
            Dim y As Integer = 0
            For r As Integer = 0 To mFixedRows - 1
                If mRows(r).Hidden Then Continue For
                list.Add(New Integer() {r, y})
                y += rh
            Next
            For p As Integer = mTopPos To mScrollRows.Count - 1
                If y >= mViewH Then Exit For
                list.Add(New Integer() {mScrollRows(p), y})
                y += rh
            Next
            Return list
        End Function

        Private Function HitTest(ByVal x As Integer, ByVal y As Integer, ByRef row As Integer, ByRef col As Integer) As Boolean
            row = -1 : col = -1
            If x < 0 OrElse y < 0 OrElse x >= mViewW OrElse y >= mViewH Then Return False
            Dim rh As Integer = RowHeightPx()
            For Each vr As Integer() In VisibleRows()
                If y >= vr(1) AndAlso y < vr(1) + rh Then row = vr(0) : Exit For
            Next
            Dim inFixed As Boolean = x < mFixedW
            For Each vc As Integer() In VisibleCols()
                If (vc(0) < mFixedCols) <> inFixed Then Continue For
                If x >= vc(1) AndAlso x < vc(1) + vc(2) Then col = vc(0) : Exit For
            Next
            Return row >= 0 AndAlso col >= 0
        End Function

        Private Function CellRect(ByVal row As Integer, ByVal col As Integer) As Rectangle
            Dim rh As Integer = RowHeightPx()
            Dim y As Integer = -1
            For Each vr As Integer() In VisibleRows()
                If vr(0) = row Then y = vr(1) : Exit For
            Next
            For Each vc As Integer() In VisibleCols()
                If vc(0) = col AndAlso y >= 0 Then Return New Rectangle(vc(1), y, vc(2), rh)
            Next
            Return Rectangle.Empty
        End Function
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            CalcLayout()
            Dim g As Graphics = e.Graphics
            Using bkg As New SolidBrush(mBackColorBkg)
                g.FillRectangle(bkg, ClientRectangle)
            End Using
            Dim rows As List(Of Integer()) = VisibleRows()
            Dim cols As List(Of Integer()) = VisibleCols()
            Dim rh As Integer = RowHeightPx()
            ' Scrolling part first, then the fixed bands over it.
            DrawBlock(g, rows, cols, rh, False, False, New Rectangle(mFixedW, mFixedH, mViewW - mFixedW, mViewH - mFixedH))
            DrawBlock(g, rows, cols, rh, False, True, New Rectangle(0, mFixedH, mFixedW, mViewH - mFixedH))
            DrawBlock(g, rows, cols, rh, True, False, New Rectangle(mFixedW, 0, mViewW - mFixedW, mFixedH))
            DrawBlock(g, rows, cols, rh, True, True, New Rectangle(0, 0, mFixedW, mFixedH))
            If mVBar.Visible AndAlso mHBar.Visible Then
                g.FillRectangle(SystemBrushes.Control, mViewW, mViewH, ClientSize.Width - mViewW, ClientSize.Height - mViewH)
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawBlock(ByVal g As Graphics, ByVal rows As List(Of Integer()), ByVal cols As List(Of Integer()), ByVal rh As Integer,
                              ByVal fixedRows As Boolean, ByVal fixedCols As Boolean, ByVal clip As Rectangle)
            If clip.Width <= 0 OrElse clip.Height <= 0 Then Return
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.SetClip(clip)
            For Each vr As Integer() In rows
                Dim r As Integer = vr(0)
                If (r < mFixedRows) <> fixedRows Then Continue For
                ' Any non-zero MergeCells value merges in the same way here, and only across
                ' columns within rows marked with MergeRow. The library treats the MergeCells
                ' settings differently from one another and also merges down columns marked with
                ' MergeCol.
                Dim merge As Boolean = mMergeCells <> 0 AndAlso mRows(r).Merge
                Dim i As Integer = 0
                Do While i < cols.Count
                    Dim vc() As Integer = cols(i)
                    Dim c As Integer = vc(0)
                    If (c < mFixedCols) <> fixedCols Then i += 1 : Continue Do
                    Dim w As Integer = vc(2)
                    Dim j As Integer = i + 1
                    If merge Then
                        Dim t As String = CellText(r, c)
                        Do While t.Length > 0 AndAlso j < cols.Count AndAlso (cols(j)(0) < mFixedCols) = fixedCols AndAlso CellText(r, cols(j)(0)) = t
                            w = cols(j)(1) + cols(j)(2) - vc(1)
                            j += 1
                        Loop
                    End If
                    DrawCell(g, r, c, New Rectangle(vc(1), vr(1), w, rh))
                    i = j
                Loop
            Next
            g.Restore(state)
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal rc As Rectangle)
            Dim isFixed As Boolean = r < mFixedRows OrElse c < mFixedCols
            Dim st As CellStyle = CellStyleAt(r, c, False)
            Dim back As Color, fore As Color
            If isFixed Then
                back = mBackColorFixed
                fore = ForeColor
                If st IsNot Nothing AndAlso Not st.BackColor.IsEmpty Then back = st.BackColor
                If st IsNot Nothing AndAlso Not st.ForeColor.IsEmpty Then fore = st.ForeColor
            ElseIf IsCellSelected(r, c) Then
                back = mBackColorSel
                fore = mForeColorSel
            Else
                back = BackColor
                If Not mBackColorAlternate.IsEmpty AndAlso (r - mFixedRows) Mod 2 = 1 Then back = mBackColorAlternate
                fore = ForeColor
                If st IsNot Nothing AndAlso Not st.BackColor.IsEmpty Then back = st.BackColor
                If st IsNot Nothing AndAlso Not st.ForeColor.IsEmpty Then fore = st.ForeColor
            End If
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            Using p As New Pen(If(isFixed, mGridColorFixed, mGridColor))
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using

            Dim v As Object = mRows(r).Values(c)
            Dim text As String = If(v Is Nothing, "", v.ToString())
            Dim align As Integer = NoAlign
            If st IsNot Nothing AndAlso st.Align IsNot Nothing Then align = CInt(st.Align)
            If align = NoAlign AndAlso r < mFixedRows Then align = mCols(c).FixedAlign
            If align = NoAlign Then align = mCols(c).Align
            If align = NoAlign Then
                align = If(v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso IsNumber(v), CInt(AlignmentSettings.flexAlignRightCenter), CInt(AlignmentSettings.flexAlignLeftCenter))
            End If
            Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
            Select Case align \ 3
                Case 0 : flags = flags Or TextFormatFlags.Left
                Case 1 : flags = flags Or TextFormatFlags.HorizontalCenter
                Case Else : flags = flags Or TextFormatFlags.Right
            End Select
            Select Case align Mod 3
                Case 0 : flags = flags Or TextFormatFlags.Top
                Case 1 : flags = flags Or TextFormatFlags.VerticalCenter
                Case Else : flags = flags Or TextFormatFlags.Bottom
            End Select
            Dim textRect As New Rectangle(rc.X + CellPad, rc.Y + 1, rc.Width - 2 * CellPad - 1, rc.Height - 2)
            If r = mFixedRows - 1 AndAlso c = mSortCol AndAlso (mExplorerBar And ExplorerBarSettings.SortShow) = ExplorerBarSettings.SortShow Then
                DrawSortGlyph(g, rc, fore)
                textRect.Width -= 12
            End If
            If text.Length > 0 AndAlso textRect.Width > 0 Then
                TextRenderer.DrawText(g, text, Font, textRect, fore, flags)
            End If
            ' Every FocusRect value other than None draws the same dotted rectangle here. The
            ' library draws light, heavy, solid, raised and inset focus rectangles differently.
            If r = mRow AndAlso c = mCol AndAlso Focused AndAlso mFocusRect <> FocusRectEnum.None AndAlso Not isFixed Then
                ControlPaint.DrawFocusRectangle(g, New Rectangle(rc.X + 1, rc.Y + 1, rc.Width - 3, rc.Height - 3), fore, back)
            End If
        End Sub

        Private Sub DrawSortGlyph(ByVal g As Graphics, ByVal rc As Rectangle, ByVal color As Color)
            Dim cx As Integer = rc.Right - 10, cy As Integer = rc.Top + rc.Height \ 2
            Dim pts() As Point
            If mSortAscending Then
                pts = New Point() {New Point(cx - 4, cy + 2), New Point(cx + 4, cy + 2), New Point(cx, cy - 3)}
            Else
                pts = New Point() {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 3)}
            End If
            Using b As New SolidBrush(color)
                g.FillPolygon(b, pts)
            End Using
        End Sub

        Private Shared Function IsNumber(ByVal v As Object) As Boolean
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            EndEditing(True)
            Invalidate()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
#End Region

#Region "Mouse and keyboard"
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If CanFocus AndAlso Not Focused Then Focus()
            EndEditing(True)
            If e.Button = MouseButtons.Left Then
                CalcLayout()
                Dim r As Integer, c As Integer
                If HitTest(e.X, e.Y, r, c) Then
                    If r < mFixedRows Then
                        ' Only the sort flag of ExplorerBar acts here, so a header drag never
                        ' moves a column. In the library, ExplorerBar's move settings let the user
                        ' reorder columns by dragging their headers.
                        If (mExplorerBar And ExplorerBarSettings.flexExSort) <> 0 AndAlso r = mFixedRows - 1 Then SortOn(c)
                    Else
                        If c < mFixedCols Then c = If(mCol >= mFixedCols, mCol, If(mCols.Count > mFixedCols, mFixedCols, c))
                        Select Case mSelectionMode
                            Case SelModeSettings.flexSelectionListBox
                                mRows(r).Selected = Not mRows(r).Selected
                                MoveCursor(r, c)
                            Case Else
                                If (ModifierKeys And Keys.Shift) <> 0 AndAlso mRow >= 0 Then
                                    mRowSel = r : mColSel = c
                                    Invalidate()
                                Else
                                    MoveCursor(r, c)
                                    mDragging = True
                                End If
                        End Select
                    End If
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If mDragging AndAlso e.Button = MouseButtons.Left Then
                Dim r As Integer, c As Integer
                If HitTest(e.X, e.Y, r, c) AndAlso r >= mFixedRows AndAlso c >= mFixedCols Then
                    If r <> mRowSel OrElse c <> mColSel Then
                        mRowSel = r : mColSel = c
                        Invalidate()
                    End If
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            mDragging = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            ' Any Editable value other than flexEDNone lets a double-click open the editor here.
            ' In the library, flexEDKbd allows editing from the keyboard only, and the mouse
            ' starts an edit only with flexEDKbdMouse.
            If mEditable <> EditableSettings.flexEDNone AndAlso mRow >= mFixedRows AndAlso mCol >= mFixedCols Then
                Dim p As Point = PointToClient(MousePosition)
                Dim r As Integer, c As Integer
                If HitTest(p.X, p.Y, r, c) AndAlso r = mRow AndAlso c = mCol Then StartEdit(Nothing)
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            EndEditing(True)
            CalcLayout()
            mTopPos = Math.Max(0, mTopPos - (e.Delta \ 120) * 3)
            CalcLayout()
            Invalidate()
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    Return True
                Case Keys.Tab
                    If mTabBehavior = TabBehaviorSettings.flexTabCells AndAlso (keyData And (Keys.Control Or Keys.Alt)) = 0 Then Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Private Function StepRow(ByVal fromRow As Integer, ByVal delta As Integer) As Integer
            CalcLayout()
            If mScrollRows.Count = 0 Then Return mRow
            Dim p As Integer
            If fromRow < mFixedRows Then
                p = If(delta > 0, delta - 1, 0)
            Else
                p = ScrollPosOf(fromRow) + delta
            End If
            p = Math.Max(0, Math.Min(mScrollRows.Count - 1, p))
            Return mScrollRows(p)
        End Function

        Private Function StepCol(ByVal fromCol As Integer, ByVal delta As Integer) As Integer
            Dim c As Integer = fromCol
            Dim dirn As Integer = Math.Sign(delta)
            If dirn = 0 Then Return c
            Dim n As Integer = Math.Abs(delta)
            Dim probe As Integer = c
            Do While n > 0
                probe += dirn
                If probe < mFixedCols OrElse probe >= mCols.Count Then Exit Do
                If Not mCols(probe).Hidden Then c = probe : n -= 1
            Loop
            Return c
        End Function

        Private Sub KeyMove(ByVal r As Integer, ByVal c As Integer, ByVal extend As Boolean)
            If r < 0 OrElse c < 0 Then Return
            If extend AndAlso mRow >= 0 AndAlso mSelectionMode <> SelModeSettings.flexSelectionListBox Then
                mRowSel = r : mColSel = c
                Invalidate()
            Else
                MoveCursor(r, c)
            End If
            ShowCell(r, c)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim curR As Integer = If(e.Shift AndAlso mRowSel >= 0, mRowSel, mRow)
            Dim curC As Integer = If(e.Shift AndAlso mColSel >= 0, mColSel, mCol)
            If curC < 0 AndAlso mCols.Count > mFixedCols Then curC = mFixedCols
            Select Case e.KeyCode
                Case Keys.Up : KeyMove(StepRow(curR, -1), curC, e.Shift) : e.Handled = True
                Case Keys.Down : KeyMove(StepRow(curR, 1), curC, e.Shift) : e.Handled = True
                Case Keys.PageUp : KeyMove(StepRow(curR, -mRowsPerPage), curC, e.Shift) : e.Handled = True
                Case Keys.PageDown : KeyMove(StepRow(curR, mRowsPerPage), curC, e.Shift) : e.Handled = True
                Case Keys.Left : KeyMove(curR, StepCol(curC, -1), e.Shift) : e.Handled = True
                Case Keys.Right : KeyMove(curR, StepCol(curC, 1), e.Shift) : e.Handled = True
                Case Keys.Home
                    If e.Control Then KeyMove(StepRow(-1, 1), curC, e.Shift) Else KeyMove(curR, StepCol(mFixedCols - 1, 1), e.Shift)
                    e.Handled = True
                Case Keys.End
                    If e.Control Then KeyMove(StepRow(curR, mRows.Count), curC, e.Shift) Else KeyMove(curR, StepCol(mCols.Count, -1), e.Shift)
                    e.Handled = True
                Case Keys.F2
                    If mEditable <> EditableSettings.flexEDNone Then StartEdit(Nothing)
                    e.Handled = True
                Case Keys.Tab
                    If mTabBehavior = TabBehaviorSettings.flexTabCells Then
                        TabToNextCell(e.Shift)
                        e.Handled = True
                    End If
            End Select
        End Sub

        Private Sub TabToNextCell(ByVal back As Boolean)
            If mRow < mFixedRows Then
                KeyMove(StepRow(-1, 1), StepCol(mFixedCols - 1, 1), False)
                Return
            End If
            Dim c As Integer = StepCol(mCol, If(back, -1, 1))
            If c <> mCol Then
                KeyMove(mRow, c, False)
            Else
                Dim r As Integer = StepRow(mRow, If(back, -1, 1))
                If r <> mRow Then KeyMove(r, If(back, StepCol(mCols.Count, -1), StepCol(mFixedCols - 1, 1)), False)
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse e.KeyChar = ChrW(0) OrElse Char.IsControl(e.KeyChar) Then Return
            If mEditable <> EditableSettings.flexEDNone AndAlso mRow >= mFixedRows AndAlso mCol >= mFixedCols Then
                StartEdit(e.KeyChar.ToString())
                e.Handled = True
            ElseIf mAutoSearch = AutoSearchEnum.FromTop AndAlso mCol >= 0 Then
                If (DateTime.Now - mSearchTime).TotalSeconds > 1 Then mSearchText = ""
                mSearchTime = DateTime.Now
                mSearchText &= e.KeyChar
                Dim r As Integer = FindRow(mSearchText, mFixedRows, mCol, False, False)
                If r >= 0 Then KeyMove(r, mCol, False)
                e.Handled = True
            End If
        End Sub
#End Region

#Region "Editing"
        ''' <summary>The text in the cell editor; while ValidateEdit runs it is the new text, which
        ''' the handler may change.</summary>
        Public Property EditText As String
            Get
                If mEditing AndAlso mEditor IsNot Nothing Then Return mEditor.Text
                Return mEditText
            End Get
            Set(ByVal value As String)
                mEditText = If(value, "")
                If mEditing AndAlso mEditor IsNot Nothing Then mEditor.Text = mEditText
            End Set
        End Property

        Private Sub StartEdit(ByVal firstChar As String)
            If mEditing OrElse mRow < mFixedRows OrElse mCol < mFixedCols OrElse mRow >= mRows.Count OrElse mCol >= mCols.Count Then Return
            Dim args As New RowColEventArgs(mRow, mCol)
            RaiseEvent BeforeEdit(Me, args)
            If args.Cancel Then Return
            ShowCell(mRow, mCol)
            Dim rc As Rectangle = CellRect(mRow, mCol)
            If rc.IsEmpty Then Return
            If mEditor Is Nothing Then
                mEditor = New CellEditor
                mEditor.BorderStyle = BorderStyle.None
                mEditor.Visible = False
                AddHandler mEditor.KeyDown, AddressOf Editor_KeyDown
                AddHandler mEditor.LostFocus, AddressOf Editor_LostFocus
                Controls.Add(mEditor)
            End If
            mEditRow = mRow : mEditCol = mCol
            mEditor.Font = Font
            mEditor.Text = If(firstChar, CellText(mRow, mCol))
            mEditor.SetBounds(rc.X + 1, rc.Y + Math.Max(0, (rc.Height - mEditor.PreferredHeight) \ 2), rc.Width - 2, Math.Min(rc.Height - 1, mEditor.PreferredHeight))
            mEditing = True
            mEditor.Visible = True
            mEditor.BringToFront()
            mEditor.Focus()
            If firstChar Is Nothing Then mEditor.SelectAll() Else mEditor.SelectionStart = mEditor.TextLength
        End Sub

        ''' <summary>Closes the editor; when commit, ValidateEdit decides whether the text goes in.</summary>
        Private Sub EndEditing(ByVal commit As Boolean)
            If Not mEditing Then Return
            mEditText = mEditor.Text
            Dim hadFocus As Boolean = mEditor.Focused
            If commit Then
                Dim args As New ValidateEditEventArgs(mEditRow, mEditCol)
                RaiseEvent ValidateEdit(Me, args)
                mEditing = False
                If Not args.Cancel AndAlso mEditRow < mRows.Count AndAlso mEditCol < mCols.Count Then
                    mRows(mEditRow).Values(mEditCol) = ToCellValue(mEditText, mEditCol)
                End If
            End If
            mEditing = False
            mEditor.Visible = False
            If hadFocus AndAlso CanFocus Then Focus()
            Invalidate()
        End Sub

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True : e.SuppressKeyPress = True
                    EndEditing(True)
                Case Keys.Escape
                    e.Handled = True : e.SuppressKeyPress = True
                    EndEditing(False)
                Case Keys.Tab
                    e.Handled = True : e.SuppressKeyPress = True
                    EndEditing(True)
                    If mTabBehavior = TabBehaviorSettings.flexTabCells Then TabToNextCell(e.Shift) Else Parent?.SelectNextControl(Me, Not e.Shift, True, True, True)
                Case Keys.Up, Keys.Down
                    e.Handled = True : e.SuppressKeyPress = True
                    EndEditing(True)
                    KeyMove(StepRow(mRow, If(e.KeyCode = Keys.Up, -1, 1)), mCol, False)
            End Select
        End Sub

        Private Sub Editor_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
            If mEditing Then EndEditing(True)
        End Sub
#End Region

#Region "Sorting"
        Private Sub SortOn(ByVal col As Integer)
            EndEditing(True)
            If col = mSortCol Then mSortAscending = Not mSortAscending Else mSortCol = col : mSortAscending = True
            Dim n As Integer = mRows.Count - mFixedRows
            If n > 1 Then
                Dim cursorRow As RowInfo = If(mRow >= mFixedRows, mRows(mRow), Nothing)
                Dim items As New List(Of KeyValuePair(Of Integer, RowInfo))
                For i As Integer = 0 To n - 1
                    items.Add(New KeyValuePair(Of Integer, RowInfo)(i, mRows(mFixedRows + i)))
                Next
                Dim asc As Boolean = mSortAscending
                items.Sort(Function(a, b)
                               Dim d As Integer = CompareValues(a.Value.Values(col), b.Value.Values(col))
                               If Not asc Then d = -d
                               If d = 0 Then d = a.Key.CompareTo(b.Key)
                               Return d
                           End Function)
                For i As Integer = 0 To n - 1
                    mRows(mFixedRows + i) = items(i).Value
                Next
                If cursorRow IsNot Nothing Then
                    Dim nr As Integer = mRows.IndexOf(cursorRow)
                    mRowSel = nr
                    If nr <> mRow Then MoveCursor(nr, mCol)
                End If
            End If
            Invalidate()
            RaiseEvent AfterSort(Me, New SortColEventArgs())
        End Sub

        Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            Dim ea As Boolean = a Is Nothing OrElse (TypeOf a Is String AndAlso CStr(a).Length = 0)
            Dim eb As Boolean = b Is Nothing OrElse (TypeOf b Is String AndAlso CStr(b).Length = 0)
            If ea OrElse eb Then Return If(ea, 0, 1) - If(eb, 0, 1)
            If IsNumber(a) AndAlso IsNumber(b) Then Return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b))
            If TypeOf a Is DateTime AndAlso TypeOf b Is DateTime Then Return CDate(a).CompareTo(CDate(b))
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture)
        End Function
#End Region

#Region "Load and save"
        ''' <summary>Writes the non-fixed cells as lines of comma- or tab-separated text.</summary>
        Public Sub SaveGrid(ByVal fileName As String, ByVal format As FileFormatEnum,
                            Optional ByVal flags As FileFlags = FileFlags.None,
                            Optional ByVal encoding As Encoding = Nothing)
            ' The flags argument is ignored, so only the non-fixed cells are written whatever it
            ' holds. The library's SaveGrid honours FileFlags, for example writing the fixed cells
            ' when IncludeFixedCells is given.
            EndEditing(True)
            Dim comma As Boolean = (format = FileFormatEnum.TextComma)
            Dim sb As New StringBuilder
            For r As Integer = mFixedRows To mRows.Count - 1
                For c As Integer = mFixedCols To mCols.Count - 1
                    If c > mFixedCols Then sb.Append(If(comma, ","c, ControlChars.Tab))
                    Dim s As String = CellText(r, c)
                    If comma Then
                        If s.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                            s = """" & s.Replace("""", """""") & """"
                        End If
                    Else
                        s = s.Replace(ControlChars.Tab, " "c).Replace(ControlChars.Cr, " "c).Replace(ControlChars.Lf, " "c)
                    End If
                    sb.Append(s)
                Next
                sb.Append(ControlChars.CrLf)
            Next
            File.WriteAllText(fileName, sb.ToString(), If(encoding, Encoding.Default))
        End Sub

        ''' <summary>Reads lines of comma- or tab-separated text into the non-fixed rows, replacing
        ''' them; the fixed rows stay.</summary>
        Public Sub LoadGrid(ByVal fileName As String, ByVal format As FileFormatEnum,
                            Optional ByVal flags As FileFlags = FileFlags.None,
                            Optional ByVal encoding As Encoding = Nothing)
            ' The flags argument is ignored here, so the text always fills the non-fixed cells.
            ' The library's LoadGrid honours FileFlags such as IncludeFixedCells.
            EndEditing(True)
            Dim text As String = File.ReadAllText(fileName, If(encoding, Encoding.Default))
            Dim records As List(Of List(Of String)) = ParseText(text, If(format = FileFormatEnum.TextComma, ","c, ControlChars.Tab))
            Dim need As Integer = mFixedCols
            For Each rec As List(Of String) In records
                need = Math.Max(need, mFixedCols + rec.Count)
            Next
            If need > mCols.Count Then SetColCount(need)
            SetRowCount(mFixedRows)
            For Each rec As List(Of String) In records
                Dim ri As RowInfo = NewRow()
                For i As Integer = 0 To rec.Count - 1
                    ri.Values(mFixedCols + i) = ToCellValue(rec(i), mFixedCols + i)
                Next
                mRows.Add(ri)
            Next
            CursorStillValid()
            Invalidate()
        End Sub

        Private Shared Function ParseText(ByVal text As String, ByVal sep As Char) As List(Of List(Of String))
            Dim records As New List(Of List(Of String))
            Dim rec As New List(Of String)
            Dim field As New StringBuilder
            Dim quoted As Boolean = False
            Dim i As Integer = 0
            Dim quotes As Boolean = (sep = ","c)
            Do While i < text.Length
                Dim ch As Char = text(i)
                If quoted Then
                    If ch = """"c Then
                        If i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                            field.Append(""""c) : i += 1
                        Else
                            quoted = False
                        End If
                    Else
                        field.Append(ch)
                    End If
                ElseIf quotes AndAlso ch = """"c AndAlso field.Length = 0 Then
                    quoted = True
                ElseIf ch = sep Then
                    rec.Add(field.ToString()) : field.Clear()
                ElseIf ch = ControlChars.Cr OrElse ch = ControlChars.Lf Then
                    If ch = ControlChars.Cr AndAlso i + 1 < text.Length AndAlso text(i + 1) = ControlChars.Lf Then i += 1
                    rec.Add(field.ToString()) : field.Clear()
                    records.Add(rec)
                    rec = New List(Of String)
                Else
                    field.Append(ch)
                End If
                i += 1
            Loop
            If field.Length > 0 OrElse rec.Count > 0 Then
                rec.Add(field.ToString())
                records.Add(rec)
            End If
            Return records
        End Function
#End Region

    End Class

End Namespace
