''' <summary>
''' Order lookup for table service: the orders (ORDERH) of a business day, or of one check, with
''' the lines (ORDERI) of the chosen order. A sent line of an order not yet checked out can be
''' returned here as on the POS screen; ItemReturn and ItemReturn_Print do the return for both.
''' </summary>
Public Class fmQryOrder

    ''' <summary>True after QryOrder when a line was returned in the lookup, so the caller reloads the order.</summary>
    Public ITEM_RETURN_FLAG As Boolean

    Private msOPDate As String       ' 營業日 (查當日點單)
    Private msCheckNo As String      ' 帳單號碼 (查一張帳單的點單)
    Private msOrderPID As String     ' 要選到的點單

    ' fgOrderH columns
    Private Const FGH_OrderPID As Integer = 0
    Private Const FGH_TblName As Integer = 1
    Private Const FGH_CustTotal As Integer = 2
    Private Const FGH_OrderAmt As Integer = 3
    Private Const FGH_CheckNo As Integer = 4
    Private Const FGH_BillTime As Integer = 5
    Private Const FGH_OPDate As Integer = 6
    Private Const FGH_Remark As Integer = 7
    Private Const FGH_UserID As Integer = 8
    Private Const FGH_FileDate As Integer = 9
    ' fgOrderI columns
    Private Const FGI_ListNo As Integer = 0
    Private Const FGI_ItemName As Integer = 1
    Private Const FGI_PriceCap As Integer = 2
    Private Const FGI_Qty As Integer = 3
    Private Const FGI_Price As Integer = 4
    Private Const FGI_Amt As Integer = 5
    Private Const FGI_DelMark As Integer = 6
    Private Const FGI_Remark As Integer = 7
    Private Const FGI_OrderTime As Integer = 8
    Private Const FGI_OrderUserID As Integer = 9
    Private Const FGI_KPort As Integer = 10
    Private Const FGI_ItemType As Integer = 11
    Private Const FGI_RNo As Integer = 12

    ''' <summary>
    ''' Shows the orders of business day pvOPDate (still open, or closed on that day) with order
    ''' pvOrderPID chosen. A first argument that is not a date is taken as a check number
    ''' (fmOPQuery's check grid passes one): the orders of that check are shown.
    ''' </summary>
    Public Sub QryOrder(ByVal pvOPDate As Object, Optional ByVal pvOrderPID As String = "")
        On Error GoTo L1
        ITEM_RETURN_FLAG = False
        msOrderPID = pvOrderPID
        If IsDate(pvOPDate & "") Then
            msOPDate = FormatFS(CVDate(pvOPDate), gCalendar)
            msCheckNo = ""
            lblTitle.Text = _T("點單查詢", "") & " " & msOPDate
        Else
            msOPDate = ""
            msCheckNo = pvOPDate & ""
            lblTitle.Text = _T("點單查詢", "") & " " & _T("帳單號碼:", "") & msCheckNo
        End If
        lblMsg.Text = ""
        DispOrderH()
        Me.ShowDialog()
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmQryOrder_QryOrder")
        Resume L0
    End Sub

    ''' <summary>
    ''' Returns pvQty of the sent order line piRNo: adds the line again with the quantity and
    ''' amount negative, order time psOPTime and remark psRtnDscp (the reason), for the kitchen
    ''' port of the line or, with pbNoPrintKB, for none (補單); adds pvQty to the returned quantity
    ''' kept in the line's DelMark; and sets the order's OrderAmt to the sum of its open lines.
    ''' A free line (price but amount 0) is returned with amount 0. False, with nothing changed,
    ''' when the line is missing or less than pvQty of it is left.
    ''' </summary>
    Public Function ItemReturn(ByVal piRNo As Integer, ByVal pvQty As Decimal, ByVal psOPTime As String, ByVal psRtnDscp As String, ByVal pbNoPrintKB As Boolean) As Boolean
        On Error GoTo L1
        Dim lRS As FitsRS
        Dim loItem As ORDERI
        Dim ldQty As Decimal, ldDelQty As Decimal
        Dim ldPrice As Decimal, ldAmt As Decimal
        Dim lsOrderPID As String
        Dim lsMsg As String
        Dim lbTrans As Boolean = False

        ItemReturn = False
        lRS = goFC.ExecuteP("SELECT * FROM ORDERI WHERE RNo = ?", piRNo)
        If lRS.EOF Then
            lsMsg = _T("找不到點單明細", "") & ":" & piRNo
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If
        ldQty = ValFS(lRS("Qty"))
        ' DelMark holds the quantity already returned ("F" marks a free line and counts as 0).
        ldDelQty = ValFS(lRS("DelMark"))
        ldPrice = ValFS(lRS("Price"))
        ldAmt = ValFS(lRS("Amt"))
        lsOrderPID = lRS("OrderPID") & ""
        If pvQty <= 0 Or pvQty > ldQty - ldDelQty Then
            lsMsg = _T("退單數量超過原點數量!", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If

        loItem = New ORDERI
        loItem.OrderPID = lsOrderPID
        loItem.OrderDate = lRS("OrderDate") & ""
        loItem.TblName = lRS("TblName") & ""
        loItem.TblSeq = ValFS(lRS("TblSeq"))
        loItem.ListNo = ValFS(lRS("ListNo"))
        loItem.TypeNo = ValFS(lRS("TypeNo"))
        loItem.ItemName = lRS("ItemName") & ""
        loItem.ItemCode = lRS("ItemCode") & ""
        loItem.ItemType = lRS("ItemType") & ""
        loItem.Price = ldPrice
        loItem.PriceType = lRS("PriceType") & ""
        loItem.PriceCap = lRS("PriceCap") & ""
        loItem.Qty = -pvQty
        If ldPrice <> 0 And ldAmt = 0 Then
            loItem.Amt = 0
        Else
            loItem.Amt = -pvQty * ldPrice
        End If
        ' The return goes to the line's own kitchen port, so the kitchen gets it like the order.
        If pbNoPrintKB Then
            loItem.KPort = _T("補單", "")
        Else
            loItem.KPort = lRS("KPort") & ""
        End If
        loItem.RefKPType = lRS("RefKPType") & ""
        loItem.RefCheckNo = lRS("RefCheckNo") & ""
        loItem.ServType = lRS("ServType") & ""
        loItem.OrderTime = psOPTime
        loItem.OrderUserID = gUserID
        loItem.POSID = gPOSID
        loItem.StoreID = lRS("StoreID") & ""
        loItem.Remark = psRtnDscp
        loItem.DelMark = ""

        goFC.BeginTrans()
        lbTrans = True
        If loItem.AddNew(goFC) = False Then GoTo L0

        vSQL = "UPDATE ORDERI SET DelMark = ?"
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " WHERE RNo = ?"
        goFC.ExecuteP(vSQL, CStr(ldDelQty + pvQty), piRNo)

        ' As fmAP03.UpdateOrderHAmt: the header total is the sum of the order's open lines.
        vSQL = "UPDATE ORDERH SET OrderAmt = "
        vSQL = vSQL & " ( SELECT COALESCE(Sum(Amt), 0) FROM ORDERI"
        vSQL = vSQL & "    WHERE OPDate IS NULL AND OrderPID = ? )"
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " WHERE OrderPID = ?"
        vSQL = vSQL & "   AND OPDate IS NULL"
        goFC.ExecuteP(vSQL, lsOrderPID, lsOrderPID)

        goFC.CommitTrans()
        lbTrans = False
        WriteLog(_T("單項退單", "") & ":" & lsOrderPID & "/" & loItem.ItemName & "/" & piRNo & " x " & pvQty & " " & psRtnDscp)
        ItemReturn = True
L0:
        On Error Resume Next
        If lbTrans Then goFC.RollbackTrans()
        Exit Function
L1:
        ErrorProc("fmQryOrder_ItemReturn")
        Resume L0
    End Function

    ''' <summary>
    ''' Prints the return slips of order psOrderPID for the lines returned at psOPTime, as the
    ''' POS prints a sent order: the order slip on the order printer when pbPrintOrder, and,
    ''' unless pbNoPrintKB, the kitchen lists of the OK_Printer and OB_Printer settings.
    ''' </summary>
    Public Sub ItemReturn_Print(ByVal psOrderPID As String, ByVal psOPTime As String, ByVal pbNoPrintKB As Boolean, ByVal pbPrintOrder As Boolean)
        On Error GoTo L1
        Dim lsPrinter As String

        If pbPrintOrder Then
            lsPrinter = GetSetting("AP7", "KP", "OrderPrinter", "")
            If lsPrinter <> "" Then
                frmTM88.PrintOrderS1(psOrderPID, psOPTime, lsPrinter)
            End If
        End If
        If pbNoPrintKB Then GoTo L0
        PrintKList(psOrderPID, psOPTime, GetSetting("AP7", "KP", "OK_Printer", ""), False)
        PrintKList(psOrderPID, psOPTime, GetSetting("AP7", "KP", "OB_Printer", ""), True)
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmQryOrder_ItemReturn_Print")
        Resume L0
    End Sub

    ''' <summary>
    ''' Print_KList for each code of psCodes, a list split by "," or else "/" as the POS splits
    ''' these settings (a separator in the first position does not split).
    ''' </summary>
    Private Sub PrintKList(ByVal psOrderPID As String, ByVal psOPTime As String, ByVal psCodes As String, ByVal pbOB As Boolean)
        Dim lsCodes() As String
        Dim i As Integer
        If psCodes = "" Then Exit Sub
        If InStr(psCodes, ",", CompareMethod.Text) > 1 Then
            lsCodes = Split(psCodes, ",")
        ElseIf InStr(psCodes, "/", CompareMethod.Text) > 1 Then
            lsCodes = Split(psCodes, "/")
        Else
            lsCodes = New String() {psCodes}
        End If
        For i = 0 To UBound(lsCodes)
            frmTM88.Print_KList(psOrderPID, psOPTime, lsCodes(i), pbOB)
        Next
    End Sub

    Private Sub DispOrderH()
        On Error GoTo L1
        Dim lRS As FitsRS
        Dim liRow As Integer

        fgOrderH.Rows = 1
        fgOrderI.Rows = 1
        vSQL = "SELECT OrderPID, TblName, CustTotal, OrderAmt, CheckNo, BillTime, OPDate, Remark, UserID, FileDate"
        vSQL = vSQL & " FROM ORDERH"
        If msCheckNo <> "" Then
            vSQL = vSQL & " WHERE CheckNo = ?"
            vSQL = vSQL & " ORDER BY RNo"
            lRS = goFC.ExecuteP(vSQL, msCheckNo)
        Else
            ' The open orders (OPDate NULL) and those the day msOPDate closed.
            vSQL = vSQL & " WHERE ( OPDate IS NULL OR OPDate = ? )"
            vSQL = vSQL & " ORDER BY RNo"
            lRS = goFC.ExecuteP(vSQL, CVDate(msOPDate))
        End If
        While Not lRS.EOF
            fgOrderH.AddItem(lRS("OrderPID") & vbTab & lRS("TblName") & vbTab & ValFS(lRS("CustTotal")) _
                & vbTab & Format(ValFS(lRS("OrderAmt")), gAmtFmt) & vbTab & lRS("CheckNo") & vbTab & lRS("BillTime") _
                & vbTab & FormatFS(lRS("OPDate"), gCalendar) & vbTab & lRS("Remark") & vbTab & lRS("UserID") _
                & vbTab & FormatFS(lRS("FileDate"), "HH:mm:ss"))
            lRS.MoveNext()
        End While
        If fgOrderH.Rows <= 1 Then
            lblMsg.Text = _T("查無資料", "")
            GoTo L0
        End If

        liRow = -1
        If msOrderPID <> "" Then liRow = fgOrderH.FindRow(msOrderPID, 1, FGH_OrderPID)
        If liRow < 1 Then liRow = fgOrderH.Rows - 1
        fgOrderH.Row = liRow
        fgOrderH.ShowCell(liRow, 0)
        DispOrderI(liRow)
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmQryOrder_DispOrderH")
        Resume L0
    End Sub

    ''' <summary>Shows the lines of the order on row piRow of fgOrderH, returned lines included.</summary>
    Private Sub DispOrderI(ByVal piRow As Integer)
        On Error GoTo L1
        Dim lRS As FitsRS
        Dim lsOrderPID As String, lsOPDate As String

        fgOrderI.Rows = 1
        If piRow < 1 Or piRow > fgOrderH.Rows - 1 Then GoTo L0
        lsOrderPID = fgOrderH.Item(piRow, FGH_OrderPID)
        lsOPDate = fgOrderH.Item(piRow, FGH_OPDate)
        msOrderPID = lsOrderPID

        vSQL = "SELECT ListNo, ItemName, PriceCap, Qty, Price, Amt, DelMark, Remark, OrderTime, OrderUserID, KPort, ItemType, RNo"
        vSQL = vSQL & " FROM ORDERI"
        vSQL = vSQL & " WHERE OrderPID = ?"
        If lsOPDate = "" Then
            vSQL = vSQL & "   AND OPDate IS NULL"
            vSQL = vSQL & " ORDER BY RNo"
            lRS = goFC.ExecuteP(vSQL, lsOrderPID)
        Else
            vSQL = vSQL & "   AND OPDate = ?"
            vSQL = vSQL & " ORDER BY RNo"
            lRS = goFC.ExecuteP(vSQL, lsOrderPID, CVDate(lsOPDate))
        End If
        While Not lRS.EOF
            fgOrderI.AddItem(lRS("ListNo") & vbTab & lRS("ItemName") & vbTab & lRS("PriceCap") & vbTab & ValFS(lRS("Qty")) _
                & vbTab & ValFS(lRS("Price")) & vbTab & ValFS(lRS("Amt")) & vbTab & lRS("DelMark") & vbTab & lRS("Remark") _
                & vbTab & lRS("OrderTime") & vbTab & lRS("OrderUserID") & vbTab & lRS("KPort") & vbTab & lRS("ItemType") _
                & vbTab & lRS("RNo"))
            ' Returned lines (negative quantity) are shown in red.
            If ValFS(lRS("Qty")) < 0 Then
                fgOrderI.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpForeColor, fgOrderI.Rows - 1, 0, fgOrderI.Rows - 1, fgOrderI.Cols - 1) = Color.Red
            End If
            lRS.MoveNext()
        End While
        lblMsg.Text = lsOrderPID & " " & fgOrderH.Item(piRow, FGH_TblName)
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmQryOrder_DispOrderI")
        Resume L0
    End Sub

    Private Sub initForm()
        On Error GoTo L1
        Dim vMsg As String

        initCaption(Me, False)
        With fgOrderH
            .Cols = 10
            .Rows = 1
            .FixedRows = 1
            vMsg = _T("點單號碼|桌名|客數|點單金額|帳單號碼|結帳時間|營業日|備註|作業人員|點單時間", "")
            vMsg = Replace(vMsg, "|", vbTab)
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, 0, 0, 0, .Cols - 1) = vMsg
        End With
        With fgOrderI
            .Cols = 13
            .Rows = 1
            .FixedRows = 1
            vMsg = _T("序|品名|規格|數量|單價|金額|退單量|備註|點單時間|點單人員|出單機|類別|RNo", "")
            vMsg = Replace(vMsg, "|", vbTab)
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, 0, 0, 0, .Cols - 1) = vMsg
            .ColHidden(FGI_RNo) = True
        End With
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

    Private Sub fgOrderH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgOrderH.Click
        On Error Resume Next
        If fgOrderH.Row >= 1 Then DispOrderI(fgOrderH.Row)
    End Sub

    '單項退單
    Private Sub cmdItemReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdItemReturn.Click
        On Error GoTo L1
        Dim lsMsg As String
        Dim liHRow As Integer, liRow As Integer, liRNo As Integer
        Dim lvAvailQty As Decimal, lvRtnQty As Decimal
        Dim lsTmp01 As String = "", lsRtnDscp As String = "", lsValue As String
        Dim lsItemDscp As String, lsOrderPID As String, lsOPTime As String
        Dim lsItemType As String, lsPriceCap As String
        Dim laRS As FitsRS

        liHRow = fgOrderH.Row
        liRow = fgOrderI.Row
        If liHRow < 1 Or liRow < 1 Then
            lsMsg = _T("請選品項退單", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If
        ' Only a line of an order still open and not checked out is returned here.
        If fgOrderH.Item(liHRow, FGH_OPDate) <> "" Or fgOrderH.Item(liHRow, FGH_CheckNo) <> "" Then
            lsMsg = _T("已結帳, 無法退單", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If
        liRNo = ValFS(fgOrderI.Item(liRow, FGI_RNo))
        lsItemDscp = fgOrderI.Item(liRow, FGI_ItemName)
        lsItemType = fgOrderI.Item(liRow, FGI_ItemType)
        lsPriceCap = fgOrderI.Item(liRow, FGI_PriceCap)
        lsOrderPID = fgOrderH.Item(liHRow, FGH_OrderPID)
        lvAvailQty = ValFS(fgOrderI.Item(liRow, FGI_Qty)) - ValFS(fgOrderI.Item(liRow, FGI_DelMark))
        If lvAvailQty <= 0 Then
            lsMsg = _T(" 無法再退!", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If

        If lvAvailQty = 1 Then
            lsValue = "1"
        Else
            lsValue = ""
        End If
        If frmNumKey.ShowInput(lsTmp01, _T("請確認退單量", "") & " - " & lsItemDscp, lsValue) = False Then GoTo L0
        lvRtnQty = ValFS(lsTmp01)
        If lvRtnQty <= 0 Then GoTo L0
        If lvRtnQty > lvAvailQty Then
            lsMsg = _T("退單數量超過原點數量!", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If

        vSQL = "SELECT Code, Dscp "
        vSQL = vSQL & " From xxCODE "
        vSQL = vSQL & " Where CodeType = 'RETURNCODE' "
        vSQL = vSQL & " ORDER BY CODE "
        laRS = goFC.Execute(vSQL, 0)
        If Not laRS.EOF Then
            If frmCombo.PickRST(laRS, lsTmp01, lsRtnDscp, _T("代碼", ""), _T("退菜原因", "")) = False Then GoTo L0
        End If

        lsOPTime = DateTime.Now.ToString("HH:mm:ss")
        If ItemReturn(liRNo, lvRtnQty, lsOPTime, lsRtnDscp, False) = False Then
            lsMsg = lsItemDscp & "/" & liRNo
            WriteAPLog(App.EXEName, _T("單項退單", ""), lsMsg, Nothing)
            GoTo L0
        End If
        ITEM_RETURN_FLAG = True

        ' Guest-count lines lower the order's CustTotal, as on the POS screen.
        If lsItemType = "HC" Or (lsPriceCap = "(人)" And (lsItemType = "S1" Or lsItemType = "SN")) Then
            vSQL = "UPDATE ORDERH SET CustTotal = CustTotal - ?"
            vSQL = vSQL & " WHERE OrderPID = ?"
            vSQL = vSQL & "   AND OPDate IS NULL"
            goFC.ExecuteP(vSQL, lvRtnQty, lsOrderPID)
        End If

        ItemReturn_Print(lsOrderPID, lsOPTime, False, False)
        DispOrderH()
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmQryOrder_cmdItemReturn_Click")
        Resume L0
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' The form is hidden, not closed, so the caller can read ITEM_RETURN_FLAG.
        ' Setting DialogResult hides the form as Hide does; under Mono it also enables the calling
        ' form again, which Hide leaves disabled.
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
