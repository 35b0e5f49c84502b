' Issues the sales invoice for one check. ProcInvoice reads the next invoice number from the BK3
' registry settings and works out the invoice amount from the check: it leaves out pay types
' configured as not invoiced, adds back IA coupon rows and applies any manually typed amount. It
' then saves an Invoice row and loads the form-level printer object moInvPrn. With gvInvE = Y it
' takes the electronic path: saveInvE builds the item lines, a text file is written under
' mvInvE_Dir, NextInvNo, LastInvNo and invLast.txt are advanced together, and the receipt or
' detail list is printed. Otherwise NextInvNo is advanced right after the save, and one extra
' Invoice row is saved per continuation page.
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports System.Math
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    '20130902 add for KTV
    Private Function ProcInvoice(ByVal puOCheck As OCHECK, ByVal pvChangeMsg As String _
                                 , ByVal pvCustBNo As String, ByVal pvCardNo As String _
                                 , Optional ByVal pvCardType As String = "" _
                                 , Optional ByVal pvTotalDscp As String = "" _
                                 , Optional ByVal pvBuyer As String = "" _
                                 , Optional ByVal pvHGONo As String = "" _
                                 ) As Boolean
        'puOCheck.TotalDscp : IA001S1搭IA001

        '檔 名:ProcInvoice
        '功 能:開立發票

        On Error GoTo ErrProc_Renamed
        ' vErrMsg is a breadcrumb: each stage overwrites it, and the error handler appends it to
        ' the logged message, so the log names the last stage that completed before a failure.
        Dim vErrMsg As String = ""
        ProcInvoice = False
        Dim vInvNO1 As String
        Dim vCheckDate As Date
        Dim vPayType As String
        Dim vPrint As Boolean
        Dim vItem As Object
        Dim vItemDscp As String
        Dim vPrintNBot As String '是否印無細項帳單
        Dim vPayDscp As String
        Dim vPayDscp2 As String
        Dim vBottomLine1 As String
        Dim vBottomLine2 As String
        Dim vVIPInfo As String
        Dim vMsg As String
        Dim rs As FitsRS
        Dim uINVOICE As New INVOICE
        Dim vIADiscount As Decimal '紀錄優惠卷總金額
        Dim vFlag1 As Boolean, vFlag1_1 As Boolean, vFlag1_2 As Boolean 'vFlag1_1 成功開立發票 vFLag1_2成功更新到IsADR()中
        Dim vIASTR As String '紀錄IsADR中的字串
        Dim vIADiscount_adTax As Decimal '紀錄優惠卷金額,排除優惠卷使用稅額
        Dim vHGONo As String = ""
        vFlag1_1 = False
        vFlag1_2 = False
        ' vSQL is not declared in this function, so it is form-level state that every query below
        ' reuses and overwrites.
        vSQL = ""
        vHGONo = pvHGONo
        Dim vTotalDscp As String = pvTotalDscp

        '檢查是否有發票號碼可發
        '若無則顯示提示訊息,停止後續動作.
        vInvNO1 = GetSetting("BK3", "IP", "NextInvNo", "")
        ' An empty NextInvNo means no number can be issued, so the function returns False before
        ' anything is written. The message shown depends on whether gvInvE is Y.
        If vInvNO1 = "" Then
            '發票號碼已用完
            If gvInvE = "Y" Then
                vMsg = "發票號碼已用完, 需取下一批號碼使用!!"
                frmMsg.ShowMsg(vMsg)
            Else
                vMsg = "沒有設定下一張發票號碼!!"
                frmMsg.ShowMsg(vMsg)
            End If
            Exit Function
        End If
        '檢查發票號碼重覆
        vErrMsg = "gvInvE=" & gvInvE
        If gvInvE = "Y" Then '2013年使用
            Dim vNextNoChk As Object
            Dim vNextNoChkDate As Object
            ' For e-invoices, a number that CheckNextNoDup reports as already issued stops the
            ' sale. The message shows the number and the vNextNoChkDate value as its issue date.
            vNextNoChk = CheckNextNoDup(vInvNO1, vNextNoChkDate)
            If vNextNoChk = True Then
                vMsg = "下一張發票號碼重覆!! 無法開立發票!!"
                vMsg = vMsg & vbCrLf & "號碼:" & vInvNO1 & ", 開立日期:" & vNextNoChkDate
                frmMsg.ShowMsg(vMsg)
                Call WriteLog("ChecknextNoDup:" & vInvNO1)
                GoTo ExitProc
            End If
        End If
        vCheckDate = CVDate(gOPDate)
        vErrMsg = "dOPDate=" & vCheckDate
        Dim vService As Decimal
        ' For InvType 3 the check total is divided by 1.05 and rounded, and the rest becomes
        ' vService: a CheckAmt of 1050 gives 1000 and 50. Other types take vService straight from
        ' the check's Tax. vService is later printed as TaxAdd and compared with the coupon
        ' discount.
        Select Case moInvPrn.InvType
            Case "3" '004
                Dim vTax As Decimal
                vTax = System.Math.Round(puOCheck.CheckAmt / 1.05, 0)
                vService = puOCheck.CheckAmt - vTax
                vItem = puOCheck.Service
            Case Else
                vItem = 0
                vService = puOCheck.Tax
        End Select

        Dim vNoInvPayType As String
        vNoInvPayType = ""
        If GetParamValue("NoInvPayType", vNoInvPayType) = False Then vNoInvPayType = ""
        '20161128
        '可不開立指定支付類別的金額
        Dim vNoInvAmt As Decimal = 0
        ' NoInvPayType holds pay-type codes whose money is left off the invoice. If the check's
        ' single PayType is in it, the whole CheckAmt is excluded; otherwise each of PayAmt1 to
        ' PayAmt4 is excluded when its digit appears. Example: with NoInvPayType "23", PayAmt2 200
        ' and PayAmt3 100, vNoInvAmt is 300 and a 1000 check is invoiced at 700. Matching uses
        ' InStr, so a code counts wherever it appears in the string.
        If vNoInvPayType <> "" Then
            If puOCheck.PayType <> "" And InStr(1, vNoInvPayType, puOCheck.PayType) > 0 Then
                vNoInvAmt = puOCheck.CheckAmt
            Else
                If puOCheck.PayAmt1 > 0 Then
                    If InStr(1, vNoInvPayType, "1") > 0 Then vNoInvAmt += puOCheck.PayAmt1
                End If
                If puOCheck.PayAmt2 > 0 Then
                    If InStr(1, vNoInvPayType, "2") > 0 Then vNoInvAmt += puOCheck.PayAmt2
                End If
                If puOCheck.PayAmt3 > 0 Then
                    If InStr(1, vNoInvPayType, "3") > 0 Then vNoInvAmt += puOCheck.PayAmt3
                End If
                If puOCheck.PayAmt4 > 0 Then
                    If InStr(1, vNoInvPayType, "4") > 0 Then vNoInvAmt += puOCheck.PayAmt4
                End If
            End If
        End If
        vErrMsg = "vNoInvAmt=" & vNoInvAmt
        vMsg = "AP03.ProcInvoice:" & vInvNO1
        Call WriteLog(vMsg)
        ' The number is taken from NextInvNo but is advanced only after AddNew succeeds, so a
        ' failed save leaves NextInvNo on the same number.
        uINVOICE.InvNo = vInvNO1 '需要保留給不同 2012/06/26
        uINVOICE.CheckNo = puOCheck.CheckNo
        uINVOICE.InvDate = gOPDate
        uINVOICE.InvMonth = FormatFS(vCheckDate, "YYYYMM")
        uINVOICE.StoreID = gStoreID
        uINVOICE.UserID = "N:" & gUserID
        uINVOICE.POSID = gPOSID
        uINVOICE.BNo = lblInvBNo.Text  '2009/06/15
        uINVOICE.SCharge = puOCheck.Service
        uINVOICE.InvAmt = puOCheck.CheckAmt - vNoInvAmt
        uINVOICE.InvType = moInvPrn.InvType
        vIADiscount = 0
        vIADiscount_adTax = 0 '20110329

        ' IA rows on this check whose OPDate is null are summed. The sum is negated into
        ' vIADiscount and added back to the amount: IA rows totalling -100 on a 1000 check make
        ' the invoice 1100 before the steps below.
        vSQL = "SELECT Sum(Amt) as SumAmt "
        vSQL = vSQL & " From ORDERI"
        vSQL = vSQL & " WHERE RefCheckNo =  " & QuotStr(uINVOICE.CheckNo)
        vSQL = vSQL & "   AND OPDate is NULL "
        vSQL = vSQL & "   AND ( ItemType = 'IA' ) " '20131009
        rs = goFC.Execute(vSQL)
        If ValFS(rs("SumAmt") & "") <> 0 Then
            '有優惠卷資料
            vIADiscount = ValFS(rs("SumAmt") & "") * -1
            uINVOICE.InvAmt = uINVOICE.InvAmt + vIADiscount
            '計算優惠卷總金額
            vSQL = "SELECT Sum(Amt) as SumAmt "
            vSQL = vSQL & " From ORDERI"
            vSQL = vSQL & " WHERE RefCheckNo =  " & QuotStr(uINVOICE.CheckNo)
            vSQL = vSQL & "   AND OPDate is NULL "
            vSQL = vSQL & "   AND ( ItemType = 'IA' ) "
            vSQL = vSQL & "   AND itemname not like '%消費券%' "
            rs = goFC.Execute(vSQL)
            If ValFS(rs("SumAmt") & "") Then
                vIADiscount_adTax = ValFS(rs("SumAmt") & "") * -1
            Else
                vIADiscount_adTax = 0
            End If
            ' With chkIA_AdjustTax = Y and a remaining coupon discount at least as large as
            ' vService, vService is also taken off the amount: a discount of 100 against a
            ' vService of 50 turns 1100 into 1050.
            If GetSetting("BK3", "IP", "chkIA_AdjustTax", "") = "Y" Then
                If vIADiscount_adTax >= ValFS(vService) Then
                    uINVOICE.InvAmt = uINVOICE.InvAmt - ValFS(vService)
                End If
            End If
        Else
            '無優惠卷資料
            vIADiscount = 0
            uINVOICE.InvAmt = uINVOICE.InvAmt
        End If

        '20171219 發票金額不可為負數
        If CDec(uINVOICE.InvAmt) < 0 Then
            ' The amount before the reset is written to the log, so a forced zero can be traced
            ' back.
            vMsg = "強制修改發票金額為0:" & uINVOICE.InvAmt
            Call WriteLog(vMsg)
            uINVOICE.InvAmt = 0
        End If
        ' An empty PayType means cash and X means several methods. Any other code is looked up for
        ' its description; if cash was also taken, the remark still reads as mixed payment.
        ' vPrintNBot = Y later selects the per-method bottom line.
        Select Case puOCheck.PayType
            Case ""
                uINVOICE.Remark = "現收"
                vPayDscp = "現金"
            Case "X" '複式付款
                uINVOICE.Remark = "複式付款"
                vPrintNBot = "Y"
            Case Else
                Call goFC.GetCodeDscp("PayType", puOCheck.PayType, vPayDscp)
                If ValFS(puOCheck.CashAmt) > 0 Then
                    uINVOICE.Remark = "複式付款"
                    vPrintNBot = "Y"
                Else
                    uINVOICE.Remark = vPayDscp
                End If
        End Select
        uINVOICE.CardType = pvCardType
        ' A card number replaces any pay remark with C/N: plus the number. The card type is
        ' derived from the number only when the caller passed none.
        If pvCardNo <> "" Then
            uINVOICE.Remark = "C/N:" & pvCardNo
            If pvCardType = "" Then
                uINVOICE.CardType = GetCreditCardType(pvCardNo)
            End If
        End If
        '推薦碼更改發票金額
        Dim vNewInvAmt As Decimal
        vNewInvAmt = 0
        ' A non-empty amount typed on fmInvE (e-invoice mode) or fmInvSet (otherwise) replaces the
        ' computed amount outright. It is applied after the zero clamp, and vNewInvAmt is also
        ' handed to saveInvE.
        If gvInvE <> "" Then
            If fmInvE.txtInvAmt.Text <> "" Then
                vNewInvAmt = ValFS(fmInvE.txtInvAmt.Text)
                uINVOICE.InvAmt = vNewInvAmt
                vMsg = "帳單金額:" & puOCheck.CheckAmt & ", 設定發票金額:" & uINVOICE.InvAmt
                Call WriteLog(vMsg)
                Call WriteAPLog(App.EXEName, "發票列印", vMsg)
            End If
        Else
            If fmInvSet.txtInvAmt.Text <> "" Then
                vNewInvAmt = ValFS(fmInvSet.txtInvAmt.Text)
                uINVOICE.InvAmt = vNewInvAmt
                vMsg = "帳單金額:" & puOCheck.CheckAmt & ", 設定發票金額:" & uINVOICE.InvAmt
                Call WriteLog(vMsg)
                Call WriteAPLog(App.EXEName, "發票列印", vMsg)
            End If

        End If


        ' With mvInvNoPrintAmt0 = Y, a zero or negative amount skips the invoice before any row is
        ' saved. The function returns False and the number stays unused.
        If mvInvNoPrintAmt0 = "Y" Then
            If uINVOICE.InvAmt <= 0 Then
                vMsg = "交易金額為" & uINVOICE.InvAmt & ", 不印發票."
                Call WriteAPLog(App.EXEName, "發票列印", vMsg)
                GoTo ExitProc
            End If
        End If

        ' The row is saved before any printing or e-invoice output. Failures later on the
        ' e-invoice path delete it again by number.
        If uINVOICE.AddNew(goFC) = False Then
            vMsg = "發票檔無法存入, 發票號碼: " & uINVOICE.InvNo
            frmMsg.ShowMsg(vMsg)
            GoTo ExitProc
        End If
        vErrMsg = "uINVOICE.AddNew OK"
        vFlag1_1 = True
        ' Paper invoices advance the number at once: AB12345678 drops its two-letter prefix,
        ' 12345678 + 1 is padded back to eight digits, and NextInvNo becomes AB12345679.
        ' E-invoices advance it later, after saveInvE succeeds.
        If gvInvE = "" Then
            vInvNO1 = Mid(uINVOICE.InvNo, 3)
            vInvNO1 = CLng(vInvNO1) + 1
            vInvNO1 = LeftFS(uINVOICE.InvNo, 2) & FixLenRightWith0(vInvNO1, 8)
            SaveSetting("BK3", "IP", "NextInvNo", vInvNO1)
        End If
        vMsg = "發票檔存入,列印發票中..."
        Call DisplblMsg(lblMsg, vMsg)

        ' For mixed payment, the bottom line lists cash and each paid PayAmt slot with its
        ' description, falling back to 付款n when no description is found. Otherwise it shows the
        ' single description with the check total, or nothing for a zero check. In both cases the
        ' 消費券 share of the discount is appended.
        If vPrintNBot = "Y" Then

            If ValFS(puOCheck.CashAmt) > 0 Then
                vPayDscp2 = "現金" & puOCheck.CashAmt & " "
            End If
            If ValFS(puOCheck.PayAmt1) > 0 Then
                If goFC.GetCodeDscp("PayType", "1", vPayDscp) = False Then vPayDscp = "付款1"
                vPayDscp2 = vPayDscp2 & vPayDscp & puOCheck.PayAmt1 & " "
            End If
            If ValFS(puOCheck.PayAmt2) > 0 Then
                If goFC.GetCodeDscp("PayType", "2", vPayDscp) = False Then vPayDscp = "付款2"
                vPayDscp2 = vPayDscp2 & vPayDscp & puOCheck.PayAmt2 & " "
            End If
            If ValFS(puOCheck.PayAmt3) > 0 Then
                If goFC.GetCodeDscp("PayType", "3", vPayDscp) = False Then vPayDscp = "付款3"
                vPayDscp2 = vPayDscp2 & vPayDscp & puOCheck.PayAmt3 & " "
            End If
            If ValFS(puOCheck.PayAmt4) > 0 Then
                If goFC.GetCodeDscp("PayType", "4", vPayDscp) = False Then vPayDscp = "付款4"
                vPayDscp2 = vPayDscp2 & vPayDscp & puOCheck.PayAmt4 & " "
            End If
            If vIADiscount - vIADiscount_adTax > 0 Then
                vPayDscp2 = vPayDscp2 & "消費券" & (vIADiscount - vIADiscount_adTax) & ""
            End If
        Else
            If ValFS(puOCheck.CheckAmt) <> 0 Then
                vPayDscp2 = vPayDscp & "" & puOCheck.CheckAmt
            Else
                vPayDscp2 = ""
            End If
            If vIADiscount - vIADiscount_adTax > 0 Then
                vPayDscp2 = vPayDscp2 & " 消費券" & (vIADiscount - vIADiscount_adTax) & ""
            End If
        End If
        vErrMsg = "vBottomLine1=" & vPayDscp2
        ' For customer check type 6 with a VIP number, the first bottom line is replaced by the
        ' member number (with the full coupon discount), and the change message is not put on the
        ' second line.
        If gvCustCheckType = "6" And puOCheck.VIPNO <> "" Then
            If vIADiscount <> 0 Then
                vPayDscp2 = "消費券" & vIADiscount & " 會員:" & puOCheck.VIPNO
            Else
                vPayDscp2 = "會員:" & puOCheck.VIPNO
            End If
        Else
            vBottomLine2 = pvChangeMsg
        End If

        If puOCheck.VIPNO <> "" Then
            vVIPInfo = "VIP:" & puOCheck.VIPNO
        End If
        moInvPrn.VIPInfo = vVIPInfo
        moInvPrn.HGONo = vHGONo

        ' moInvPrn is form-level and keeps its values between calls, so every field it prints is
        ' reassigned here from the Invoice row and the check, including zeroing Cash and Change.
        moInvPrn.InvNo = uINVOICE.InvNo
        vErrMsg = "moInvPrn.InvNo=" & moInvPrn.InvNo
        moInvPrn.InvDate = gOPDate
        moInvPrn.StoreID = uINVOICE.StoreID
        moInvPrn.UserID = uINVOICE.UserID
        moInvPrn.POSID = uINVOICE.POSID
        moInvPrn.BNo = uINVOICE.BNo  '2009/06/15
        moInvPrn.CheckNo = uINVOICE.CheckNo
        moInvPrn.TblName = msTblName
        moInvPrn.SCharge = uINVOICE.SCharge
        moInvPrn.InvAmt = uINVOICE.InvAmt
        moInvPrn.Discount = puOCheck.Discount '2012/10/19
        moInvPrn.TaxAdd = vService '2012/10/19
        moInvPrn.OrderAmt = puOCheck.OrderAmt '2012/10/19
        moInvPrn.Cash = 0
        moInvPrn.Change = 0
        moInvPrn.BottomLine1 = vPayDscp2
        moInvPrn.BottomLine2 = vBottomLine2
        moInvPrn.Remark = ""  '20161214 禁止顯示卡號
        ' Only a masked card number is printed: C/N:1234567812345678 prints as
        ' C/N:XXXX-XXXX-XXXX-5678. Other remarks are not printed.
        If LeftFS(uINVOICE.Remark, 4) = "C/N:" Then
            If Len(uINVOICE.Remark) > 4 Then
                moInvPrn.Remark = "C/N:XXXX-XXXX-XXXX-" & RightFS(uINVOICE.Remark, 4)
            Else
                moInvPrn.Remark = uINVOICE.Remark
            End If
        End If
        vErrMsg = "moInvPrn.Remark=" & moInvPrn.Remark
        ' The five card-reader lines are cleared first, so a previous sale's lines never carry
        ' over.
        moInvPrn.InvE_UCardLine_1 = ""
        moInvPrn.InvE_UCardLine_2 = ""
        moInvPrn.InvE_UCardLine_3 = ""
        moInvPrn.InvE_UCardLine_4 = ""
        moInvPrn.InvE_UCardLine_5 = ""
        ' A check paid by the EasyCard reader's program (ProcExtPayment) prints that deduction.
        If GetSetting("BK3", "SYS", "UCardPort", "") <> "" And msEDC_TYPE <> "聯信電票" Then
            ' Paid methods are joined as ,A,B, so the InStr tests below match only whole method
            ' names.
            Dim vUCardPay As String = ","
            For i As Integer = 0 To mPayList.Count - 1
                If mPayList(i).Paid Then vUCardPay = vUCardPay & mPayList(i).PayDscp & ","
            Next
            If msUsePayExt = "Y" Then vUCardPay = vUCardPay & lblPayExt.Text & ","
            If InStr(vUCardPay, ",悠遊卡,") > 0 Or InStr(vUCardPay, ",悠遊卡E,") > 0 Then
                moInvPrn.InvE_UCardLine_1 = fmUCardPay3.INVE_UCARDMSG_1
                moInvPrn.InvE_UCardLine_2 = fmUCardPay3.INVE_UCARDMSG_2
                moInvPrn.InvE_UCardLine_3 = fmUCardPay3.INVE_UCARDMSG_3
                moInvPrn.InvE_UCardLine_4 = fmUCardPay3.INVE_UCARDMSG_4
                moInvPrn.InvE_UCardLine_5 = fmUCardPay3.INVE_UCARDMSG_5
            End If
        End If

        Dim vTblName As String
        ' Only table names ending in 入, 費 or 收 are passed into the e-invoice data record; any
        ' other table leaves that field empty.
        Select Case RightFS(msTblName, 1)
            Case "入", "費", "收"
                vTblName = msTblName
            Case Else
                vTblName = ""
        End Select
        Dim vPrintDetail As String = GetSetting("BK3", "IP", "PrintDetail", "")

        If gvInvE <> "" Then
            moInvPrn.CarrierCode = Trim(fmInvE.txtCarrierCode.Text)
            moInvPrn.CarrierType = fmInvE.mvCarrierType
            moInvPrn.LoveCode = fmInvE.txtLoveCode.Text
            ' Without a carrier code the carrier type is blanked, so a type chosen on fmInvE with
            ' no code is not recorded.
            If moInvPrn.CarrierCode = "" Then
                moInvPrn.CarrierType = ""
            End If
        End If

        ' The bottom lines are kept here and written back onto moInvPrn before PageCount is read
        ' on the paper path.
        vBottomLine1 = moInvPrn.BottomLine1
        vBottomLine2 = moInvPrn.BottomLine2

        Dim vLines As New List(Of String) '電子發票字串  
        ' With gvPrintCheckSort = Y, identical items are merged by grouping on every descriptive
        ' column and summing Qty and Amt; otherwise raw rows come in order-entry order. With
        ' gvInvNoPrintS2 = Y, zero-price rows are dropped unless their ItemType is blank, S1 or
        ' SN.
        If gvPrintCheckSort = "Y" Then '是否列印細項合併後結果
            vSQL = "SELECT i.OrderPID, i.TblName, i.TblSeq, i.TypeNo "
            vSQL = vSQL & "   , i.ItemName, i.RefKPType "
            vSQL = vSQL & "   , i.ItemType, i.PriceType, i.PriceCap, i.ServType, i.Price "
            vSQL = vSQL & "   , Sum(i.Qty) as Qty, Sum(i.Amt) as Amt "
            vSQL = vSQL & " FROM ORDERI i "
            vSQL = vSQL & " WHERE i.RefCheckNo = " & QuotStr(uINVOICE.CheckNo)
            vSQL = vSQL & "   AND i.OPDate is NULL "
            If gvInvNoPrintS2 = "Y" Then
                vSQL = vSQL & "   AND ( i.Price <> 0 or i.ItemType = '' or i.ItemType = 'S1' or i.ItemType = 'SN' ) "
            End If
            vSQL = vSQL & " GROUP BY i.OrderPID, i.TblName, i.TblSeq "
            vSQL = vSQL & "   , i.TypeNo, i.ItemName, i.RefKPType"
            vSQL = vSQL & "   , i.ItemType, i.PriceType, i.PriceCap, i.ServType, i.Price "
            vSQL = vSQL & " ORDER BY i.OrderPID, i.TblName, i.TblSeq, i.TypeNo, i.ItemName, i.ItemType  "
        Else
            vSQL = "SELECT * "
            vSQL = vSQL & " From ORDERI i "
            vSQL = vSQL & " WHERE RefCheckNo =  " & QuotStr(uINVOICE.CheckNo)
            vSQL = vSQL & "   AND OPDate is NULL "
            If gvInvNoPrintS2 = "Y" Then
                vSQL = vSQL & "   AND ( i.Price <> 0 or i.ItemType = '' or i.ItemType = 'S1' or i.ItemType = 'SN' ) "
            End If
            vSQL = vSQL & " order by OrderPID, OrderTime, ListNo"
        End If

        rs = goFC.Execute(vSQL)
        vErrMsg = "vSQL=" & vSQL
        If gvInvE = "Y" Then
            '電子發票無連線,則停止開立電子發票
            If CheckIDE() = True Then

            Else
                ' Outside the IDE, the next number stored in invLast.txt must equal the number
                ' just used. A mismatch deletes the Invoice row just saved and stops the sale,
                ' keeping the registry and that file in step.
                If GetInvLast(AddBackslash(mvInvE_Dir, "\") & "invLast.txt") <> moInvPrn.InvNO Then
                    vMsg = "InvLast備份檔下一張發票號碼與設定不符,本交易無法開立發票"
                    frmMsg.ShowMsg(vMsg)
                    Call WriteLog("ProcInvoice:" & vMsg)
                    vSQL = "delete from invoice where invno = " & QuotStr(moInvPrn.InvNO)
                    goFC.Execute(vSQL)
                    GoTo ExitProc
                End If
            End If
            ' saveInvE receives the item recordset and the vLines list that is later written and
            ' printed. On failure, the Invoice and InvE rows for the number are deleted; vInvNO1
            ' still holds that number because this path has not advanced it.
            If saveInvE(moInvPrn, puOCheck, rs, vLines, vNewInvAmt) = False Then  '20181119 傳碼新發票金額
                vMsg = "電子發票寫入資料庫有問題,本交易無法開立發票"
                frmMsg.ShowMsg(vMsg)
                Call WriteLog("ProcInvoice:" & vMsg)
                vSQL = "delete from invoice where invno = " & QuotStr(vInvNO1)
                goFC.Execute(vSQL)
                vSQL = "delete from inve where invno = " & QuotStr(vInvNO1)
                goFC.Execute(vSQL)
            Else
                ' Inside the IDE the built item lines are echoed to the console for inspection.
                If CheckIDE() = True Then
                    For Each vStr As String In vLines
                        Console.WriteLine("Items:" & vStr)
                    Next
                End If
                ' vInvData is one comma-separated record with these fields in order: date, time,
                ' check number, BNo, carrier code, love code, random code, pre-tax amount, tax,
                ' total, pay type, carrier type, table name, NTAmt and, optionally, the card's
                ' last four digits. The tax field is InvAmt minus the pre-tax amount, also minus
                ' NTAmt unless NTAmt equals InvAmt: 1050 with 1000 pre-tax and NTAmt 0 gives 50.
                Dim vInvData As String
                vInvData = ""
                vInvData = uINVOICE.InvDate
                vInvData = vInvData & "," & FormatFS(Now(), "HH:mm:SS")
                vInvData = vInvData & "," & uINVOICE.CheckNo
                vInvData = vInvData & "," & uINVOICE.BNo
                vInvData = vInvData & "," & moInvPrn.CarrierCode
                vInvData = vInvData & "," & moInvPrn.LoveCode
                vInvData = vInvData & "," & moInvPrn.RandomCode
                vInvData = vInvData & "," & moInvPrn.InvPreTaxAmt
                If moInvPrn.NTAmt = uINVOICE.InvAmt Then
                    vInvData = vInvData & "," & uINVOICE.InvAmt - moInvPrn.InvPreTaxAmt
                Else
                    vInvData = vInvData & "," & uINVOICE.InvAmt - moInvPrn.InvPreTaxAmt - moInvPrn.NTAmt
                End If
                vInvData = vInvData & "," & uINVOICE.InvAmt
                vInvData = vInvData & "," & moInvPrn.PayType
                vInvData = vInvData & "," & moInvPrn.CarrierType
                vInvData = vInvData & "," & vTblName
                vInvData = vInvData & "," & moInvPrn.NTAmt
                If LeftFS(uINVOICE.Remark, 4) = "C/N:" Then
                    If Len(uINVOICE.Remark) > 4 Then
                        vInvData = vInvData & ",卡號末四碼:" & RightFS(uINVOICE.Remark, 4)
                    End If
                End If
                ' A failed text-file write only shows a message; numbering and printing still go
                ' ahead.
                If WriteInvE(vInvData _
                             , vLines _
                             , AddBackslash(mvInvE_Dir, "\") & "ADD\" & moInvPrn.InvNO & ".txt") = False Then
                    vMsg = "發票文字檔寫入錯誤"
                    frmMsg.ShowMsg(vMsg)
                End If
                vErrMsg = "WriteInvE.OK"

                Dim vInvLast As String
                '寫電子發票LastNo
                vInvLast = moInvPrn.InvNO
                SaveSetting("BK3", "IP", "LastInvNo", vInvLast) '20140107 調整到停用號碼前記錄
                '檢查停用號碼, 使發票機器停用
                Dim vInvNo As String
                ' When the number just used equals MaxInvNo, the allocated range is finished: the
                ' POS setting becomes InvOut, NextInvNo is cleared, the title turns red, and the
                ' empty vNextInvNo triggers fetching a new range below. Otherwise the number is
                ' advanced the same way as for paper invoices.
                vInvNo = GetSetting("BK3", "IP", "MaxInvNo", "")
                Dim vNextInvNo As String
                If vInvLast = vInvNo Then
                    SaveSetting("BK3", "IP", "POS", "InvOut")
                    vNextInvNo = ""
                    'nf=開立電子發票已使用完所配的號碼
                    SaveSetting("BK3", "IP", "NextInvNo", "")
                    lblTitle.BackColor = Color.Red
                    lblTitle.Tag = "InvOut"
                Else
                    vInvNo = Mid(uINVOICE.InvNo, 3)
                    Dim vInvNO2 As Long
                    vInvNO2 = CLng(vInvNo) + 1
                    vNextInvNo = LeftFS(uINVOICE.InvNo, 2) + FixLenRightWith0(vInvNO2, 8)
                    SaveSetting("BK3", "IP", "NextInvNo", vNextInvNo)
                End If
                vFlag1_2 = True

                ' invLast.txt receives both the next and the last number; the next call checks its
                ' next number against NextInvNo.
                WriteInvLast(vNextInvNo, vInvLast, AddBackslash(mvInvE_Dir, "\") & "invLast.txt")
                vErrMsg = "WriteInvLast OK"

                vErrMsg = "Start PrintInv"
                '20111123 半自動開立發票時
                If moInvPrn.CarrierCode <> "" Or moInvPrn.LoveCode <> "" Then
                    '電子發票目前可擇一輸入。輸入該欄位時，不需要再印紙本發票，但需記錄下已開立發票號碼、開立時間、開立金額、銷售額、課稅別。
                    '發票總計金額 vInvAmt
                    '銷售額\課稅別
                    '15. 建議寫電子發票號碼檔案 (記錄目前已開立發票號碼，開立時間、開立金額、銷售額、課稅別，留存開立軌跡)

                    Select Case gvCustApp
                        ' A carrier code or love code means no paper invoice is printed. Here the
                        ' carrier detail prints only with PrintDetail = Y, the following gvCustApp
                        ' value prints nothing, and every other value asks the cashier first.
                        Case "CYT"
                            If vPrintDetail = "Y" Then
                                moInvPrn.PrintInvCarrier(vLines)
                            End If
                        Case "LYSL" '2017/08/16 add
                        Case Else
                            vMsg = "是否要印載具交易明細?"
                            If frmSure.ShowMsg(vMsg, "", True) Then
                                moInvPrn.PrintInvCarrier(vLines)
                            End If

                    End Select
                Else
                    '20160412 為了增加一聯式發票
                    moInvPrn.PrintInv_T70E2(vLines, False) '20170809 不再使用列印優惠卷
                    '輸入載具, 不再印交易明細
                    If vPrintDetail = "Y" Then
                        '不印交易明細
                    Else
                        '輸入統一編號時
                        If LeftFS(moInvPrn.Remark, 3) = "C/N" Then
                            ' When msInvE_NoList2 is Y, a card remark does not force the detail
                            ' list.
                            If msInvE_NoList2 <> "Y" Then
                                '20190322 公司電子發票不印交易明細
                                vPrintDetail = "Y"
                            End If
                        ElseIf UCase(uINVOICE.Remark) = "LINEPAY" Then
                            vPrintDetail = "Y"
                        End If
                        Select Case gvCustApp
                            Case "DRADAVEX"  '20190204 電子發票請款,需要印交易明細
                                ' For this gvCustApp value the list is forced only when NTAmt is
                                ' above zero.
                                If moInvPrn.NTAmt > 0 Then
                                    vPrintDetail = "Y"
                                End If

                        End Select

                    End If
                    ' The detail list prints whenever vPrintDetail is Y. That can come from the
                    ' setting itself or from the card, LINEPAY or DRADAVEX cases above.
                    If vPrintDetail = "Y" Then
                        moInvPrn.PrintInvEList2(vLines)
                    End If


                End If

                vErrMsg = "After PrintInv"
                '換一張號碼,是否印未稅之原幣
                If vNextInvNo = "" Then
                    vErrMsg = "ChangeNextInvNo.."
                    If ChangeNextInvNo = False Then
                        mvPrintInvoice = "N"
                    End If
                    '未稅之原幣若有值時
                    '開啟發票機  停用欄有值的號碼
                    StartProg("InvPost.exe")
                    vMsg = "發票號碼用完了, 系統取號中, 請等待20秒後再進行作業"
                    '20140321 modify
                    frmMsg.ShowMsg(vMsg, FGTMP_Price2Cap, True)
                Else
                    vErrMsg = "CheckInvNOBENext.."
                    If CheckInvNOBENext() = True Then
                        StartProg("InvPost.exe") '發票號碼不足時開啟發票回收機
                    End If
                End If
                ' The label shows whatever NextInvNo holds now, which is empty when the range is
                ' used up.
                lblNextInvNo.Text = GetSetting("BK3", "IP", "NextInvNo", "")

            End If

            ' Every e-invoice outcome leaves here without reaching the True assignment at the end,
            ' so ProcInvoice returns False on this path.
            GoTo ExitProc
        End If 'gvInvE = "Y"

        '續頁發票處理
        Dim vLastSQL As String
        vLastSQL = vSQL
        moInvPrn.BottomLine1 = vBottomLine1 '必須在vInvPage=moInvPrn.PageCount前,
        moInvPrn.BottomLine2 = vBottomLine2
        Dim vInvPage As Integer
        vInvPage = moInvPrn.PageCount
        ' Continuation pages need the RNo that AddNew assigned to the first row; the final update
        ' uses it to zero that row.
        If vInvPage > 1 Then  '發票續頁
            '取資料
            Dim vRno As Long
            vRno = uINVOICE.RNo
            If vRno < 1 Then
                vMsg = "發票資料錯誤:(RNo)無法作續頁處理"
                Call WriteAPLog(App.EXEName, "ProcInvoice", vMsg)
                GoTo ExitProc
            End If
            Dim vInvNo_1 As String
            vInvNo_1 = uINVOICE.InvNo
            Dim vInvNo_2 As String
            vInvNo_2 = ""
            Dim vSCharge_2 As Decimal
            vSCharge_2 = uINVOICE.SCharge
            Dim vInvAmt_2 As Decimal
            vInvAmt_2 = uINVOICE.InvAmt
            Dim vRemark_1 As String
            vRemark_1 = uINVOICE.Remark

            ' Each extra page takes the next number. Example with three pages and a first row of
            ' AB00000010, when NextInvNo is already AB00000011: page 2 is saved as AB00000011 with
            ' zero amounts and remark 過次頁:2. Page 3 is saved as AB00000012 with the original
            ' service charge, amount and remark, and NextInvNo ends at AB00000013. The first row
            ' is then zeroed, so the amount sits on the last page.
            vInvNO1 = GetSetting("BK3", "IP", "NextInvNo", "")
            Dim ix As Integer
            For ix = 2 To vInvPage
                ' A number ending in 000, 250, 500 or 750 may be replaced by the UpdInvNo setting,
                ' which is read and cleared. It is used only when its length equals
                ' FGTMP_ItemNote, and NextInvNo is then saved with it.
                Select Case RightFS(vInvNO1, 3)
                    Case "000", "250", "500", "750"
                        vInvNo_2 = GetSetting("BK3", "IP", "UpdInvNo", "")
                        SaveSetting("BK3", "IP", "UpdInvNo", "")
                        If vInvNo_2.Length = FGTMP_ItemNote Then
                            vInvNO1 = vInvNo_2
                            SaveSetting("BK3", "IP", "NextInvNo", vInvNO1)
                        End If
                End Select

                uINVOICE.InvNo = vInvNO1
                '續頁之小費及折扣不重印
                uINVOICE.SCharge = 0
                '續頁的金額設定成小費
                If ix = vInvPage Then
                    uINVOICE.SCharge = vSCharge_2
                    uINVOICE.InvAmt = vInvAmt_2
                    uINVOICE.Remark = vRemark_1
                Else
                    uINVOICE.SCharge = 0
                    uINVOICE.InvAmt = 0
                    uINVOICE.Remark = "過次頁:" & ix
                End If

                If uINVOICE.AddNew(goFC) = False Then
                    vMsg = "續頁發票檔無法存入" & uINVOICE.InvNo & uINVOICE.Remark
                    Call WriteAPLog(App.EXEName, "ProcInvoice", vMsg)
                    GoTo ExitProc
                End If
                vInvNo_2 = Mid(uINVOICE.InvNo, 3)
                Dim vInvNo3 As Integer
                vInvNo3 = CInt(vInvNo_2) + 1
                vInvNO1 = LeftFS(uINVOICE.InvNo, 2) + Format(vInvNo3, "00000000")
                SaveSetting("BK3", "IP", "NextInvNo", vInvNO1)
            Next ix
            vSQL = "Update Invoice Set SCharge = 0, InvAmt = 0 , Remark = '過次頁' "
            vSQL = vSQL & " Where RNo = " & vRno
            vSQL = vSQL & "   And InvNo = " & QuotStr(vInvNo_1)
            goFC.Execute(vSQL)
        End If
        ProcInvoice = True

ExitProc:
        ' Error trapping is turned off so the exit itself cannot raise. The handler logs the POS
        ' ID, the procedure name and vErrMsg, then leaves through ExitProc with the result still
        ' False.
        On Error Resume Next
        Exit Function
ErrProc_Renamed:
        ErrorProc(gPOSID & "_ProcInvoice:" & vErrMsg)
        GoTo ExitProc
        Resume Next
    End Function

End Class
