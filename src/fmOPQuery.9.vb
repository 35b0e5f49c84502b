' Prints a payment-type summary for one operating date and handles clicks on the invoice grid and
' a saved view checkbox. PrintPayTypeSum reads the date's billed checks, runs an invoice lookup
' for each, and totals cash and non-cash amounts into fixed pay-type buckets. It then writes each
' summary row twice: once to the print control vsp through AddTable, and once through AddFGLine.
' Clicking the invoice grid stores the selected check number in mvCheckNo. Double-clicking opens a
' pick list of the invoice's InvE lines, and only does so when gvInvE is not empty.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Public Class fmOPQuery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The whole report is built from queries made here; the caller only supplies the print form
    ''' and the date string, which is quoted through QuotDate.
    ''' </summary>
    Private Sub PrintPayTypeSum(ByRef poPrintForm As frmPrint, ByVal pvOPDate As String)
        On Error GoTo ErrorHandler
        Dim lvOPDate As String = pvOPDate
        ' Rows with a null OPDate are included along with the requested date, and checks without a
        ' BillTime are left out; PayTypeAmt is the non-cash part of each check.
        vSQL = " SELECT  CheckNo, BillTime, CheckDate " _
        & ", OrderAmt, CustTotal, CheckAmt, CashAmt " _
        & ",  PayAmt1, PayAmt2, PayAmt3, PayAmt4 " _
        & ", Service,Discount,Tax,PayType " _
        & ", (CheckAmt-CashAmt) as PayTypeAmt, Remark, DelMark " _
        & "  From OCHECK " _
        & " Where ( OPDate = " & FitsDB.goFC.QuotDate(lvOPDate) _
        & "    or OPDate is NULL ) " _
        & "   AND BillTime <> ''" _
        & "  ORDER BY CheckNo "
        Dim rc As Integer
        Dim rs As FitsRS = FitsDB.goFC.Execute(vSQL, rc)

        ' With no checks, the report still prints zero totals when the date is the current
        ' gOPDate; for any other date it prints nothing.
        If rs.EOF Then
            If lvOPDate <> gOPDate Then Exit Sub
        End If
        Dim lvBillTime As Object
        Dim lvCheckAmt As Decimal
        Dim lvCashAmt As Decimal
        Dim lvPayAmt1 As Decimal, lvPayAmt2 As Decimal, lvPayAmt3 As Decimal, lvPayAmt4 As Decimal
        Dim lvPayAmt As Decimal
        Dim lvPayType As Object
        Dim lvCheckNo As Object
        Dim lvRemark As String
        Dim lvCustTotal As Decimal
        Dim lvCheckDate As String
        Dim lvLine As Object
        Dim lvOrderAmt As Decimal
        Dim lvSer As Decimal
        Dim lvDis As Decimal
        Dim lvTax As Decimal
        Dim lvTOrderAmt As Decimal
        Dim lvTCustTotal As Decimal
        Dim lvTCashAmt As Decimal
        Dim lvTSer As Decimal
        Dim lvTDis As Decimal
        Dim lvTTax As Decimal
        Dim lvCount As Object
        Dim lvCashCount As Object
        Dim lvOtherCount As Object
        Dim lvPay1NC As Decimal
        Dim lvPay2NC As Decimal
        Dim lvPay3NC As Decimal
        Dim lvPay4NC As Decimal
        Dim lvDelMark As Object
        Dim lvOther As Decimal
        Dim lvAline As Object
        Dim lvAline2 As String
        Dim lvTableFmt As String
        Dim lvAmt As Decimal
        Dim lvACount As Object
        Dim lvPay1Count As Object
        Dim lvPay2Count As Object
        Dim lvPay3Count As Object
        Dim lvPay4Count As Object
        Dim lvExpense As Object
        Dim lvExpenseCount As Object
        Dim lvPayType1 As Object
        Dim lvPayType2 As Object
        Dim lvPayType3 As Object
        Dim lvPayType4 As Object
        Dim lvPayDscp As Object
        Dim lvMerged As Object
        Dim rc1 As Integer
        Dim rs1 As FitsRS
        Dim rc2 As Integer
        Dim rs2 As FitsRS
        Dim lvInvAmt As Decimal

        ' These counters are Object-typed, so they are set to 0 explicitly before being
        ' incremented; the Decimal totals already start at zero.
        lvCashCount = 0 : lvACount = 0 : lvOtherCount = 0
        lvPay1Count = 0 : lvPay2Count = 0 : lvPay3Count = 0 : lvPay4Count = 0

        lvPay1NC = 0 : lvPay2NC = 0 : lvPay3NC = 0 : lvPay4NC = 0

        lvInvAmt = 0
        Do While Not rs.EOF
            lvBillTime = rs("BillTime") & ""
            lvCheckNo = rs("CheckNo") & ""
            lvCustTotal = ValFs(rs("CustTotal") & "")
            lvCheckDate = rs("CheckDate") & ""
            lvOrderAmt = ValFs(rs("OrderAmt") & "")
            lvSer = ValFs(rs("Service") & "")
            lvDis = ValFs(rs("Discount") & "")
            lvTax = ValFs(rs("Tax") & "")

            lvCheckAmt = ValFs(rs("CheckAmt") & "")
            lvCashAmt = ValFs(rs("CashAmt") & "")

            lvPayAmt1 = ValFs(rs("PayAmt1") & "")
            lvPayAmt2 = ValFs(rs("PayAmt2") & "")
            lvPayAmt3 = ValFs(rs("PayAmt3") & "")
            lvPayAmt4 = ValFs(rs("PayAmt4") & "")

            lvPayType = rs("PayType") & ""

            lvDelMark = rs("DelMark") & ""
            lvAline = ""
            ' Only a real pay type code, meaning not empty and not "-", gets its description from
            ' xxCODE; otherwise lvAline stays empty.
            If lvPayType = "" Or lvPayType = "-" Then
            Else
                vSQL = "SELECT * FROM xxCODE "
                vSQL = vSQL & " WHERE CodeType = 'PayType' "
                vSQL = vSQL & "   AND Code = " & QuotStr(lvPayType, False)
                rc1 = 0 : rs1 = FitsDB.goFC.Execute(vSQL, rc1)
                If Not rs1.EOF Then
                    lvAline = rs1("Dscp") & ""
                End If
            End If
            lvPayAmt = ValFs(rs("PayTypeAmt") & "")
            lvRemark = rs("Remark") & ""

            ' Each check's invoices are read before the deleted-check test below. As a result,
            ' invoices on checks marked X still add their InvAmt when the invoice itself has no
            ' DelMark, and their numbers are still appended to lvRemark.
            vSQL = "SELECT * FROM INVOICE "
            vSQL = vSQL & " WHERE CheckNo = " & QuotStr(lvCheckNo, False)
            rc2 = 0 : rs2 = FitsDB.goFC.Execute(vSQL, rc2)
            Do While Not rs2.EOF
                If (rs2("DelMark") & "") = "" Then
                    lvInvAmt = lvInvAmt + ValFs(rs2("InvAmt") & "")
                End If
                If lvRemark <> "" Then
                    ' Each invoice number is prefixed with "/", with a line break in front once
                    ' the remark already has text.
                    lvRemark = lvRemark & vbCrLf & "/" & rs2("InvNo")
                Else
                    lvRemark = lvRemark & "/" & rs2("InvNo")
                End If
                rs2.MoveNext()
            Loop

            ' Checks with DelMark X are left out of every count and total below.
            If lvDelMark = "X" Then GoTo NextRec

            lvCount = lvCount + 1
            lvTOrderAmt = lvTOrderAmt + lvOrderAmt
            lvTCustTotal = lvTCustTotal + lvCustTotal
            lvAmt = lvAmt + lvCheckAmt
            lvTCashAmt = lvTCashAmt + lvCashAmt
            lvTSer = lvTSer + lvSer
            lvTDis = lvTDis + lvDis
            lvTTax = lvTTax + lvTax
            ' Example: CheckAmt 500, CashAmt 200 and PayType "2" adds 300 to lvPay2NC and 1 to
            ' lvPay2Count. An empty type counts as a cash check only when CashAmt is above 0. Any
            ' other code, including "-", falls into lvOther.
            Select Case lvPayType
                Case ""
                    If lvCashAmt > 0 Then
                        lvCashCount = lvCashCount + 1
                    End If
                Case "1"
                    lvPay1NC = lvPay1NC + (lvCheckAmt - lvCashAmt)
                    lvPay1Count = lvPay1Count + 1
                Case "2"
                    lvPay2NC = lvPay2NC + (lvCheckAmt - lvCashAmt)
                    lvPay2Count = lvPay2Count + 1
                Case "3"
                    lvPay3NC = lvPay3NC + (lvCheckAmt - lvCashAmt)
                    lvPay3Count = lvPay3Count + 1
                Case "4"
                    lvPay4NC = lvPay4NC + (lvCheckAmt - lvCashAmt)
                    lvPay4Count = lvPay4Count + 1
                ' A split check spreads its PayAmt1 to PayAmt4 over the four buckets but raises
                ' only lvACount, not the per-type counts.
                Case "X"
                    lvPay1NC = lvPay1NC + lvPayAmt1
                    lvPay2NC = lvPay2NC + lvPayAmt2
                    lvPay3NC = lvPay3NC + lvPayAmt3
                    lvPay4NC = lvPay4NC + lvPayAmt4
                    lvACount = lvACount + 1
                Case Else
                    lvOther = lvOther + (lvCheckAmt - lvCashAmt)
                    lvOtherCount = lvOtherCount + 1
            End Select
            ' For a check with a pay type that also took cash, the cash amount is appended to the
            ' description text.
            If lvPayType <> "" And lvCashAmt > 0 Then
                If lvCashAmt > 0 Then
                    lvAline = lvAline & "+現金" & lvCashAmt
                End If
            End If

