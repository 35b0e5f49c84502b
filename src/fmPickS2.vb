Public Class fmPickS2
    ''' <summary>
    ''' Point size for the 48 picker buttons, read once in initForm before the buttons are built; it
    ''' defaults to 11 when the MenuItemFontSize parameter is absent.
    ''' </summary>
    Private miMenuItemFontSize As Int32             ' 面版上 按鈕 物件 字的 尺寸
    ''' <summary>
    ''' Filled by AddButtonToPanel row by row (8 rows of 6), so its Count is the page size that
    ''' DisplayItem pages by.
    ''' </summary>
    Private mItemButtonList As New List(Of Button) ' 顯示品項對應的 button

    ''' <summary>
    ''' Set True only by cmdItem_Click and False by PickS2Item and cmdExit_Click; PickS2Item reads
    ''' it after ShowDialog returns to decide whether to hand back the picked values.
    ''' </summary>
    Private mbOK As Boolean

    ''' <summary>
    ''' Rows whose TypeNo is at or above this value are offered whatever S1 type was passed in.
    ''' </summary>
    Private Const mcAUTOSET_TYPE = 2101
    Private mvItemName As String ' 傳出來的 S2 品名
    Private mvKPType As String   ' 傳出來的 Item 廚房單類別
    Private mvItemCode As String ' 傳出來的 Item 品名代碼

    ''' <summary>
    ''' Zero-based page shown by DisplayItem; the paging buttons only step it, and DisplayItem
    ''' clamps it back into range.
    ''' </summary>
    Private miPage As Integer                       ' 目前的頁 index

    ''' <summary>
    ''' Empties the grid and returns to the first page so that a reused form does not keep the
    ''' previous call's options.
    ''' </summary>
    Private Sub Clear()
        On Error GoTo L1

        fgList.Rows = 0
        miPage = 0

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("frmPickS2_InitForm")
        Resume L0
    End Sub

    Private Sub AddItem(ByVal pvItemName As String, ByVal pvItemKPType As String)
        On Error GoTo L1
        If Trim(pvItemName) = "" Then
        Else
            fgList.AddItem(pvItemName & vbTab & pvItemKPType)
        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("frmPickS2_AddItem")
        Resume L0
    End Sub


    Private Sub DisplayItem()
        '目的:顯示item button

        '程式說明：先填滿一頁的項目後，才分行，值使其顯示項目為 向上對齊、向左對齊

        On Error GoTo L1
        Dim li As Integer, lj As Integer, lk As Integer
        Dim lvItem As String
        Dim lvColorCode As String
        Dim lvLastRow As Integer       ' 最後一頁 的 Row Index
        Dim lvStartIdxRow As Integer   ' 起始 index
        Dim lvEndIdxRow As Integer     ' 結束 index
        Dim liRow As Integer

        ' Page count is the ceiling of rows over buttons; for example, 100 rows with 48 buttons
        ' gives Int(2.08) = 2 plus 1 for the remainder of 4, so 3 pages. With no rows it is 0,
        ' miPage clamps to -1 and every button stays hidden.
        lvLastRow = Int(fgList.Rows / mItemButtonList.Count)
        If fgList.Rows Mod mItemButtonList.Count > 0 Then
            lvLastRow = lvLastRow + 1
        End If

        If miPage < 0 Then
            miPage = 0
        End If
        If miPage > lvLastRow - 1 Then
            miPage = lvLastRow - 1
        End If

        If lvLastRow <= 1 Then
            cmdPagePrev.Visible = False
            cmdPageNext.Visible = False
        ElseIf miPage = 0 Then
            cmdPagePrev.Visible = False
            cmdPageNext.Visible = True
        ElseIf miPage = lvLastRow - 1 Then
            cmdPagePrev.Visible = True
            cmdPageNext.Visible = False
        Else
            cmdPagePrev.Visible = True
            cmdPageNext.Visible = True
        End If

        ' All buttons are reset first so that a short last page leaves no stale captions or row
        ' indexes from the previous page.
        For li = 0 To mItemButtonList.Count - 1
            mItemButtonList(li).Text = ""
            mItemButtonList(li).Tag = ""
            mItemButtonList(li).Visible = False
        Next

        If fgList.Rows <> 0 Then
            ' On page 2 of the example, rows 96 to 143 are scanned, but the loop stops at row 99,
            ' so only 4 buttons show.
            lvStartIdxRow = miPage * mItemButtonList.Count
            lvEndIdxRow = (miPage + 1) * mItemButtonList.Count - 1

            lj = 0
            For liRow = lvStartIdxRow To lvEndIdxRow
                If liRow > fgList.Rows - 1 Then Exit For

                lvItem = Trim(fgList.Item(liRow, 0))
                lvColorCode = Trim(fgList.Item(liRow, 1))

                ' Blank names are skipped without using a button, so the visible buttons stay
                ' packed to the top-left.
                If lvItem = "" Then
                Else
                    mItemButtonList(lj).Text = lvItem
                    ' Tag carries the grid row index, from which cmdItem_Click reads the
                    ' kitchen-ticket type and item code.
                    mItemButtonList(lj).Tag = liRow
                    mItemButtonList(lj).Visible = True
                    lj = lj + 1
                    If lj > mItemButtonList.Count - 1 Then Exit For
                End If
            Next
        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("frmPickS2_DisplayItem")
        Resume L0
    End Sub

    Public Function PickS2Item(ByVal pvS1ItemName As String, ByVal pvS1TypeNo As String, ByVal pvCtrlFlag As String, ByRef pvItemName As String, ByRef pvKPType As String, ByRef pvItemCode As String) As Boolean

        On Error GoTo L1
        Dim lSqlRs As FitsRS

        Dim lvItemName As String
        Dim lvKPType As String
        Dim lvItemCode As String

        ' The grid is rebuilt from the database on every call, in three columns: name,
        ' kitchen-ticket type and item code.
        Call Clear()


        vSQL = "select * from menuitem "
        ' Only the S1 type number is passed through Val and placed unquoted; the other caller
        ' values go through QuotStr.
        vSQL = vSQL & " WHERE ( TypeNo = " & Val(pvS1TypeNo)
        vSQL = vSQL & "       OR TypeNo >= " & mcAUTOSET_TYPE & " ) "
        vSQL = vSQL & "   AND ItemType <> 'S1' "
        vSQL = vSQL & "   AND ItemType <> 'SN' "
        vSQL = vSQL & "   AND CtrlFlag  = " & QuotStr(pvCtrlFlag, False)
        ' Keeps rows whose TypeNo matches the S1 type or is an auto-set type, excludes S1 and SN
        ' item types, requires the given CtrlFlag, drops names that begin with the prefix from _T,
        ' and keeps only remarks that equal the S1 item name or are V or X.
        vSQL = vSQL & "   AND Not ( ItemName like " & QuotStr(_T("稍後%", ""), False) & " ) "
        vSQL = vSQL & "   AND ( Remark = " & QuotStr(pvS1ItemName, False)
        vSQL = vSQL & "       OR Remark IN ('V', 'X') )"

        ' Because of remark desc, among rows with the same TypeNo and itemNo, a remark of X sorts
        ' before V, and both sort before most item-name remarks.
        vSQL = vSQL & " order by TypeNo, itemNo , remark desc "


        lSqlRs = goFC.Execute(vSQL, 0)
        While Not lSqlRs.EOF
            lvKPType = lSqlRs("KPtype") & ""
            lvItemName = lSqlRs("ItemName") & ""
            lvItemCode = lSqlRs("ItemCode") & ""
            fgList.AddItem(lvItemName & vbTab & lvKPType & vbTab & lvItemCode)

            lSqlRs.MoveNext()
        End While

        Me.mbOK = False
        DisplayItem()

        ' Blocks until a button hides the form; the click handlers fill the mv fields before
        ' hiding.
        Me.ShowDialog()

        If Me.mbOK = True Then
            pvItemName = mvItemName
            pvKPType = mvKPType
            pvItemCode = mvItemCode
        Else
            pvItemName = ""
            pvKPType = ""
            pvItemCode = ""
        End If

        ' If an error jumps to L1 before this line, the function returns False.
        PickS2Item = Me.mbOK

L0:
        On Error Resume Next
        Exit Function


L1:
        ErrorProc("frmPickS2_PickS2Item")
        Resume L0

    End Function


    Private Sub AddButtonToPanel(ByRef pPanel As System.Windows.Forms.Panel, ByVal piRows As Integer, ByVal piCols As Integer, ByRef pList As List(Of Button))
        On Error GoTo L1

        Dim liMargin As Integer     ' Button 之間的間距
        Dim liButtonHeight As Integer ' Button 的高度
        Dim liButtonWidth As Integer ' Button 的寬度
        Dim liSize As Integer
        Dim liLeft As Integer, liTop As Integer
        Dim lvFontName As String    ' 字型

        liMargin = 3

        Dim lK As Integer, lH As Integer, lV As Integer

        If piRows > 0 Then
            pPanel.Controls.Clear()
            ' Space is split after removing a margin on each side of every cell; for example, a
            ' panel 435 high with 8 rows gives Int((435 - 27) / 8) = 51 per button.
            liSize = (piRows + 1) * liMargin
            liButtonHeight = Int((pPanel.Height - liSize) / piRows)
            liSize = (piCols + 1) * liMargin
            liButtonWidth = Int((pPanel.Width - liSize) / piCols)
            lvFontName = "Arial"

            For lH = 0 To piRows - 1
                For lV = 0 To piCols - 1
                    Dim btnItem As New Button
                    btnItem.Width = liButtonWidth
                    btnItem.Height = liButtonHeight
                    ' Each button sits one margin plus its column's full cell width from the left,
                    ' so margins appear between and around all the buttons.
                    btnItem.Left = liMargin + (lV * (liMargin + liButtonWidth))
                    btnItem.Top = liMargin + (lH * (liMargin + liButtonHeight))
                    btnItem.Font = New Font(lvFontName, miMenuItemFontSize)
                    btnItem.BackColor = Color.LightYellow
                    btnItem.FlatStyle = FlatStyle.Standard

                    pPanel.Controls.Add(btnItem)

                    ' Runtime buttons get no Handles clause, so each is wired to the shared
                    ' handler here.
                    AddHandler btnItem.Click, AddressOf Me.cmdItem_Click
                    ' 必須要 加入 此 button 是因為 cmdItem_Click 是蓋過 的 function pickItem
                    pList.Add(btnItem)
                Next
            Next

        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("AddButtonToPanel")
        Resume L0
    End Sub



    Private Sub initForm()

        On Error GoTo L1
        Dim lvFontSize As String

        If goFC.GetParamValue("MenuItemFontSize", lvFontSize) = False Then
            miMenuItemFontSize = 11
        Else
            ' ValFS converts the parameter text to the font size.
            miMenuItemFontSize = ValFS(lvFontSize)
        End If

        initCaption(Me, False) ' 讀入 表單上所有物件(控件)的中文名稱

        ' Builds the 8 by 6 grid of buttons once per form instance, so the page size is 48.
        AddButtonToPanel(pnlMain, 8, 6, mItemButtonList)

        Me.Text = ""
        Me.CenterToScreen()

        ' The form title is blanked here, after initCaption has run.
        Me.Cursor = Cursors.Default
L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("InitForm:")

        Resume L0

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lvTime As String = Format(Now, "HH:mm:ss")
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        ' Hiding ends the modal ShowDialog in PickS2Item, which then clears the outputs and
        ' returns False.
        mbOK = False
        Me.Hide()
    End Sub

    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()

    End Sub

    Private Sub cmdItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdItem.Click
        On Error GoTo L1

        Dim btnItem As Button
        Dim liRow As Integer
        btnItem = TryCast(sender, Button)

        ' The caption is the trimmed name taken from grid column 0 by DisplayItem.
        mvItemName = btnItem.Text
        ' Reads the clicked option's own grid row from Tag, so the KP type and code belong
        ' together even when two options share a name.
        liRow = CInt(btnItem.Tag)
        mvKPType = Trim(fgList.Item(liRow, 1))
        If liRow < 0 Then
            mvItemCode = ""
        Else
            mvItemCode = fgList.Item(liRow, 2)
        End If

        ' The flag is set before Hide so that PickS2Item sees the choice once ShowDialog returns.
        mbOK = True
        Me.Hide()


L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdItem_Click")


        Resume L0

    End Sub

    Private Sub cmdPagePrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPagePrev.Click
        On Error GoTo L1

        ' Going past either end is harmless because DisplayItem clamps miPage before drawing.
        miPage = miPage - 1
        DisplayItem()

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("frmPickS2_cmdPagePrev_Click")
        Resume L0
    End Sub


    Private Sub cmdPageNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPageNext.Click
        On Error GoTo L1
        miPage = miPage + 1
        DisplayItem()

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("frmPickS2_cmdPageNext_Click")
        Resume L0

    End Sub

End Class
