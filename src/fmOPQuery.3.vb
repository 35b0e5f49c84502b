' Sets up and refreshes a query form for the current business date with several FlexGrid views:
' closed checks (fg1), open table orders (fg2), item totals (fgItemSum), invoices (fgInv) and card
' transactions (fgVCardLog). initForm must run first. It builds the grid headers and column types,
' reads settings, and shows or hides buttons according to lookup-table rows. Each grid is loaded
' only when its tab is selected, by DispOCheck, DispOrderH or a query in
' tabPage_SelectedTabChanged, always filtered to gOPDate. On tabs 1, 2, 4 and 5 the row matching
' mvCheckNo is then selected. Each routine routes errors to ErrorProc and then exits through one
' cleanup block.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Color
Imports System.Text.RegularExpressions


Partial Public Class fmOPQuery
    Inherits System.Windows.Forms.Form


#Region "共用變數 "

#End Region

    ''' <summary>
    ''' Fixed fg1 column positions that match the order of the header built in initForm and of the
    ''' SELECT list in DispOCheck: PayAmt3 at 17, PayAmt4 at 18 and the blank TblName at 25.
    ''' </summary>
    Private Const FG1_PayAmt3 As Integer = 17
    Private Const FG1_PayAmt4 As Integer = 18
    Private Const FG1_TblName As Integer = 25


    ''' <summary>
    ''' Builds the grid layouts and reads settings before any data is loaded. vNo is advanced
    ''' through checkpoint codes ("01", "02", "11", … "25") so that ErrorProc records how far setup
    ''' got when an error occurred.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo ErrorHandler

        ' The sizer is disabled and the wait cursor shown while the grids are rebuilt. DoEvents
        ' lets the cursor change paint before the work starts. The cleanup block under ExitSub
        ' reverses both steps, even after an error.
        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()

        Me.Text = ""
        initCaption(Me, False)
        Dim vNo As String

        Dim vBDate As String
        Dim xBDate As Date
        Dim yBDate As Date

        Dim vRs As FitsRS
        Dim xRs As FitsRS
        Dim i As Integer
        Dim vRec As Integer
        Dim vMsg As String
        Dim vID As String
        Dim vName As String
        Dim vFieldName As String

        Dim vFldName As String
        Dim vFldName1 As String
        Dim vFldName2 As String
        Dim vFldName3 As String
        Dim varArray() As String
        Dim k As Integer
        Dim vYYY As String
        Dim vMM As String
        Dim vFgBackColor As Long


        Dim vMainPayType As String
        Dim vPayDscp1 As String
        Dim vPayDscp2 As String
        Dim vPayDscp3 As String
        Dim vLinkCode As String

        Dim vBackID As String

        vNo = "01"

        lblDate.Text = Format(Date.Now, gCalendar)
        lblMode.Text = gUserID

        Timer1.Interval = 1000
        Timer1.Enabled = False


        ' Keeps StoreViewRate only when it lies in the range 1 to 99 and stores 0 otherwise. For
        ' example, "50" stays 50, while "150", "0" or a missing parameter all become 0. A value of
        ' 0 makes tab 0 use StoreView instead of StoreViewOD.
        If GetParamValue("StoreViewRate", mvStoreViewRate, Nothing) = False Then
            mvStoreViewRate = 0
        Else
            mvStoreViewRate = Val(mvStoreViewRate)
            If mvStoreViewRate > 99 Or mvStoreViewRate < 1 Then
                mvStoreViewRate = 0
            End If
        End If

        mvPrintOrderByArea = GetSetting("AP7", "KP", "PrintOrderByArea", "")

        vID = GetSetting("AP7", "OPQuery", "chkPOSview", "")
        If vID = "Y" Then
            chkPOSview.Checked = True
        Else
            chkPOSview.Checked = False
        End If


        vNo = "02"

        vPayDscp1 = ""
        vPayDscp2 = ""
        vPayDscp3 = ""
        vLinkCode = ""
        ' Fills in the captions for the four payment-amount columns. A caption left empty hides
        ' its column further down, so fg1 only shows the payment types that are in use.
        getMainPayType(vPayDscp1, vPayDscp2, vPayDscp3, vLinkCode)

        With fg1

            ' 26 columns, with indexes 0 to 25. The header text joined below must have exactly
            ' that many fields, in the same order as the DispOCheck SELECT list (OPDate at 0,
            ' CheckNo at 3, DelMark at 10, PayAmt1 to PayAmt4 at 15 to 18, TblName at 25).
            .Cols = 26
            .Rows = 0
            .ExtendLastCol = True

            vMsg = _T("營業日期|帳單日期|班別|帳單號碼|結帳時間|", "")
            vMsg = vMsg & _T("客數|消費額|服務費|加計|折扣額|作廢", "")
            vMsg = vMsg & _T("|結帳金額|現收金額|付款別|會員編號|", "")
            vMsg = vMsg & vPayDscp1 & "|" & vPayDscp2 & "|" & vPayDscp3 & "|" & vLinkCode
            vMsg = vMsg & _T("|POSID|備註說明|客戶編號|作業人員|建檔時間|更修時間", "")
            vMsg = vMsg & "|" & _T("桌別", "") & ";"
            ' The captions are joined with "|" and then turned into tabs, because AddItem splits a
            ' row into cells on tab characters. FixedRows = 1 then makes that first row the
            ' header.
            vMsg = Replace(vMsg, "|", vbTab)
            .AddItem(vMsg)
            .FixedRows = 1
            .ColHidden(0) = True
            .ColHidden(FG1_TblName) = True
            If vPayDscp1 = "" Then
                .ColHidden(15) = True
            End If
            If vPayDscp2 = "" Then
                .ColHidden(16) = True
            End If
            If vPayDscp3 = "" Then
                .ColHidden(FG1_PayAmt3) = True
            End If
            If vLinkCode = "" Then
                .ColHidden(FG1_PayAmt4) = True
            End If
            ' Column 10 holds DelMark and is always hidden. Column 0 (OPDate) and column 25
            ' (TblName) are hidden just above.
            .ColHidden(10) = True
        End With

        vNo = "11"
        ' Numeric columns are typed as Decimal so that sorting and formatting treat them as
        ' numbers rather than text.
        fg1.ColDataType(12) = GetType(Decimal)
        fg1.ColDataType(11) = GetType(Decimal)
        fg1.ColDataType(5) = GetType(Decimal)

        fg1.ColDataType(9) = GetType(Decimal)
        fg1.ColDataType(6) = GetType(Decimal)

        fg1.ColDataType(15) = GetType(Decimal)
        fg1.ColDataType(16) = GetType(Decimal)
        fg1.ColDataType(FG1_PayAmt3) = GetType(Decimal)
        fg1.ColDataType(FG1_PayAmt4) = GetType(Decimal)

        fg1.ColDataType(7) = GetType(Decimal)
        fg1.ColDataType(8) = GetType(Decimal)

        vNo = "12"
        With fg2
            .Cols = 13
            vMsg = "^序號|區|桌號|桌名|桌次代號|^客數|>消費額|帳單號碼|結帳時間|服務人員|備註|入座點單|最近點單時間"
            FGSetHeader(fg2, _T(vMsg, ""))
            fg2.ColHidden(0) = True
            fg2.ColWidth(1) = 40

            fg2.ColWidth(2) = 60

        End With
        fg2.ColDataType(6) = GetType(Decimal)
        fg2.ColDataType(0) = GetType(Decimal)
        fg2.ColDataType(5) = GetType(Decimal)
        vNo = "13"
        With fgItemSum
            .Cols = 5
            .Rows = 0
            .ExtendLastCol = True
            .AddItem _
                       (Replace(_T("類別|名稱|品項|數量|當日小計", ""), "|", vbTab))
            .FixedRows = 1
        End With
        fgItemSum.ColDataType(0) = GetType(Decimal)
        fgItemSum.ColDataType(3) = GetType(Decimal)
        fgItemSum.ColDataType(4) = GetType(Decimal)


        vNo = "14"
        vSQL = " SELECT RNo, DelMark, InvNo, BNo , CheckNo, "
        vSQL = vSQL & " InvMonth, InvDate, InvType,"
        vSQL = vSQL & " OPDate, SCharge, InvAmt,"
        vSQL = vSQL & "  UserID,"
        vSQL = vSQL & " Remark , CardType, POSID, FileDate, UpdDate"
        vSQL = vSQL & " FROM INVOICE"
        ' Only the SELECT…FROM part is stored. The invoice tab appends the date filter, the
        ' optional POS filter and the ORDER BY each time it loads.
        mvSQLINV = vSQL

        ' The invoice grid is configured only when LLID is empty. Otherwise tab 4 is hidden, so
        ' its loading code cannot be reached from the tab strip.
        If LLID = "" Then
            With fgInv
                vMsg = _T("序號|作廢|發票號碼|客戶統編|帳單號|發票月份|>發票日期|類別|>營業日期|服務費|發票金額|作業人員|備註說明|卡別|POSID|建檔時間|更修時間", "")
                .ExtendLastCol = True
                FGSetHeader(fgInv, vMsg)
                .ColHidden(8) = True
                .ColHidden(9) = True
                .ColHidden(5) = True
            End With

            vID = GetSetting("AP7", "IP", "InvE_AP7", "")   '是否為客製版本
            If vID = "Y" Then
                mbInvE_AP7 = True
            Else
                mbInvE_AP7 = False
            End If

            vNo = "21"
            fgInv.ColDataType(10) = GetType(Decimal)
            fgInv.ColDataType(0) = GetType(Decimal)
        Else
            tabPage.TabPages(4).TabVisible = False    '隱藏發票tab
        End If

        vNo = "22"

        vMsg = _T("記錄號|參考單號|交易別|卡號|交易金額|點數|POSID|作業人員|備註|建檔日期|TxnDept|Ext02", "")

        FGSetHeader(fgVCardLog, vMsg)

        fgVCardLog.ColHidden(11) = True
        Me.fgVCardLog.ColDataType(0) = GetType(Decimal)
        Me.fgVCardLog.ColDataType(4) = GetType(Decimal)
        Me.fgVCardLog.ColDataType(5) = GetType(Decimal)

        vNo = "23"
        tabPage.TabPages(5).TabVisible = True

        Dim vSysDate As Date
        ' vLinkCode is reused here. fg1's header has already been built, so clearing it no longer
        ' affects the grid. The LINE Pay void button is shown only when xxCODE has a PayType row
        ' whose Dscp is 'LINEPAY'.
        vLinkCode = ""
        vSQL = "SELECT Code, Dscp FROM xxCODE"
        vSQL = vSQL & " WHERE CodeType = 'PayType'"
        vSQL = vSQL & "   And Dscp = 'LINEPAY' "

        xRs = goFC.Execute(vSQL, 0)
        If xRs.EOF = False Then
            vLinkCode = xRs("Code") & ""
        End If
        If vLinkCode <> "" Then
            cmdVoidLinePay.Visible = True
        Else
            cmdVoidLinePay.Visible = False
        End If


        vNo = "24"

        vSQL = "Select * From xxCode Where CodeType = 'PayType' and Dscp like " & QuotStr("外送%", False)
        vRs = goFC.Execute(vSQL, 0)
        If vRs.EOF = False Then
            ' The Code of the first PayType row whose Dscp starts with the given prefix is kept in
            ' the button's Tag. The button is shown only when such a row exists.
            cmdCDPay.Tag = vRs("Code") & ""

            cmdCDPay.Visible = True
        Else
            cmdCDPay.Visible = False

        End If

        Console.WriteLine("InitForm rows:" & fg1.Rows)


        vNo = "25"


        cmdRePrintInv.Visible = False
        cmdPrintInvEList.Visible = False
        ' The invoice reprint and list buttons appear only when gvInvE is not empty.
        If gvInvE <> "" Then
            cmdRePrintInv.Visible = True
            cmdPrintInvEList.Visible = True
        End If


