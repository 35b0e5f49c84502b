' Handles the invoice void-and-reissue flow and two ways of issuing a standalone invoice from this
' POS form. InvVoidSet voids a chosen invoice, reloads its saved transaction into the fgTmp grid
' and stores the voided amount in mbInvVoidAmt. InvVoidCheck later reads that amount to write a
' reversing check, an order header, negated order lines and a refund line. genInvoiceTxnS books
' the first fgTmp row as a one-line check and prints its invoice, and GenInvoiceNoTxn books a
' zero-amount check for a keyed-in amount and tax ID before printing. Each writer takes a check
' number from getNextCheckNo and records through goFC; runtime errors go through ErrorProc to an
' end label that returns the Boolean result.
Imports C1.Win.C1FlexGrid.Classic
Imports ADODB

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    '定義明細暫存檔的Col編號

    Private Function InvVoidCheck(ByVal psNewCheckNo As String, ByVal pdNewCheckAmt As Decimal, ByRef pdRefuncAmt As Decimal) As Boolean
        '說明: 處理發票作廢的退貨及退款作業
        'Input: psNewCheckNo-當時重開的發票號碼, pdNewCheckAmt-當時重開的發票金額
        '        需要時另取一筆銷帳資料含ORDERI 及OCHECK PosID=PosID+Tbl_Seq
        '        需要時另設一筆ORDERI負數, 金額等於退款金額
        '        需要時更新Order_H的Order_Amt及OCHECK的CheckAmt, 及CashAmt
        'Return: 成功傳True, 失敗傳False
        On Error GoTo InvVoidCheckErr
        On Error GoTo InvVoidCheckErr
        Dim iRefund As Decimal          '少貨的金額
        Dim dChkAmt As Decimal          '要寫入超級結帳檔的總金額
        Dim dOrderAmt As Decimal           '要寫入超級點單主檔的總金額
        Dim dCashBack As Decimal        '要退的現金
        Dim dExcessAmt As Decimal       '多貨的金額
        Dim sCheckNo As String          '銷帳帳單號碼
        Dim bRet As Boolean = False
        Dim sMsg As String
        iRefund = 0
        ' A refund line is needed only when the voided amount exceeds the new invoice amount. For
        ' example, voided 500 and new 420 gives iRefund 80; if the new amount is 500 or more,
        ' iRefund stays 0.
        If mbInvVoidAmt > pdNewCheckAmt Then    '作廢的金額大於新發票的金額, 要補開一張退款發票
            iRefund = mbInvVoidAmt - pdNewCheckAmt
            sMsg = _T("應退款項:", "") & iRefund
            frmMsg.ShowMsg(sMsg, "", False)
        End If
        '準備作需要的資料庫異動
        Dim iTblSeq As Integer
        Dim iTotalRec As Integer
        Dim iRowIndex As Integer
        Dim sBillTime As String
        Dim sOrderPID As String
        ' getNextCheckNo supplies both the check number and the sequence used in OrderPID when
        ' there is no table service.
        If Not getNextCheckNo(sCheckNo, iTblSeq) Then '取號碼
            sMsg = "編號程序錯誤, 無法作業!"
            frmMsg.ShowMsg(sMsg, "", False)
        Else
            sBillTime = Format(Now, "HH:mm")
            iTotalRec = 0
            Dim sTimeNow As String = Format(Now, "HH:mm:ss")

            ' With table service, the sequence comes from GetTblSeq for the current area and table
            ' instead. A failure there is logged and shown, and all writes are skipped.
            If gsTableService = "Y" Then
                If GetTblSeq(gvNoByDate, msAreaNo, msTblNo, msTblName, iTotalRec) = False Then
                    sMsg = _T("取號錯誤", "") & ":" & msAreaNo & "/" & msTblNo & "/" & msTblName
                    WriteAPLog(App.EXEName, "InvVoidCheck", sMsg, Nothing)
                    frmMsg.ShowMsg(sMsg, "", False)
                    GoTo InvVoidCheckEnd
                End If
            Else
                iTotalRec = iTblSeq
            End If
            ' OrderPID is the table name, a dash and the sequence; for example, table name T5 with
            ' sequence 12 gives T5-12.
            sOrderPID = msTblName & "-" & iTotalRec
            Dim oCheck As OCHECK
            Dim oOrderH As ORDERH
            Dim oOrderI As ORDERI
            dCashBack = 0
            dExcessAmt = 0
            ' Adding the refund back makes dChkAmt equal mbInvVoidAmt when there is a refund (420
            ' + 80 = 500). dOrderAmt is the grid total held in lblOrderAmt.Tag plus the same
            ' refund.
            dChkAmt = pdNewCheckAmt + iRefund
            dOrderAmt = lblOrderAmt.Tag + iRefund
            If dChkAmt > dOrderAmt Then     '實付大於訂單金額
                dCashBack = dOrderAmt - dChkAmt
            Else
                dExcessAmt = dChkAmt - dOrderAmt
            End If
            ' The sign flip turns the check, the header and the refund line into reversing
            ' entries; in the example, CheckAmt becomes -500 and the refund -80.
            dChkAmt = dChkAmt * (-1)        '將帳單金額與訂單金額改為負值
            dOrderAmt = dOrderAmt * (-1)
            iRefund = iRefund * (-1)
            oOrderH = New ORDERH
            oOrderI = New ORDERI
            oCheck = New OCHECK
            oCheck.CheckNo = sCheckNo
            oCheck.BillTime = sBillTime '計算時間前後差
            oCheck.UserID = gUserID
            oCheck.POSID = gPOSID
            oCheck.StoreID = gStoreID
            oCheck.CheckDate = gOPDate
            oCheck.OrderAmt = dOrderAmt
            oCheck.CheckAmt = dChkAmt
            ' The whole negated amount is booked as cash, and all other payment amounts and
            ' customer counts are zero.
            oCheck.CashAmt = dChkAmt
            oCheck.PayType = ""
            oCheck.PayAmt1 = 0
            oCheck.PayAmt2 = 0
            oCheck.PayAmt3 = 0
            oCheck.PayAmt4 = 0
            oCheck.CustTotal = 0
            oCheck.CustCount01 = 0
            oCheck.CustCount02 = 0
            oCheck.CustCount03 = 0
            oCheck.CustCount04 = 0
            oOrderH.OrderPID = sOrderPID
            oOrderH.TblSeq = iTotalRec
            oOrderH.OrderDate = oCheck.CheckDate
            oOrderH.AreaNo = msAreaNo
            oOrderH.TblNo = msTblNo
            oOrderH.TblName = msTblName
            oOrderH.OrderAmt = dOrderAmt
            oOrderH.CustTotal = 0
            oOrderH.CustCount01 = 0
            oOrderH.CustCount02 = 0
            oOrderH.CustCount03 = 0
            oOrderH.CustCount04 = 0
            oOrderH.CheckNo = sCheckNo
            oOrderH.BillTime = sBillTime
            oOrderH.ServID = gUserID
            oOrderH.UserID = gUserID
            oOrderH.POSID = gPOSID
            oOrderH.StoreID = gStoreID
            oOrderH.Remark = _T("作廢沖銷", "")
            ' The check is written first and then the header. If either fails, sMsg is set, no
            ' lines are written and bRet stays False.
            If Not oCheck.AddNew(goFC) Then
                sMsg = _T("InvVoidCheck寫入結帳檔錯誤!", "")
            ElseIf Not oOrderH.AddNew(goFC) Then
                sMsg = _T("InvVoidCheck寫入點單主檔錯誤!", "")
            Else    '準備ORDERI 要輸入的欄位
                ' One ORDERI object is reused for all lines: its keys are set once here, and the
                ' item fields are overwritten for each row before each AddNew.
                oOrderI.OrderPID = oOrderH.OrderPID
                oOrderI.TblName = oOrderH.TblName
                oOrderI.TblSeq = oOrderH.TblSeq
                oOrderI.OrderDate = oOrderH.OrderDate
                oOrderI.OrderTime = sTimeNow
                oOrderI.POSID = gPOSID
                oOrderI.OrderUserID = gUserID
                oOrderI.RefCheckNo = oOrderH.CheckNo
                ' Row 0 is skipped. Columns map as 0 list no, 1 name, 2 price caption, 3 qty, 4
                ' amount, 5 price, 6 price type, 7 item type, 8 type no and 9 ref type. Qty and
                ' amount are negated; price keeps its sign.
                For iRowIndex = 1 To fgTmp.Rows - 1     '寫入點單明細, 產生交易就不產生負數品項
                    oOrderI.TypeNo = fgTmp(iRowIndex, 8)
                    oOrderI.ListNo = fgTmp(iRowIndex, 0)
                    oOrderI.ItemName = fgTmp(iRowIndex, 1)
                    oOrderI.ItemType = fgTmp(iRowIndex, 7)
                    oOrderI.Price = fgTmp(iRowIndex, 5)
                    oOrderI.Qty = fgTmp(iRowIndex, 3) * (-1)
                    oOrderI.Amt = fgTmp(iRowIndex, 4) * (-1)
                    oOrderI.PriceType = fgTmp(iRowIndex, 6)
                    oOrderI.PriceCap = fgTmp(iRowIndex, 2)
                    oOrderI.KPort = _T("沖銷", "")
                    oOrderI.RefKPType = fgTmp(iRowIndex, 9)
                    oOrderI.Remark = fgTmp(iRowIndex, FGTMP_ItemNote)
                    oOrderI.DelMark = ""
                    oOrderI.ServType = ""
                    ' The first row that fails to add stops the loop and jumps to the end label;
                    ' rows added before it remain in the database.
                    If Not oOrderI.AddNew(goFC) Then
                        sMsg = _T("InvVoidCheck新增點單明細失敗.", "")
                        GoTo InvVoidCheckEnd
                    End If
                Next iRowIndex
                ' An extra "NS" line carries the negated refund as price and amount, with qty 1.
                ' Its ListNo, fgTmp.Rows, equals the detail row count plus one. The line is
                ' written even when iRefund is 0, and then has zero amounts.
                oOrderI.TypeNo = 0
                oOrderI.ListNo = fgTmp.Rows
                oOrderI.ItemName = _T("退貨退款", "")
                oOrderI.ItemType = "NS"
                oOrderI.Price = iRefund
                oOrderI.Qty = 1
                oOrderI.Amt = iRefund
                oOrderI.PriceType = "1"
                oOrderI.PriceCap = ""
                oOrderI.KPort = "沖銷"
                oOrderI.RefKPType = ""
                oOrderI.Remark = ""
                oOrderI.DelMark = ""
                oOrderI.ServType = ""
                If Not oOrderI.AddNew(goFC) Then
                    sMsg = _T("InvVoidCheck新增點單明細失敗.", "")
                Else
                    ' Only this path, after every line has been added, returns True.
                    bRet = True
                End If
            End If
        End If
