' A modal dialog for choosing a table and its sitting number. The constructor sets fonts and
' status colours. Load turns each row of TBLAREA into a visible tab. Selecting a tab rebuilds that
' area's table buttons from tblinfo. Clicking a button checks the table's current status, sets
' miTblSeq and mSelectedTbl, and closes the dialog with OK. ShowSelect then copies these two
' fields to its ByRef arguments.
Option Strict Off
Option Explicit On

Imports ADODB

Public Class fmSelectTBL
    '選擇桌次及併入的桌號
    Const MarginTop = 23
    Const MarginLeft = 32
    Const TopStep = 89
    Const LeftStop = 107
    Const ButtonWidth = 85
    Const ButtonHeight = 71
    Const RowCount = 9

    ''' <summary>
    ''' Index of the tab whose area number matches the saved default area; stays -1 when nothing
    ''' matches, and Load then falls back to tab 0.
    ''' </summary>
    Dim miDispAreaIdx As Integer = -1

    Dim msTblInfoFont As String = ""
    Dim miTblInfoFontSize0 As Integer
    Dim miTblInfoFontSize1 As Integer

    Dim miAreaNo As Integer
    ''' <summary>
    ''' Set from the clicked button's Tag in cmdTbl_Click and read by ShowSelect once the dialog
    ''' returns OK.
    ''' </summary>
    Dim mSelectedTbl As TBLINFO
    ''' <summary>
    ''' Sitting number handed back to the caller: 0 for an empty table, otherwise a TblSeq from an
    ''' open OrderH row.
    ''' </summary>
    Dim miTblSeq As Integer
    Dim mTblButtonList As List(Of Button) '家長介面使用

    Dim mvColorS0 As String
    Dim mvColorS1 As String
    Dim mvColorS2 As String
    Dim mvColorS3 As String
    Dim mvColorS4 As String
    Dim mvTSColor1 As String
    Dim mvTSColor2 As String
    Dim mvTSColor3 As String
    Dim mvTSColor4 As String
    Dim mvTSColor5 As String
    Dim miTSTime1 As Integer
    Dim miTSTime2 As Integer
    Dim miTSTime3 As Integer
    Dim mcColorST(4) As Color '各狀態的顏色
    Dim mcTSColor(5) As Color '各桌次時間的顏色
    Dim mvNoTblLock As String = "" '是否不能預刷

    Private Sub InitForm()
        On Error GoTo ErrHand

        Dim vParamName As String = "", vParamValue As String = ""

        Me.Text = ""
        initCaption(Me, False)

        '設定桌號資訊所顯示的欄位
        msTblInfoFont = "Times New Roman" '暫不使用多語言
        miTblInfoFontSize0 = 16 '第一行, 桌號時的字體大小
        miTblInfoFontSize1 = 12 '第二行, 狀態需要時的字體大小
        ' A failed lookup blanks the value before parsing; a parsed size replaces the default only
        ' when it is above 5, so 4 keeps 16 while 20 gives 20.
        If goFC.GetParamValue("TblFontSize_0", vParamValue) = False Then
            vParamValue = ""
        End If
        If ValFS(vParamValue) > 5 Then miTblInfoFontSize0 = ValFS(vParamValue)
        If goFC.GetParamValue("TblFontSize_1", vParamValue) = False Then
            vParamValue = ""
        End If
        If ValFS(vParamValue) > 5 Then miTblInfoFontSize1 = ValFS(vParamValue)

        ' Colours are kept as hex strings and turned into Color values in DispTblInfo, each
        ' converted together with AliceBlue.
        mvColorS0 = "&HFFFFC0" '空桌的底色
        mvColorS1 = "&H80C0FF" '點單中的底色/請單中的底色
        mvColorS2 = "&HC0C0FF" '已進單/已印單的底色
        mvColorS3 = "&HFF80FF" '保留中桌位的底色
        mvColorS4 = "&HFFFF" '其它顯示的底色, 可修改

        Exit Sub
