' Manages the order-entry form's pending item grid. It prints a pre-order slip, sets up the
' buttons for table service, counts new items and customers, stores a member number on the open
' order, saves a new order, and returns part of an already saved item. The grid fgTmp is the
' shared state: data rows start at 1, and a row whose FGTMP_RNo column is 0 has not been saved
' yet. cmdCustTotal.Tag holds the running customer count; CheckNewOrder adds to it and
' cmdItemReturn_Click subtracts from it. The open order is identified as msTblName & "-" &
' miTblSeq, and every ORDERH update is limited to rows where OPDate IS NULL.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports VB = Microsoft.VisualBasic

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Prints a slip headed by psOrderPID, with the optional memo, the time and gUserID, then one
    ''' table line per grid row and a closing item count. If no printer is configured, or the chosen
    ''' one is not installed, it only writes a log line and returns.
    ''' </summary>
    Private Sub PrintPreOrder(ByVal psOrderPID As String, ByVal psMemo As String)
        On Error GoTo ErrorHandler

        Dim lsMsg, lsPrinterName As String
        Dim liTmp As Integer        'Temp to Rows for Print
        Dim lsBarCode As String
        Dim lsItemID As String
        Dim lsQty As String
        Dim lsItemDscp, lsPickCode As String
        Dim lsFormat As String
        Dim liTotalQty As Integer
        Dim lsRemark As String

        ' The first non-empty value wins, in this order: order printer, bill printer, the AP7
        ' registry setting, then the BK3 registry setting.
        lsPrinterName = msOrderPrinter
        If lsPrinterName = "" Then
            lsPrinterName = msBillPrinter
        End If

        If lsPrinterName = "" Then
            lsPrinterName = GetSetting("AP7", "KP", "CPrinter", "")
        End If

        If lsPrinterName = "" Then
            lsPrinterName = GetSetting("BK3", "KP", "CPrinter", "")
        End If

        If lsPrinterName = "" Then
            lsMsg = _T("PrintPreOrder:未設定出單機", "")
            WriteLog(lsMsg)
            Exit Sub
        End If

        ' The check runs before StartDoc, so no document is opened on a missing device.
        If frmTM88.IsPrinterInstalled(lsPrinterName) = False Then
            lsMsg = _T("PrintPreOrder:出單機未安裝:", "") & lsPrinterName
            WriteLog(lsMsg)
            Exit Sub
        End If

        With frmTM88.vsp
            .Device = lsPrinterName
            .StartDoc()         '列印開始

            ' With "#;" as the separator, "#" splits columns and ";" ends a row in every AddTable
            ' string built below.
            .TableSep = "#;"
            Dim liLMargin, liTMargin As Integer
            liTMargin = 100   '上面
            liLMargin = 90    '左面

            liTotalQty = 0

            ' The header uses the order id in bold 15 point; the lines after it drop to 12 point.
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterMiddle
            .CurrentY = liTMargin + 100
            .CurrentX = liLMargin + 500
            .FontSize = 15
            .FontBold = True
            .Paragraph = psOrderPID
            .LineSpacing = 110
            .SpaceBefore = 50
            .FontSize = 12
            ' The memo takes an extra 100-unit gap and is printed only when non-empty.
            If psMemo <> "" Then
                .CurrentY = .CurrentY + 100
                .Paragraph = psMemo
            End If
            .CurrentY = .CurrentY + 100
            .Paragraph = _T("時間: ", "") & FormatFS(Now, "HH:mm:ss")
            .Paragraph = _T("人員: ", "") & gUserID & vbCrLf

            .CurrentY = .CurrentY + 50
            .DrawLine(liLMargin, .CurrentY, liLMargin + 3650, .CurrentY)

            .FontBold = False

            ' The column header is always printed: left-aligned 2250 wide, centred 700 wide, and
            ' right-aligned 700 wide.
            If True Then
                .TableBorder = VSPrinter8Lib.TableBorderSettings.tbNone
                lsFormat = "<2250#^700#>700"
                lsItemDscp = "      品名#數量#金額;"
                .AddTable(lsFormat, "", lsItemDscp)
            End If

            .FontBold = False

            .DrawLine(liLMargin, .CurrentY, liLMargin + 3650, .CurrentY)

            .CurrentY = .CurrentY + 100

            ' Item lines use three columns, 2400, 450 and 800 wide; the last two are
            ' right-aligned.
            lsFormat = "2400#>450#>800"
            ' Row 0 is the grid header, so the loop starts at 1. A grid with only the header
            ' prints no item lines and a count of 0.
            For liTmp = 1 To fgTmp.Rows - 1
                lsItemDscp = ""

                lsItemID = fgTmp(liTmp, 1)
                lsBarCode = fgTmp(liTmp, 3)
                lsQty = fgTmp(liTmp, 4)
                lsPickCode = fgTmp(liTmp, 2)
                lsRemark = fgTmp(liTmp, FGTMP_ItemNote)

                ' A pick code is appended with a dash, so item A01 with pick code X prints as
                ' "A01-X".
                If lsPickCode = "" Then
                    lsItemDscp = lsItemDscp & lsItemID & "#"
                Else
                    lsItemDscp = lsItemDscp & lsItemID & "-" & lsPickCode & "#"
                End If


                ' Grid column 3 fills the second printed column and column 4 the third. For
                ' example, item A01 with no pick code, "Coke" and "2" becomes "A01#Coke#2;".
                lsItemDscp = lsItemDscp & lsBarCode & "#"
                lsItemDscp = lsItemDscp & lsQty & ";"

                .AddTable(lsFormat, "", lsItemDscp)

                ' This counts printed rows, not quantities: a row with quantity 3 still adds only
                ' 1.
                liTotalQty = liTotalQty + 1

                ' A remark prints on its own single-column line, 3500 wide and indented three
                ' spaces, under its item.
                If lsRemark <> "" Then
                    lsItemDscp = "   " & lsRemark & ";"
                    .AddTable("<3500;", "", lsItemDscp)
                End If

            Next liTmp

            .DrawLine(liLMargin, .CurrentY, liLMargin + 3650, .CurrentY)
            .FontSize = 12
            .FontBold = False

            .CurrentY = .CurrentY + 50
            .Paragraph = _T(" <共", "") & liTotalQty & _T("項>", "")

            .EndDoc()
        End With

ExitHere:
        On Error Resume Next
        Exit Sub

' Any runtime error is reported to ErrorProc under the POS id plus the routine name, and the
' routine then leaves through ExitHere.
ErrorHandler:
        ErrorProc(gPOSID & "_PrintPreOrder")
        GoTo ExitHere
        Resume Next

    End Sub


    ''' <summary>
    ''' Sets up the buttons for table service. Program label and cash check are hidden, and the
    ''' customer total is shown. When msPOS02Mode is "Y", the OK and query buttons are hidden;
    ''' otherwise OK is shown and the query button is relabelled.
    ''' </summary>
    Public Sub SetTableServie()
        On Error GoTo ErrorHandler

        Dim lsTmp01, lsTmp02 As String

        lsTmp01 = ""
        lsTmp02 = ""

        lblProgID.Visible = False

        cmdExit.Text = _T("離開", "")
        cmdCashCheck.Visible = False
        cmdCustTotal.Visible = True

        If msPOS02Mode = "Y" Then
            cmdOK.Visible = False
            cmdQuery.Visible = False
        Else
            cmdOK.Visible = True
            cmdQuery.Text = _T("查單", "")
        End If