InvVoidCheckEnd:
        ' Resume Next here keeps an error in the return assignment from re-entering the handler.
        On Error Resume Next
        InvVoidCheck = bRet
        Exit Function
InvVoidCheckErr:
        ErrorProc(gPOSID & "_" & "InvVoidCheck")
        GoTo InvVoidCheckEnd
        Resume Next
    End Function

    ''' <summary>
    ''' Entry point to void-and-reissue mode. After confirmation it voids the invoice, restores the
    ''' invoice's transaction into fgTmp and sets mbInvVoidAmt, which InvVoidCheck reads at
    ''' checkout. Returns True only when every step succeeds.
    ''' </summary>
    Private Function InvVoidSet() As Boolean
        '說明: 處理發票作廢重開模式
        '取用發票號碼, 設定全域變數, 讀取該發票, 顯示發票資訊
        '確認後設定該發票為作廢, 然後讀取原開發票暫存檔內容
        '重新顯示原暫存檔內容, 並設定為退貨退款模式(全域變數)
        '結帳時需打印一張發票, 並將新帳單掛上無實體交易項目
        On Error GoTo InvVoidSetErr
        Dim bRet As Boolean = False
        Dim sInvNo As String '要作廢的發票號碼
        Dim rec As FitsRS
        Dim sInvDate, sInvAmt, sBNo, sInvNoFounded, sCheckNo As String
        Dim ss, sTxnTmpFile As String
        Dim sMsg As String = _T("請輸入要作廢重開的發票號碼", "")
        If frmANumKey.ShowInput2(sInvNo, sMsg, "") = False Then
            Exit Function
        ElseIf Len(sInvNo) <> 10 Then
            sMsg = _T("輸入號碼錯誤:", "") & sInvNo
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Function
        End If
        ss = "Select * From Invoice Where InvNo = " & QuotStr(sInvNo, False)
        rec = goFC.Execute(ss, 0)
        If rec.EOF Then
            sMsg = _T("找不到發票資料:", "") & sInvNo
            frmMsg.ShowMsg(sMsg, "", False)
        Else
            sInvDate = rec("InvDate") & ""
            sInvAmt = rec("InvAmt") & ""
            sBNo = rec("BNo") & ""
            sInvNoFounded = rec("invNo") & ""
            sCheckNo = rec("CheckNo") & ""
            sMsg = "發票號碼:" & sInvNoFounded
            sMsg = sMsg & vbCrLf & "發票日期:" & sInvDate
            sMsg = sMsg & vbCrLf & "統編:" & sBNo
            sMsg = sMsg & vbCrLf & "金額:" & sInvAmt
            sMsg &= vbCrLf & "確定要作廢重開嗎?"
            ' Cancelling here leaves the invoice untouched and returns False.
            If frmSure.ShowMsg(sMsg, "", True) = False Then
                GoTo InvVoidSetEnd
            ElseIf InvoiceVoid(sInvNoFounded, False) = True Then
                WriteAPLog(App.EXEName, _T("發票作廢", ""), _T("發票號碼:", "") & sInvNoFounded, Nothing)
            Else
                WriteAPLog(App.EXEName, _T("發票作廢失敗", ""), _T("發票號碼:", "") & sInvNoFounded, Nothing)
                GoTo InvVoidSetEnd
            End If
            ' Failure to produce TxnTmp_<POSID>.txt is shown to the user and logged. The existence
            ' check below confirms the file is in App.Path before loading.
            If TxnTmpFileSave(sInvDate, sCheckNo) = False Then
                sMsg = _T("產生TxnTmp_", "") & gPOSID & ".txt" & _T("失敗", "")
                frmMsg.ShowMsg(sMsg, "", False)
                WriteAPLog(App.EXEName, _T("作廢重開", ""), sMsg, Nothing)
                GoTo InvVoidSetEnd
            End If
            sTxnTmpFile = App.Path & "\TxnTmp_" & gPOSID & ".txt"
            If FileExists(sTxnTmpFile) = False Then
                sMsg = _T("找不到暫存檔:" & sTxnTmpFile, "")
                WriteAPLog(App.EXEName, _T("作廢重開", ""), sMsg, Nothing)
                GoTo InvVoidSetEnd
            End If
            ' The grid is replaced by the saved lines, and CalcTotal recomputes the totals shown.
            TxnTmpFileLoad(fgTmp)     '讀入暫存檔, 顯示在畫面上
            CalcTotal()              '統計金額
            WriteAPLog(App.EXEName, _T("作廢重開", ""), _T("進入發票重開/退貨退款模式", ""), Nothing)
            ' mbInvVoidAmt is set last, only on success; InvVoidCheck compares it with the new
            ' invoice amount.
            mbInvVoidAmt = ValFS(sInvAmt)
            bRet = True
        End If
InvVoidSetEnd:
        On Error Resume Next
        ' The recordset is closed on every path that reaches here, including cancellation and
        ' errors.
        If Not rec Is Nothing Then rec.Close()
        InvVoidSet = bRet
        Exit Function
InvVoidSetErr:
        ErrorProc(gPOSID & "_" & "InvVoidSet")
        GoTo InvVoidSetEnd
        Resume Next
    End Function

    ''' <summary>
    ''' Books the first fgTmp row as a single-line sale and prints its invoice. The check, header
    ''' and line are added inside one goFC transaction.
    ''' </summary>
    Private Function genInvoiceTxnS() As Boolean
        '說明:產生結帳交易檔, 寫入資料庫, 開立一筆發票
        On Error GoTo genInvoiceTxnSErr
        '找出fgTmp類別為"S"一筆請求開立發票來源
        'Input: 一筆S類別之品項
        'Return 結帳交易寫入成功後傳True, 寫入失敗傳False
        Dim bRet As Boolean = False     '提供傳回值
        Dim iCheck As Integer, sTable As String, sItem As String
        Dim dAmount As Decimal  '需開發票的金額
        Dim iTotalRec As Integer    '發票流水號
        Dim oCheck As OCHECK
        Dim oOrderH As ORDERH
        Dim oOrderI As ORDERI
        Dim sMsg As String, sOrderPID As String, sBillTime As String
        Dim sCheckNo As String
        Dim bCheckAdded As Boolean
        iCheck = 1
        ' Only row 1 is used: column 1 becomes the item name, column 5 the amount, and columns 7,
        ' 8, 9 and Fgtmp_ItemCode feed the order line.
        sItem = fgTmp(iCheck, 3)
        sTable = fgTmp(iCheck, 1)
        dAmount = ValFS(fgTmp(iCheck, 5))
        If getNextCheckNo(sCheckNo, iTotalRec) = False Then '取號碼
            sMsg = _T("取帳單號失敗", "")
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Function
        End If
        ' The sequence from getNextCheckNo becomes the table sequence and is stored in miTblSeq
        ' and cmdTbl.Tag as well as in the header.
        miTblSeq = iTotalRec
        cmdTbl.Tag = iTotalRec
        '設定結帳檔內容
        oCheck = New OCHECK
        sOrderPID = msTblName & "-" & miTblSeq
        sBillTime = Format(Now, "HH:mm")
        oCheck.CheckNo = sCheckNo
        oCheck.CheckDate = gOPDate
        oCheck.OrderAmt = dAmount
        oCheck.Service = 0
        oCheck.Tax = 0
        oCheck.Discount = 0
        oCheck.CheckAmt = dAmount
        oCheck.VIPNO = ""
        oCheck.Remark = ""
        oCheck.PayType = ""
        oCheck.CashAmt = dAmount
        oCheck.PayAmt1 = 0
        oCheck.PayAmt2 = 0
        oCheck.PayAmt3 = 0
        oCheck.PayAmt4 = 0
        oCheck.CustNo = ""
        oCheck.BillTime = sBillTime
        oCheck.UserID = gUserID
        oCheck.POSID = gPOSID
        oCheck.StoreID = gStoreID
        oCheck.CustTotal = 1
        oCheck.CustCount01 = 0
        oCheck.CustCount02 = 0
        oCheck.CustCount03 = 0
        oCheck.CustCount04 = 0
        '準備點單主檔內容
        oOrderH = New ORDERH
        oOrderH.OrderPID = sOrderPID
        oOrderH.TblSeq = iTotalRec
        oOrderH.OrderDate = gOPDate
        oOrderH.AreaNo = msAreaNo
        oOrderH.TblNo = msTblNo
        oOrderH.TblName = msTblName
        oOrderH.OrderAmt = dAmount
        oOrderH.CustTotal = 1
        oOrderH.CustCount01 = 0
        oOrderH.CustCount02 = 0
        oOrderH.CustCount03 = 0
        oOrderH.CustCount04 = 0
        oOrderH.CheckNo = sCheckNo
        oOrderH.BillTime = sBillTime
        oOrderH.ServID = ""
        oOrderH.UserID = gUserID
        oOrderH.POSID = gPOSID
        oOrderH.StoreID = gStoreID
        oOrderH.Remark = ""
        oOrderI = New ORDERI    '準備OrderI內容
        oOrderI.OrderPID = oOrderH.OrderPID
        oOrderI.TblName = oOrderH.TblName
        oOrderI.TblSeq = oOrderH.TblSeq
        oOrderI.OrderDate = gOPDate
        oOrderI.OrderTime = sBillTime
        oOrderI.TypeNo = fgTmp(iCheck, 8)
        oOrderI.ListNo = 1
        oOrderI.ItemName = sTable
        oOrderI.ItemType = fgTmp(iCheck, 7)
        oOrderI.Price = dAmount
        oOrderI.Qty = 1
        oOrderI.Amt = oOrderI.Price
        oOrderI.PriceType = "1"
        oOrderI.PriceCap = ""
        oOrderI.KPort = "補單"
        oOrderI.RefKPType = fgTmp(iCheck, 9)
        oOrderI.POSID = gPOSID
        oOrderI.OrderUserID = gUserID
        oOrderI.DelMark = ""
        oOrderI.RefCheckNo = oOrderH.CheckNo
        oOrderI.ServType = _T("外帶", "")
        oOrderI.ItemCode = fgTmp(iCheck, Fgtmp_ItemCode)
        ' This flag is set before BeginTrans and cleared only after the commit. The end label
        ' therefore rolls back if any AddNew fails or a runtime error occurs in between.
        bCheckAdded = True
        goFC.BeginTrans()
        If oCheck.AddNew(goFC) = False Then
            sMsg = ("寫入結帳檔錯誤!")
            frmMsg.ShowMsg(sMsg, "", False)
        ElseIf oOrderH.AddNew(goFC) = False Then
            sMsg = ("寫入點單主檔錯誤!")
            frmMsg.ShowMsg(sMsg, "", False)
        ElseIf oOrderI.AddNew(goFC) = False Then
            sMsg = ("寫入點單明細失敗")
            frmMsg.ShowMsg(sMsg, "", False)
        Else
            goFC.CommitTrans()
            bCheckAdded = False
            ' Printing happens only after the commit. With mbInvE_AP7 the check goes to
            ' ProcInvoice; otherwise BKInvoice prints by check number with an empty tax ID.
            If mbInvE_AP7 = True Then    '單機容錯的情形
                ProcInvoice(oCheck, "", "", "", "", "", "", "")
            Else
                '必需送入的欄位: CheckNo, BNo, InvNo, InvAmt, InvDate, VoidDate
                Dim HadPrn As New BKInvoice()
                HadPrn.CheckNo = oCheck.CheckNo
                HadPrn.BNo = ""
                ' BKInvoice is called only after the connection string and user ID have been
                ' written to the ID_KIT and SYS registry settings.
                SaveSetting("ID_KIT", "ADOCntStr", "AP7", gCntStr)
                SaveSetting("SYS", "ID", "UserID", gUserID)
                If Not HadPrn.PrintInv() Then
                    sMsg = _T("發票列印錯誤:", "") & HadPrn.ErrorMsg
                    WriteLog(sMsg)
                    WriteAPLog("AP03", "genInvoiceTxnS", sMsg, Nothing)
                    frmMsg.ShowMsg(sMsg, "", False)
                End If
            End If
            ' bRet is True once the data is committed, even if printing reported an error.
            bRet = True
        End If
genInvoiceTxnSEnd:
        On Error Resume Next
        If bCheckAdded Then goFC.RollbackTrans()
        genInvoiceTxnS = bRet
        Exit Function
genInvoiceTxnSErr:
        ErrorProc("genInvoiceTxnS")
        GoTo genInvoiceTxnSEnd
        Resume Next
    End Function

    ''' <summary>
    ''' Issues an invoice for a keyed-in amount and an optional tax ID without an item sale. The
    ''' check and header carry zero amounts, and the amount is recorded only in the line's Remark.
    ''' The area, table and name parameters overwrite the form's msAreaNo, msTblNo and msTblName.
    ''' </summary>
    Public Function GenInvoiceNoTxn(ByVal pvAreaNo, ByVal pvTblNo, ByVal pvTblName) As Boolean
        '說明:產生Order_H及OCHECK資料寫入資料庫, 不需要BILL電文
        On Error GoTo GenInvoiceNoTxnErr
        Dim sBNo, sAmount, sCheckNo As String
        Dim bRet As Boolean = False     '提供傳回值
        Dim dAmount As Decimal  '需開發票的金額
        Dim iTotalRec As Integer    '發票流水號
        Dim oCheck As OCHECK
        Dim oOrderH As ORDERH
        Dim oOrderI As ORDERI
        Dim sMsg As String, sOrderPID, sBillTime
        Dim bCheckAdded As Object
        ' Cancelling the tax ID prompt does not stop the flow; the empty If block lets it continue
        ' with whatever sBNo holds.
        If frmANumKey.ShowInput2(sBNo, _T("請輸入客戶統編", ""), "") = False Then
        End If
        ' A tax ID of zero or one character skips both checks; otherwise it must be exactly 8
        ' characters, so 7 digits are rejected. The formula check runs only when the registry
        ' setting chkCheckBNo is "Y".
        If Len(sBNo) > 1 And Len(sBNo) <> 8 Then
            sMsg = "客戶統編必需輸入8碼"
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Function
        ElseIf Len(sBNo) > 1 And GetSetting("BK3", "IP", "chkCheckBNo", "") = "Y" Then
            '只有當設定需作統編檢查時, 才檢查統編
            If CheckBNo(sBNo) = False Then
                sMsg = _T("統編公式檢查錯誤.", "")
                frmMsg.ShowMsg(sMsg, "", False)
                Exit Function
            End If
        End If
        If frmNumKey.ShowInput(sAmount, _T("請輸入發票金額", ""), "") = False Then Exit Function
        dAmount = ValFS(sAmount)
        ' The amount must be positive; an entry that ValFS reads as 0 or less is rejected.
        If dAmount <= 0 Then
            sMsg = _T("必需輸入金額", "")
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Function
        End If
        If getNextCheckNo(sCheckNo, iTotalRec) = False Then '取號碼
            sMsg = _T("取帳單號失敗", "")
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Function
        End If
        msAreaNo = pvAreaNo
        msTblNo = pvTblNo
        msTblName = pvTblName
        miTblSeq = iTotalRec
        cmdTbl.Tag = iTotalRec
        oCheck = New OCHECK
        sOrderPID = msTblName & "-" & miTblSeq
        sBillTime = Format(Now, "HH:mm")
        oCheck.CheckNo = sCheckNo
        oCheck.CheckDate = gOPDate
        oCheck.OrderAmt = 0
        oCheck.Service = 0
        oCheck.Tax = 0
        oCheck.Discount = 0
        oCheck.CheckAmt = 0
        oCheck.VIPNO = ""
        oCheck.Remark = ""
        oCheck.PayType = ""
        oCheck.CashAmt = 0
        oCheck.PayAmt1 = 0
        oCheck.PayAmt2 = 0
        oCheck.PayAmt3 = 0
        oCheck.PayAmt4 = 0
        oCheck.CustNo = ""
        oCheck.BillTime = sBillTime
        oCheck.UserID = gUserID
        oCheck.POSID = gPOSID
        oCheck.StoreID = gStoreID
        oCheck.CustTotal = 0
        oCheck.CustCount01 = 0
        oCheck.CustCount02 = 0
        oCheck.CustCount03 = 0
        oCheck.CustCount04 = 0
        oOrderH = New ORDERH
        oOrderH.OrderPID = sOrderPID
        oOrderH.TblSeq = iTotalRec
        oOrderH.OrderDate = gOPDate
        oOrderH.AreaNo = pvAreaNo
        oOrderH.TblNo = pvTblNo
        oOrderH.TblName = pvTblName
        oOrderH.OrderAmt = 0
        oOrderH.CustTotal = 0
        oOrderH.CustCount01 = 0
        oOrderH.CustCount02 = 0
        oOrderH.CustCount03 = 0
        oOrderH.CustCount04 = 0
        oOrderH.CheckNo = sCheckNo
        oOrderH.BillTime = sBillTime
        oOrderH.ServID = ""
        oOrderH.UserID = gUserID
        oOrderH.POSID = gPOSID
        oOrderH.StoreID = gStoreID
        oOrderH.Remark = ""

        oOrderI = New ORDERI    '準備OrderI內容
        oOrderI.OrderPID = oOrderH.OrderPID
        oOrderI.TblName = oOrderH.TblName
        oOrderI.TblSeq = oOrderH.TblSeq
        oOrderI.OrderDate = gOPDate
        oOrderI.OrderTime = sBillTime
        oOrderI.TypeNo = 999
        oOrderI.ListNo = 1
        oOrderI.ItemName = pvTblName
        oOrderI.ItemType = ""
        oOrderI.Price = 0
        oOrderI.Qty = 1
        oOrderI.Amt = 0
        oOrderI.PriceType = "1"
        oOrderI.PriceCap = ""
        oOrderI.KPort = "補單"
        oOrderI.RefKPType = ""
        ' The keyed amount appears only here; for example, pvTblName "X" with amount 350 gives the
        ' Remark "X:350".
        oOrderI.Remark = pvTblName & ":" & dAmount
        oOrderI.POSID = gPOSID
        oOrderI.OrderUserID = gUserID
        oOrderI.DelMark = ""
        oOrderI.RefCheckNo = oOrderH.CheckNo
        oOrderI.ServType = ""
        oOrderI.ItemCode = ""
        ' This flag works the same way as in genInvoiceTxnS. It is declared as Object but compared
        ' with True at the end label.
        bCheckAdded = True
        goFC.BeginTrans()
        If oCheck.AddNew(goFC) = False Then
            sMsg = ("寫入結帳檔錯誤!")
            frmMsg.ShowMsg(sMsg, "", False)
        ElseIf oOrderH.AddNew(goFC) = False Then
            sMsg = ("寫入點單主檔錯誤!")
            frmMsg.ShowMsg(sMsg, "", False)
        ElseIf oOrderI.AddNew(goFC) = False Then
            sMsg = ("寫入點單明細失敗")
            frmMsg.ShowMsg(sMsg, "", False)
        Else
            goFC.CommitTrans()
            bCheckAdded = False
            Dim HadPrn As New BKInvoice()
            '必需送入的欄位: CheckNo, BNo, InvNo, InvAmt, InvDate, VoidDate
            HadPrn.CheckNo = oCheck.CheckNo
            HadPrn.BNo = sBNo
            ' On a print failure the message is shown and no invoice-number upkeep follows. The
            ' next-number label is still refreshed, and True is returned.
            If HadPrn.PrintInv() = False Then
                sMsg = _T("發票列印錯誤:", "") & HadPrn.ErrorMsg
                frmMsg.ShowMsg(sMsg, "", False)
            Else
                '需檢查發票號並適時重新取號
                Select Case gvInvE
                    Case ""
                        '尚未設定需執行發票號檢查, 不作處理
                    Case "Y"
                        Dim ss = GetSetting("BK3", "IP", "NextInvNo", "")
                        If ss = "" Then '需要更換號碼段
                            If ChangeNextInvNo() = False Then
                                '讀取新號碼段不成功, 需關閉列印發票的設定
                                mvPrintInvoice = "N"
                                chkPrintInv.Enabled = False
                            End If
                            StartProg("InvPost.exe", "", 0)
                            sMsg = "發票號碼用完了, 系統取號中, 請等待20秒後再進行作業"
                            frmMsg.ShowMsg(sMsg, 20, True)
                        Else
                            '檢查下一號是否在暫存檔中, 如果在執行取號程式
                            If CheckInvNOBENext() Then
                                StartProg("InvPost.exe", "", 0)
                            End If
                        End If
                End Select
            End If
            ' The label shows the NextInvNo registry value as it stands after any print attempt.
            lblNextInvNo.Text = GetSetting("BK3", "IP", "NextInvNo", "")
            bRet = True
        End If
GenInvoiceNoTxnEnd:
        On Error Resume Next
        If bCheckAdded = True Then goFC.RollbackTrans()
        GenInvoiceNoTxn = bRet
        Exit Function
GenInvoiceNoTxnErr:
        ErrorProc(gPOSID & "_" & "GenInvoiceNoTxn")
        GoTo GenInvoiceNoTxnEnd
        Resume Next
    End Function
End Class