ErrHand:
        ErrorProc("InitForm")
        ' Resume Next reports the error and carries on with the following statement, so a failure
        ' here leaves the remaining defaults in place.
        Resume Next
    End Sub

    Function ShowSelect(ByRef psAreaNo As String, ByRef psTblNo As String, ByRef psTblName As String, ByRef piTblSeq As Integer) As Boolean
        On Error GoTo ErrHand
        ShowSelect = False

        ' ShowDialog blocks until DialogResult is set, to OK by cmdTbl_Click or to Cancel by
        ' cmdExit; on any result other than OK the ByRef arguments are left untouched.
        If ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Function '沒選擇, 離開

        psTblName = mSelectedTbl.TblName
        psAreaNo = mSelectedTbl.AreaNo
        psTblNo = mSelectedTbl.TblNo
        piTblSeq = miTblSeq
        ShowSelect = True
ExitPos:
        Exit Function
ErrHand:
        ErrorProc("ShowSelect")
        Resume Next
    End Function

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub fmSelectTBL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrHand

        Dim i As Integer, ii As Integer, j As Integer
        Dim rs As FitsRS
        Dim vText As String = ""
        Dim vMsg As String = ""

        ' Every design-time tab page is reset and hidden first, so only pages filled from TBLAREA
        ' below are shown.
        For Each lTabPage As C1.Win.C1Command.C1DockingTabPage In Me.tabPage.TabPages
            lTabPage.Text = ""
            lTabPage.Tag = ""
            lTabPage.TabVisible = False
            lTabPage.BackColor = Color.AntiqueWhite
        Next

        ' Default area saved under AP7/WS/DispTBLarea; a value of zero or less becomes -1 so no
        ' tab can match it.
        i = ValFS(GetSetting("AP7", "WS", "DispTBLarea", ""))
        If i <= 0 Then i = -1

        vSQL = "select * from TBLAREA order by AreaNo "
        rs = goFC.Execute(vSQL, 0)

        ' Areas beyond the number of tab pages are dropped: with 5 pages and 7 areas only the
        ' first 5 by AreaNo appear.
        ii = 0 : j = Me.tabPage.TabCount - 1
        Do While Not rs.EOF
            If ii > j Then Exit Do
            Dim lTabPage As C1.Win.C1Command.C1DockingTabPage
            lTabPage = Me.tabPage.TabPages.Item(ii)
            lTabPage.Text = rs.Item("AreaName") & ""
            lTabPage.Tag = rs.Item("AreaNo") & ""
            lTabPage.TabVisible = True
            If i > 0 And i = ValFS(lTabPage.Tag) Then miDispAreaIdx = ii
            ii = ii + 1
            rs.MoveNext()
        Loop

        ' Selecting the tab is done last, after all tags are filled, because drawing reads the
        ' area number from the selected tab's Tag.
        If miDispAreaIdx >= 0 Then
            Me.tabPage.SelectedIndex = miDispAreaIdx '最後再顯示預設區域
        Else
            Me.tabPage.SelectedIndex = 0 '最後再顯示第一個
        End If

        Exit Sub
