Option Strict Off
Option Explicit On

''' <summary>
''' The table map: one tab per area (TBLAREA), one button per table (TBLINFO) coloured by its state.
''' With table service it is the POS's main form (or a dialog opened from the menu), and picking a
''' table opens its order in fmAP03.POSOrder. Without table service the POS uses it only to pick a
''' table (ShowTbl). TBLINFO.Status holds which POS has the table open: "O:POSID" while ordering,
''' "C:POSID" while checking out, "" when free (CheckTblStatus / ClearTblStatus).
''' </summary>
Public Class fmTblInfo
    '桌況圖
    Const MarginTop = 23
    Const MarginLeft = 32
    Const TopStep = 89
    Const LeftStop = 107
    Const ButtonWidth = 85
    Const ButtonHeight = 71
    Const RowCount = 9
    Const RefreshSec = 30 '桌況自動更新秒數

    Dim mbTableService As Boolean = False '桌台服務(點餐)模式
    Dim mbPickMode As Boolean = False 'ShowTbl 選桌模式
    Dim mbAreaShown As Boolean = False
    Dim mbFilling As Boolean = False
    Dim miAreaNo As Integer
    Dim miTick As Integer
    Dim mSelectedTbl As TBLINFO

    Dim msTblInfoFont As String = ""
    Dim miTblInfoFontSize0 As Integer
    Dim miTblInfoFontSize1 As Integer

    Dim mvColorS0 As String
    Dim mvColorS1 As String
    Dim mvColorS2 As String
    Dim mvColorS3 As String
    Dim mvColorS4 As String
    Dim miTSTime As New List(Of Integer) '桌況顯示代碼(TSColor)的起始分鐘數, 由小到大
    Dim mcTSColor As New List(Of Color) '對應的顏色

    ''' <summary>Open orders of one table, summed for its button.</summary>
    Private Class TblOrders
        Public OrderCount As Integer
        Public BillCount As Integer
        Public CustTotal As Integer
        Public OrderAmt As Decimal
        Public FirstTime As Date = Date.MaxValue
    End Class

    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        InitForm()
    End Sub

    Private Sub InitForm()
        On Error GoTo ErrHand

        Dim vParamValue As String = ""

        Me.Text = _T("桌況", "") & " " & gPOSID
        initCaption(Me, False)
        lblMode.Text = Format(Now, "HH:mm:ss")
        lblMsg.Text = ""
        cmdChgTbl.Visible = False
        cmdMenu.Visible = False
        cmdQuery.Visible = False

        '設定桌號資訊所顯示的欄位
        msTblInfoFont = "Times New Roman" '暫不使用多語言
        miTblInfoFontSize0 = 16 '第一行, 桌號時的字體大小
        miTblInfoFontSize1 = 12 '第二行, 狀態需要時的字體大小
        If goFC.GetParamValue("TblFontSize_0", vParamValue) = False Then
            vParamValue = ""
        End If
        If ValFS(vParamValue) > 5 Then miTblInfoFontSize0 = ValFS(vParamValue)
        If goFC.GetParamValue("TblFontSize_1", vParamValue) = False Then
            vParamValue = ""
        End If
        If ValFS(vParamValue) > 5 Then miTblInfoFontSize1 = ValFS(vParamValue)

        mvColorS0 = "&HFFFFC0" '空桌的底色
        mvColorS1 = "&H80C0FF" '點單中的底色
        mvColorS2 = "&HC0C0FF" '已印單的底色
        mvColorS3 = "&HFF80FF" '保留中桌位的底色
        mvColorS4 = "&HFFFF" '其它顯示的底色: 別台/本台正在點單或結帳

        LoadTSColor()

        Timer1.Interval = 1000
        Timer1.Enabled = True
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_InitForm")
        Resume Next
    End Sub

    ''' <summary>
    ''' xxCODE TSColor (桌況顯示代碼): Dscp is the colour (VB6 colour string), Remark the number of
    ''' minutes after the table's first open order from which that colour is used.
    ''' </summary>
    Private Sub LoadTSColor()
        On Error GoTo ErrHand
        Dim rs As FitsRS
        Dim liMin As Integer
        Dim i As Integer

        miTSTime.Clear()
        mcTSColor.Clear()
        vSQL = "SELECT Code, Dscp, Remark FROM xxCODE WHERE CodeType = 'TSColor' ORDER BY Code"
        rs = goFC.Execute(vSQL, 0)
        Do Until rs.EOF
            If Trim(rs("Dscp") & "") <> "" Then
                liMin = ValFS(rs("Remark") & "")
                i = 0
                Do While i < miTSTime.Count
                    If miTSTime(i) > liMin Then Exit Do
                    i = i + 1
                Loop
                miTSTime.Insert(i, liMin)
                mcTSColor.Insert(i, TranlateColor(rs("Dscp") & "", Color.Empty, True))
            End If
            rs.MoveNext()
        Loop
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_LoadTSColor")
        Resume Next
    End Sub

    ''' <summary>The TSColor colour for a table open piMinutes, or Color.Empty when none applies.</summary>
    Private Function GetTSColor(ByVal piMinutes As Integer) As Color
        Dim i As Integer
        GetTSColor = Color.Empty
        For i = 0 To miTSTime.Count - 1
            If miTSTime(i) > piMinutes Then Exit For
            GetTSColor = mcTSColor(i)
        Next
    End Function

    ''' <summary>Table-service mode: picking a table opens its order. Called before the map is shown.</summary>
    Public Sub SetTableService()
        On Error GoTo ErrHand
        mbTableService = True
        lblTitle.Text = _T("桌況", "")
        cmdChgTbl.Visible = True
        cmdQuery.Visible = True
        cmdMenu.Visible = (gsStartPOS = "Y")
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_SetTableService")
        Resume Next
    End Sub

    ''' <summary>
    ''' Lets the POS pick a table: returns True with the table's area number, table number and name,
    ''' or False when the map is left without a pick (the arguments keep their values).
    ''' </summary>
    Public Function ShowTbl(ByRef psAreaNo As String, ByRef psTblNo As String, ByRef psTblName As String) As Boolean
        On Error GoTo ErrHand
        Dim lbChgTbl As Boolean, lbMenu As Boolean, lbQuery As Boolean

        ShowTbl = False
        lbChgTbl = cmdChgTbl.Visible
        lbMenu = cmdMenu.Visible
        lbQuery = cmdQuery.Visible
        mbPickMode = True
        mSelectedTbl = Nothing
        lblTitle.Text = _T("請選擇桌號", "")
        cmdChgTbl.Visible = False
        cmdMenu.Visible = False
        cmdQuery.Visible = False
        DispArea()

        If ShowDialog() <> Windows.Forms.DialogResult.OK Then GoTo ExitPos '沒選擇, 離開
        If mSelectedTbl Is Nothing Then GoTo ExitPos

        psAreaNo = mSelectedTbl.AreaNo
        psTblNo = mSelectedTbl.TblNo
        psTblName = mSelectedTbl.TblName
        ShowTbl = True
