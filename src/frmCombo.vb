''' <summary>
''' The pick list. fgCode holds a header row and one row per choice: the code in column 0 and
''' its description in column 1. PickRST, PickSQL and PickItem fill it from records (the first
''' two fields; more fields show as more columns); PickList and SelectItem offer the rows a
''' caller put in fgCode (fgCode.AddItem or AddItem). OK or a double click hands back the code
''' and the description of the chosen row and returns True; cancel returns False and leaves
''' both as they were. Titles that are not empty replace the column headers.
''' </summary>
Public Class frmCombo
    Private mbOK As Boolean = False
    Private msCode As String = ""
    Private msDscp As String = ""

    Public Function PickRST(ByRef pRS As FitsRS, ByRef psCode As String, Optional ByRef psDscp As String = "", _
                            Optional ByVal psTitle1 As String = "", Optional ByVal psTitle2 As String = "") As Boolean
        On Error GoTo ErrorHandler
        PickRST = False
        LoadRS(pRS)
        PickRST = ShowPick(psCode, psDscp, psTitle1, psTitle2, fgCode.FixedRows)
        Exit Function
ErrorHandler:
        ErrorProc("frmCombo.PickRST")
    End Function

    ''' <summary>Runs the caller's SQL on goFC and picks from its rows.</summary>
    Public Function PickSQL(ByVal psSQL As String, ByRef psCode As String, Optional ByRef psDscp As String = "", _
                            Optional ByVal psTitle1 As String = "", Optional ByVal psTitle2 As String = "") As Boolean
        On Error GoTo ErrorHandler
        PickSQL = False
        LoadRS(goFC.Execute(psSQL, 0))
        PickSQL = ShowPick(psCode, psDscp, psTitle1, psTitle2, fgCode.FixedRows)
        Exit Function
ErrorHandler:
        ErrorProc("frmCombo.PickSQL")
    End Function

    Public Function PickItem(ByVal psSQL As String, ByRef psCode As String, Optional ByRef psDscp As String = "", _
                             Optional ByVal psTitle1 As String = "", Optional ByVal psTitle2 As String = "") As Boolean
        PickItem = PickSQL(psSQL, psCode, psDscp, psTitle1, psTitle2)
    End Function

    Public Function PickList(ByRef psCode As String, Optional ByRef psDscp As String = "", _
                             Optional ByVal psTitle1 As String = "", Optional ByVal psTitle2 As String = "") As Boolean
        On Error GoTo ErrorHandler
        PickList = False
        PickList = ShowPick(psCode, psDscp, psTitle1, psTitle2, fgCode.FixedRows)
        Exit Function
ErrorHandler:
        ErrorProc("frmCombo.PickList")
    End Function

    ''' <summary>As PickList, with the cursor starting on the row whose code is psCode.</summary>
    Public Function SelectItem(ByRef psCode As String, Optional ByRef psDscp As String = "", _
                               Optional ByVal psTitle1 As String = "", Optional ByVal psTitle2 As String = "") As Boolean
        On Error GoTo ErrorHandler
        Dim iRow As Integer
        SelectItem = False
        iRow = fgCode.FindRow(psCode & "", fgCode.FixedRows, 0)
        If psCode & "" = "" Or iRow < 0 Then iRow = fgCode.FixedRows
        SelectItem = ShowPick(psCode, psDscp, psTitle1, psTitle2, iRow)
        Exit Function
ErrorHandler:
        ErrorProc("frmCombo.SelectItem")
    End Function

    Public Sub AddItem(ByVal psCode As String, ByVal psDscp As String)
        fgCode.AddItem(psCode & vbTab & psDscp)
    End Sub

    ''' <summary>Puts the records in fgCode: one column per field, at least the two of code and
    ''' description, with the description hidden when there is only the code.</summary>
    Private Sub LoadRS(ByVal pRS As FitsRS)
        Dim i As Integer, iRow As Integer
        With fgCode
            .Rows = .FixedRows
            .Cols = IIf(pRS.FieldCount > 2, pRS.FieldCount, 2)
            For i = 0 To .Cols - 1
                .ColHidden(i) = False
                If i < pRS.FieldCount Then .Item(0, i) = pRS.FieldName(i)
            Next
            .Item(0, 0) = _T("代碼", "")
            .Item(0, 1) = _T("說明", "")
            Do While Not pRS.EOF
                .Rows = .Rows + 1
                iRow = .Rows - 1
                For i = 0 To pRS.FieldCount - 1
                    .Item(iRow, i) = pRS(i) & ""
                Next
                pRS.MoveNext()
            Loop
            .AutoSize(0, .Cols - 1)
            If pRS.FieldCount < 2 Then
                .ColHidden(1) = True
                .ColWidth(0) = .Width - 3
            End If
        End With
    End Sub

    Private Function ShowPick(ByRef psCode As String, ByRef psDscp As String, ByVal psTitle1 As String, ByVal psTitle2 As String, ByVal piRow As Integer) As Boolean
        ShowPick = False
        If fgCode.Rows <= fgCode.FixedRows Then
            frmMsg.ShowMsg(_T("查不到資料", ""), "", False)
            Exit Function
        End If
        If psTitle1 <> "" Then fgCode.Item(0, 0) = psTitle1
        If psTitle2 <> "" And fgCode.Cols > 1 Then fgCode.Item(0, 1) = psTitle2
        fgCode.Row = piRow
        fgCode.ShowCell(piRow, 0)
        mbOK = False
        If Me.Visible Then Me.Hide()
        Me.ActiveControl = fgCode
        Me.ShowDialog()
        If mbOK = False Then Exit Function
        psCode = msCode
        psDscp = msDscp
        ShowPick = True
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo ErrorHandler
        Dim iRow As Integer = fgCode.Row
        If iRow < fgCode.FixedRows Then
            frmMsg.ShowMsg(_T("請選擇一筆資料, 或按[取消]", ""), "", False)
            Exit Sub
        End If
        msCode = fgCode.Item(iRow, 0) & ""
        msDscp = ""
        If fgCode.Cols > 1 Then msDscp = fgCode.Item(iRow, 1) & ""
        mbOK = True
        Me.Close()
        Exit Sub
ErrorHandler:
        ErrorProc("frmCombo.cmdOK_Click")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        mbOK = False
        Me.Close()
    End Sub

    Private Sub fgCode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgCode.DoubleClick
        If fgCode.Row >= fgCode.FixedRows Then cmdOK_Click(cmdOK, e)
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.Text = _T("請選擇", "")
        cmdOK.Text = _T("確定", "")
        cmdCancel.Text = _T("取消", "")
        fgCode.Item(0, 0) = _T("代碼", "")
        fgCode.Item(0, 1) = _T("說明", "")
        fgCode.ColWidth(0) = 110
    End Sub
End Class