ErrHand:
        ErrorProc("fmSelectTBL_Load")
        Resume Next
    End Sub

    Private Sub cmdTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTBL.Click
        On Error GoTo ErrHand

        Dim i As Integer
        Dim rs As FitsRS
        Dim vMsg As String = "", vText As String = ""

        ' The Tag holds the TBLINFO attached when DispTblInfo created the button.
        mSelectedTbl = TryCast(sender, Button).Tag

        '檢查是否為正確的桌號
        vSQL = "Select * From TblInfo Where TblName = " & QuotStr(mSelectedTbl.TblName, False)
        rs = goFC.Execute(vSQL, 0)
        ' The table is re-read by name so its status comes from the database now, not from when
        ' the buttons were drawn.
        If rs.EOF Then
            vMsg = _T("桌號錯誤", "")
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo ExitPos
        End If

        ' SeqCount picks the path: -1 (reserved) is refused, 0 gives sitting 0, 1 takes the lowest
        ' open sitting, above 1 lets the user choose.
        i = ValFS(rs.Item("SeqCount") & "") '顯示狀態
        Select Case i
            Case -1 '保留中
                vMsg = _T("本桌狀態保留中!", "")
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo ExitPos

            Case 0 '空桌
                miTblSeq = 0

            Case 1 '有點單/請單時
                vSQL = "SELECT TblName, TblSeq, CustTotal, FileDate, OrderAmt "
                vSQL = vSQL & " FROM OrderH "
                vSQL = vSQL & " Where OPDate is NULL "
                vSQL = vSQL & " And TblName = " & QuotStr(mSelectedTbl.TblName, False)
                ' Open orders are those with no OPDate, a blank BillTime or CheckNo, and neither
                ' void remark.
                vSQL = vSQL & " And (BillTime = '' or CheckNo = '' ) " '還沒結帳或請單
                vSQL = vSQL & " And Remark <> " & QuotStr(_T("點單作廢", ""), False)
                vSQL = vSQL & " And Remark <> " & QuotStr(_T("作廢點單", ""), False)
                vSQL = vSQL & " ORDER BY TblSeq "
                rs = goFC.Execute(vSQL, 0)
                If rs.EOF = False Then
                    ' The query is sorted by TblSeq, so the first row is the lowest open sitting.
                    miTblSeq = ValFS(rs.Item("TblSeq") & "")
                Else
                    vMsg = _T("桌次查詢錯誤", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo ExitPos
                End If


            Case Is > 1 '已結帳
                vSQL = "SELECT TblName, TblSeq, CustTotal, OrderAmt, FileDate "
                vSQL = vSQL & " FROM OrderH "
                vSQL = vSQL & " Where OPDate is NULL "
                vSQL = vSQL & " And TblName = " & QuotStr(mSelectedTbl.TblName, False)
                vSQL = vSQL & " And (BillTime = '' or CheckNo = '' ) " '還沒結帳或請單
                vSQL = vSQL & " And Remark <> " & QuotStr(_T("點單作廢", ""), False)
                vSQL = vSQL & " And Remark <> " & QuotStr(_T("作廢點單", ""), False)
                vSQL = vSQL & " ORDER BY TblSeq "
                rs = goFC.Execute(vSQL, 0)

                ' Columns shown are name, sitting, guests, amount and time; cancelling the pick
                ' returns early without setting DialogResult, so the dialog stays open.
                If frmSelect.PickRST(rs, _T("桌名|序號|客數|金額|時間", ""), _T("請選擇桌次", ""), False, 40) = False Then GoTo ExitPos
                miTblSeq = ValFS(frmSelect.PickDscp)
        End Select

        ' Setting DialogResult closes the modal dialog and hands control back to ShowSelect.
        Me.DialogResult = Windows.Forms.DialogResult.OK

ExitPos:
        Exit Sub
ErrHand:
        ErrorProc("cmdTbl_Click")
        Resume Next
    End Sub

    Private Sub DispTblInfo(ByVal piAreaNo As Integer, Optional ByVal pbShowDetail As Boolean = False)
        On Error GoTo ErrHand

        Dim lCount As Integer = 0
        Dim rs As FitsRS
        Dim btn As Button
        Dim vText As String = "", vColor As String = ""
        Dim lOldCtrls As New List(Of Control)
        Dim lOldFonts As New List(Of Font)
        ' Old buttons and any fonts not shared with the tab's own font are collected, detached and
        ' disposed, so redrawing an area does not pile up handles; the identity check keeps the
        ' inherited tab font alive.
        For Each lCtrl As Control In Me.tabPage.SelectedTab.Controls
            lOldCtrls.Add(lCtrl)
            If lCtrl.Font IsNot Me.tabPage.SelectedTab.Font Then lOldFonts.Add(lCtrl.Font)
        Next
        Me.tabPage.SelectedTab.Controls.Clear()
        For Each lCtrl As Control In lOldCtrls
            lCtrl.Dispose()
        Next
        For Each lFont As Font In lOldFonts
            lFont.Dispose()
        Next
        ' DoEvents lets the cleared tab repaint before the new buttons are built.
        DoEvents()

        vSQL = "select * from tblinfo "
        vSQL = vSQL & " where areano = " & piAreaNo
        ' Tables whose Remark starts with X are left out of the layout.
        vSQL = vSQL & " And not (Remark like 'X%') "
        vSQL = vSQL & " order by tblno "
        rs = goFC.Execute(vSQL, 0)

        Dim lTbl As TBLINFO
        Dim lDscp As String
        lCount = 0

        Do Until rs.EOF
            lTbl = New TBLINFO(rs)
            ' A table name starting with r or R gets a RoundButton instead of a flat one.
            If LeftFS(lTbl.TblName, 1).ToLower = "r" Then
                btn = New RoundButton
                btn.BackColor = Color.LightGray
            Else
                btn = New Button
                btn.FlatStyle = FlatStyle.Flat
            End If

            btn.Visible = False
            btn.Text = lTbl.TblName
            btn.Tag = lTbl

            ' Stored sizes are used only when positive, otherwise the 85 by 71 default applies.
            If lTbl.DispWidth <= 0 Then
                btn.Width = ButtonWidth
            Else
                btn.Width = lTbl.DispWidth
            End If

            If lTbl.DispHeight <= 0 Then
                btn.Height = ButtonHeight
            Else
                btn.Height = lTbl.DispHeight
            End If

            ' A positive DispTop places the button at its stored Top and Left; otherwise it takes
            ' the grid slot given by lCount, which counts every table, stored or not.
            If lTbl.DispTop <= 0 Then
                btn.Top = MarginTop + Int(lCount / RowCount) * TopStep
                btn.Left = MarginLeft + (lCount Mod RowCount) * LeftStop
            Else
                btn.Top = lTbl.DispTop
                btn.Left = lTbl.DispLeft
            End If

            ' Colour and font follow SeqCount: reserved and in-use tables use the smaller
            ' second-line size, empty tables the bold first-line size.
            Select Case lTbl.SeqCount
                Case Is < 0 '顯示狀態 客人所見
                    '-1 保留中的桌號
                    btn.BackColor = TransLateColor(mvColorS3, Color.AliceBlue)
                    btn.Font = New Font(msTblInfoFont, miTblInfoFontSize1)
                    btn.TextAlign = ContentAlignment.MiddleCenter
                    btn.Text = lTbl.TblName

                Case 0 '0 空桌
                    btn.Font = New Font(msTblInfoFont, miTblInfoFontSize0, FontStyle.Bold)
                    btn.BackColor = TransLateColor(mvColorS0, Color.AliceBlue)

                Case 1 '用餐中, 可以點單
                    btn.Font = New Font(msTblInfoFont, miTblInfoFontSize1)
                    btn.TextAlign = ContentAlignment.MiddleCenter
                    btn.BackColor = TranlateColor(mvColorS1, Color.AliceBlue, True)
                    btn.Text = lTbl.TblName

                Case Is > 1 '已結帳/已併單
                    '還有未計費的點單
                    btn.BackColor = TranlateColor(mvColorS2, Color.AliceBlue, True)
                    lDscp = lTbl.TblName & "(" & lTbl.SeqCount & ")"
                    btn.Text = lTbl.TblName

            End Select

            lCount += 1
            ' Every button shares cmdTbl_Click, which finds its table through the button's Tag.
            AddHandler btn.Click, AddressOf cmdTbl_Click
            btn.Visible = True
            ' Buttons stay hidden while they are configured and are shown just before joining the
            ' selected tab.
            Me.tabPage.SelectedTab.Controls.Add(btn)
            rs.MoveNext()
        Loop

        Exit Sub
ErrHand:
        ErrorProc("DispTblInfo")
        Resume Next
    End Sub

    Function getTBLInfo(ByVal psTblName As String, ByRef psText As String, ByRef psColor As String) As Boolean
        On Error GoTo ErrHand
        getTBLInfo = False

        ' The text is always the table name and the colour always the in-use colour, whatever the
        ' name.
        psText = psTblName
        psColor = mvColorS1

        getTBLInfo = True
        Exit Function
ErrHand:
        ErrorProc("getTBLInfo")
        Resume Next
    End Function
    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        InitForm()
    End Sub

    Private Sub tabPage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabPage.SelectedIndexChanged
        On Error GoTo ErrHand
        Dim vSQL As String = ""
        Dim vText As String = ""
        ' SelectedIndex is negative when no tab is selected, and then there is nothing to draw.
        If Me.tabPage.SelectedIndex < 0 Then Exit Sub

        ' The tab's Tag holds the AreaNo written in Load, so it is parsed back into a number for
        ' the area query.
        miAreaNo = Val(Me.tabPage.SelectedTab.Tag)
        DispTblInfo(miAreaNo)
        Exit Sub
ErrHand:
        ErrorProc("tabPage_SelectedIndexChanged")
        Resume Next
    End Sub
End Class