ExitHere:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc(gPOSID & "_SetTableService")
        GoTo ExitHere
        Resume Next

    End Sub

    ''' <summary>
    ''' Returns True when at least one grid row is still unsaved (RNo 0) and False otherwise. While
    ''' scanning those rows it also rebuilds the IC add and deduct totals from zero, and adds each
    ''' row's quantity to the customer counters.
    ''' </summary>
    Private Function CheckNewOrder() As Boolean
        On Error GoTo ErrorHandler

        Dim lbTmp As Boolean
        Dim lvTotalTmp01 As Decimal
        Dim lsOPDscp As String
        Dim lvDisc As Decimal
        Dim lvQty As Decimal
        Dim lsDelQty As String
        Dim lvRemainQty As Decimal
        Dim lvUseHC As Decimal
        Dim lsHCDflg As String
        Dim lsPickCode As String
        Dim lsTaxID As String
        Dim lsItemID As String
        Dim lvPriAmt As Decimal
        Dim liRNo As Integer
        Dim liTmp As Integer
        Dim liCustCount As Integer
        Dim lvCustTotal As Integer
        Dim lvHCAmt As Decimal
        Dim lvDeptAmt As Decimal
        Dim lvHCTotalDisc As Decimal
        Dim livTmp As Decimal       'IC Value Temp
        Dim lbHC As Boolean
        Dim lvTmp


        lvTotalTmp01 = 0
        lvHCTotalDisc = 0
        lvHCAmt = 0 : lvDeptAmt = 0 : lvUseHC = 0
        lbHC = False
        lvTmp = 0
        mvIC_ADDAMT = 0
        mvIC_DEDUCT = 0
        liCustCount = 0
        ' The existing count is read from the button's Tag, so new customers are added on top of
        ' it.
        lvCustTotal = ValFS(cmdCustTotal.Tag)

        For liTmp = 1 To fgTmp.Rows - 1

            ' Rows that already have a record number are skipped entirely; only new rows are
            ' counted.
            liRNo = ValFS(fgTmp(liTmp, FGTMP_RNo))
            If liRNo = 0 Then
                lbTmp = True

                lsOPDscp = fgTmp(liTmp, 1)
                lsPickCode = fgTmp(liTmp, 7)
                lsHCDflg = fgTmp(liTmp, 6)
                lvPriAmt = ValFS(fgTmp(liTmp, 5))
                lvDisc = ValFS(fgTmp(liTmp, 4))
                lvTotalTmp01 = lvTotalTmp01 + lvDisc
                lvQty = ValFS(fgTmp(liTmp, 3))
                lvRemainQty = ValFS(fgTmp(liTmp, FGTMP_AvailQty))
                lsDelQty = fgTmp(liTmp, FGTMP_DelMark)
                lsItemID = fgTmp(liTmp, 9)

                lsTaxID = fgTmp(liTmp, 2)

                ' Column 7 is the pick code. S1 and SN rows count as customers only when column 2
                ' is "(人)". HC rows always count. S2 and SX add to the HC amount. H1 to H4 add to
                ' module counters that are not reset here, so they keep building on earlier
                ' values.
                Select Case lsPickCode
                    Case "S1", "SN"
                        If lsTaxID = "(人)" Then
                            liCustCount = liCustCount + lvQty
                        End If
                    Case "HC"
                        liCustCount = liCustCount + lvQty
                    Case "S2", "SX"
                        lvHCAmt = lvHCAmt + lvQty
                    Case "H1"
                        mvCustCount01 = mvCustCount01 + lvQty
                    Case "H2"
                        mvCustCount02 = mvCustCount02 + lvQty
                    Case "H3"
                        mvCustCount03 = mvCustCount03 + lvQty
                    Case "H4"
                        mvCustCount04 = mvCustCount04 + lvQty
                End Select

                ' This second check tests column 2 rather than column 7. A row carrying S2 or SX
                ' in both columns therefore adds its quantity to lvHCAmt twice.
                Select Case fgTmp(liTmp, 2)
                    Case "S2", "SX"
                        lbHC = True
                        lvHCAmt = lvHCAmt + lvQty
                End Select

                'IC Amt ADD/Reduce
                If gvICType <> "" Then
                    '1.ADD
                    If LeftFS(lsOPDscp, 4) = _T("IC加值", "") Then
                        ' With flag "N", the line's amount from column 4 is used. Otherwise the
                        ' number read from the sixth character of the description on is multiplied
                        ' by the quantity; if that reads as 100 with quantity 2, 200 is added.
                        If lsHCDflg = "N" Then
                            mvIC_ADDAMT = mvIC_ADDAMT + lvDisc
                        Else
                            livTmp = ValFS(Mid(lsOPDscp, 6))
                            livTmp = livTmp * lvQty
                            mvIC_ADDAMT = mvIC_ADDAMT + livTmp
                        End If
                    End If
                    '2.Reduce
                    If LeftFS(lsOPDscp, 4) = _T("IC抵扣", "") Then
                        ' A deduction line always adds its column 4 amount, whatever the flag.
                        mvIC_DEDUCT = mvIC_DEDUCT + lvDisc
                    End If
                End If

            End If

        Next liTmp

        ' When gsInputCustCount is set, the customer count comes only from the H1 to H4 counters.
        ' That replaces the S1, SN and HC sum worked out above.
        If gsInputCustCount <> "" Then
            liCustCount = mvCustCount01 + mvCustCount02 + mvCustCount03 + mvCustCount04
        End If

        ' Only a positive count changes the button. For example, Tag 4 plus two HC rows of
        ' quantity 1 gives Tag 6 and the text "6人".
        If liCustCount > 0 Then
            cmdCustTotal.Tag = lvCustTotal + liCustCount
            cmdCustTotal.Text = cmdCustTotal.Tag & _T("人", "")
        End If

        CheckNewOrder = lbTmp

ExitHere:
        On Error Resume Next
        Exit Function

ErrorHandler:
        ErrorProc(gPOSID & "_CheckNewOrder")
        GoTo ExitHere
        Resume Next

    End Function

    ''' <summary>
    ''' Writes "CN:" plus the member number into the Remark of the open order. It needs a table
    ''' sequence above 0 and a non-empty member label. Any result other than exactly one updated row
    ''' shows a message instead.
    ''' </summary>
    Private Sub SaveCustNo()
        On Error GoTo ErrorHandler

        Dim lsTmp01 As String
        Dim lsMsg As String
        Dim lsOrderPID As String

        lsOrderPID = msTblName & "-" & miTblSeq

        If miTblSeq > 0 And lblVipNo.Text <> "" Then
            lsTmp01 = "CN:" & lblVipNo.Text
            vSQL = "UPDATE ORDERH SET Remark = " & QuotStr(lsTmp01, False)
            vSQL = vSQL & " WHERE OrderPID = " & QuotStr(lsOrderPID, False)
            vSQL = vSQL & "   AND OPDate IS NULL"

            goFC.Execute(vSQL, vRecAffected)
            If vRecAffected <> 1 Then
                lsMsg = _T("無法將會員編號寫入備註", "")
                DisplblMsg(lblMsg, lsMsg, 0)
            End If
        End If


