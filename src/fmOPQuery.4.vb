' Builds plain-text day summaries of takings, expenses, unbilled orders and seat use from the
' OCHECK, ORDERI, ORDERH and TBLINFO tables, shows an order lookup for a double-clicked grid row,
' and prints the per-item grid as a report. StoreView and StoreViewOD build the same date filter
' from gOPDate and run their queries through goFC, appending each figure as a line to the message
' passed by reference. StoreViewOD repeats the per-shift layout with amounts divided by a rate
' chosen from gvCustApp or mvStoreViewRate. All amounts are formatted with gAmtFmt.
Partial Public Class fmOPQuery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after the whole summary is built; on any error ErrorProc is called and the
    ''' result stays False, while psRtnMsg keeps the lines appended up to the failing query.
    ''' </summary>
    Function StoreView(pvOPDate As String, ByRef psRtnMsg As String) As Object
        On Error GoTo ErrHandler
        Dim rs As FitsRS
        Dim rs1 As FitsRS
        Dim lvMsg As String
        Dim SQL As String
        StoreView = False

        lvMsg = ""
        psRtnMsg = ""
        Dim SumNI As Integer
        Dim BillCust
        Dim SumSum
        Dim SumObB5
        Dim SumShift
        Dim ShortName
        Dim ShiftID
        Dim CheckSumAmt
        Dim TotalSeat As Integer
        Dim ScoreCust As Integer
        Dim SumTax As Integer
        Dim SumAmt
        Dim lvEachSum

        Dim lvSqlCheck

        ' On the current open date, checks not yet stamped with an OPDate also count; on any other
        ' date only that date's checks do. Both branches require a non-empty BillTime, so only
        ' billed checks are counted. Every OCHECK query below reuses this fragment, so changing it
        ' moves all figures together.
        If pvOPDate = gOPDate Then
            lvSqlCheck = "  Where ( c.OPDate is NULL "
            lvSqlCheck = lvSqlCheck & "  OR c.OPDate = " & goFC.QuotDate(pvOPDate) & ")"
            lvSqlCheck = lvSqlCheck & "  AND c.BillTime <> '' "
        Else
            lvSqlCheck = " Where c.OPDate = " & goFC.QuotDate(pvOPDate)
            lvSqlCheck = lvSqlCheck & "  AND c.BillTime <> '' "
        End If

        CheckSumAmt = 0
        SumTax = 0
        SQL = "SELECT Sum(c.Tax) as SumTax , Sum(c.CheckAmt) as SumAmt "
        SQL = SQL & "  FROM OCHECK c "
        SQL = SQL & lvSqlCheck
        ' Appending "" turns a DBNull SUM, which an empty match produces, into empty text before
        ' ValFS converts it.
        rs = goFC.Execute(SQL, 0)
        If rs.EOF = False Then
            CheckSumAmt = ValFS(rs.Item("SumAmt") & "")
            SumTax = ValFS(rs.Item("SumTax") & "")
        End If

        lvMsg = _T("目前收銀總金額:", "") & Format(CheckSumAmt, gAmtFmt)
        psRtnMsg = psRtnMsg & lvMsg & vbCrLf

        lvMsg = ""
        psRtnMsg = psRtnMsg & lvMsg & vbCrLf

        SumNI = 0
        ' The WHERE filter tests columns of c, so order lines without a matching billed check drop
        ' out even though the join is LEFT.
        SQL = "SELECT Sum(i.Amt) as SumAmt "
        SQL = SQL & "  FROM ORDERI i LEFT JOIN OCHECK c "
        SQL = SQL & "    ON i.Refcheckno = c.checkno "
        SQL = SQL & lvSqlCheck
        SQL = SQL & "   And i.ItemName like '支出%' "
        rs = goFC.Execute(SQL, 0)

        If rs.EOF = False Then
            SumNI = ValFS(rs.Item("SumAmt") & "")
        End If

        lvMsg = _T("    支出總金額:", "") & Format(SumNI, gAmtFmt)
        psRtnMsg = psRtnMsg & lvMsg & vbCrLf

        ' Takes lines of kind 'NI' that are not expense-named; the total is printed only when
        ' non-zero and is later subtracted from the net figure.
        SumObB5 = 0
        SQL = "SELECT Sum(i.Amt) as SumAmt "
        SQL = SQL & "  FROM ORDERI i LEFT JOIN OCHECK c "
        SQL = SQL & "    ON i.Refcheckno = c.checkno "
        SQL = SQL & lvSqlCheck
        SQL = SQL & "  AND i.RefKPtype = '" & "NI" & "' "
        SQL = SQL & "  AND Not ( i.ItemName  like '支出%' ) "
        rs = goFC.Execute(SQL, 0)

        If rs.EOF = False Then
            SumObB5 = ValFS(rs.Item("SumAmt") & "")
        End If

        If SumObB5 <> 0 Then
            lvMsg = _T("  預收代收金額:", "") & Format(SumObB5, gAmtFmt)
            psRtnMsg = psRtnMsg & lvMsg & vbCrLf
        End If

        ' Takes lines with an empty kind and a negative price, expense names excluded; it is
        ' printed only when non-zero and later subtracted from the net.
        SumShift = 0
        SQL = "SELECT Sum(i.Amt) as SumAmt "
        SQL = SQL & "  FROM ORDERI i LEFT JOIN OCHECK c "
        SQL = SQL & "    ON i.Refcheckno = c.checkno "
        SQL = SQL & lvSqlCheck
        SQL = SQL & "  AND i.RefKPtype = ''  "
        SQL = SQL & "  AND i.Price < 0 "
        SQL = SQL & "  AND Not ( i.ItemName  like '支出%' ) "
        rs = goFC.Execute(SQL, 0)

        If rs.EOF = False Then
            SumShift = ValFS(rs.Item("SumAmt") & "")
        End If

        If SumShift <> 0 Then
            lvMsg = _T("  預收抵扣金額:", "") & Format(SumShift, gAmtFmt)
            psRtnMsg = psRtnMsg & lvMsg & vbCrLf
        End If

        lvMsg = ""
        psRtnMsg = psRtnMsg & lvMsg & vbCrLf

        lvEachSum = 0
        SumAmt = 0

        lvMsg = _T("各班收銀(不含支出)", "")
        psRtnMsg = psRtnMsg & lvMsg & vbCrLf
        psRtnMsg = psRtnMsg + "==================" + vbCrLf

        ' Groups by both ShiftID and ShiftName, so one shift ID stored under two names gives two
        ' output lines.
        SQL = "Select ShiftID, ShiftName, Sum(CheckAmt) as SumCheckAmt"
        SQL = SQL & "  From OCHECK c "
        SQL = SQL & lvSqlCheck
        SQL = SQL & "  GROUP BY ShiftID, ShiftName "
        SQL = SQL & "  Order BY ShiftID"
        rs1 = goFC.Execute(SQL, 0)
        SumSum = 0
        Do While rs1.EOF = False
            CheckSumAmt = ValFS(rs1.Item("SumCheckAmt") & "")
            ' Format turns the amount into text; the subtraction below relies on late-bound
            ' conversion back to a number, so gAmtFmt must yield text that parses as a number.
            CheckSumAmt = Format(CheckSumAmt, gAmtFmt)
            ShortName = rs1.Item("ShiftName") & ""
            ShiftID = rs1.Item("ShiftID") & ""
            If ShortName = "" Then
                ShortName = _T("當班收銀", "")
            End If

            ' Per-shift expense lines must also have a negative price. Subtracting that negative
            ' sum adds it back, e.g. a shift total of 1000 with expense lines of -200 shows 1200.
            SumNI = 0
            SQL = "SELECT Sum(i.Amt) as SumAmt "
            SQL = SQL & "  FROM ORDERI i LEFT JOIN OCHECK c "
            SQL = SQL & "    ON i.Refcheckno = c.checkno "
            SQL = SQL & lvSqlCheck
            SQL = SQL & "  AND c.ShiftID = " + QuotStr(ShiftID, False)
            SQL = SQL & "  AND ( i.ItemName  like '支出%' ) "
            SQL = SQL & "   AND i.Price < 0 "
            rs = goFC.Execute(SQL, 0)

            If rs.EOF = False Then
                SumNI = ValFS(rs.Item("SumAmt") & "")
            End If

            CheckSumAmt = CheckSumAmt - SumNI
            SumSum = SumSum + CheckSumAmt
            CheckSumAmt = Format(CheckSumAmt, gAmtFmt)

            lvMsg = FixLenRight(ShortName, 14) + ":" + FixLenRight(CheckSumAmt, 10)
            If SumNI <> 0 Then
                lvMsg = lvMsg & "  (" & _T("支出", "") & SumNI & ")"
            End If
            psRtnMsg = psRtnMsg & lvMsg & vbCrLf
            rs1.MoveNext()
        Loop

        '未結帳單
        SQL = "SELECT Sum(h.OrderAmt) as SumAmt "
        SQL = SQL & "  FROM ORDERH h "
        SQL = SQL & "  Where 1 = 1 "
        SQL = SQL & "  AND OPDate is NULL "
        SQL = SQL & "  AND ( h.BillTime = '' )"
        SQL = SQL & "  AND Not (h.TblName like '支出%' ) "
        SQL = SQL & "  AND Not (h.TblName like '收支%' ) "
        rs = goFC.Execute(SQL, 0)
        If rs.EOF = False Then
            lvEachSum = ValFS(rs.Item("SumAmt") & "")
            SumSum = SumSum + lvEachSum
        End If

        psRtnMsg = psRtnMsg & vbCrLf
        lvMsg = FixLenRight(_T("未買單金額", ""), 14) + ":" + FixLenRight(Format(lvEachSum, gAmtFmt), 10)
        psRtnMsg = psRtnMsg & lvMsg & vbCrLf

        lvMsg = ""
        psRtnMsg = psRtnMsg & lvMsg & vbCrLf

        '處理當日營收淨額
        SumSum = SumSum - SumObB5 - SumShift - SumTax
        lvMsg = FixLenRight("當日累計營收淨額", 14) + ":" + FixLenRight(Format(SumSum, gAmtFmt), 10)
        psRtnMsg = psRtnMsg & lvMsg & vbCrLf
        If SumTax <> 0 Then
            lvMsg = _T("      溢收金額:", "") + FixLenRight(Format(SumTax, gAmtFmt), 10)
            psRtnMsg = psRtnMsg & lvMsg & vbCrLf
        End If

        psRtnMsg = psRtnMsg & vbCrLf

        ' Counts customers on orders dated pvOPDate that are still unbilled. BillCust keeps this
        ' figure for the seat rate because TotalSeat is reused for billed customers below.
        TotalSeat = 0
        BillCust = 0
        SQL = "SELECT Sum(h.CustTotal) as SumCustTotal "
        SQL = SQL & "  FROM ORDERH h "
        SQL = SQL & "  Where 1 = 1 "
        SQL = SQL & "  AND h.OrderDate = " & goFC.QuotDate(pvOPDate)
        SQL = SQL & "  AND ( h.BillTime = '' )"
        rs = goFC.Execute(SQL, 0)

        If rs.EOF = False Then
            TotalSeat = ValFS(rs.Item("SumCustTotal") & "")
            BillCust = TotalSeat
        End If
        If TotalSeat > 0 Then
            psRtnMsg = psRtnMsg & vbCrLf
            lvMsg = FixLenRight(_T("入座總客數", ""), 14) + ":" + FixLenRight(BillCust, 10)
            psRtnMsg = psRtnMsg & lvMsg & vbCrLf
        End If

        SQL = "SELECT Sum(CustTotal) as SumTotal "
        SQL = SQL & "  FROM OCHECK c "
        SQL = SQL & lvSqlCheck
        rs = goFC.Execute(SQL, 0)
        If rs.EOF = False Then
            TotalSeat = ValFS(rs.Item("SumTotal") & "")
        Else
            TotalSeat = 0
        End If
        If TotalSeat > 0 Then
            lvMsg = FixLenRight(_T("已買單客數", ""), 14) + ":" + FixLenRight(TotalSeat, 10)
            psRtnMsg = psRtnMsg & lvMsg & vbCrLf
        End If
        ' Seat capacity is the sum of TblSeat over every table, whatever the date.
        ScoreCust = 0
        SQL = "SELECT Sum(TblSeat) as SumTotal "
        SQL = SQL & "  FROM TBLINFO "
        SQL = SQL & "  Where 1 = 1 "
        rs = goFC.Execute(SQL, 0)
        If rs.EOF = False Then
            ScoreCust = ValFS(rs.Item("SumTotal") & "")
        End If
        If BillCust > 0 And ScoreCust > 0 Then
            Dim vpScoreRate
            ' Runs only when both counts are positive, which avoids dividing by zero. For example,
            ' 18 seated of 40 seats gives 45.0.
            vpScoreRate = System.Math.Round(BillCust / ScoreCust * 100, 1)
            psRtnMsg = psRtnMsg & vbCrLf
            lvMsg = FixLenRight(_T("入座率(", "") & ScoreCust & _T("位)", ""), 14) & ":  " & vpScoreRate & "%"
            psRtnMsg = psRtnMsg & lvMsg & vbCrLf
        End If

        StoreView = True
