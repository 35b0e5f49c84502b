Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Adds the items of a set meal to the order grid. A set's items are the MENUITEM rows whose
''' Remark is the set's name, of the set's own TypeNo or a TypeNo from 2101 up, grouped by
''' CtrlFlag: a group with one item is added at once, and for a group with several the cashier
''' picks one (the rows with Remark V or X of the same group are offered too, as fmPickS2 offers
''' them). A "稍後…" item may be picked to choose the dish later (fmAP03 fgTmp_Click, fmPickS2).
''' </summary>
Public Class fmSetAuto

    Private Const mcAUTOSET_TYPE = 2101
    Private miMenuItemFontSize As Int32             ' 面版上 按鈕 物件 字的 尺寸
    Private mItemButtonList As New List(Of Button)   ' 顯示品項對應的 button
    Private miPage As Integer                        ' 目前的頁 index
    Private mOptions As New List(Of Integer)         ' 這一組可選的品項 (fgList 的 Row)
    Private miPicked As Integer                      ' 選到的品項 (fgList 的 Row), -1 = 取消

    ' fgList columns, one row per MENUITEM row of the set
    Private Const FGL_TypeNo As Integer = 0
    Private Const FGL_ItemName As Integer = 1
    Private Const FGL_ItemCode As Integer = 2
    Private Const FGL_ItemType As Integer = 3
    Private Const FGL_KPType As Integer = 4
    Private Const FGL_Price1 As Integer = 5
    Private Const FGL_Price2 As Integer = 6
    Private Const FGL_Price3 As Integer = 7
    Private Const FGL_CtrlFlag As Integer = 8
    Private Const FGL_Remark As Integer = 9
    Private Const FGL_AvailQty As Integer = 10

    ''' <summary>
    ''' Adds the items of set psItemName (TypeNo piTypeNo) to pfgTmp. For an S1 or SN set they go
    ''' after its row, the current row of pfgTmp, with its quantity; for MM (後續點餐) the set
    ''' itself is not on the grid and they are added with quantity 1. Cancelling a choice stops
    ''' there and keeps the items added so far.
    ''' </summary>
    Public Sub ShowForm(ByVal piTypeNo As Integer, ByVal psItemName As String, ByVal psItemType As String, ByVal pfgTmp As C1FlexGridClassic)
        On Error GoTo L1
        Dim lRS As FitsRS
        Dim loGroups As New List(Of String)
        Dim lsGroup As String
        Dim ldQty As Decimal
        Dim i As Integer

        fgList.Rows = 0
        vSQL = "SELECT * FROM MENUITEM"
        vSQL = vSQL & " WHERE ( TypeNo = ? OR TypeNo >= ? )"
        vSQL = vSQL & "   AND ItemType <> 'S1' "
        vSQL = vSQL & "   AND ItemType <> 'SN' "
        vSQL = vSQL & "   AND ( Remark = ? OR Remark IN ('V', 'X') )"
        vSQL = vSQL & " ORDER BY TypeNo, ItemNo, Remark DESC"
        lRS = goFC.ExecuteP(vSQL, piTypeNo, mcAUTOSET_TYPE, psItemName)
        While Not lRS.EOF
            fgList.AddItem(lRS("TypeNo") & vbTab & lRS("ItemName") & vbTab & lRS("ItemCode") & vbTab & lRS("ItemType") & vbTab & lRS("KPType") _
                & vbTab & lRS("Price1") & vbTab & lRS("Price2") & vbTab & lRS("Price3") & vbTab & lRS("CtrlFlag") & vbTab & lRS("Remark") & vbTab & lRS("AvailQty"))
            ' The set's own rows name its groups, in menu order.
            If lRS("Remark") = psItemName And Not loGroups.Contains(lRS("CtrlFlag") & "") Then
                loGroups.Add(lRS("CtrlFlag") & "")
            End If
            lRS.MoveNext()
        End While
        If loGroups.Count = 0 Then Exit Sub

        ldQty = 1
        Select Case psItemType
            Case "S1", "SN"
                If pfgTmp.Row > 0 Then ldQty = ValFS(pfgTmp.Item(pfgTmp.Row, 3))
                If ldQty <= 0 Then ldQty = 1
        End Select

        lblTitle.Text = psItemName
        For Each lsGroup In loGroups
            mOptions.Clear()
            For i = 0 To fgList.Rows - 1
                If fgList.Item(i, FGL_CtrlFlag) = lsGroup Then mOptions.Add(i)
            Next
            If mOptions.Count = 1 Then
                miPicked = mOptions(0)
            Else
                miPicked = -1
                miPage = 0
                lblMsg.Text = _T("請選擇", "") & " " & lsGroup
                DisplayItem()
                Me.ShowDialog()
                If miPicked < 0 Then Exit Sub
            End If
            AddSetItem(pfgTmp, miPicked, ldQty)
        Next
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmSetAuto_ShowForm")
        Resume L0
    End Sub

    ''' <summary>
    ''' Appends row piRow of fgList to pfgTmp as fmAP03.AddFgTmp lays out an order line: price 1,
    ''' no note, not yet saved (RNo 0), list number counted past the rows already sent (pfgTmp.Tag).
    ''' </summary>
    Private Sub AddSetItem(ByVal pfgTmp As C1FlexGridClassic, ByVal piRow As Integer, ByVal pdQty As Decimal)
        On Error GoTo L1
        Dim s As String
        Dim ldPrice As Decimal
        Dim liRow As Integer

        ldPrice = ValFS(fgList.Item(piRow, FGL_Price1))
        s = CStr(pfgTmp.Rows - ValFS(CStr(pfgTmp.Tag)))
        s = s & vbTab & fgList.Item(piRow, FGL_ItemName)
        s = s & vbTab & ""                                 ' PriceCap
        s = s & vbTab & CStr(pdQty)
        s = s & vbTab & CStr(pdQty * ldPrice)
        s = s & vbTab & CStr(ldPrice)
        s = s & vbTab & "1"                                ' PriceType
        s = s & vbTab & fgList.Item(piRow, FGL_ItemType)
        s = s & vbTab & fgList.Item(piRow, FGL_TypeNo)
        s = s & vbTab & fgList.Item(piRow, FGL_KPType)
        s = s & vbTab & ""                                 ' ItemNote
        s = s & vbTab & ""                                 ' DelMark
        s = s & vbTab & fgList.Item(piRow, FGL_Remark)
        s = s & vbTab & CStr(ValFS(fgList.Item(piRow, FGL_AvailQty)))
        s = s & vbTab & fgList.Item(piRow, FGL_ItemCode)
        s = s & vbTab & fgList.Item(piRow, FGL_CtrlFlag)
        s = s & vbTab & CStr(ValFS(fgList.Item(piRow, FGL_Price1)))
        s = s & vbTab & CStr(ValFS(fgList.Item(piRow, FGL_Price2)))
        s = s & vbTab & CStr(ValFS(fgList.Item(piRow, FGL_Price3)))
        s = s & vbTab & "" & vbTab & "" & vbTab & ""       ' Price1Cap..Price3Cap
        s = s & vbTab & ""                                 ' ServType
        s = s & vbTab & "0"                                ' RNo
        pfgTmp.AddItem(s)

        liRow = pfgTmp.Rows - 1
        Select Case fgList.Item(piRow, FGL_ItemType)
            Case "S2", "SX"
                pfgTmp.Cell(CellPropertySettings.flexcpForeColor, liRow, 1) = Color.Blue
                pfgTmp.Cell(CellPropertySettings.flexcpAlignment, liRow, 1) = AlignmentSettings.flexAlignRightCenter
            Case "A1", "AN", "T1", "TN"
                pfgTmp.Cell(CellPropertySettings.flexcpForeColor, liRow, 1) = Color.Red
                pfgTmp.Cell(CellPropertySettings.flexcpAlignment, liRow, 1) = AlignmentSettings.flexAlignRightCenter
        End Select
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmSetAuto_AddSetItem")
        Resume L0
    End Sub

    Private Sub DisplayItem()
        On Error GoTo L1
        Dim li As Integer, lj As Integer
        Dim lvLastRow As Integer
        Dim ldPrice As Decimal

        lvLastRow = Int(mOptions.Count / mItemButtonList.Count)
        If mOptions.Count Mod mItemButtonList.Count > 0 Then
            lvLastRow = lvLastRow + 1
        End If
        If miPage < 0 Then miPage = 0
        If miPage > lvLastRow - 1 Then miPage = lvLastRow - 1
        cmdPagePrev.Visible = (miPage > 0)
        cmdPageNext.Visible = (miPage < lvLastRow - 1)

        For li = 0 To mItemButtonList.Count - 1
            mItemButtonList(li).Text = ""
            mItemButtonList(li).Tag = -1
            mItemButtonList(li).Visible = False
        Next

        lj = 0
        For li = miPage * mItemButtonList.Count To mOptions.Count - 1
            If lj > mItemButtonList.Count - 1 Then Exit For
            mItemButtonList(lj).Text = fgList.Item(mOptions(li), FGL_ItemName)
            ' A priced choice shows what it adds to the set.
            ldPrice = ValFS(fgList.Item(mOptions(li), FGL_Price1))
            If ldPrice <> 0 Then
                mItemButtonList(lj).Text = mItemButtonList(lj).Text & vbCrLf & "+" & ldPrice
            End If
            mItemButtonList(lj).Tag = mOptions(li)
            mItemButtonList(lj).Visible = True
            lj = lj + 1
        Next
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmSetAuto_DisplayItem")
        Resume L0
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

        ' 6 rows by 6 columns gives 36 choices per page.
        AddButtonToPanel(pnlMain, 6, 6, mItemButtonList)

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

    Private Sub cmdItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1
        Dim btnItem As Button = TryCast(sender, Button)
        If CInt(btnItem.Tag) < 0 Then Exit Sub
        miPicked = CInt(btnItem.Tag)
        ' Setting DialogResult hides the form as Hide does; under Mono it also enables the calling
        ' form again, which Hide leaves disabled.
        Me.DialogResult = DialogResult.OK
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdItem_Click")
        Resume L0
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        miPicked = -1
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
