''' <summary>
''' Picks notes (flavours) for an order line from MENUNOTE. The notes of TypeNo 1001 belong to
''' one item (Remark = ItemName); the notes of any other TypeNo belong to that menu type, and
''' their Remark is the price added per unit when the note is chosen. Several notes can be
''' chosen; they are joined with "." as the POS note buttons join them.
''' </summary>
Public Class fmItemNote

    Private Const mcITEMNOTE_TYPE = "1001"           ' 單品口味的 TypeNo
    Private miMenuItemFontSize As Int32             ' 面版上 按鈕 物件 字的 尺寸
    Private mNoteButtonList As New List(Of Button)   ' 顯示口味對應的 button
    Private mPicked As New List(Of Integer)          ' 已選口味在 fgList 的 Row, 依點選順序
    Private miPage As Integer                        ' 目前的頁 index
    Private mbOK As Boolean

    ''' <summary>
    ''' Shows the notes of psTypeNo (of item psItemName for TypeNo 1001) and returns True when
    ''' confirmed: psItemNote is the chosen notes joined with "." ("" when none is chosen, which
    ''' the callers take as clearing the note) and psAddPrice the added unit price of the chosen
    ''' notes ("" when none). False, with both left as they were, on cancel or when there are no
    ''' notes to choose.
    ''' </summary>
    Public Function ShowForm(ByVal psTypeNo As String, ByRef psItemNote As String, ByRef psAddPrice As String, Optional ByVal psItemName As String = "") As Boolean
        On Error GoTo L1
        Dim lRS As FitsRS
        Dim i As Integer
        Dim lsNote As String
        Dim ldAddPrice As Decimal

        ShowForm = False
        fgList.Rows = 0
        mPicked.Clear()
        miPage = 0

        If Trim(psTypeNo) = mcITEMNOTE_TYPE Then
            vSQL = "SELECT ItemNote, '' as Remark, ListNo FROM MENUNOTE"
            vSQL = vSQL & " WHERE TypeNo = " & mcITEMNOTE_TYPE
            vSQL = vSQL & "   AND Remark = ?"
            vSQL = vSQL & " ORDER BY ListNo"
            lRS = goFC.ExecuteP(vSQL, psItemName)
            lblTitle.Text = psItemName
        Else
            vSQL = "SELECT ItemNote, Remark, ListNo FROM MENUNOTE"
            vSQL = vSQL & " WHERE TypeNo = ?"
            vSQL = vSQL & " ORDER BY ListNo"
            lRS = goFC.ExecuteP(vSQL, CInt(Val(psTypeNo)))
            lblTitle.Text = _T("口味備註", "")
        End If
        While Not lRS.EOF
            ' Grid columns: 0 = note, 1 = added unit price (MENUNOTE.Remark).
            If Trim(lRS("ItemNote") & "") <> "" Then
                fgList.AddItem(lRS("ItemNote") & vbTab & lRS("Remark"))
            End If
            lRS.MoveNext()
        End While
        If fgList.Rows = 0 Then Exit Function

        mbOK = False
        DisplayItem()
        DispPicked()
        Me.ShowDialog()
        If mbOK = False Then Exit Function

        lsNote = ""
        ldAddPrice = 0
        For i = 0 To mPicked.Count - 1
            ' A "-" note goes in front without a separator, as on the POS note buttons.
            If fgList.Item(mPicked(i), 0) = "-" Then
                lsNote = "-" & lsNote
            ElseIf lsNote = "" Or lsNote = "-" Then
                lsNote = lsNote & fgList.Item(mPicked(i), 0)
            Else
                lsNote = lsNote & "." & fgList.Item(mPicked(i), 0)
            End If
            ldAddPrice = ldAddPrice + ValFS(fgList.Item(mPicked(i), 1))
        Next
        psItemNote = lsNote
        If ldAddPrice <> 0 Then
            psAddPrice = CStr(ldAddPrice)
        Else
            psAddPrice = ""
        End If
        ShowForm = True
L0:
        On Error Resume Next
        Exit Function
L1:
        ErrorProc("fmItemNote_ShowForm")
        Resume L0
    End Function

    Private Sub DisplayItem()
        On Error GoTo L1
        Dim li As Integer, lj As Integer
        Dim liRow As Integer
        Dim lvLastRow As Integer

        ' Pages needed for the notes, e.g. 45 notes on 36 buttons give 2 pages.
        lvLastRow = Int(fgList.Rows / mNoteButtonList.Count)
        If fgList.Rows Mod mNoteButtonList.Count > 0 Then
            lvLastRow = lvLastRow + 1
        End If
        If miPage < 0 Then miPage = 0
        If miPage > lvLastRow - 1 Then miPage = lvLastRow - 1
        cmdPagePrev.Visible = (miPage > 0)
        cmdPageNext.Visible = (miPage < lvLastRow - 1)

        For li = 0 To mNoteButtonList.Count - 1
            mNoteButtonList(li).Text = ""
            mNoteButtonList(li).Tag = -1
            mNoteButtonList(li).Visible = False
        Next

        lj = 0
        For liRow = miPage * mNoteButtonList.Count To fgList.Rows - 1
            If lj > mNoteButtonList.Count - 1 Then Exit For
            ' Tag carries the note's grid row, which cmdItem_Click adds to or removes from the
            ' chosen list.
            mNoteButtonList(lj).Text = fgList.Item(liRow, 0)
            If ValFS(fgList.Item(liRow, 1)) <> 0 Then
                mNoteButtonList(lj).Text = mNoteButtonList(lj).Text & vbCrLf & "+" & ValFS(fgList.Item(liRow, 1))
            End If
            mNoteButtonList(lj).Tag = liRow
            mNoteButtonList(lj).Visible = True
            If mPicked.Contains(liRow) Then
                mNoteButtonList(lj).BackColor = Color.Orange
            Else
                mNoteButtonList(lj).BackColor = Color.LightYellow
            End If
            lj = lj + 1
        Next
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmItemNote_DisplayItem")
        Resume L0
    End Sub

    ''' <summary>Shows the chosen notes and their added price in lblMsg.</summary>
    Private Sub DispPicked()
        Dim i As Integer
        Dim s As String = ""
        Dim ldAddPrice As Decimal = 0
        For i = 0 To mPicked.Count - 1
            If s <> "" Then s = s & "."
            s = s & fgList.Item(mPicked(i), 0)
            ldAddPrice = ldAddPrice + ValFS(fgList.Item(mPicked(i), 1))
        Next
        If ldAddPrice <> 0 Then s = s & " " & _T("加價", "") & ":" & ldAddPrice
        lblMsg.Text = s
    End Sub

    Private Sub AddButtonToPanel(ByRef pPanel As System.Windows.Forms.Panel, ByVal piRows As Integer, ByVal piCols As Integer, ByRef pList As List(Of Button))
        On Error GoTo L1
        Dim liMargin As Integer = 3
        Dim liSize As Integer
        Dim liButtonHeight As Integer, liButtonWidth As Integer
        Dim lH As Integer, lV As Integer

        If piRows <= 0 Then Exit Sub
        pPanel.Controls.Clear()
        liSize = (piRows + 1) * liMargin
        liButtonHeight = Int((pPanel.Height - liSize) / piRows)
        liSize = (piCols + 1) * liMargin
        liButtonWidth = Int((pPanel.Width - liSize) / piCols)
        For lH = 0 To piRows - 1
            For lV = 0 To piCols - 1
                Dim btnItem As New Button
                btnItem.Width = liButtonWidth
                btnItem.Height = liButtonHeight
                btnItem.Left = liMargin + (lV * (liMargin + liButtonWidth))
                btnItem.Top = liMargin + (lH * (liMargin + liButtonHeight))
                btnItem.Font = New Font("Arial", miMenuItemFontSize)
                btnItem.BackColor = Color.LightYellow
                btnItem.FlatStyle = FlatStyle.Standard
                pPanel.Controls.Add(btnItem)
                AddHandler btnItem.Click, AddressOf Me.cmdItem_Click
                pList.Add(btnItem)
            Next
        Next
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("AddButtonToPanel")
        Resume L0
    End Sub

    Private Sub initForm()
        On Error GoTo L1
        Dim lvFontSize As String = ""

        If goFC.GetParamValue("MenuItemFontSize", lvFontSize) = False Then
            miMenuItemFontSize = 11
        Else
            miMenuItemFontSize = ValFS(lvFontSize)
        End If
        If miMenuItemFontSize <= 0 Then miMenuItemFontSize = 11

        initCaption(Me, False)

        ' 6 rows by 6 columns gives 36 note buttons per page.
        AddButtonToPanel(pnlMain, 6, 6, mNoteButtonList)

        Me.CenterToScreen()
        Me.Cursor = Cursors.Default
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("InitForm:")
        Resume L0
    End Sub

    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()
    End Sub

    ' A note button toggles its note: chosen notes are orange and kept in the order chosen.
    Private Sub cmdItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1
        Dim btnItem As Button = TryCast(sender, Button)
        Dim liRow As Integer = CInt(btnItem.Tag)
        If liRow < 0 Then Exit Sub
        If mPicked.Contains(liRow) Then
            mPicked.Remove(liRow)
            btnItem.BackColor = Color.LightYellow
        Else
            mPicked.Add(liRow)
            btnItem.BackColor = Color.Orange
        End If
        DispPicked()
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdItem_Click")
        Resume L0
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        mbOK = True
        ' Setting DialogResult hides the form as Hide does; under Mono it also enables the calling
        ' form again, which Hide leaves disabled.
        Me.DialogResult = DialogResult.OK
    End Sub

    ' Clears the choice; confirming with nothing chosen clears the line's note.
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        On Error Resume Next
        mPicked.Clear()
        DisplayItem()
        DispPicked()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        mbOK = False
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdPagePrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPagePrev.Click
        On Error Resume Next
        miPage = miPage - 1
        DisplayItem()
    End Sub

    Private Sub cmdPageNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPageNext.Click
        On Error Resume Next
        miPage = miPage + 1
        DisplayItem()
    End Sub

End Class
