Imports System.IO
Imports System.Text
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Fills and reads one C1FlexGridClassic. Columns can carry names (ColNames, or the field names
''' that LoadRecordSet brings), so cells are read and written by row and column number or by row
''' and column name, the name ignoring case. FormatString sets the columns and their header texts
''' the FlexGrid way ("&lt;Left|^Centre|&gt;Right"). Row and column numbers count the fixed ones,
''' as the grid does: row 0 is the header row.
''' </summary>
Public Class FitsGrid
    Private moGrid As C1FlexGridClassic
    Private moNames As New List(Of String)
    Private msFormatString As String = ""

    Public Sub New(ByVal pGrid As C1FlexGridClassic)
        moGrid = pGrid
    End Sub

    ''' <summary>The grid this helper works on.</summary>
    Public ReadOnly Property Grid() As C1FlexGridClassic
        Get
            Return moGrid
        End Get
    End Property

#Region "Columns"
    ''' <summary>
    ''' Header texts split by "|", one column each; a leading "&lt;", "^" or "&gt;" aligns that
    ''' column (cells and header) left, centred or right and is not shown. Cols becomes the number
    ''' of texts; the texts go into row 0.
    ''' </summary>
    Public Property FormatString() As String
        Get
            Return msFormatString
        End Get
        Set(ByVal value As String)
            Dim laText() As String
            Dim lnCol As Integer
            Dim lsText As String

            msFormatString = value & ""
            laText = msFormatString.Split("|"c)
            moGrid.Cols = laText.Length
            If moGrid.Rows < 1 Then moGrid.Rows = 1
            For lnCol = 0 To laText.Length - 1
                lsText = laText(lnCol)
                If lsText <> "" Then
                    Select Case lsText.Substring(0, 1)
                        Case "<"
                            SetAlign(lnCol, AlignmentSettings.flexAlignLeftCenter)
                            lsText = lsText.Substring(1)
                        Case "^"
                            SetAlign(lnCol, AlignmentSettings.flexAlignCenterCenter)
                            lsText = lsText.Substring(1)
                        Case ">"
                            SetAlign(lnCol, AlignmentSettings.flexAlignRightCenter)
                            lsText = lsText.Substring(1)
                    End Select
                End If
                moGrid(0, lnCol) = lsText
            Next
        End Set
    End Property

    Private Sub SetAlign(ByVal pnCol As Integer, ByVal pAlign As AlignmentSettings)
        moGrid.ColAlignment(pnCol) = pAlign
        moGrid.FixedAlignment(pnCol) = pAlign
    End Sub

    ''' <summary>
    ''' Column names split by "|", the first for column 0, also set as the grid's ColKey; Item,
    ''' FindRow, ColHidden and LoadRowByRecordSet find columns by them. An empty part leaves that column without a name.
    ''' </summary>
    Public Property ColNames() As String
        Get
            Return String.Join("|", moNames)
        End Get
        Set(ByVal value As String)
            moNames = New List(Of String)((value & "").Split("|"c))
            ' The grid keeps them as its column keys too, for code that reads grid(row, key).
            For lnCol As Integer = 0 To Math.Min(moNames.Count, moGrid.Cols) - 1
                moGrid.ColKey(lnCol) = moNames(lnCol)
            Next
        End Set
    End Property

    ''' <summary>The name of column pnCol, "" when it has none.</summary>
    Public ReadOnly Property ColumnName(ByVal pnCol As Integer) As String
        Get
            If pnCol < 0 OrElse pnCol >= moNames.Count Then Return ""
            Return moNames(pnCol)
        End Get
    End Property

    ''' <summary>The number of the column named psName (ignoring case); an error when none is.</summary>
    Private Function ColIndex(ByVal psName As String) As Integer
        Dim lnCol As Integer
        For lnCol = 0 To moNames.Count - 1
            If String.Equals(moNames(lnCol), psName, StringComparison.OrdinalIgnoreCase) Then Return lnCol
        Next
        Throw New ArgumentException("FitsGrid: no column named [" & psName & "]")
    End Function

    Public Property Cols() As Integer
        Get
            Return moGrid.Cols
        End Get
        Set(ByVal value As Integer)
            moGrid.Cols = value
        End Set
    End Property

    Public ReadOnly Property LastCol() As Integer
        Get
            Return moGrid.Cols - 1
        End Get
    End Property

    Public Property FixedCols() As Integer
        Get
            Return moGrid.FixedCols
        End Get
        Set(ByVal value As Integer)
            moGrid.FixedCols = value
        End Set
    End Property

    Public Property Col() As Integer
        Get
            Return moGrid.Col
        End Get
        Set(ByVal value As Integer)
            moGrid.Col = value
        End Set
    End Property

    Public Property ColHidden(ByVal pnCol As Integer) As Boolean
        Get
            Return moGrid.ColHidden(pnCol)
        End Get
        Set(ByVal value As Boolean)
            moGrid.ColHidden(pnCol) = value
        End Set
    End Property

    Public Property ColHidden(ByVal psName As String) As Boolean
        Get
            Return moGrid.ColHidden(ColIndex(psName))
        End Get
        Set(ByVal value As Boolean)
            moGrid.ColHidden(ColIndex(psName)) = value
        End Set
    End Property

    Public Property ColWidth(ByVal pnCol As Integer) As Integer
        Get
            Return moGrid.ColWidth(pnCol)
        End Get
        Set(ByVal value As Integer)
            moGrid.ColWidth(pnCol) = value
        End Set
    End Property

    ''' <summary>Alignment of the cells of column pnCol.</summary>
    Public Property ColAlign(ByVal pnCol As Integer) As TextAlignEnum
        Get
            Return CType(moGrid.ColAlignment(pnCol), TextAlignEnum)
        End Get
        Set(ByVal value As TextAlignEnum)
            moGrid.ColAlignment(pnCol) = CType(value, AlignmentSettings)
        End Set
    End Property

    ''' <summary>Alignment of the header (fixed) cells of column pnCol.</summary>
    Public Property FixedColAlign(ByVal pnCol As Integer) As TextAlignEnum
        Get
            Return CType(moGrid.FixedAlignment(pnCol), TextAlignEnum)
        End Get
        Set(ByVal value As TextAlignEnum)
            moGrid.FixedAlignment(pnCol) = CType(value, AlignmentSettings)
        End Set
    End Property

    ''' <summary>Fits columns pnCol1 to pnCol2 to their text; pnCol2 -1 means up to the last column.</summary>
    Public Sub AutoSize(ByVal pnCol1 As Integer, Optional ByVal pnCol2 As Integer = -1)
        If pnCol2 < 0 Then pnCol2 = moGrid.Cols - 1
        moGrid.AutoSize(pnCol1, pnCol2)
    End Sub

    Public Property ExtendLastCol() As Boolean
        Get
            Return moGrid.ExtendLastCol
        End Get
        Set(ByVal value As Boolean)
            moGrid.ExtendLastCol = value
        End Set
    End Property
#End Region

#Region "Rows"
    Public Property Rows() As Integer
        Get
            Return moGrid.Rows
        End Get
        Set(ByVal value As Integer)
            moGrid.Rows = value
        End Set
    End Property

    Public ReadOnly Property LastRow() As Integer
        Get
            Return moGrid.Rows - 1
        End Get
    End Property

    Public Property FixedRows() As Integer
        Get
            Return moGrid.FixedRows
        End Get
        Set(ByVal value As Integer)
            moGrid.FixedRows = value
        End Set
    End Property

    Public Property Row() As Integer
        Get
            Return moGrid.Row
        End Get
        Set(ByVal value As Integer)
            moGrid.Row = value
        End Set
    End Property

    ''' <summary>The object kept with row pnRow; Nothing for a row the grid does not have (-1 when it holds no data row).</summary>
    Public Property RowData(ByVal pnRow As Integer) As Object
        Get
            If pnRow < 0 OrElse pnRow >= moGrid.Rows Then Return Nothing
            Return moGrid.RowData(pnRow)
        End Get
        Set(ByVal value As Object)
            moGrid.RowData(pnRow) = value
        End Set
    End Property

    ''' <summary>Adds a row at the end whose cells are the tab-separated parts of psItem.</summary>
    Public Sub AddRow(ByVal psItem As String)
        moGrid.AddItem(psItem)
    End Sub

    Public Sub RemoveRow(ByVal pnRow As Integer)
        moGrid.RemoveItem(pnRow)
    End Sub

    ''' <summary>Paints every cell of row pnRow with pColor.</summary>
    Public Sub SetRowBackColor(ByVal pnRow As Integer, ByVal pColor As Color)
        If moGrid.Cols = 0 Then Exit Sub
        moGrid.Cell(CellPropertySettings.flexcpBackColor, pnRow, 0, pnRow, moGrid.Cols - 1) = pColor
    End Sub

    ''' <summary>
    ''' The first row from pnStartRow on whose text in column pnCol equals psText exactly; -1 when
    ''' none does.
    ''' </summary>
    Public Function FindRow(ByVal psText As String, ByVal pnStartRow As Integer, ByVal pnCol As Integer) As Integer
        Return moGrid.FindRow(psText, pnStartRow, pnCol)
    End Function

    Public Function FindRow(ByVal psText As String, ByVal pnStartRow As Integer, ByVal psColName As String) As Integer
        Return moGrid.FindRow(psText, pnStartRow, ColIndex(psColName))
    End Function
#End Region

#Region "Cells"
    ''' <summary>The value of a cell as the grid keeps it ("" when empty).</summary>
    Default Public Property Item(ByVal pnRow As Integer, ByVal pnCol As Integer) As Object
        Get
            Dim v As Object = moGrid(pnRow, pnCol)
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return v
        End Get
        Set(ByVal value As Object)
            moGrid(pnRow, pnCol) = value
        End Set
    End Property

    ''' <summary>The cell of row pnRow in the column named psName (ignoring case).</summary>
    Default Public Property Item(ByVal pnRow As Integer, ByVal psName As String) As Object
        Get
            Return Item(pnRow, ColIndex(psName))
        End Get
        Set(ByVal value As Object)
            Item(pnRow, ColIndex(psName)) = value
        End Set
    End Property

    ''' <summary>The text in the cell editor; ValidateEdit handlers read and change it.</summary>
    Public Property EditText() As String
        Get
            Return moGrid.EditText
        End Get
        Set(ByVal value As String)
            moGrid.EditText = value
        End Set
    End Property
#End Region

#Region "Loading and saving"
    ''' <summary>
    ''' Adds a row at the end for each record of pRS from the current one on. With pbByName each
    ''' field goes into the column of the same name (fields without one are left out); otherwise
    ''' field i goes into column i, the field names become the column names, and Cols grows to the
    ''' number of fields when it is smaller.
    ''' </summary>
    Public Sub LoadRecordSet(ByVal pRS As FitsRS, ByVal pbByName As Boolean)
        Dim laCol() As Integer
        Dim lnField As Integer
        Dim lnRow As Integer

        laCol = FieldColumns(pRS, pbByName)
        Do While Not pRS.EOF
            moGrid.Rows = moGrid.Rows + 1
            lnRow = moGrid.Rows - 1
            For lnField = 0 To laCol.Length - 1
                If laCol(lnField) >= 0 Then moGrid(lnRow, laCol(lnField)) = pRS(lnField)
            Next
            pRS.MoveNext()
        Loop
    End Sub

    ''' <summary>Writes the current record of pRS into row pnRow, the fields placed as LoadRecordSet places them.</summary>
    Public Sub LoadRowByRecordSet(ByVal pRS As FitsRS, ByVal pnRow As Integer, ByVal pbByName As Boolean)
        Dim laCol() As Integer
        Dim lnField As Integer

        If pRS.EOF Then Exit Sub
        laCol = FieldColumns(pRS, pbByName)
        For lnField = 0 To laCol.Length - 1
            If laCol(lnField) >= 0 Then moGrid(pnRow, laCol(lnField)) = pRS(lnField)
        Next
    End Sub

    ''' <summary>The column each field of pRS goes into (-1: none).</summary>
    Private Function FieldColumns(ByVal pRS As FitsRS, ByVal pbByName As Boolean) As Integer()
        Dim laCol(pRS.FieldCount - 1) As Integer
        Dim lnField As Integer
        Dim lnCol As Integer

        If Not pbByName Then
            If moGrid.Cols < pRS.FieldCount Then moGrid.Cols = pRS.FieldCount
            moNames = New List(Of String)
            For lnField = 0 To pRS.FieldCount - 1
                moNames.Add(pRS.FieldName(lnField))
                laCol(lnField) = lnField
            Next
        Else
            For lnField = 0 To pRS.FieldCount - 1
                laCol(lnField) = -1
                For lnCol = 0 To Math.Min(moNames.Count, moGrid.Cols) - 1
                    If String.Equals(moNames(lnCol), pRS.FieldName(lnField), StringComparison.OrdinalIgnoreCase) Then
                        laCol(lnField) = lnCol
                        Exit For
                    End If
                Next
            Next
        End If
        Return laCol
    End Function

    ''' <summary>Replaces the rows below the fixed ones with the result of psSQL on the business database.</summary>
    Public Sub LoadFG(ByVal psSQL As String)
        Dim loRs As FitsRS

        loRs = goFC.Execute(psSQL, 0)
        moGrid.Rows = moGrid.FixedRows
        LoadRecordSet(loRs, False)
        loRs.Close()
    End Sub

    ''' <summary>Writes every row, the header row too, to psFile as comma-separated lines.</summary>
    Public Sub SaveToCSV(ByVal psFile As String, ByVal pEncoding As Encoding)
        Dim loSB As New StringBuilder
        Dim lnRow As Integer
        Dim lnCol As Integer
        Dim lsText As String

        For lnRow = 0 To moGrid.Rows - 1
            For lnCol = 0 To moGrid.Cols - 1
                If lnCol > 0 Then loSB.Append(",")
                lsText = CStr(Item(lnRow, lnCol))
                If lsText.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                    lsText = """" & lsText.Replace("""", """""") & """"
                End If
                loSB.Append(lsText)
            Next
            loSB.Append(vbCrLf)
        Next
        File.WriteAllText(psFile, loSB.ToString(), pEncoding)
    End Sub
#End Region

#Region "Grid settings"
    Public Property SelectionMode() As SelModeSettings
        Get
            Return moGrid.SelectionMode
        End Get
        Set(ByVal value As SelModeSettings)
            moGrid.SelectionMode = value
        End Set
    End Property

    Public Property ExplorerBar() As ExplorerBarSettings
        Get
            Return moGrid.ExplorerBar
        End Get
        Set(ByVal value As ExplorerBarSettings)
            moGrid.ExplorerBar = value
        End Set
    End Property

    Public Property Editable() As EditableSettings
        Get
            Return moGrid.Editable
        End Get
        Set(ByVal value As EditableSettings)
            moGrid.Editable = value
        End Set
    End Property

    Public Property HighLight() As HighLightEnum
        Get
            Return moGrid.HighLight
        End Get
        Set(ByVal value As HighLightEnum)
            moGrid.HighLight = value
        End Set
    End Property
#End Region
End Class
