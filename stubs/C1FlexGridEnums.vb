' Stand-in for the enums and event-argument types of ComponentOne's C1FlexGrid and
' C1FlexGrid.Classic (not available here). Only the members the program's forms use are
' declared; the numbers are this stand-in's own, except where the code passes a bare number:
' fmKPQuery sets SelectionMode = 3 on a grid whose rows it then reads back with IsSelected,
' so 3 is the list-box mode. Alignment values are shared by TextAlignEnum and
' AlignmentSettings (the code stores either kind into the same cell property), numbered
' horizontal * 3 + vertical.

Namespace C1.Win.C1FlexGrid

    ''' <summary>Look of the grid; kept, not drawn.</summary>
    Public Enum VisualStyle
        Office2010Blue = 1
        Office2010Silver = 2
    End Enum

    ''' <summary>Cell text alignment (same numbers as Classic.AlignmentSettings).</summary>
    Public Enum TextAlignEnum
        LeftCenter = 1
        CenterCenter = 4
        RightCenter = 7
    End Enum

    ''' <summary>Text formats of LoadGrid/SaveGrid.</summary>
    Public Enum FileFormatEnum
        TextComma = 1
        TextTab = 2
    End Enum

    ''' <summary>Options of LoadGrid/SaveGrid; None saves and loads the non-fixed cells.</summary>
    <Flags>
    Public Enum FileFlags
        None = 0
    End Enum

    ''' <summary>When the selection is drawn highlighted; the stand-in always draws it.</summary>
    Public Enum HighLightEnum
        Always = 1
    End Enum

    ''' <summary>Typing a few letters moves the cursor to the first row (from the top) whose
    ''' current-column text starts with them.</summary>
    Public Enum AutoSearchEnum
        FromTop = 1
    End Enum

    ''' <summary>None: no focus rectangle around the current cell.</summary>
    Public Enum FocusRectEnum
        None = 0
    End Enum

    ''' <summary>A block of cells, rows r1..r2 and columns c1..c2.</summary>
    Public Structure CellRange
        Public r1 As Integer
        Public c1 As Integer
        Public r2 As Integer
        Public c2 As Integer

        Public Sub New(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            r1 = row1 : c1 = col1 : r2 = row2 : c2 = col2
        End Sub
    End Structure

    ''' <summary>AfterRowColChange: the cursor range before and after the move.</summary>
    Public Class RangeEventArgs
        Inherits EventArgs

        Private ReadOnly mOld As CellRange
        Private ReadOnly mNew As CellRange

        Public Sub New(ByVal oldRange As CellRange, ByVal newRange As CellRange)
            mOld = oldRange
            mNew = newRange
        End Sub

        Public ReadOnly Property OldRange As CellRange
            Get
                Return mOld
            End Get
        End Property

        Public ReadOnly Property NewRange As CellRange
            Get
                Return mNew
            End Get
        End Property
    End Class

    ''' <summary>BeforeEdit and AfterAddRow: the cell concerned; Cancel stops the edit.</summary>
    Public Class RowColEventArgs
        Inherits EventArgs

        Private ReadOnly mRow As Integer
        Private ReadOnly mCol As Integer

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            mRow = row
            mCol = col
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return mRow
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return mCol
            End Get
        End Property

        Public Property Cancel As Boolean
    End Class

    ''' <summary>ValidateEdit: the cell being committed. The grid's EditText holds the new text,
    ''' the cell still the old value; Cancel keeps the old value.</summary>
    Public Class ValidateEditEventArgs
        Inherits EventArgs

        Private ReadOnly mRow As Integer
        Private ReadOnly mCol As Integer

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            mRow = row
            mCol = col
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return mRow
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return mCol
            End Get
        End Property

        Public Property Cancel As Boolean
    End Class

    ''' <summary>AfterSort (the handlers read nothing from it).</summary>
    Public Class SortColEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace C1.Win.C1FlexGrid.Classic

    ''' <summary>What a click selects. ByRow/ListBox are the same modes as the flex… names.</summary>
    Public Enum SelModeSettings
        flexSelectionFree = 0
        flexSelectionByRow = 1
        flexSelectionByColumn = 2
        flexSelectionListBox = 3
        ByRow = 1
        ListBox = 3
    End Enum

    ''' <summary>Header behaviour: a Sort flag lets a header click sort the rows; SortShow also
    ''' draws the sort arrow. Move is kept, not acted on.</summary>
    <Flags>
    Public Enum ExplorerBarSettings
        None = 0
        flexExNone = 0
        flexExSort = 1
        flexExMove = 2
        SortShow = 5
    End Enum

    ''' <summary>Cell properties read and written through Cell(). flexcpText is 0: the code
    ''' also passes a bare 0.</summary>
    Public Enum CellPropertySettings
        flexcpText = 0
        flexcpAlignment = 1
        flexcpBackColor = 2
        flexcpForeColor = 3
    End Enum

    ''' <summary>Whether cells can be edited from the keyboard and mouse.</summary>
    Public Enum EditableSettings
        flexEDNone = 0
        flexEDKbdMouse = 2
    End Enum

    ''' <summary>Column and cell alignment (same numbers as C1FlexGrid.TextAlignEnum).</summary>
    Public Enum AlignmentSettings
        flexAlignLeftCenter = 1
        flexAlignCenterCenter = 4
        flexAlignRightCenter = 7
    End Enum

    ''' <summary>flexTabCells: the Tab key moves between cells instead of leaving the grid.</summary>
    Public Enum TabBehaviorSettings
        flexTabCells = 1
    End Enum

End Namespace
