' Builds and previews a cash-collection check report for the current operating day
' (bmBK3.gOPDate), and also counts rows whose OPDate is still Null. Each section reuses the shared
' bmADODB.vSQL string and the rs2 recordset, runs one query and prints its result into frm.vsp as
' a table. The sections run in order: a one-row grand total over OCHECK bills, custom pay-type
' subtotals, negative-price order items, NI items, PrintPayTypeSum, and, when card-type input is
' enabled, per-card invoice totals. Every drawing call must fall between StartDoc and EndDoc, and
' the finished document is then shown modally.
Option Strict Off
Option Explicit On 

Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Public Class fmOPQuery
	Inherits System.Windows.Forms.Form
	
	Private Sub PrintCurDayRpt() 'YS03-33 列出收款資料
		' ErrorProc reports any failure, and the report then stops without reaching EndDoc or
		' the preview.
		On Error GoTo ErrHandle
		Dim frm As frmPrint
		Dim rs1, rs2 As FitsRS
		Dim fHead, fFormat, fData As String
		Dim vDate As Object
		Dim TQty, TAmt, TServQTy, TServAmt, TDiscQTy, TDiscAmt, TTaxQTy, TTaxAmt, TCashAmt, TAdjAmt As Decimal
		Dim TAmountTypeCash As Decimal
		Dim msg As String
		Dim vCustNo As Object
		Dim vBillTime As Object
		Dim vCheckDate As String
		Dim vCheckNo As Object
		Dim vCustTotal As Decimal
		Dim vOrderAmt As Decimal
		Dim vDelMark As Object
		Dim vCheckAmt As Decimal
		Dim vCashAmt As Decimal
		Dim vDeductAmt As Decimal
		Dim vServAmt As Decimal
		Dim vPayAmt1 As Decimal
		Dim vPayAmt2 As Decimal
		Dim vPayAmt3 As Decimal
		Dim vPayAmt4 As Decimal
		Dim vPayType As Object
		Dim vDisAmt As Decimal
		Dim vTaxAmt As Decimal
		Dim vPayTypeAmt As Decimal
		Dim CashCount As Object
		Dim UsabilityAmt As Decimal
		Dim DisabilityAmt As Decimal
		Dim CreditAmt As Decimal
		Dim VoucherAmt As Decimal
		Dim SpecialAmt As Decimal
		Dim vpaytype1 As Decimal
		Dim vPayType2 As Decimal
		Dim vPayType3 As Decimal
		Dim vPayType4 As Decimal
		Dim CashPayTypeCount As Object
		Dim vCardType As Object
		Dim CashCardAmt As Decimal
		Dim CashCardCount As Decimal
		Dim distinctCount As Integer
		Dim TotalCashCardAmt As Object
		Dim vTypeNo As Object
		Dim vItemName As Object
		Dim vToDis As Decimal
		Dim vToTax As Decimal
		Dim AsCash As Decimal
		Dim vMainPayType1 As Object
		Dim vMainPayType2 As Object
		Dim vMainPayType3 As Object
		Dim vMainPayType4 As Object
		
		bmBK3.getMainPayType(vMainPayType1, vMainPayType2, vMainPayType3, vMainPayType4)
		
		' The header text and program ID are set on the print form before the document is started,
		' so they are in place when the preview uses them.
		frm = New frmPrint
		frm.fvHeader = bmBase._T("當日收款檢查表")
		frm.fvProgID = App.EXEName
		
		' Takes each bill for the operating day or with no OPDate that has a non-empty BillTime.
		' PayTypeAmt is the non-cash part of a bill (CheckAmt minus CashAmt).
		bmADODB.vSQL = " SELECT  CheckNo, BillTime, CheckDate "
		bmADODB.vSQL = bmADODB.vSQL & ", OrderAmt, CustTotal, CheckAmt, CashAmt, DeductAmt "
		bmADODB.vSQL = bmADODB.vSQL & ",  PayAmt1, PayAmt2, PayAmt3, PayAmt4 "
		bmADODB.vSQL = bmADODB.vSQL & ", Service,Discount,Tax,PayType "
		bmADODB.vSQL = bmADODB.vSQL & ", (CheckAmt-CashAmt) as PayTypeAmt, Remark , VipNo , ShiftName, DelMark, CustNo "
		bmADODB.vSQL = bmADODB.vSQL & "  From OCHECK "
		bmADODB.vSQL = bmADODB.vSQL & "  WHERE ( OPDate is Null "
		bmADODB.vSQL = bmADODB.vSQL & "     OR OPDate  = " & goFC.QuotDate(bmBK3.gOPDate)
		bmADODB.vSQL = bmADODB.vSQL & "  ) AND BillTime <> ''"
		bmADODB.vSQL = bmADODB.vSQL & "  ORDER BY CheckNo"
		
		rs2 = goFC.Execute(bmADODB.vSQL)
		' With no bills the loop below does not run, and the summary row still prints with zero
		' totals.
		If rs2.EOF Then
			msg = bmBase._T("沒有帳單資料")
		End If
		
		With frm.vsp
			' StartDoc opens the page; the EndDoc near the end must close it before frm is shown.
			.StartDoc()
			
			.Zoom = 100
			.CurrentY = .CurrentY + 100
			.FontName = bmBase._T("細明體") 'YS03-018
			.FontBold = True
			.FontSize = 12
			
			.TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftTop
			' The time printed is when the report was generated, not the operating date.
			.Paragraph = bmBase._T("  統計時間: ") & FormatFS(VB.Now, "HH:mm:ss")
			
			.FontBold = False
			.FontSize = 9
			.TextAlign = VSPrinter8Lib.TextAlignSettings.taJustMiddle
			
			
			' Each '#' separates a column: the prefix sets alignment (< left, ^ center, > right)
			' and the number sets the width. The nine widths match the nine headings in fHead.
			fFormat = "<1200#^900#>650#>850#>800#>750#>800#>700#>1050;"
			fHead = bmBase._T("帳單##客數#消費額 #-抵扣#服務費#-折扣#溢 收#結帳金額;")
			fData = fHead
			' Only the heading line is printed here; the totals row is added after the loop.
			.AddTable(fFormat, "", fData)
			
			Dim vDetag As Object
			Dim vDetag3 As Decimal
			CashPayTypeCount = 0
			vpaytype1 = 0
			vPayType2 = 0
			vPayType3 = 0
			vPayType4 = 0
			vDetag3 = 0
			CashCount = 0
			
			While rs2.EOF = False
				' Appending "" turns a Null field into a string, so ValFS and the string
				' comparisons below never receive DBNull.
				vBillTime = rs2("BillTime") & ""
				vCheckNo = rs2("CheckNo") & ""
				vCustTotal = ValFS(rs2("CustTotal") & "")
				vCheckDate = rs2("CheckDate") & ""
				vOrderAmt = ValFS(rs2("OrderAmt") & "")
				vServAmt = ValFS(rs2("Service") & "")
				vDisAmt = ValFS(rs2("Discount") & "")
				vTaxAmt = ValFS(rs2("Tax") & "")
				vCheckAmt = ValFS(rs2("CheckAmt") & "")
				vCashAmt = ValFS(rs2("CashAmt") & "")
				vDeductAmt = ValFS(rs2("DeductAmt") & "")
				vPayAmt1 = ValFS(rs2("PayAmt1") & "")
				vPayAmt2 = ValFS(rs2("PayAmt2") & "")
				vPayAmt3 = ValFS(rs2("PayAmt3") & "")
				vPayAmt4 = ValFS(rs2("PayAmt4") & "")
				vPayType = rs2("PayType") & ""
				vDelMark = rs2("DelMark") & ""
				vPayTypeAmt = ValFS(rs2("PayTypeAmt") & "")
				
				' The totals are named differently from what they hold. TServQTy sums OrderAmt,
				' TDiscQTy sums CustTotal and TTaxQTy sums CheckAmt; the summary row below depends
				' on this mapping.
				TQty = TQty + 1
				TServQTy = TServQTy + vOrderAmt
				TDiscQTy = TDiscQTy + vCustTotal
				TTaxQTy = TTaxQTy + vCheckAmt
				TAmountTypeCash = TAmountTypeCash + vCashAmt
				
				TServAmt = TServAmt + vServAmt
				TDiscAmt = TDiscAmt + vDisAmt
				TTaxAmt = TTaxAmt + vTaxAmt
				TAdjAmt = TAdjAmt + vDeductAmt
				TCashAmt = TCashAmt + AsCash
				
				' A DelMark of "X" marks a voided bill. CashCount counts these and feeds the
				' voided-count column.
				If vDelMark = "X" Then
					CashCount = CashCount + 1
				End If
				
				If vCashAmt > 0 Then
					CashPayTypeCount = CashPayTypeCount + 1
				End If
				
				' For codes 1 to 4, the non-cash part of the bill goes into one of four buckets,
				' and that code's counter rises. For example, CheckAmt 1000 and CashAmt 300 with
				' PayType "1" adds 700 to CreditAmt. "X" splits the bill across PayAmt1 to PayAmt4
				' directly. Any other non-empty code goes to SpecialAmt, and an empty code adds
				' nothing.
				Select Case vPayType
					Case ""
						
					Case "1"
						CreditAmt = CreditAmt + (vCheckAmt - vCashAmt)
						vpaytype1 = vpaytype1 + 1
					Case "2"
						VoucherAmt = VoucherAmt + (vCheckAmt - vCashAmt)
						vPayType2 = vPayType2 + 1
					Case "3"
						UsabilityAmt = UsabilityAmt + (vCheckAmt - vCashAmt)
						vPayType3 = vPayType3 + 1
					Case "4"
						DisabilityAmt = DisabilityAmt + (vCheckAmt - vCashAmt)
						vPayType4 = vPayType4 + 1
					Case "X"
						CreditAmt = CreditAmt + vPayAmt1
						VoucherAmt = VoucherAmt + vPayAmt2
						UsabilityAmt = UsabilityAmt + vPayAmt3
						DisabilityAmt = DisabilityAmt + vPayAmt4
					Case Else
						SpecialAmt = SpecialAmt + (vCheckAmt - vCashAmt)
						vDetag3 = vDetag3 + 1
				End Select
				
				If vPayType <> "" And vCashAmt > 0 Then
					If vCashAmt > 0 Then
						vDetag = vDetag & bmBase._T("+現金") & CStr(vCashAmt)
					End If
				End If
				
				rs2.MoveNext()
			End While
			
			.FontBold = True
			fData = ""
			' The cells follow the heading order: bill count, voided count, CustTotal sum,
			' OrderAmt sum, DeductAmt, Service, Discount, Tax and CheckAmt sum.
			fData = fData & bmBase._T("共") & TQty & bmBase._T("筆#")
			fData = fData & bmBase._T("作廢") & CashCount & bmBase._T("筆") & "#"
			
			fData = fData & FormatFS(TDiscQTy, gAmtFmt) & "#"
			fData = fData & FormatFS(TServQTy, gAmtFmt) & "#"
			fData = fData & FormatFS(TAdjAmt, gAmtFmt) & "#"
			fData = fData & FormatFS(TServAmt, gAmtFmt) & "#"
			fData = fData & FormatFS(TDiscAmt, gAmtFmt) & "#"
			fData = fData & FormatFS(TTaxAmt, gAmtFmt) & "#"
			
			fData = fData & FormatFS(TTaxQTy, gAmtFmt) & "#"
			fData = fData & "#"
			fData = fData & "#"
			fData = fData & ";"
			.AddTable(fFormat, fHead, fData, "", "", True)
			
			.Paragraph = ""
			' Every table after this one is indented by 200 from the left margin.
			.MarginLeft = .MarginLeft + 200
			
			
			' Custom pay types are any code other than blank, 1 to 4 or X, which are the same
			' bills that went to SpecialAmt above. Each group gives its bill count and non-cash
			' total.
			bmADODB.vSQL = "SELECT PayType, Count(*) as CountPayType "
			bmADODB.vSQL = bmADODB.vSQL & "    , Sum(CheckAmt - CashAmt) as PayAmt "
			bmADODB.vSQL = bmADODB.vSQL & " From OCHECK"
			bmADODB.vSQL = bmADODB.vSQL & " Where (OPDate = " & goFC.QuotDate(bmBK3.gOPDate)
			bmADODB.vSQL = bmADODB.vSQL & "        OR OPDate is NULL )"
			bmADODB.vSQL = bmADODB.vSQL & "   and PayType <> ''"
			bmADODB.vSQL = bmADODB.vSQL & "   and PayType <> '1'"
			bmADODB.vSQL = bmADODB.vSQL & "   and PayType <> '2'"
			bmADODB.vSQL = bmADODB.vSQL & "   and PayType <> '3'"
			bmADODB.vSQL = bmADODB.vSQL & "   and PayType <> '4'"
			bmADODB.vSQL = bmADODB.vSQL & "   and PayType <> 'X'"
			bmADODB.vSQL = bmADODB.vSQL & " group by paytype "
			bmADODB.vSQL = bmADODB.vSQL & " order by PayType"
			
			rs2 = goFC.Execute(bmADODB.vSQL)
			
			
			' The extra gap is added only when there is a table to follow it.
			If Not rs2.EOF Then
				.CurrentY = .CurrentY + 100
			End If
			
			.FontSize = 10
			.FontBold = True
			.TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterMiddle
			
			fFormat = "<1500#>700#>1100;"
			fHead = bmBase._T(" 自訂付款方式#筆數#結帳金額;")
			fData = fHead
			
			Dim Prelinefit As Object
			' Prelinefit is True until the first row of the current table is added. The first row
			' uses the three-argument AddTable, and later rows use the six-argument form.
			Prelinefit = True
			
			While rs2.EOF = False
				vPayType = rs2("PayType") & ""
				fData = ""
				
				' GetCodeDscp writes the description into vDetag. When the lookup fails, only the
				' raw code is printed; otherwise the cell shows "code-description".
				If bmADODB.GetCodeDscp("PayType", CStr(vPayType), vDetag) = False Then
					fData = fData & vPayType & "#"
				Else
					fData = fData & vPayType & "-" & vDetag & "#"
				End If
				
				fData = fData & rs2("CountPayType") & "#"
				' PayAmt is printed as the database returns it, not through gAmtFmt.
				fData = fData & rs2("PayAmt") & ";"
				
				If Prelinefit = True Then
					.AddTable(fFormat, fHead, fData)
					Prelinefit = False
				Else
					.AddTable(fFormat, fHead, fData, "", "", True)
				End If
				rs2.MoveNext()
			End While
			.Paragraph = ""
			.FontSize = 11
			
			
			' Groups order items with a negative price, leaving out the one named '支出'. The left
			' join adds no filter, because no OCHECK column appears in the WHERE clause.
			bmADODB.vSQL = "SELECT i.TypeNo, i.ItemName "
			bmADODB.vSQL = bmADODB.vSQL & "   , Sum(i.Qty) as SumQty"
			bmADODB.vSQL = bmADODB.vSQL & "   , Sum(i.Amt) as SumAmt"
			bmADODB.vSQL = bmADODB.vSQL & " from orderi i Left Join OCHECK o"
			bmADODB.vSQL = bmADODB.vSQL & "   on i.refCheckNo = o.CheckNo"
			bmADODB.vSQL = bmADODB.vSQL & " Where (i.OPDate = " & goFC.QuotDate(bmBK3.gOPDate)
			bmADODB.vSQL = bmADODB.vSQL & "        OR i.OPDate is NULL )"
			bmADODB.vSQL = bmADODB.vSQL & "   AND i.Price < 0 "
			bmADODB.vSQL = bmADODB.vSQL & "   AND i.ItemName <> '支出' "
			bmADODB.vSQL = bmADODB.vSQL & " GROUP BY i.TypeNo, i.ItemName"
			bmADODB.vSQL = bmADODB.vSQL & " ORDER BY i.TypeNo, i.ItemName"
			
			rs2 = goFC.Execute(bmADODB.vSQL)
			
			' fFormat and fHead change only when rows exist; with no rows the loop never reads
			' them.
			If Not rs2.EOF Then
				.CurrentY = .CurrentY + 100
				
				fFormat = "<2000#>700#>1000;"
				fHead = bmBase._T("扣抵統計#數量#金額;")
			End If
			
			Prelinefit = True
			
			While rs2.EOF = False
				fData = ""
				
				fData = fData & rs2("ItemName") & "#"
				' "SumQTy" still finds the alias SumQty, because ADO field lookup by name ignores
				' case.
				fData = fData & rs2("SumQTy") & "#"
				fData = fData & rs2("SumAmt") & ";"
				
				If Prelinefit = True Then
					.AddTable(fFormat, fHead, fData)
					Prelinefit = False
				Else
					.AddTable(fFormat, fHead, fData, "", "", True)
				End If
				
				rs2.MoveNext()
				
			End While
			
			' The 300 gap follows the table only if at least one row was printed.
			If Prelinefit = False Then
				.CurrentY = .CurrentY + 300
			End If
			
			
			' Selects items typed NI, either by ItemType or by RefKPType, with a non-negative
			' price, totalled by item name.
			bmADODB.vSQL = "SELECT i.ItemName "
			bmADODB.vSQL = bmADODB.vSQL & "   , Sum(i.Qty) as SumQty"
			bmADODB.vSQL = bmADODB.vSQL & "   , Sum(i.Amt) as SumAmt"
			bmADODB.vSQL = bmADODB.vSQL & " from orderi i Left Join OCHECK o"
			bmADODB.vSQL = bmADODB.vSQL & "   on i.refCheckNo = o.CheckNo"
			bmADODB.vSQL = bmADODB.vSQL & " Where (i.OPDate = " & goFC.QuotDate(bmBK3.gOPDate)
			bmADODB.vSQL = bmADODB.vSQL & "        OR i.OPDate is NULL )"
			bmADODB.vSQL = bmADODB.vSQL & "   AND ( i.RefKPType = 'NI' or i.ItemType = 'NI' ) "
			bmADODB.vSQL = bmADODB.vSQL & "   AND i.Price >= 0 "
			bmADODB.vSQL = bmADODB.vSQL & " GROUP BY i.ItemName"
			bmADODB.vSQL = bmADODB.vSQL & " ORDER BY i.ItemName"
			
			rs2 = goFC.Execute(bmADODB.vSQL)
			
			If Not rs2.EOF Then
				.CurrentY = .CurrentY + 100
				
				fFormat = "<2000#>700#>1000;"
				fHead = bmBase._T("預收代收#筆數#金額;")
			End If
			
			Prelinefit = True
			
			While rs2.EOF = False
				fData = ""
				
				fData = fData & rs2("ItemName") & "#"
				fData = fData & rs2("SumQTy") & "#"
				fData = fData & rs2("SumAmt") & ";"
				
				If Prelinefit = True Then
					.AddTable(fFormat, fHead, fData)
					Prelinefit = False
				Else
					.AddTable(fFormat, fHead, fData, "", "", True)
				End If
				rs2.MoveNext()
				
			End While
			
			If Prelinefit = False Then
				.CurrentY = .CurrentY + 300
			End If
			
			.TextAlign = VSPrinter8Lib.TextAlignSettings.taJustMiddle
			.FontSize = 12
			
			' PrintPayTypeSum draws into the same open document, so it has to run before EndDoc.
			' The font and alignment set just above carry over into it.
			Call PrintPayTypeSum(frm, bmBK3.gOPDate)
			
			.Paragraph = ""
			' The card-type section prints only when gvInputCardType is "Y".
			If bmBK3.gvInputCardType = "Y" Then
				
				' Counts and sums the non-voided invoices for each card type that is not blank.
				bmADODB.vSQL = "Select CardType, Count(InvNo) as SumQty, sum(InvAmt) as SumAmt "
				bmADODB.vSQL = bmADODB.vSQL & " From INVOICE "
				bmADODB.vSQL = bmADODB.vSQL & " Where (OPDate = " & goFC.QuotDate(bmBK3.gOPDate)
				bmADODB.vSQL = bmADODB.vSQL & "        OR OPDate is NULL )"
				bmADODB.vSQL = bmADODB.vSQL & "   AND DelMark <> 'X' "
				bmADODB.vSQL = bmADODB.vSQL & "   AND CardType <> '' "
				bmADODB.vSQL = bmADODB.vSQL & "   GROUP By CardType  "
				
				rs2 = goFC.Execute(bmADODB.vSQL)
				
				.FontBold = False
				.FontSize = 12
				Dim ChkFmt, ChkHead, ChkData As Object
				Dim CardType As Object
				Dim SumAmt, SumQty As Decimal
				Dim RealSumAmt As Decimal
				Dim RsInvoice As FitsRS
				Dim VipQty, AmountTypeCash, PayTypeAmt As Object
				Dim AdjSumMount As Object
				Dim AdjustAmt As Object
				Dim Deduct As Decimal
				Dim AdjustRSAmt As Object
				
				ChkFmt = "^1100#>800#>1200;"
				ChkHead = bmBase._T("卡別#筆數#金額;")
				
				If Not rs2.EOF Then
					' The card-type heading is passed as the body, so it prints once as a plain
					' row and only when at least one card type exists.
					.AddTable(CStr(ChkFmt), "", CStr(ChkHead))
				End If
				
				While rs2.EOF = False
					CardType = rs2("CardType") & ""
					SumQty = ValFS(rs2("SumQTy") & "")
					SumAmt = ValFS(rs2("SumAmt") & "")
					' For this card type, sums InvAmt minus PayAmt1 over split-payment bills
					' (PayType X) with a non-zero PayAmt1, where the invoice amount equals the
					' bill's CheckAmt.
					bmADODB.vSQL = "select i.InvNo, i.InvAmt, i.CheckNo"
					bmADODB.vSQL = bmADODB.vSQL & " , o.PayType, (i.invamt - o.payamt1) as AdjustAmt "
					bmADODB.vSQL = bmADODB.vSQL & " from invoice i Left Join OCHECK o"
					bmADODB.vSQL = bmADODB.vSQL & "   on i.CheckNo = o.CheckNo"
					bmADODB.vSQL = bmADODB.vSQL & " Where (i.OPDate = " & goFC.QuotDate(bmBK3.gOPDate)
					bmADODB.vSQL = bmADODB.vSQL & "        OR i.OPDate is NULL )"
					bmADODB.vSQL = bmADODB.vSQL & "   and i.DelMark <> 'X'"
					bmADODB.vSQL = bmADODB.vSQL & "   and i.CardType = " & QuotStr(CStr(CardType)) 'P20160926-1 補上郵號單引號
					bmADODB.vSQL = bmADODB.vSQL & "   and o.paytype = 'X' "
					bmADODB.vSQL = bmADODB.vSQL & "   and o.PayAmt1 <> 0 "
					bmADODB.vSQL = bmADODB.vSQL & "   and i.invamt = o.checkamt "
					
					RsInvoice = goFC.Execute(bmADODB.vSQL)
					
					AdjustRSAmt = 0
					
					While RsInvoice.EOF = False
						AdjustRSAmt = AdjustRSAmt + ValFS(RsInvoice("AdjustAmt") & "")
						RsInvoice.MoveNext()
					End While
					
					
					' Sums the amounts of IA-type order items on bills whose non-zero invoice has
					' this card type.
					bmADODB.vSQL = "select sum(amt) as TAmt from orderi "
					bmADODB.vSQL = bmADODB.vSQL & " left join invoice on orderi.refcheckno = invoice.checkno"
					bmADODB.vSQL = bmADODB.vSQL & " Where (orderi.OPDate = " & goFC.QuotDate(bmBK3.gOPDate)
					bmADODB.vSQL = bmADODB.vSQL & "        OR orderi.OPDate is NULL )"
					bmADODB.vSQL = bmADODB.vSQL & " and orderi.itemtype = 'IA'"
					bmADODB.vSQL = bmADODB.vSQL & " and invoice.invamt <> 0 "
					bmADODB.vSQL = bmADODB.vSQL & " and invoice.cardtype = " & QuotStr(CStr(CardType)) 'P20160926-1 補上郵號單引號
					
					RsInvoice = goFC.Execute(bmADODB.vSQL)
					
					If rs2.EOF = True Then
						VipQty = 0
					Else
						' Negating the sum turns a negative item total into a positive amount to
						' deduct.
						VipQty = ValFS(RsInvoice("TAmt") & "") * -1
					End If
					
					ChkData = CardType & "#"
					ChkData = ChkData & SumQty & "#"
					' The printed amount is SumAmt minus AdjustRSAmt minus VipQty. For example,
					' SumAmt 5000, AdjustRSAmt 200 and TAmt -300 give 5000 - 200 - 300 = 4500,
					' printed as "4,500".
					ChkData = ChkData & FormatFS(SumAmt - AdjustRSAmt - VipQty, "#,##0") & ";"
					
					.AddTable(CStr(ChkFmt), CStr(ChkHead), CStr(ChkData), "", "", True)
					
					rs2.MoveNext()
				End While
				
				
			End If
			
			.EndDoc()
		End With
		' The preview is shown modally, and frm is disposed only after the user closes it.
		frm.ShowDialog()
		frm.Dispose()
		Exit Sub
		ErrHandle: 
		ErrorProc("PrintCurDayRpt")
		Exit Sub
	End Sub
End Class