ExitHandler:
        On Error Resume Next
        Exit Function
ErrHandler:
        ErrorProc("StoreView")
        GoTo ExitHandler
        Resume Next
    End Function

    ''' <summary>
    ''' Unlike StoreView, errors go to ErrorSave and nothing is returned, so a caller cannot tell a
    ''' partial pvRtnMsg from a complete one.
    ''' </summary>
    Private Sub StoreViewOD(pvOPDate, ByRef pvRtnMsg)
        On Error GoTo ErrHandler
        Dim rs, rs1 As FitsRS
        Dim lvMsg As String
        Dim SQL As String
        pvRtnMsg = ""
        Dim lvSqlCheck As String

        If pvOPDate = gOPDate Then
            lvSqlCheck = "  Where ( c.OPDate is NULL "
            lvSqlCheck = lvSqlCheck & "  OR c.OPDate = " & goFC.QuotDate(pvOPDate) & ")"
            lvSqlCheck = lvSqlCheck & "  AND c.BillTime <> '' "
        Else
            lvSqlCheck = " Where c.OPDate = " & goFC.QuotDate(pvOPDate)
            lvSqlCheck = lvSqlCheck & "  AND c.BillTime <> '' "
        End If

        Dim SumSum
        Dim ShiftID
        Dim ShortName
        Dim SumAmt
        Dim SumTax

        Dim SumNI
        Dim SumObB5
        Dim SumShift

        Dim CheckSumAmt

        CheckSumAmt = 0

        Dim vpRate
        ' The listed app codes use fixed divisors; any other code uses 100 / mvStoreViewRate, so a
        ' rate of 50 gives a divisor of 2 and halves every amount.
        Select Case gvCustApp
            Case "MT"
                vpRate = 3
            Case "MT50"
                vpRate = 2
            Case "MT25"
                vpRate = 4
            Case "OD50"
                vpRate = 2
            Case Else
                vpRate = 100 / mvStoreViewRate
        End Select

        SQL = "SELECT Sum(c.CheckAmt) as SumAmt "
        SQL = SQL & "  FROM OCHECK c "
        SQL = SQL & lvSqlCheck
        rs = goFC.Execute(SQL, 0)
        If rs.EOF = False Then
            CheckSumAmt = Val(rs.Item("SumAmt") & "") / vpRate
        End If

        lvMsg = _T("目前收銀總金額:", "") & Format(CheckSumAmt, gAmtFmt)
        pvRtnMsg = pvRtnMsg & lvMsg & vbCrLf

        lvMsg = ""
        pvRtnMsg = pvRtnMsg & lvMsg & vbCrLf

        ' These stay zero throughout this method, so the net line equals the sum of the scaled
        ' shift totals.
        SumNI = 0
        SumObB5 = 0
        SumShift = 0
        SumTax = 0

        lvMsg = _T("各班收銀", "")
        pvRtnMsg = pvRtnMsg & lvMsg & vbCrLf

        SQL = "Select ShiftID, ShiftName, Sum(CheckAmt) as SumCheckAmt"
        SQL = SQL & "  From OCHECK c "
        SQL = SQL & lvSqlCheck
        SQL = SQL & "  GROUP BY ShiftID, ShiftName "
        SQL = SQL & "  Order BY ShiftID"
        rs1 = goFC.Execute(SQL, 0)
        SumSum = 0
        Do While rs1.EOF = False
            CheckSumAmt = Val(rs1.Item("SumCheckAmt") & "")
            CheckSumAmt = Format(CheckSumAmt, gAmtFmt)
            ShortName = rs1.Item("ShiftName") & ""
            ShiftID = rs1.Item("ShiftID") & ""
            If ShortName = "" Then
                ShortName = _T("當班收銀", "")
            End If

            ' SumAmt is reset to zero on each row, so the expense note below is never appended
            ' here.
            SumAmt = 0
            ' A shift total of 900 with vpRate 3 is shown as 300.
            CheckSumAmt = (CheckSumAmt - SumAmt) / vpRate
            SumSum = SumSum + CheckSumAmt
            CheckSumAmt = Format(CheckSumAmt, gAmtFmt)
            lvMsg = FixLenRight(ShortName, 14) + ":" + FixLenRight(CheckSumAmt, 10)
            If SumAmt <> 0 Then
                lvMsg = lvMsg & _T("  (支出", "") & SumAmt & ")"
            End If
            pvRtnMsg = pvRtnMsg & lvMsg & vbCrLf
            rs1.MoveNext()
        Loop

        lvMsg = ""
        pvRtnMsg = pvRtnMsg & lvMsg & vbCrLf

        '處理當日營收淨額
        SumSum = SumSum - SumNI - SumObB5
        lvMsg = FixLenRight(_T("當日營收淨額", ""), 14) + ":" + FixLenRight(Format(SumSum, gAmtFmt), 10)
        pvRtnMsg = pvRtnMsg & lvMsg & vbCrLf

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorSave("StoreViewOD", "")
        GoTo ExitHandler
        Resume Next
    End Sub

    Private Sub fg1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles fg1.DoubleClick
        On Error GoTo ErrHandler
        Dim pRow As Object
        Dim lvPayName As Object
        Dim lvOrderNo As Object
        ' A grid with only its header row has no data to open.
        If fg1.Rows = 1 Then Exit Sub

        pRow = fg1.Row
        ' Guards against a current row that is the header or lies past the last row.
        If pRow < 1 Or pRow > fg1.Rows - 1 Then Exit Sub
        lvPayName = fg1(pRow, 3)
        lvOrderNo = fg1(pRow, 0)
        lblMsg.Text = lvPayName

        ' The column-3 value of the row, also shown in lblMsg, is what the order lookup receives.
        fmQryOrder.QryOrder(lvPayName)

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("fg1_DoubleClick")
        GoTo ExitHandler
        Resume Next
    End Sub

    ''' <summary>
    ''' Prints every data row of fgItemSum, skipping header row 0, and keeps running totals of
    ''' quantity and amount. The finished document is shown in a modal preview, and the form is
    ''' disposed on both normal and error exit.
    ''' </summary>
    Private Sub cmdPrintItem_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrintItem.Click
        On Error GoTo ErrHandler
        Dim vpTxt As String
        Dim i As Integer
        Dim f As frmPrint
        Dim seq, ID As String
        Dim TotalQty As Decimal
        Dim TotalAmt As Decimal
        Dim chkamt As Decimal
        Dim qty As Decimal
        Dim GrpName As String
        Dim ItemName As String

        f = New frmPrint
        f.ResetPage(10)
        ' StartDoc opens the document before any text or table is added; EndDoc must come before
        ' ShowDialog so the preview has finished pages.
        f.vsp.StartDoc()
        With f.vsp
            .Orientation = VSPrinter8Lib.OrientationSettings.orLandscape
            .PageBorder = 6
            .LineSpacing = 120
            .SpaceBefore = 70
            .HdrFontSize = 8

        End With
        f.fvHeader = _T("單品統計表", "")
        seq = ""
        vpTxt = ""
        With f.vsp
            .TableSep = "#;"
            .TextAlign = 6
            .FontSize = 12
            .FontBold = True
            .CtlText = "店代號:" & gStoreID & vbCrLf
            .CtlText = "營業日期:" & gOPDate & vbCrLf
            .CurrentY = .CurrentY + 500

            ' Five columns, split by the "#" TableSep, are 800, 2300, 3000, 800 and 1000 wide,
            ' with prefixes setting alignment.
            seq = "^800#2300#^3000#>800#>1000;"
            .TextAlign = 7
            .AddTable(seq, "", "編號#類別#品名#數量#金額")
            For i = 1 To fgItemSum.Rows - 1
                ID = fgItemSum.Item(i, 0)
                GrpName = fgItemSum.Item(i, 1)
                ItemName = fgItemSum.Item(i, 2)
                ' Cells are converted implicitly, so a non-numeric quantity or amount raises an
                ' error and sends control to ErrHandler.
                qty = fgItemSum.Item(i, 3)
                TotalQty = TotalQty + qty
                chkamt = fgItemSum.Item(i, 4)
                TotalAmt = TotalAmt + chkamt
                vpTxt = ""
                vpTxt = vpTxt & ID & "#"
                vpTxt = vpTxt & GrpName & "#"
                vpTxt = vpTxt & ItemName & "#"
                vpTxt = vpTxt & qty & "#"
                vpTxt = vpTxt & chkamt
                .AddTable(seq, "", vpTxt)
            Next
            vpTxt = ""
            vpTxt = vpTxt & _T("小計", "") & "  #"
            vpTxt = vpTxt & TotalQty & "#"
            vpTxt = vpTxt & Format(TotalAmt, gAmtFmt)
            ' The first column spans 6100 = 800 + 2300 + 3000, so the quantity and amount totals
            ' line up under their own columns.
            .AddTable(">6100#>800#>1000;", "", vpTxt)

            .Paragraph = ""
            .Paragraph = _T("總數量:", "") & TotalQty
            .Paragraph = _T("總金額:", "") & FormatFS(TotalAmt, gAmtFmt)
        End With
        f.vsp.EndDoc()
        f.ShowDialog()

ExitHandler:
        On Error Resume Next
        ' On Error Resume Next keeps a failure while disposing from re-entering the error handler.
        f.Dispose()
        Exit Sub
ErrHandler:
        ErrorProc("cmdPrintItem_Click")
        GoTo ExitHandler
        Resume Next
    End Sub
End Class