ExitPos:
        On Error Resume Next
        mbPickMode = False
        cmdChgTbl.Visible = lbChgTbl
        cmdMenu.Visible = lbMenu
        cmdQuery.Visible = lbQuery
        If mbTableService Then lblTitle.Text = _T("桌況", "")
        Exit Function
ErrHand:
        ErrorProc("fmTblInfo_ShowTbl")
        Resume ExitPos
    End Function

    ''' <summary>
    ''' Marks the table as open at this POS: psStatus "O" while ordering, "C" while checking out.
    ''' False when the table is unknown, or another POS has it open and the user does not take it
    ''' over, or another POS took it at the same moment.
    ''' </summary>
    Public Function CheckTblStatus(ByVal psTblName As String, ByVal psStatus As String) As Boolean
        On Error GoTo ErrHand
        Dim rs As FitsRS
        Dim lsStatus As String
        Dim lsNew As String
        Dim vMsg As String

        CheckTblStatus = False
        lsNew = psStatus & ":" & gPOSID

        vSQL = "SELECT Status FROM TBLINFO WHERE TblName = ?"
        rs = goFC.ExecuteP(vSQL, psTblName)
        If rs.EOF Then
            vMsg = _T("桌號錯誤", "") & ":" & psTblName
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo ExitPos
        End If
        lsStatus = rs("Status") & ""

        If lsStatus <> "" And StatusPOS(lsStatus) <> gPOSID Then
            '別台正在使用
            vMsg = psTblName & " " & StatusText(lsStatus) & vbCrLf & _T("是否仍要開啟?", "")
            If frmSure.ShowMsg(vMsg, "", True) = False Then GoTo ExitPos
        End If

        vSQL = "UPDATE TBLINFO SET Status = ?, UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " WHERE TblName = ? AND Status = ?"
        goFC.ExecuteP(vSQL, lsNew, psTblName, lsStatus)

        '再讀一次: 同時被別台開啟時, 只有先寫入的一台成功
        vSQL = "SELECT Status FROM TBLINFO WHERE TblName = ?"
        rs = goFC.ExecuteP(vSQL, psTblName)
        If rs.EOF Then GoTo ExitPos
        lsStatus = rs("Status") & ""
        If lsStatus <> lsNew Then
            vMsg = psTblName & " " & StatusText(lsStatus)
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo ExitPos
        End If

        CheckTblStatus = True
ExitPos:
        On Error Resume Next
        Exit Function
ErrHand:
        ErrorProc("fmTblInfo_CheckTblStatus")
        Resume ExitPos
    End Function

    ''' <summary>Frees the table (Status = '') once its order is sent, held, paid or left.</summary>
    Public Sub ClearTblStatus(ByVal psTblName As String)
        On Error GoTo ErrHand
        vSQL = "UPDATE TBLINFO SET Status = '' WHERE TblName = ?"
        goFC.ExecuteP(vSQL, psTblName)
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_ClearTblStatus")
        Resume Next
    End Sub

    ''' <summary>The POS ID in a Status value such as "O:POS01".</summary>
    Private Function StatusPOS(ByVal psStatus As String) As String
        Dim i As Integer
        i = InStr(psStatus, ":")
        If i > 0 Then
            StatusPOS = Mid(psStatus, i + 1)
        Else
            StatusPOS = ""
        End If
    End Function

    Private Function StatusText(ByVal psStatus As String) As String
        Select Case LeftFS(psStatus, 1)
            Case "C"
                StatusText = StatusPOS(psStatus) & _T("結帳中", "")
            Case "O"
                StatusText = StatusPOS(psStatus) & _T("點單中", "")
            Case Else
                StatusText = _T("使用中", "") & StatusPOS(psStatus)
        End Select
    End Function

    Private Sub fmTblInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrHand
        If Not mbAreaShown Then DispArea()
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_Load")
        Resume Next
    End Sub

    ''' <summary>
    ''' One tab per TBLAREA row in AreaNo order, the area of the DispTBLarea setting selected (else the
    ''' one shown before, else the first); then draws the selected area's tables.
    ''' </summary>
    Private Sub DispArea()
        On Error GoTo ErrHand

        Dim rs As FitsRS
        Dim i As Integer, ii As Integer
        Dim liSelect As Integer
        Dim lTabPage As C1.Win.C1Command.C1DockingTabPage

        mbFilling = True
        mbAreaShown = True
        For Each lTabPage In tabArea.TabPages.ToList()
            tabArea.Controls.Remove(lTabPage)
            lTabPage.Dispose()
        Next

        i = ValFS(GetSetting("AP7", "WS", "DispTBLarea", ""))
        If i <= 0 Then i = miAreaNo

        vSQL = "select * from TBLAREA order by AreaNo "
        rs = goFC.Execute(vSQL, 0)
        ii = 0 : liSelect = 0
        Do While Not rs.EOF
            lTabPage = New C1.Win.C1Command.C1DockingTabPage
            lTabPage.Text = rs.Item("AreaName") & ""
            lTabPage.Tag = rs.Item("AreaNo") & ""
            lTabPage.BackColor = Color.AntiqueWhite
            lTabPage.AutoScroll = True
            tabArea.Controls.Add(lTabPage)
            If i > 0 And i = ValFS(lTabPage.Tag) Then liSelect = ii
            ii = ii + 1
            rs.MoveNext()
        Loop
        mbFilling = False

        If tabArea.TabCount = 0 Then
            miAreaNo = 0
            lblMsg.Text = _T("沒有區域資料", "") & "(TBLAREA)"
            Exit Sub
        End If
        If tabArea.SelectedIndex <> liSelect Then
            mbFilling = True
            tabArea.SelectedIndex = liSelect
            mbFilling = False
        End If
        miAreaNo = Val(tabArea.SelectedTab.Tag)
        DispTblInfo(miAreaNo)
        Exit Sub
ErrHand:
        mbFilling = False
        ErrorProc("fmTblInfo_DispArea")
        Resume Next
    End Sub

    Private Sub tabArea_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabArea.SelectedIndexChanged
        On Error GoTo ErrHand
        If mbFilling Then Exit Sub
        If Me.tabArea.SelectedIndex < 0 Then Exit Sub
        miAreaNo = Val(Me.tabArea.SelectedTab.Tag)
        DispTblInfo(miAreaNo)
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_tabArea_SelectedIndexChanged")
        Resume Next
    End Sub

    ''' <summary>
    ''' Draws the area's tables (not those whose Remark starts with X), at their saved place or in
    ''' rows of 9. States, from TBLINFO.SeqCount and the open orders (ORDERH, OPDate IS NULL, not
    ''' paid, not voided):
    ''' SeqCount &lt; 0: kept (guests entered / held), colour S3, with the table's Remark;
    ''' no open order and SeqCount 0: free, colour S0;
    ''' open orders, every one with a printed bill (CheckNo set, BillTime ''): billed, colour S2;
    ''' otherwise occupied: the TSColor colour for the minutes since its first order, else S1.
    ''' A table open at a POS (Status set) is drawn in S4 with who has it.
    ''' </summary>
    Private Sub DispTblInfo(ByVal piAreaNo As Integer)
        On Error GoTo ErrHand

        Dim lCount As Integer = 0
        Dim rs As FitsRS
        Dim btn As Button
        Dim lPage As C1.Win.C1Command.C1DockingTabPage
        Dim lOrders As New Dictionary(Of String, TblOrders)
        Dim lo As TblOrders
        Dim lsName As String
        Dim lsLine2 As String, lsLine3 As String
        Dim liMin As Integer
        Dim lColor As Color
        Dim liFree As Integer, liUsed As Integer

        lPage = Me.tabArea.SelectedTab
        If lPage Is Nothing Then Exit Sub

        '未結帳的點單
        vSQL = "SELECT TblName, CheckNo, BillTime, CustTotal, OrderAmt, FileDate FROM ORDERH"
        vSQL = vSQL & " WHERE OPDate is NULL"
        vSQL = vSQL & " AND (BillTime = '' or CheckNo = '')" '還沒結帳或請單
        vSQL = vSQL & " AND Remark <> ? AND Remark <> ?"
        vSQL = vSQL & " AND TblName IN (SELECT TblName FROM TBLINFO WHERE AreaNo = ?)"
        rs = goFC.ExecuteP(vSQL, _T("點單作廢", ""), _T("作廢點單", ""), piAreaNo)
        Do Until rs.EOF
            lsName = rs("TblName") & ""
            If Not lOrders.TryGetValue(lsName, lo) Then
                lo = New TblOrders
                lOrders.Add(lsName, lo)
            End If
            lo.OrderCount = lo.OrderCount + 1
            If rs("CheckNo") & "" <> "" Then lo.BillCount = lo.BillCount + 1 '已印帳單
            lo.CustTotal = lo.CustTotal + ValFS(rs("CustTotal") & "")
            lo.OrderAmt = lo.OrderAmt + ValFS(rs("OrderAmt") & "")
            If IsDate(rs("FileDate")) Then
                If CDate(rs("FileDate")) < lo.FirstTime Then lo.FirstTime = CDate(rs("FileDate"))
            End If
            rs.MoveNext()
        Loop

        Me.SuspendLayout()
        For Each lCtl As Control In lPage.Controls.Cast(Of Control).ToList()
            lPage.Controls.Remove(lCtl)
            lCtl.Dispose()
        Next

        vSQL = "select * from TBLINFO "
        vSQL = vSQL & " where AreaNo = ?"
        vSQL = vSQL & " And not (Remark like 'X%') "
        vSQL = vSQL & " order by TblNo "
        rs = goFC.ExecuteP(vSQL, piAreaNo)

        Dim lTbl As TBLINFO
        Do Until rs.EOF
            lTbl = New TBLINFO(rs)
            If LeftFS(lTbl.TblName, 1).ToLower = "r" Then
                btn = New RoundButton
            Else
                btn = New Button
                btn.FlatStyle = FlatStyle.Flat
            End If
            btn.Visible = False
            btn.Tag = lTbl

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
            If lTbl.DispTop <= 0 Then
                btn.Top = MarginTop + Int(lCount / RowCount) * TopStep
                btn.Left = MarginLeft + (lCount Mod RowCount) * LeftStop
            Else
                btn.Top = lTbl.DispTop
                btn.Left = lTbl.DispLeft
            End If

            If Not lOrders.TryGetValue(lTbl.TblName, lo) Then lo = New TblOrders
            lsName = lTbl.TblName
            If lo.OrderCount > 1 Then lsName = lsName & "(" & lo.OrderCount & ")"
            lsLine2 = ""
            lsLine3 = ""
            btn.TextAlign = ContentAlignment.MiddleCenter

            If lTbl.SeqCount < 0 Then
                '-1 保留中的桌號(客人已入場/暫保留)
                lColor = TranlateColor(mvColorS3, Color.AliceBlue, True)
                lsLine2 = lTbl.Remark
                If lsLine2 = "" Then lsLine2 = _T("保留中", "")
                liUsed = liUsed + 1
            ElseIf lTbl.SeqCount = 0 And lo.OrderCount = 0 Then
                '空桌
                lColor = TranlateColor(mvColorS0, Color.AliceBlue, True)
                liFree = liFree + 1
            Else
                If lo.OrderCount > 0 Then
                    If lo.FirstTime <> Date.MaxValue Then
                        lsLine2 = Format(lo.FirstTime, "HH:mm")
                    End If
                    If lo.CustTotal > 0 Then lsLine2 = Trim(lsLine2 & " " & lo.CustTotal & _T("人", ""))
                    lsLine3 = FormatFS(lo.OrderAmt, gAmtFmt)
                End If
                If lo.OrderCount > 0 And lo.BillCount = lo.OrderCount Then
                    '已印帳單
                    lColor = TranlateColor(mvColorS2, Color.AliceBlue, True)
                    lsLine3 = _T("已印單", "") & " " & lsLine3
                Else
                    '用餐中
                    lColor = Color.Empty
                    If lo.FirstTime <> Date.MaxValue Then
                        liMin = DateDiff(DateInterval.Minute, lo.FirstTime, Now)
                        lColor = GetTSColor(liMin)
                    End If
                    If lColor.IsEmpty Then lColor = TranlateColor(mvColorS1, Color.AliceBlue, True)
                End If
                liUsed = liUsed + 1
            End If

            If lTbl.Status <> "" Then
                '正在點單或結帳
                lColor = TranlateColor(mvColorS4, Color.AliceBlue, True)
                lsLine3 = StatusText(lTbl.Status)
            End If

            btn.BackColor = lColor
            If lsLine2 = "" And lsLine3 = "" Then
                btn.Font = New Font(msTblInfoFont, miTblInfoFontSize0, FontStyle.Bold)
                btn.Text = lsName
            Else
                btn.Font = New Font(msTblInfoFont, miTblInfoFontSize1)
                btn.Text = lsName
                If lsLine2 <> "" Then btn.Text = btn.Text & vbCrLf & lsLine2
                If lsLine3 <> "" Then btn.Text = btn.Text & vbCrLf & lsLine3
            End If

            lCount += 1
            AddHandler btn.Click, AddressOf cmdTbl_Click
            btn.Visible = True
            lPage.Controls.Add(btn)
            rs.MoveNext()
        Loop
        Me.ResumeLayout()

        lblMsg.Text = _T("營業日", "") & ":" & gOPDate & "  " & _T("空桌", "") & ":" & liFree & "  " & _T("使用中", "") & ":" & liUsed
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_DispTblInfo")
        Resume Next
    End Sub

    ''' <summary>
    ''' A table button: in pick mode returns the table; otherwise opens its order. A kept table (-1)
    ''' is opened after a yes and made free first; a table with one open order opens that order; with
    ''' several the user picks one.
    ''' </summary>
    Private Sub cmdTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrHand

        Dim i As Integer
        Dim rs As FitsRS
        Dim lTbl As TBLINFO
        Dim liTblSeq As Integer
        Dim lsRemark As String
        Dim vMsg As String = ""

        lTbl = TryCast(sender, Button).Tag

        '檢查是否為正確的桌號
        vSQL = "Select * From TBLINFO Where TblName = ?"
        rs = goFC.ExecuteP(vSQL, lTbl.TblName)
        If rs.EOF Then
            vMsg = _T("桌號錯誤", "")
            frmMsg.ShowMsg(vMsg, "", False)
            DispTblInfo(miAreaNo)
            GoTo ExitPos
        End If
        lTbl = New TBLINFO(rs)

        If mbPickMode Then
            mSelectedTbl = lTbl
            Me.DialogResult = Windows.Forms.DialogResult.OK
            GoTo ExitPos
        End If

        liTblSeq = 0
        lsRemark = ""
        i = lTbl.SeqCount
        Select Case i
            Case Is < 0 '保留中
                vMsg = lTbl.TblName & " " & _T("本桌狀態保留中!", "")
                If lTbl.Remark <> "" Then vMsg = vMsg & "(" & lTbl.Remark & ")"
                vMsg = vMsg & vbCrLf & _T("是否開桌點單?", "")
                If frmSure.ShowMsg(vMsg, "", True) = False Then GoTo ExitPos
                If Not CheckTblStatus(lTbl.TblName, "O") Then GoTo ExitPos
                vSQL = "UPDATE TBLINFO SET SeqCount = 0, Remark = '', UpdDate = " & goFC.GetDateString
                vSQL = vSQL & " WHERE TblName = ? AND SeqCount < 0"
                goFC.ExecuteP(vSQL, lTbl.TblName)

            Case 0 '空桌
                liTblSeq = 0

            Case Else '有點單/請單時
                vSQL = "SELECT TblName, TblSeq, CustTotal, OrderAmt, FileDate "
                vSQL = vSQL & " FROM OrderH "
                vSQL = vSQL & " Where OPDate is NULL "
                vSQL = vSQL & " And TblName = ?"
                vSQL = vSQL & " And (BillTime = '' or CheckNo = '' ) " '還沒結帳或請單
                vSQL = vSQL & " And Remark <> ? And Remark <> ?"
                vSQL = vSQL & " ORDER BY TblSeq "
                rs = goFC.ExecuteP(vSQL, lTbl.TblName, _T("點單作廢", ""), _T("作廢點單", ""))
                If rs.EOF Then
                    vMsg = _T("桌次查詢錯誤", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo ExitPos
                End If
                If i = 1 Then
                    liTblSeq = ValFS(rs.Item("TblSeq") & "")
                Else
                    If frmSelect.PickRST(rs, _T("桌名|序號|客數|金額|時間", ""), _T("請選擇桌次", ""), False, 40) = False Then GoTo ExitPos
                    liTblSeq = ValFS(frmSelect.PickDscp)
                End If
                vSQL = "SELECT Remark FROM OrderH WHERE OrderPID = ? AND OPDate is NULL"
                rs = goFC.ExecuteP(vSQL, lTbl.TblName & "-" & liTblSeq)
                If Not rs.EOF Then lsRemark = rs("Remark") & ""
        End Select

        OpenOrder(lTbl.AreaNo, lTbl.TblNo, lTbl.TblName, liTblSeq, lsRemark)

ExitPos:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_cmdTbl_Click")
        Resume ExitPos
    End Sub

    ''' <summary>
    ''' Opens the order in the POS screen and waits for it; then frees the table if this POS still
    ''' holds it (the POS left without clearing it) and redraws the map.
    ''' </summary>
    Private Sub OpenOrder(ByVal piAreaNo As Integer, ByVal piTblNo As Integer, ByVal psTblName As String, ByVal piTblSeq As Integer, ByVal psRemark As String)
        On Error GoTo ErrHand
        Timer1.Enabled = False
        WriteLog(gPOSID & "_fmTblInfo:" & psTblName & "-" & piTblSeq)
        fmAP03.POSOrder(CStr(piAreaNo), CStr(piTblNo), psTblName, piTblSeq, psRemark)

        vSQL = "UPDATE TBLINFO SET Status = '' WHERE TblName = ? AND (Status = ? OR Status = ?)"
        goFC.ExecuteP(vSQL, psTblName, "O:" & gPOSID, "C:" & gPOSID)
ExitPos:
        On Error Resume Next
        DispTblInfo(miAreaNo)
        miTick = 0
        Timer1.Enabled = True
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_OpenOrder")
        Resume ExitPos
    End Sub

    ''' <summary>
    ''' Move or merge a table (fmChangeTBL). A seated pre-order whose sending the user confirmed there
    ''' is opened at its new table, so its order can be sent.
    ''' </summary>
    Private Sub cmdChgTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChgTbl.Click
        On Error GoTo ErrHand
        Dim rs As FitsRS
        Dim i As Integer
        Dim lsOrderPID As String
        Dim lsTblName As String

        cmdChgTbl.Enabled = False
        If fmChangeTBL.ShowChgTbl() = False Then GoTo ExitPos

        lsOrderPID = fmChangeTBL.NEW_ORDERPID & ""
        If fmChangeTBL.FROM_PREORDER & "" <> "" And lsOrderPID <> "" Then
            i = InStrRev(lsOrderPID, "-")
            If i > 1 Then
                lsTblName = Mid(lsOrderPID, 1, i - 1)
                vSQL = "Select * From TBLINFO Where TblName = ?"
                rs = goFC.ExecuteP(vSQL, lsTblName)
                If Not rs.EOF Then
                    OpenOrder(ValFS(rs("AreaNo") & ""), ValFS(rs("TblNo") & ""), lsTblName, ValFS(Mid(lsOrderPID, i + 1)), "")
                End If
            End If
        End If

ExitPos:
        On Error Resume Next
        cmdChgTbl.Enabled = True
        DispTblInfo(miAreaNo)
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_cmdChgTbl_Click")
        Resume ExitPos
    End Sub

    ''' <summary>
    ''' Today's bills (fmOPQuery), as the POS's 查詢 opens them without table service; with table
    ''' service a paid bill can be cancelled there (取消帳單), and its table opens again for payment.
    ''' </summary>
    Private Sub cmdQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuery.Click
        On Error GoTo ErrHand
        Dim lsFlag As String = ""
        Dim frm As New fmOPQuery

        Timer1.Enabled = False
        frm.ShowForm(lsFlag)
        frm.Dispose()
ExitPos:
        On Error Resume Next
        DispTblInfo(miAreaNo)
        miTick = 0
        Timer1.Enabled = True
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_cmdQuery_Click")
        Resume ExitPos
    End Sub

    Private Sub cmdMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenu.Click
        On Error GoTo ErrHand
        If gsStartPOS = "Y" Then
            Timer1.Enabled = False
            fmAPMenu.ShowForm()
            LoadTSColor()
            DispArea()
            Me.BringToFront()
        End If
ExitPos:
        On Error Resume Next
        Timer1.Enabled = True
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_cmdMenu_Click")
        Resume ExitPos
    End Sub

    ''' <summary>
    ''' As a dialog (from the menu, or ShowTbl) the map closes; as the main form it ends the
    ''' program after a yes, as the POS's own exit does.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error GoTo ErrHand
        Dim lsSure As String

        If mbPickMode Or Me.Modal Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            lsSure = _T("確定要離開嗎?", "")
            If frmSure.ShowMsg(lsSure, "", True) = True Then
                Me.Timer1.Enabled = False
                Me.Close()
                Application.Exit()
                End
            End If
        End If
ExitPos:
        Exit Sub
ErrHand:
        ErrorProc("fmTblInfo_cmdExit_Click")
        Resume ExitPos
    End Sub

    ''' <summary>Clock; every RefreshSec seconds the map is redrawn while it is the active form.</summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo ErrHand
        lblMode.Text = Format(Now, "HH:mm:ss")
        miTick = miTick + 1
        If miTick >= RefreshSec Then
            miTick = 0
            If Form.ActiveForm Is Me And Me.Visible Then DispTblInfo(miAreaNo)
        End If
        Exit Sub
ErrHand:
        ErrorSave("fmTblInfo_Timer1_Tick", "")
        Resume Next
    End Sub

End Class
