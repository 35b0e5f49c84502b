''' <summary>
''' The record list. PickRST and the SQL PickList show rows under the headers of psHead ("a|b|c",
''' one column per field). PickRST picks one row: OK or a double click sets PickCode (column 0)
''' and PickDscp (column 1) and returns True. PickList marks rows by clicking them; OK returns True
''' with the marked row numbers in SelectedRows. ShowRST and ShowList only show rows. frmSelect(r, c)
''' reads a cell; row 0 is the header.
''' </summary>
Public Class frmSelect
    Public PickCode, PickDscp
    Private mvCancel As Boolean = True
    Private mSelectedRows As New List(Of Integer)
    ''' <summary>True while PickList runs: a click then marks or unmarks the row.</summary>
    Private mbMultiple As Boolean = False

    Public ReadOnly Property SelectedRows() As List(Of Integer)
        Get
            Return mSelectedRows
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal piRow As Integer, ByVal piCol As Integer) As String
        Get
            Return fgList.Item(piRow, piCol) & ""
        End Get
    End Property

    Public Function PickRST(ByRef pRST As FitsRS, ByVal psHead As String, Optional ByVal psTitle As String = "", _
                            Optional ByVal pbSingleButton As Boolean = False, Optional ByVal piRowHeight As Integer = 0) As Boolean
        On Error GoTo L1
        PickRST = False
        PickCode = ""
        PickDscp = ""
        mbMultiple = False
        ' A height above 0 stays on this grid for later calls.
        If piRowHeight > 0 Then fgList.RowHeightMin = piRowHeight
        LoadRS(pRST, psHead)
        PickRST = ShowPick(psTitle, pbSingleButton)
L0:
        Exit Function