NextRec:
            rs.MoveNext()
        Loop

        With poPrintForm.vsp
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterMiddle '6'
            lvExpense = 0
            ' Sums ORDERI items whose name starts with the localized prefix from _T. The BillTime
            ' test on the joined check drops items with no matching billed check, despite the LEFT
            ' JOIN.
            vSQL = "SELECT Count(i.ItemName) as CountExpense, Sum(i.Amt) as SumExpense "
            vSQL = vSQL & "  FROM ORDERI i LEFT JOIN OCHECK c ON i.Refcheckno = c.checkno "
            vSQL = vSQL & "  Where i.OPDate = " & FitsDB.goFC.QuotDate(lvOPDate)
            vSQL = vSQL & "  AND i.ItemName like " & QuotStr(_T("支出%", ""), False)
            vSQL = vSQL & "  AND c.BillTime <> '' "
            rc = 0 : rs = FitsDB.goFC.Execute(vSQL, rc)
            If Not rs.EOF Then
                lvExpenseCount = ValFS(rs("CountExpense") & "")
                lvExpense = ValFS(rs("SumExpense") & "")
            End If

            ' Example: cash 10,000 and expense 1,500 prints cash income 8,500 and expense 1,500.
            ' With no expense, both lines are skipped.
            If lvExpense <> 0 Then
                .FontBold = False : lvTableFmt = "<1250#>1400;"
                lvLine = _T("現金收入#", "") & FormatFS(lvTCashAmt - lvExpense, gAmtFmt)
                .AddTable(lvTableFmt, "", lvLine & ";")
                poPrintForm.AddFGLine(lvLine)
                lvLine = _T("現金支出#", "") & FormatFS(lvExpense, gAmtFmt)
                .AddTable(lvTableFmt, "", lvLine & ";")
                poPrintForm.AddFGLine(lvLine)
            End If
            .FontSize = 11 : .FontBold = True
            .CurrentY = .CurrentY + 100
            ' Output a new line
            poPrintForm.AddFGLine("")

            ' Get Main PayType
            Call getMainPayType(lvPayType1, lvPayType2, lvPayType3, lvPayType4)
            ' Three columns follow: label, count and amount; the same "#"-separated text goes to
            ' both outputs so their cells line up.
            lvTableFmt = "<1250#>750#>1400;"
            lvLine = _T("收銀現金#", "") & lvCashCount & _T("筆#", "") & FormatFS(lvTCashAmt, gAmtFmt)
            .AddTable(lvTableFmt, "", lvLine & ";")
            poPrintForm.AddFGLine(lvLine)

            ' A main pay type row is dropped only when it has no checks, no amount and no name. A
            ' configured type therefore prints even with zero activity.
            If lvPay1Count = 0 And lvPay1NC = 0 And lvPayType1 = "" Then
            Else
                lvLine = FixLenRight(lvPayType1, 8) & "#" _
                & lvPay1Count & _T("筆#", "") & FormatFS(lvPay1NC, gAmtFmt)
                .AddTable(lvTableFmt, "", lvLine & ";")
                poPrintForm.AddFGLine(lvLine)
            End If
            If lvPay2Count = 0 And lvPay2NC = 0 And lvPayType2 = "" Then
            Else
                lvLine = FixLenRight(lvPayType2, 8) & "#" _
                & lvPay2Count & _T("筆#", "") & FormatFS(lvPay2NC, gAmtFmt)
                .AddTable(lvTableFmt, "", lvLine & ";")
                poPrintForm.AddFGLine(lvLine)
            End If
            If lvPay3Count = 0 And lvPay3NC = 0 And lvPayType3 = "" Then
            Else
                lvLine = FixLenRight(lvPayType3, 8) & "#" _
                & lvPay3Count & _T("筆#", "") & FormatFS(lvPay3NC, gAmtFmt)
                .AddTable(lvTableFmt, "", lvLine & ";")
                poPrintForm.AddFGLine(lvLine)
            End If
            If lvPay4Count = 0 And lvPay4NC = 0 And lvPayType4 = "" Then
            Else
                lvLine = FixLenRight(lvPayType4, 8) & "#" _
                & lvPay4Count & _T("筆#", "") & FormatFS(lvPay4NC, gAmtFmt)
                .AddTable(lvTableFmt, "", lvLine & ";")
                poPrintForm.AddFGLine(lvLine)
            End If
            ' The split-payment row shows only a count, because its amounts were already added to
            ' the four type rows above.
            If lvACount > 0 Then
                lvLine = "(複式)#" & lvACount & _T("筆#", "")
                .AddTable(lvTableFmt, "", lvLine & ";")
                poPrintForm.AddFGLine(lvLine)
            End If

            If lvOtherCount > 0 Then
                lvLine = _T("其他#", "") & lvOtherCount & _T("筆#", "") & FormatFS(lvOther, gAmtFmt)
                .AddTable(lvTableFmt, "", lvLine & ";")
                poPrintForm.AddFGLine(lvLine)
            End If
            ' The doubled "#" leaves the count column blank. lvAmt is the sum of CheckAmt over all
            ' non-deleted checks.
            lvLine = _T("結帳總額##", "") & FormatFS(lvAmt, gAmtFmt)
            .AddTable(lvTableFmt, "", lvLine & ";")
            poPrintForm.AddFGLine(lvLine)

            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterMiddle '6'

            ' Lists each pay type outside the fixed set, with its count and non-cash sum. Unlike
            ' the main loop, this query matches only the exact OPDate and has no DelMark test, so
            ' its figures can differ from the 其他 row.
            vSQL = "SELECT PayType, Count(*) as CountPayType "
            vSQL = vSQL & "    , Sum(CheckAmt - CashAmt) as PayAmt "
            vSQL = vSQL & " From OCHECK"
            vSQL = vSQL & " Where OPDate = " & FitsDB.goFC.QuotDate(lvOPDate)
            vSQL = vSQL & "   and PayType <> ''"
            vSQL = vSQL & "   and PayType <> '1'"
            vSQL = vSQL & "   and PayType <> '2'"
            vSQL = vSQL & "   and PayType <> '3'"
            vSQL = vSQL & "   and PayType <> '4'"
            vSQL = vSQL & "   and PayType <> 'X'"
            vSQL = vSQL & " group by paytype "
            vSQL = vSQL & " order by PayType"
            rc = 0 : rs = FitsDB.goFC.Execute(vSQL, rc)
            .CurrentY = .CurrentY + 100
            .FontSize = 10 : .FontBold = False
            lvTableFmt = "<1250#>550#>900;" : lvAline = _T("其它付款#筆數#金額;", "")
            lvAline2 = lvAline
            ' lvMerged marks the first row: that row is added as a plain table with the header,
            ' and each later row passes True as the extra last argument.
            lvMerged = True
            Do While Not rs.EOF
                lvPayType = rs("PayType") & ""
                lvPayDscp = ""
                Call GetCodeDscp("PayType", lvPayType, lvPayDscp, "", Nothing)
                lvAline2 = ""
                lvAline2 = lvAline2 & lvPayType & "-" & lvPayDscp & "#"
                lvAline2 = lvAline2 & rs("CountPayType") & "#"
                ' PayAmt is printed as the database returns it, without FormatFS or gAmtFmt.
                lvAline2 = lvAline2 & rs("PayAmt") & ";"
                If lvMerged = True Then
                    .AddTable(lvTableFmt, lvAline, lvAline2) : poPrintForm.AddFGLine(lvAline2)
                    lvMerged = False
                Else
                    .AddTable(lvTableFmt, lvAline, lvAline2, "", "", True) : poPrintForm.AddFGLine(lvAline2)
                End If

                rs.MoveNext()
            Loop
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterMiddle '6'
        End With

        On Error Resume Next
        Exit Sub