ExitHere:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc(gPOSID & "_SaveCustNo")
        GoTo ExitHere
        Resume Next

    End Sub


    ''' <summary>
    ''' Needs at least one data row. In table-service mode the member number is stored first, even
    ''' if invoice void mode then blocks the save. On a successful SaveNewOrder, the table status is
    ''' cleared, Timer1 is stopped and the form is hidden.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles cmdOK.Click
        On Error GoTo ErrorHandler

        Dim lsMsg As String
        Dim lsTmp As String

        lsMsg = ""
        lsTmp = ""

        If fgTmp.Rows <= 1 Then
            lsMsg = _T("請先點單...", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo ExitHere
        End If

        If gsTableService = "Y" Then
            SaveCustNo()
        End If

        'Do not save new order
        If mbInvVoidMode = True Then
            lsMsg = _T("發票重開模式不下能執行", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo ExitHere
        End If

        If SaveNewOrder(gOPDate, miTblSeq, "", "") = False Then
            lsMsg = _T("點單資料錯誤", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            WriteAPLog(App.EXEName, "cmdOK_Click", "SaveNewOrder Error", Nothing)
            GoTo ExitHere
        End If

        fmTblInfo.ClearTblStatus(msTblName)
        Timer1.Enabled = False

        Call Me.Hide()

ExitHere:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc(gPOSID & "_cmdOK_Click")
        GoTo ExitHere
        Resume Next

    End Sub

    'S00AP006
    '單項退單
    Private Sub cmdItemReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdItemReturn.Click
        ' Returns part or all of one saved grid row. It checks the selection, app-specific locks,
        ' the optional password and the quantity. A reason is picked, then fmQryOrder.ItemReturn
        ' records the return. Finally the grid, the customer total and the order totals are
        ' updated and the return slips are printed.
        On Error GoTo ErrorHandler

        Dim lsMsg, lsOrderPID As String
        Dim lbNoPrintKB, lbPrintOrder As Boolean
        Dim lvAvailQty, lvDelQty As Decimal
        Dim laRS As FitsRS
        Dim lsTmp01, lsRtnDscp As String
        Dim liRow, liRNo As Integer
        Dim lsOPTime As String
        Dim lsPickCode As String
        Dim lsTaxID As String
        Dim lvPriAmt As Decimal
        Dim lsItemDscp As String
        Dim lvDiscPri As Decimal
        Dim lsHCDflg As String
        Dim lsValue As String

        ' A Row below 1 means nothing is selected or the header row is current.
        liRow = fgTmp.Row


        If liRow < 1 Then
            lsMsg = _T("請選品項退單", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo ExitHere
        End If

        liRNo = ValFS(fgTmp(liRow, FGTMP_RNo))

        ' Rows not yet saved (RNo 0) cannot be returned; they are only shown a status message.
        If liRNo < 1 Then
            lsMsg = _T("新點品項無法退單", "")
            DisplblMsg(lblMsg, lsMsg, 0)
            GoTo ExitHere
        End If

        '將健康幣部分與其它部分區隔
        If gvCustApp = "DRADAVEX" Then
            ' A locked row aborts here without a message from this routine.
            If CheckLockItem(liRow) = True Then      'S00AP008
                GoTo ExitHere
            End If

            ' For DRADAVEX these column 8 codes, and health-coin deduction lines, are blocked from
            ' item return.
            If fgTmp(liRow, 1) = "健康幣抵扣" Or fgTmp(liRow, 8) = "988" _
                  Or fgTmp(liRow, 8) = "989" Or fgTmp(liRow, 8) = "98" _
                  Or fgTmp(liRow, 8) = "97" Or fgTmp(liRow, 8) = "800" _
                  Or fgTmp(liRow, 8) = "119" Then
                lsMsg = _T("品項 [", "") & fgTmp(liRow, 1) & _T("] 不可使用退單功能", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo ExitHere
            End If
        End If

        'password-------------
        If gvReturnPassword <> "" Then
            ' Cancelling the password entry aborts the return. lsTmp01 is reused afterwards for
            ' the quantity and the reason code.
            If frmANumKey.EnterPWD(lsTmp01, "") = False Then GoTo ExitHere
            If lsTmp01 <> gvReturnPassword Then
                lsMsg = _T("退單密碼錯誤", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo ExitHere
            End If
        End If

        Dim lvAvailQtyOld As Decimal
        ' Column 3 holds the quantity still available to return.
        lvAvailQtyOld = ValFS(fgTmp(liRow, 3))


        lvPriAmt = ValFS(fgTmp(liRow, 5))
        lvDiscPri = ValFS(fgTmp(liRow, 4))

        lvDelQty = ValFS(fgTmp(liRow, FGTMP_DelMark))
        lsHCDflg = fgTmp(liRow, 6)
        lsTaxID = fgTmp(liRow, 2)
        lsPickCode = fgTmp(liRow, 7)
        lsItemDscp = fgTmp(liRow, 1)

        ' Nothing left to return, or a promotion-generated price line (pick code PD), only shows a
        ' message; every other row goes on to the return.
        If lvAvailQtyOld <= 0 Then
            lsMsg = _T(" 無法再退!", "")
            frmMsg.ShowMsg(lsMsg, "", False)
        ElseIf lsPickCode = "PD" Then
            '如果是促銷改的價格-Original Price
            lsMsg = _T("這是促銷自動產生的折價項, 手動調整會造成錯帳", "")
            frmMsg.ShowMsg(lsMsg, "", False)
        Else

            ' When exactly one unit remains, the input box is pre-filled with "1".
            If lvAvailQtyOld = 1 Then
                lsValue = "1"
            Else
                lsValue = ""
            End If

            If frmNumKey.ShowInput(lsTmp01, _T("請確認退單量", "") & " - " & lsItemDscp, lsValue) = False Then GoTo ExitHere
            lvAvailQty = 0
            lvAvailQty = ValFS(lsTmp01)

            ' Zero, negative or non-numeric input ends the return silently.
            If lvAvailQty <= 0 Then GoTo ExitHere

            '輸入的退單量超出剩下量 
            If lvAvailQty > lvAvailQtyOld Then
                lsMsg = _T("退單數量超過原點數量!", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo ExitHere
            End If

            ' The reason comes from the RETURNCODE list. If that list is empty, lsRtnDscp stays
            ' empty and the return goes on; cancelling the picker aborts.
            vSQL = "SELECT Code, Dscp "
            vSQL = vSQL & " From xxCODE "
            vSQL = vSQL & " Where CodeType = 'RETURNCODE' "
            vSQL = vSQL & " ORDER BY CODE "
            laRS = goFC.Execute(vSQL, 0)
            If Not laRS.EOF Then
                If frmCombo.PickRST(laRS, lsTmp01, lsRtnDscp, _T("代碼", ""), _T("退菜原因", "")) = False Then
                    GoTo ExitHere
                End If
            End If

            ' The same time string is passed to ItemReturn and ItemReturn_Print, which ties the
            ' record to its printout.
            lsOPTime = DateTime.Now.ToString("HH:mm:ss")

            lbNoPrintKB = False
            If chkNoPrintKB.Checked Then
                lbNoPrintKB = True
            End If

            ' When the return fails, the item and record number are logged and the grid is left
            ' unchanged.
            If fmQryOrder.ItemReturn(liRNo, lvAvailQty, lsOPTime, lsRtnDscp, lbNoPrintKB) = False Then
                lsMsg = lsItemDscp & "/" & liRNo
                WriteAPLog(App.EXEName, _T("單項退單", ""), lsMsg, Nothing)
                GoTo ExitHere
            End If

            ' For example, 3 available with 1 already deleted, returning 2, leaves 1 available and
            ' 3 deleted.
            lvDelQty = lvDelQty + lvAvailQty
            lvAvailQtyOld = lvAvailQtyOld - lvAvailQty

            ' A priced line with a zero amount stays at zero. Otherwise the amount becomes
            ' remaining quantity times the column 5 unit price, so 1 left at 80 gives 80.
            If lvPriAmt > 0 And lvDiscPri = 0 Then
                lvDiscPri = 0
            Else
                lvDiscPri = (lvAvailQtyOld * lvPriAmt)
            End If

            fgTmp(liRow, 3) = lvAvailQtyOld
            fgTmp(liRow, 4) = lvDiscPri
            fgTmp(liRow, FGTMP_DelMark) = lvDelQty

            lsOrderPID = msTblName & "-" & miTblSeq

            ' Returning HC lines lowers CustTotal on the open order and the button count by the
            ' returned quantity.
            If lsPickCode = "HC" Then
                vSQL = "UPDATE ORDERH SET CustTotal = CustTotal - " & Val(lvAvailQty)
                vSQL = vSQL & " WHERE OrderPID = " & QuotStr(lsOrderPID, False)
                vSQL = vSQL & "   AND OPDate IS NULL"
                goFC.Execute(vSQL, vRecAffected)
                cmdCustTotal.Tag = Val(cmdCustTotal.Tag) - lvAvailQty
                cmdCustTotal.Text = cmdCustTotal.Tag & _T("人", "")
            End If

            ' S1 and SN lines marked "(人)" count as customers too, so they also reduce CustTotal.
            If lsTaxID = "(人)" Then
                If lsPickCode = "S1" Or lsPickCode = "SN" Then
                    vSQL = "UPDATE ORDERH SET CustTotal = CustTotal - " & Val(lvAvailQty)
                    vSQL = vSQL & " WHERE OrderPID = " & QuotStr(lsOrderPID, False)
                    vSQL = vSQL & "   AND OPDate IS NULL"
                    goFC.Execute(vSQL, vRecAffected)
                    cmdCustTotal.Tag = Val(cmdCustTotal.Tag) - lvAvailQty
                    cmdCustTotal.Text = cmdCustTotal.Tag & _T("人", "")
                End If
            End If

            ' Totals are recalculated only after the grid cells are updated, so they reflect the
            ' new quantities.
            CalcTotal()

            lbPrintOrder = False
            If chkPrintOrder.Checked Then
                lbPrintOrder = True
            End If

            ' Whether a kitchen slip and an order slip print depends on the two check boxes read
            ' above.
            fmQryOrder.ItemReturn_Print(lsOrderPID, lsOPTime, lbNoPrintKB, lbPrintOrder)
        End If

ExitHere:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc(gPOSID & "_fmAP03_cmdItemReturn_Click")
        GoTo ExitHere
        Resume Next

    End Sub


End Class