L1:
        ErrorProc("frmSelect.PickRST")
        Resume L0
    End Function

    ''' <summary>Runs the caller's SQL on goFC; with no rows it says so and returns False.</summary>
    Public Function PickList(ByRef psSQL As String, ByVal psHead As String, Optional ByVal psTitle As String = "", _
                             Optional ByVal pbSingleButton As Boolean = False) As Boolean
        On Error GoTo L1
        Dim rs As FitsRS
        PickList = False
        PickCode = ""
        PickDscp = ""
        mSelectedRows.Clear()
        rs = goFC.Execute(psSQL, 0)
        If rs.EOF Then
            frmMsg.ShowMsg(_T("查不到資料", ""), "", False)
            GoTo L0
        End If
        LoadRS(rs, psHead)
        mbMultiple = True
        If ShowPick(psTitle, pbSingleButton) = False Then GoTo L0
        For i As Integer = fgList.FixedRows To fgList.Rows - 1
            If fgList.RowData(i) = "S" Then mSelectedRows.Add(i)
        Next
        PickList = True
L0:
        mbMultiple = False
        Exit Function
L1:
        ErrorProc("frmSelect.PickList")
        Resume L0
    End Function

    ''' <summary>Shows the records with only the close button; True when there was a row.</summary>
    Public Function ShowRST(ByVal pData As FitsRS, ByVal psFieldTitles As String, Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo L1
        ShowRST = False
        mbMultiple = False
        LoadRS(pData, psFieldTitles)
        ShowPick(psTitle, True)
        ShowRST = fgList.Rows > fgList.FixedRows
L0:
        Exit Function
L1:
        ErrorProc("frmSelect.ShowRST")
        Resume L0
    End Function

    ''' <summary>Shows lines of tab-separated cells with only the close button.</summary>
    Public Sub ShowList(ByVal pData As List(Of String), ByVal psFieldTitles As String, Optional ByVal psTitle As String = "")
        On Error GoTo L1
        mbMultiple = False
        SetHead(psFieldTitles, 0)
        For i As Integer = 0 To pData.Count - 1
            fgList.AddItem(pData(i))
        Next
        fgList.AutoSize(0, fgList.Cols - 1)
        If psTitle = "" Then psTitle = _T("資料視窗", "")
        ShowPick(psTitle, True)
L0:
        Exit Sub
L1:
        ErrorProc("frmSelect.ShowList")
        Resume L0
    End Sub

    ''' <summary>Empties the grid and gives it the headers of psHead, and at least piCols columns.</summary>
    Private Sub SetHead(ByVal psHead As String, ByVal piCols As Integer)
        Dim aHead() As String = Split(psHead, "|")
        Dim i As Integer
        With fgList
            .Rows = .FixedRows
            .Cols = IIf(aHead.Length > piCols, aHead.Length, piCols)
            For i = 0 To .Cols - 1
                .Item(0, i) = IIf(i < aHead.Length, aHead(i), "")
            Next
        End With
    End Sub

    Private Sub LoadRS(ByVal pRS As FitsRS, ByVal psHead As String)
        Dim i As Integer, iRow As Integer
        SetHead(psHead, pRS.FieldCount)
        With fgList
            Do While Not pRS.EOF
                .Rows = .Rows + 1
                iRow = .Rows - 1
                For i = 0 To pRS.FieldCount - 1
                    .Item(iRow, i) = pRS(i) & ""
                Next
                pRS.MoveNext()
            Loop
            .AutoSize(0, .Cols - 1)
        End With
    End Sub

    ''' <summary>Shows the dialog; False when it was closed without a valid OK.</summary>
    Private Function ShowPick(ByVal psTitle As String, ByVal pbSingleButton As Boolean) As Boolean
        If psTitle = "" Then psTitle = _T("資料選擇視窗", "")
        Me.Text = _T(psTitle, "")
        cmdOK.Visible = Not pbSingleButton
        cmdCancel.Text = IIf(pbSingleButton, _T("離開", ""), _T("取消", ""))
        If fgList.Rows > fgList.FixedRows Then fgList.Row = fgList.FixedRows
        mvCancel = True
        If Me.Visible Then Me.Hide()
        Me.ActiveControl = fgList
        Me.ShowDialog()
        ShowPick = Not mvCancel
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo L1
        Dim liRow As Integer = fgList.Row
        If liRow < fgList.FixedRows Then
            frmMsg.ShowMsg(_T("請選擇一筆資料, 或按[取消]", ""), "", False)
            GoTo L0
        End If
        mvCancel = False
        ' Column 0 gives the code and column 1 the description.
        PickCode = fgList.Item(liRow, 0)
        PickDscp = IIf(fgList.Cols > 1, fgList.Item(liRow, 1), "")
        Me.Close()
L0:
        Exit Sub
L1:
        ErrorProc("frmSelect.cmdOK_Click")
        Resume L0
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        PickCode = ""
        PickDscp = ""
        Me.Close()
    End Sub

    Private Sub fgList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgList.Click
        On Error GoTo L1
        Dim liRow As Integer = fgList.Row
        If Not mbMultiple Then Exit Sub
        If liRow < fgList.FixedRows Then GoTo L0
        ' PowderBlue marks a row; clearing the mark gives the row the grid's own colour back.
        If fgList.RowData(liRow) = "S" Then
            fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, liRow, 0, liRow, fgList.Cols - 1) = Nothing
            fgList.RowData(liRow) = ""
        Else
            fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, liRow, 0, liRow, fgList.Cols - 1) = Color.PowderBlue
            fgList.RowData(liRow) = "S"
        End If
L0:
        Exit Sub
L1:
        ErrorProc("frmSelect.fgList_Click")
        Resume L0
    End Sub

    ''' <summary>In a single pick a double click is OK.</summary>
    Private Sub fgList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgList.DoubleClick
        If mbMultiple Or cmdOK.Visible = False Then Exit Sub
        If fgList.Row >= fgList.FixedRows Then cmdOK_Click(cmdOK, e)
    End Sub

    Public Sub New()
        InitializeComponent()
        cmdOK.Text = _T("確定", "")
        cmdCancel.Text = _T("取消", "")
    End Sub
End Class