' Any runtime error in the report is passed to ErrorProc with the method name, and the rest of the
' report is abandoned.
ErrorHandler:
        ErrorProc("PrintPayTypeSum")
        Exit Sub
    End Sub


    ''' <summary>
    ''' Needs at least one data row below the header row. The check number is read from column 4 of
    ''' the selected row.
    ''' </summary>
    Private Sub fgInv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgInv.Click
        On Error GoTo ErrorHandler
        With fgInv
            If .Rows > 1 Then
                If .Row >= 1 Then
                    mvCheckNo = .Item(.Row, 4)
                    vMsg = _T("結帳單號:", "") & mvCheckNo : lblMsg.Text = vMsg
                End If
            End If
        End With
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fmOPQuery_fgINV_Click")
        ' Resume Next continues after the failing statement, so a bad cell read leaves mvCheckNo
        ' unchanged but the handler still finishes.
        Resume Next
    End Sub

    ''' <summary>
    ''' Does nothing when gvInvE is empty. Otherwise column 2 of the selected row supplies the
    ''' invoice number for an InvE query ordered by RNo, shown in a three-column pick list.
    ''' </summary>
    Private Sub fgInv_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgInv.DoubleClick
        Dim li_Row As Integer
        Dim lvInvNo As String
        Dim lvTitle As String
        On Error GoTo ErrorHandler
        If gvInvE = "" Then Exit Sub

        With fgInv
            li_Row = .Row
            If li_Row >= 1 Then
                lvInvNo = .Item(li_Row, 2)
                vSQL = "Select ListNo, LineType, LineText "
                vSQL = vSQL & " FROM InvE Where InvNo = " & QuotStr(lvInvNo, False)
                vSQL = vSQL & " Order By RNo"
                lvTitle = _T("項次|類別|說明", "")
                frmSelect.PickList(vSQL, lvTitle, "", True)
            End If
        End With

        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fgInv_DoubleClick")
        Resume Next
    End Sub
    ''' <summary>
    ''' Saves the checkbox state under AP7/OPQuery as "Y" or an empty string.
    ''' </summary>
    Private Sub chkPOSview_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPOSview.CheckedChanged
        If chkPOSview.Checked = True Then
            Call SaveSetting("AP7", "OPQuery", "chkPOSview", "Y")
        Else
            Call SaveSetting("AP7", "OPQuery", "chkPOSview", "")
        End If
    End Sub
End Class