ExitSub:
        ' Resume Next here stops an error inside the cleanup code from jumping back into
        ' ErrorHandler and looping.
        On Error Resume Next
        Me.Cursor = Cursors.Default
        DoEvents()

        C1SizerLight1.Enabled = True

        Exit Sub
ErrorHandler:
        Call ErrorProc("initForm:" & vNo)
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Double-clicking the date label opens the log file gLOGFile. If the file does not exist, its
    ''' path is shown in lblMsg instead.
    ''' </summary>
    Private Sub lblDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo ErrorHandler


        Dim vErrDesc As String
        Dim vMsg As String

        vErrDesc = ""
        vMsg = ""
        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            vErrDesc = _T("沒找到檔案:", "") & gLOGFile
            DisplblMsg(lblMsg, vErrDesc, 0)
        End If


ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("lblDate_DoubleClick")
        Resume ExitSub

    End Sub

    ''' <summary>
    ''' Double-clicking the mode label does the same for the error file gERRFile.
    ''' </summary>
    Private Sub lblMode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo ErrorHandler


        Dim vErrDesc As String
        Dim vMsg As String

        vErrDesc = ""
        vMsg = ""
        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)

        Else
            vErrDesc = _T("沒找到檔案:", "") & gERRFile
            DisplblMsg(lblMsg, vErrDesc, 0)

        End If


ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("lblMode_DoubleClick")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Loads the open table orders for the business date into fg2, skipping rows whose TblName
    ''' equals the translated table-change caption. It then colours rows that have no check number
    ''' and fall short of a minimum spend.
    ''' </summary>
    Private Sub DispOrderH()
        On Error GoTo ErrorHandler

        Dim vRs As FitsRS
        Dim vSQL As String
        Dim vAreaNo As String
        Dim vTblNo As String
        Dim vTblName As String
        Dim vCheckNo As String
        Dim vFgAreaCol As Integer
        Dim vFgTblNoCol As Integer

        Dim vColor1 As System.Drawing.Color
        Dim vColor2 As System.Drawing.Color

        Dim vMinAmtCust As Decimal
        Dim vMinAmtCust2 As Decimal
        Dim vCustTotal As Integer
        Dim vTblMinAmt As Decimal
        Dim vOrderAmt As Decimal
        Dim vTblAmt As Decimal
        Dim vTblMinAmt2 As Decimal
        Dim i As Integer
        Dim vMsg As String
        Dim vTblName2 As String
        Dim vRec As Integer

        vCheckNo = ""

        vMsg = ""
        vSQL = "SELECT RNo, AreaNo, TblNo, TblName, "
        vSQL = vSQL & " OrderPID, CustTotal, OrderAmt, CheckNo, BillTime, ServID, "
        vSQL = vSQL & " Remark, FileDate, UpdDate  "
        vSQL = vSQL & " FROM ORDERH "
        ' Rows with a null OPDate are included as well as rows dated gOPDate. This is the same
        ' date rule used by DispOCheck and the item and invoice tabs.
        vSQL = vSQL & "  WHERE ( OPDate is Null "
        vSQL = vSQL & "     OR OPDate  = " & goFC.QuotDate(gOPDate) & " )"
        vSQL = vSQL & "   AND TblName <>  " & QuotStr(_T("換桌", ""), False)
        vSQL = vSQL & " ORDER BY AreaNo, TblNo, OrderPID Desc "


        FGLoad(fg2, vSQL)

        If fg2.Rows > 1 Then
            fg2.AutoSize(3, fg2.Cols - 1)
            vColor1 = System.Drawing.Color.Crimson
            vColor2 = System.Drawing.Color.Cyan

            ' Both per-guest minimum settings fall back to 0 when missing, and negative values are
            ' clamped to 0. A value of 0 turns the Crimson check off.
            If GetParamValue("MinAmtCust", vMsg, Nothing) = False Then
                vMinAmtCust = 0
            Else
                vMinAmtCust = ValFS(vMsg)
                If vMinAmtCust < 0 Then
                    vMinAmtCust = 0
                End If
            End If

            If GetParamValue("MinAmtCust2", vMsg, Nothing) = False Then
                vMinAmtCust2 = 0
            Else
                vMinAmtCust2 = ValFS(vMsg)
                If vMinAmtCust2 < 0 Then
                    vMinAmtCust2 = 0
                End If
            End If

            For i = 1 To fg2.Rows - 1
                ' The cell positions follow the SELECT order: AreaNo at 1, TblName at 3, CustTotal
                ' at 5, OrderAmt at 6, CheckNo at 7.
                vCustTotal = CInt(ValFS(fg2(i, 5)))
                vOrderAmt = ValFS(fg2(i, 6))
                vAreaNo = fg2(i, 1)
                vTblName2 = fg2(i, 3)
                vCheckNo = fg2(i, 7)

                ' Only rows whose column 7 is empty are checked for minimum spend.
                If vCheckNo <> "" Then
                Else

                    If vMinAmtCust > 0 Then
                        ' Per-guest minimum. For example, 4 guests × 300 = 1200. An OrderAmt of
                        ' 1000 is below that, so the whole row turns Crimson.
                        vTblMinAmt = vCustTotal * vMinAmtCust
                        If vTblMinAmt > vOrderAmt Then
                            fg2.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, i, 0, i, fg2.Cols - 1) = vColor1
                        End If
                    End If

                    vTblMinAmt2 = 0
                    vTblAmt = 0
                    ' This runs one TBLINFO query per unchecked row, matching on table name and
                    ' numeric area. RoomPrice is the table's own minimum. vMinAmtCust2 is read
                    ' above but not used in this loop.
                    vSQL = "Select * From TBLINFO"
                    vSQL = vSQL & " WHERE TblName = " & QuotStr(vTblName2, False)
                    vSQL = vSQL & "   AND AreaNo = " & Val(vAreaNo)

                    vRs = goFC.Execute(vSQL, 0)
                    If vRs.EOF = False Then
                        vTblMinAmt2 = ValFS(vRs("RoomPrice") & "")
                        vTblAmt = ValFS(vRs("RoomPriceS") & "")
                    End If

                    ' This check runs after the Crimson one. A row that fails both checks
                    ' therefore ends up Cyan.
                    If vTblMinAmt2 > vOrderAmt Then
                        fg2.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, i, 0, i, fg2.Cols - 1) = vColor2
                    End If
                End If

            Next
            ' Moves the selection back to the header row once colouring is done.
            fg2.Row = 0

        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("DispOrderH")
        Resume ExitSub
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Hide()
    End Sub

    Private Sub fmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Once the timer is enabled, each tick writes the current time into lblMode, replacing the
    ''' user ID set in initForm.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Dim vMode As String
        vMode = Format(Now(), "HH:mm:ss")

        Me.lblMode.Text = vMode

    End Sub

    Private Sub tabPage_SelectedTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabPage.SelectedTabChanged
        On Error GoTo ErrorHandler

        Dim vRow As Integer
        Dim vOPDate As String
        Dim vMsg As String

        vMsg = ""
        vOPDate = gOPDate


        ' Each tab reloads its grid every time it is selected, so the data shown is current as of
        ' that selection.
        Select Case tabPage.SelectedIndex
            Case 0
                If mvStoreViewRate > 0 Then
                    StoreViewOD(gOPDate, vMsg)
                Else
                    StoreView(gOPDate, vMsg)
                End If
                txtMsg.Text = vMsg
            Case 1  'ocheck

                DispOCheck()
                If mvCheckNo <> "" Then
                    ' Searches column 3 (CheckNo) from row 1 and scrolls to the check held in
                    ' mvCheckNo. If nothing matches, the selection stays on the last row that
                    ' DispOCheck chose.
                    vRow = fg1.FindRow(mvCheckNo, 1, 3)

                    If vRow > 0 Then
                        fg1.Row = vRow
                        fg1.TopRow = vRow
                    End If
                End If
            Case 2

                DispOrderH()
                If mvCheckNo <> "" Then
                    ' In fg2 the check number is column 7, and the search starts at row 0.
                    vRow = fg2.FindRow(mvCheckNo, 0, 7)

                    If vRow > 0 Then
                        fg2.Row = vRow
                        fg2.TopRow = vRow
                    End If
                End If
            Case 3 'ordeI
                vMsg = ""
                ' Totals quantity and amount per item for the date. The left join keeps items
                ' whose TypeNo has no MenuType row, with an empty TypeName.
                vMsg = vMsg & "Select  i.TypeNo, t.TypeName, i.ItemName, Sum(Qty) as SumQty , Sum(Amt) as SumAmt"
                vMsg = vMsg & "   From ORDERI i Left Join MenuType t "
                vMsg = vMsg & "     On i.TypeNo = t.TypeNo  "
                vMsg = vMsg & "  WHERE ( OPDate is Null "
                vMsg = vMsg & "     OR OPDate  = " & goFC.QuotDate(vOPDate) & " ) "
                vMsg = vMsg & "  Group By  i.TypeNo, t.TypeName,  i.ItemName "
                vMsg = vMsg & "  Order By  i.TypeNo, t.TypeName,  i.ItemName "
                FGLoad(fgItemSum, vMsg)
                fgItemSum.AutoSize(0, fgItemSum.Cols - 1)
            Case 4
                'invoice
                vSQL = mvSQLINV
                vSQL = vSQL & "  WHERE ( OPDate is Null "
                vSQL = vSQL & "     OR OPDate  = " & goFC.QuotDate(vOPDate) & " ) "
                If chkPOSview.Checked Then
                    vSQL = vSQL & "  AND POSID = " & QuotStr(gPOSID, False)
                End If
                vSQL = vSQL & "  ORDER BY InvNo "

                ' Column 3 (BNo) is set to String before each load so its values are kept as text.
                fgInv.ColDataType(3) = GetType(String)

                FGLoad(fgInv, vSQL)
                fgInv.AutoSize(0, fgInv.Cols - 1)

                With fgInv
                    If .Rows > 1 Then
                        ' Selects the last invoice first. If mvCheckNo then matches column 4
                        ' (CheckNo), the selection moves to that row instead.
                        .Row = .Rows - 1
                        .TopRow = .Row

                    End If
                End With

                If mvCheckNo <> "" Then
                    vRow = fgInv.FindRow(mvCheckNo, 0, 4)

                    If vRow > 0 Then
                        fgInv.Row = vRow
                        fgInv.TopRow = fgInv.Row
                    End If
                End If

            Case 5 'vcardLog
                vSQL = " Select RNo, RefCheckNo, TxnType, CardNo, "
                vSQL = vSQL & "    TxnAmt, TxnPoint,"
                vSQL = vSQL & "    POSID , UserID, Remark, FileDate, TxnDept, TxnDate "
                vSQL = vSQL & " From VCardLog "
                ' Unlike the other tabs, this filter matches TxnDate exactly, with no null-date
                ' alternative.
                vSQL = vSQL & "   Where TxnDate = " & goFC.QuotDate(vOPDate)
                vSQL = vSQL & "   Order By RNo "
                FGLoad(fgVCardLog, vSQL)
                fgVCardLog.AutoSize(0, fgVCardLog.Cols - 1)

                ' The check number is only looked up in RefCheckNo (column 1) when it is longer
                ' than 6 characters. Shorter values leave the grid unselected.
                If Len(mvCheckNo) > 6 Then
                    vRow = fgVCardLog.FindRow(mvCheckNo, 0, 1)
                    If vRow > 0 Then
                        Me.fgVCardLog.Row = vRow
                        Me.fgVCardLog.TopRow = Me.fgVCardLog.Row

                    End If
                End If
        End Select

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("tabPage_SelectedTabChanged")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Reloads fg1 with the closed checks for the business date, optionally limited to this POS,
    ''' and moves the view to the last check.
    ''' </summary>
    Private Sub DispOCheck()
        On Error GoTo ErrorHandler

        Dim vSQL As String
        Dim vMsg As Object


        vMsg = gOPDate
        ' Setting Rows to 1 keeps the header row built in initForm and removes the previous data
        ' before the reload.
        fg1.Rows = 1
        vSQL = "SELECT "
        vSQL = vSQL & "  OPDate, CheckDate, ShiftID,"
        vSQL = vSQL & "  CheckNo, BillTime, CustTotal, OrderAmt,"
        vSQL = vSQL & "  Service, Tax, Discount, DelMark, CheckAmt,"
        vSQL = vSQL & "  CashAmt, PayType, VIPNo, "
        vSQL = vSQL & "  PayAmt1, PayAmt2, PayAmt3, PayAmt4, "
        vSQL = vSQL & "  POSID, Remark, CustNo, "
        ' The constant '' as TblName fills column 25 so the column count matches the 26-column
        ' layout.
        vSQL = vSQL & "  UserID, FileDate, UpdDate, '' as TblName "
        vSQL = vSQL & "  From OCHECK"
        vSQL = vSQL & "  WHERE ( OPDate is Null "
        vSQL = vSQL & "     OR OPDate  = " & goFC.QuotDate(vMsg) & " )"
        If chkPOSview.Checked Then
            vSQL = vSQL & "  AND POSID = " & QuotStr(gPOSID, False)
        End If
        vSQL = vSQL & "  ORDER BY CheckNo "

        FGLoad(fg1, vSQL)
        If fg1.Rows > 1 Then
            fg1.AutoSize(0, fg1.Cols - 1)

            fg1.Row = fg1.Rows - 1
            fg1.TopRow = fg1.Row
            fg1.ShowCell(fg1.Row, 5)
            ' Column 25 is hidden again after the load, together with the autosize just above.
            fg1.ColHidden(FG1_TblName) = True
        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmOPQuery_DispOCheck")
        Resume ExitSub

    End Sub

End Class
