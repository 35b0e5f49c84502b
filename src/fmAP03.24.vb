' Saves the current order batch to the OrderH and OrderI tables, then sends it to the configured
' order, kitchen and pack printers. SaveNewOrder first builds an ORDERH from form state. Under
' table service it either allocates a new table sequence or updates the totals on an existing
' header. All pending rows of the fgTmp grid are then written as ORDERI records inside one
' transaction on goFC. Pre-order pickup and deposit items also update PO_H. After commit, printing
' depends on checkboxes, registry settings and TblInfo/xxcode lookups, and any failure before
' commit rolls back and clears the grid's saved-row marks.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports ADODB

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    Private Function SaveNewOrder(ByVal psOrderDate As String, ByVal piSeqNo As Integer, ByVal psCheckNo As String, ByVal psBillTime As String) As Boolean
        'Assign OrderPID And Save to OrderH / OrderI
        On Error GoTo ErrHand
        Dim lsMsg As String = ""
        Dim lsPID As String = ""
        Dim loOH As New ORDERH
        Dim loOI As New ORDERI
        Dim lbReturn As Boolean
        Dim lbNewBill As Boolean
        Dim lbTransOK As Boolean
        Dim liSeqNo As Integer
        Dim liEff As Integer
        Dim lrsTmp As FitsRS
        Dim lbSaveOK As Boolean
        Dim liNegItm As Integer
        ' Counts written items with a non-negative amount; when msPrintOrderNoNeg is "Y" and this
        ' stays 0, printing is skipped.
        Dim liSeqCount As Integer
        ' Grid rows marked as saved in this call, kept so a rollback can reset their RNo back to
        ' 0.
        Dim lcSavedRows As New List(Of Integer)

        lbSaveOK = False
        liSeqNo = piSeqNo
        lbNewBill = False
        ' lbNewBill matters only when an existing sequence is passed under table service: if it is
        ' False, the header update is all that is done.
        lbNewBill = CheckNewOrder()
        WriteLog(gPOSID & "_" & "SaveNewOrder_OrderAmt:" & lblOrderAmt.Tag)

        loOH.OrderDate = psOrderDate      'OrderH
        loOH.CheckNo = psCheckNo          'OrderH
        ' A header send time kept on the form takes precedence over the bill time passed in.
        If msOrderHSendTime = "" Then
            loOH.BillTime = psBillTime 'OrderH
        Else
            loOH.BillTime = msOrderHSendTime
        End If
        loOH.AreaNo = Val(msAreaNo)           'OrderH
        loOH.TblNo = Val(msTblNo)         'OrderH
        loOH.TblName = msTblName          'OrderH
        loOH.OrderAmt = lblOrderAmt.Tag   'OrderH
        loOH.CustTotal = cmdCustTotal.Tag  'OrderH
        If lblVipNo.Text <> "" Then
            loOH.Remark = "CN:" & lblVipNo.Text    'Orderh
        End If
        ' A title tag replaces the member-number remark set just above, so only one of the two is
        ' stored.
        If lblTitle.Tag <> "" Then
            loOH.Remark = lblTitle.Tag
        End If
        loOH.ServID = ""
        loOH.CustCount01 = mvCustCount01
        loOH.CustCount02 = mvCustCount02
        loOH.CustCount03 = mvCustCount03
        loOH.CustCount04 = mvCustCount04
        loOH.StoreID = gStoreID     'OrderH      
        ' A non-empty tag on cmdKPDelay replaces the global store ID, and each item later copies
        ' this value.
        If cmdKPDelay.Tag <> "" Then
            loOH.StoreID = cmdKPDelay.Tag
        End If
        loOH.UserID = gUserID             'OrderH
        loOH.POSID = gPOSID               'OrderH

        lbReturn = False
        If gsTableService = "Y" Then
            ' A sequence of 0 means a new table visit: a sequence is allocated, a header row is
            ' inserted and the table's SeqCount is incremented.
            If liSeqNo = 0 Then
                ' On allocation failure nothing has been written and no transaction is open, so
                ' the method returns False.
                If GetTblSeq(gvNoByDate, msAreaNo, msTblNo, msTblName, liSeqNo) = False Then
                    lsMsg = _T("取號錯誤", "") & ":" & msAreaNo & "/" & msTblNo & "/" & msTblName
                    WriteAPLog(App.EXEName, "SaveNewOrder", lsMsg, Nothing)
                    frmMsg.ShowMsg(lsMsg, "", False)
                    GoTo ExitFunction
                End If
                miTblSeq = liSeqNo
                loOH.OrderPID = msTblName & "-" & miTblSeq   'OrderH
                loOH.TblSeq = miTblSeq       'OrderH
                lbReturn = True
                If msPrintOrderOpenCode = "Y" Then
                    ' Open code example: TblNo 5, last two characters of gOPDate "12" and AreaNo 1
                    ' give "5121"; with TblSeq 3 it becomes 5121 * (3 + 2) = 25605, stored in
                    ' ServID.
                    lsPID = loOH.TblNo & RightFS(gOPDate, 2) & loOH.AreaNo
                    lsPID = Val(lsPID) * (Val(loOH.TblSeq) + 2)
                    loOH.ServID = lsPID
                End If
                ' This counter update runs before BeginTrans, so a later rollback does not undo
                ' it; a row count other than 1 aborts the save with False.
                vSQL = "UPDATE TBLINFO SET SeqCount = SeqCount + 1"
                vSQL = vSQL & " WHERE TblName = " & QuotStr(msTblName, False)
                vSQL = vSQL & " And SeqCount >= 0 "
                goFC.Execute(vSQL, liEff)
                If liEff <> 1 Then
                    lsMsg = _T("更新桌次輪序失敗", "")
                    DisplblMsg(lblMsg, lsMsg, 0)
                    WriteAPLog(App.EXEName, "SaveNewOrder", lsMsg, Nothing)
                    GoTo ExitFunction
                End If
            Else
                ' Existing visit: OrderPID is rebuilt from table name and sequence, for example
                ' "A5-3". Only a header not yet closed (OPDate IS NULL) gets its customer counts
                ' and amount refreshed.
                loOH.OrderPID = msTblName & "-" & liSeqNo   'OrderH
                loOH.TblSeq = liSeqNo       'OrderH
                vSQL = "UPDATE ORDERH SET CustTotal = " & ValFS(cmdCustTotal.Tag)
                vSQL = vSQL & " , CustCount01 = " & ValFS(mvCustCount01)
                vSQL = vSQL & " , CustCount02 = " & ValFS(mvCustCount02)
                vSQL = vSQL & " , CustCount03 = " & ValFS(mvCustCount03)
                vSQL = vSQL & " , CustCount04 = " & ValFS(mvCustCount04)
                vSQL = vSQL & " , OrderAmt = " & loOH.OrderAmt
                vSQL = vSQL & " , UpdDate = " & gGetDate
                vSQL = vSQL & " WHERE OrderPID = " & QuotStr(loOH.OrderPID, False)
                vSQL = vSQL & "   AND OPDate IS NULL"
                goFC.Execute(vSQL, liEff)
                WriteLog("Update OrderH.OrderAmt:" & loOH.OrderAmt)
                ' A failed header update only shows a message; saving the items still goes ahead.
                If liEff <> 1 Then
                    WriteLog("SQL:" & vSQL)
                    lsMsg = _T("無法將客數寫入", "")
                    DisplblMsg(lblMsg, lsMsg, 0)
                End If
                If lbNewBill = False Then
                    lbSaveOK = True
                    GoTo ExitFunction
                End If
            End If
        Else
            ' Without table service the passed sequence is used as is, with no allocation, and a
            ' header row is always inserted.
            loOH.OrderPID = msTblName & "-" & liSeqNo   'OrderH
            loOH.TblSeq = liSeqNo       'OrderH
            lbReturn = True
        End If
ReturnParam:
        If chkPrintLabel.Checked Then
            ' Label printing happens before the transaction, so it is not undone if the save later
            ' fails.
            PrintLabel(liSeqNo)
        End If
        ' From here until CommitTrans, lbTransOK stays True, so any jump to ExitFunction, whether
        ' by error or a failed AddNew, rolls back the header and all items.
        goFC.BeginTrans()    'Begin Trans
        lbTransOK = True
        If lbReturn Then
            loOH.AddNew(goFC)
        End If

        loOI.RefCheckNo = loOH.CheckNo    'orderi
        loOI.OrderPID = loOH.OrderPID     'orderI
        loOI.TblName = loOH.TblName
        loOI.OrderDate = loOH.OrderDate

        loOI.TblSeq = liSeqNo
        loOI.POSID = gPOSID
        loOI.OrderUserID = gUserID
        loOI.StoreID = loOH.StoreID
        ' One time stamp is shared by every item in this batch. Later print calls pass it with
        ' OrderPID, together with the gPOSID, store ID and user ID fields set above.
        loOI.OrderTime = Date.Now.ToString("HH:mm:ss")

        ' Row 0 is the grid header. Rows whose RNo column is non-zero were saved before (set below
        ' to the new RNo or -1), so only new rows are written.
        For miIdx As Integer = 1 To fgTmp.Rows - 1
            liNegItm = Convert.ToInt32(ValFS(CStr(fgTmp(miIdx, FGTMP_RNo))))
            If liNegItm = 0 Then
                loOI.ListNo = Convert.ToInt64(ValFS(CStr(fgTmp(miIdx, 0))))
                loOI.TypeNo = Val(fgTmp(miIdx, 8))
                loOI.ListNo = Val(fgTmp(miIdx, 0))
                loOI.ItemName = fgTmp(miIdx, 1)
                loOI.ItemType = fgTmp(miIdx, 7)
                loOI.Price = fgTmp(miIdx, 5)
                loOI.Qty = fgTmp(miIdx, 3)
                loOI.Amt = fgTmp(miIdx, 4)
                loOI.PriceType = fgTmp(miIdx, 6)
                loOI.PriceCap = fgTmp(miIdx, 2)
                If loOI.Amt >= 0 Then
                    liSeqCount = liSeqCount + 1
                End If
                loOI.RefKPType = fgTmp(miIdx, 9)
                Dim liPos As Integer
                Dim lsRefGrpID As String
                ' A kitchen type such as "A/B2" splits into RefKPType "A" and group ID "A" & "B2"
                ' = "AB2", which drives the extra routed line below.
                liPos = InStr(1, loOI.RefKPType, "/")
                lsRefGrpID = ""
                If liPos > 0 Then
                    lsRefGrpID = Mid(loOI.RefKPType, 1, 1) & Mid(loOI.RefKPType, liPos + 1)
                    loOI.RefKPType = Mid(loOI.RefKPType, 1, liPos - 1)
                End If
                If chkNoPrintKB.Checked Then
                    loOI.KPort = _T("補單", "")  'KPORT0
                ElseIf mvKPbyArea = "Y" Then
                    loOI.KPort = "P" & loOH.AreaNo & loOI.RefKPType 'KPORTT
                Else
                    loOI.KPort = "P" & loOI.RefKPType 'KPORTT
                End If
                ' Tables whose name starts with the _T("補帳") prefix replace the kitchen port
                ' chosen above.
                Select Case LeftFS(loOH.TblName, 2)
                    Case _T("補帳", "")
                        loOI.KPort = _T("補帳", "")  'kport=B
                End Select
                loOI.Remark = fgTmp(miIdx, FGTMP_ItemNote) 'note
                loOI.DelMark = fgTmp(miIdx, FGTMP_DelMark)
                loOI.ServType = ""
                Select Case LeftFS(loOI.ItemName, 2)
                    Case _T("稍後", "")
                        ' For items with the _T("稍後") name prefix, the stored remark becomes the
                        ' menu remark and control flag joined by "::", replacing the item note.
                        loOI.Remark = fgTmp(miIdx, FGTMP_MenuRemark) & "::" & fgTmp(miIdx, Fgtmp_CtrlFlag)
                    Case _T("外帶", "")
                        loOI.ServType = _T("外帶", "")
                End Select
                loOI.ItemCode = fgTmp(miIdx, Fgtmp_ItemCode)
                ' Takeout is set from the item remark, an area number of 90 or more, or a table
                ' name prefix, checked in that order. The DRADAVEX grid value below overrides all
                ' of them.
                If LeftFS(loOI.Remark, 2) = _T("外帶", "") Then
                    loOI.ServType = _T("外帶", "")
                Else
                    If Val(loOH.AreaNo) >= 90 Then
                        loOI.ServType = _T("外帶", "")
                    Else
                        Select Case LeftFS(loOH.TblName, 2)
                            Case _T("外帶", ""), _T("外送", "")
                                loOI.ServType = _T("外帶", "")
                        End Select
                    End If
                End If
                If gvCustApp = "DRADAVEX" Then
                    If fgTmp(miIdx, FGTMP_ServType) <> "" Then
                        loOI.ServType = fgTmp(miIdx, FGTMP_ServType)
                    End If
                End If
                ' A failed item insert leaves the transaction open, so ExitFunction rolls back the
                ' whole batch.
                If loOI.AddNew(goFC) = False Then
                    GoTo ExitFunction
                End If
                ' A copy of the item is written with TypeNo 999 and zero price and amount, routed
                ' to port "P" plus the group ID. If that insert fails, it is only logged and does
                ' not abort the save.
                If lsRefGrpID <> "" And loOI.KPort <> "補單" Then
                    loOI.TypeNo = 999
                    loOI.Price = 0
                    loOI.Amt = 0
                    loOI.ItemName = loOI.ItemName & ".."
                    loOI.KPort = "P" & lsRefGrpID
                    loOI.RefKPType = lsRefGrpID
                    loOI.ItemCode = ""
                    If loOI.AddNew(goFC) = False Then
                        lsMsg = _T("新增多部門出單明細失敗.", "")
                        WriteLog(lsMsg)
                    End If
                End If
                ' The service type decided above is written back to the grid row.
                fgTmp(miIdx, FGTMP_ServType) = loOI.ServType
                If gsTableService = "Y" Then
                    ' Under table service each written row gets the new RNo, or -1 when none came
                    ' back, so the skip test at the top of the loop excludes it next time. The row
                    ' is also greyed out.
                    If ValFS(loOI.RNo) > 0 Then
                        fgTmp(miIdx, FGTMP_RNo) = loOI.RNo
                    Else
                        fgTmp(miIdx, FGTMP_RNo) = -1
                    End If
                    fgTmp.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, miIdx, 0, miIdx, fgTmp.Cols - 1) = Color.LightGray
                    lcSavedRows.Add(miIdx)
                End If
                If Mid(loOI.ItemName, 1, 4) = _T("訂單提貨", "") Then
                    ' The pre-order number is taken from the remark starting at its fourth
                    ' character.
                    Dim lsOrderNo As String = Mid(loOI.Remark, 4)
                    If lsOrderNo <> "" Then
                        Dim lsUpdUserID As String
                        vSQL = "Select UpdUserID From PO_H Where OrderNo = " & QuotStr(lsOrderNo, False)
                        lrsTmp = goFC.Execute(vSQL, 0)
                        If Not lrsTmp.EOF Then
                            ' The pickup appends ">" plus the check number to the existing
                            ' UpdUserID, and the result is cut to 40 characters.
                            lsUpdUserID = lrsTmp("UpdUserID") & ">" & psCheckNo
                            lsUpdUserID = Mid(lsUpdUserID, 1, 40)
                            vSQL = "Update PO_H set status = " & QuotStr("已取貨", False)
                            vSQL = vSQL & " , ShipDate = " & goFC.QuotDate(gOPDate)
                            vSQL = vSQL & " , UpdUserID = " & QuotStr(lsUpdUserID, False)
                            vSQL = vSQL & " , UpdDate = " & gGetDate
                            vSQL = vSQL & " Where OrderNo = " & QuotStr(lsOrderNo, False)
                            goFC.Execute(vSQL, 0)
                            WriteAPLog(App.EXEName, _T("訂單提貨", ""), _T("訂單號:", "") & lsOrderNo, Nothing)
                            WriteText(_T("訂貨取貨", ""), App.Path & "\..\DAT\PT" & lsOrderNo & "_" & gStoreID & ".TXT", Nothing)
                            WriteLog(_T("訂單提貨, 訂單號:", "") & lsOrderNo)
                        Else
                            WriteAPLog(App.EXEName, _T("訂單提貨", ""), _T("訂單號:", "") & lsOrderNo & _T("無法對應", ""), Nothing)
                            WriteLog(_T("訂單提貨, 訂單號:", "") & lsOrderNo & _T("無法對應", ""))
                        End If
                        lrsTmp.Close()

                    End If
                End If
                If Mid(loOI.ItemName, 1, 4) = _T("訂單訂金", "") Then
                    ' Deposit items follow the same order-number rule. IXLATO hands the update to
                    ' UPDPO_Status_IXLATO; otherwise "<" plus the check number is appended. For SP
                    ' the check number is also stored in InvMark.
                    Dim lsOrderNo As String = Mid(loOI.Remark, 4)
                    If lsOrderNo <> "" Then
                        If gvCustApp = "IXLATO" Then
                            UPDPO_Status_IXLATO(lsOrderNo, loOI.Amt, psCheckNo)
                        Else
                            Dim lsUpdUserID As String
                            vSQL = "Select UpdUserID From PO_H Where OrderNo = " & QuotStr(lsOrderNo, False)
                            lrsTmp = goFC.Execute(vSQL, 0)
                            If Not lrsTmp.EOF Then
                                lsUpdUserID = lrsTmp("UpdUserID") & "<" & psCheckNo
                                lsUpdUserID = Mid(lsUpdUserID, 1, 40)
                                vSQL = "Update PO_H set status = '已付訂' "
                                If gvCustApp = "SP" Then
                                    vSQL = vSQL & " , InvMark = " & QuotStr(psCheckNo, False)
                                End If
                                vSQL = vSQL & " , UpdUserID = " & QuotStr(lsUpdUserID, False)
                                vSQL = vSQL & " , UpdDate = " & gGetDate
                                vSQL = vSQL & " Where OrderNo = " & QuotStr(lsOrderNo, False)
                                goFC.Execute(vSQL, 0)
                                WriteAPLog("BKPOS02", _T("訂單訂金", ""), _T("訂單號", "") & ":" & lsOrderNo, Nothing)
                                WriteLog(_T("訂單訂金, 訂單號:", "") & lsOrderNo)
                            Else
                                WriteAPLog("BKPOS02", _T("訂單訂金", ""), _T("訂單號", "") & ":" & lsOrderNo & _T("無法對應", ""), Nothing)
                                WriteLog(_T("訂單訂金, 訂單號:", "") & lsOrderNo & _T("無法對應", ""))
                            End If
                            lrsTmp.Close()

                        End If
                    End If
                End If
            End If
        Next
        ' Once committed, the saved-row marks and any freshly allocated sequence are kept even if
        ' printing fails later.
        goFC.CommitTrans()    'End Trans Commit.
        lbTransOK = False

        ' loOI.ListNo holds the value from the last row written; below 1 the save counts as done
        ' and nothing is printed.
        If loOI.ListNo < 1 Then
            lsMsg = "SaveNeworder: No New Item."
            WriteLog(lsMsg)
            lbSaveOK = True
            GoTo ExitFunction
        End If

        fgTmp.Tag = fgTmp.Rows - 1  '紀錄上次的輸入 未增加count的無法記憶
        ' A pending pickup order on the form is marked picked up after commit. It is recorded
        ' under the current user rather than an appended chain.
        If mvPO_PICK <> "" Then
            vSQL = "Update PO_H set status = " & QuotStr("已取貨", False)
            vSQL = vSQL & " , ShipDate = " & goFC.QuotDate(gOPDate)
            vSQL = vSQL & " , UpdUserID = " & QuotStr(gUserID, False)
            vSQL = vSQL & " , UpdDate = " & gGetDate
            vSQL = vSQL & " Where OrderNo = " & QuotStr(mvPO_PICK, False)
            goFC.Execute(vSQL, 0)
        End If
        If msPrintOrderNoNeg = "Y" Then
            If liSeqCount = 0 Then
                lbSaveOK = True
                GoTo ExitFunction
            End If
        End If

        Dim lsCode As String
        Dim lsPrinter As String
        Dim lsAreaPrinter As String
        ' GetSetting reads the VB application settings. An empty order printer, an unchecked
        ' chkPrintOrder, or the inside-only rule for a table group other than _T("內用") all skip
        ' the order slip.
        lsPrinter = GetSetting("AP7", "KP", "OrderPrinter", "")

        If chkPrintOrder.Checked = False Then
            lsPrinter = ""
        End If
        If mvPrintOrderIN = "Y" Then
            If mvTblGroup <> _T("內用", "") Then
                lsPrinter = ""
            End If
        End If
        Select Case lsPrinter
            Case ""
            Case Else
                ' Area routing looks up TblInfo.TblType for the table, then the xxcode AreaPrinter
                ' entry with that code. If an entry is found, its Dscp replaces the registry
                ' printer, and "X" suppresses both the slip and its copy.
                If mvPrintOrderByArea = "Y" Then
                    lsAreaPrinter = ""
                    vSQL = "Select *  From TblInfo "
                    vSQL = vSQL & " Where TblName = " & QuotStr(loOH.TblName, False)
                    lrsTmp = goFC.Execute(vSQL, 0)
                    If Not lrsTmp.EOF Then
                        lsAreaPrinter = lrsTmp("TblType") & ""
                    End If
                    lrsTmp.Close()
                    vSQL = "select code , Dscp  , Remark from xxcode "
                    vSQL = vSQL & " where codetype = 'AreaPrinter' "
                    vSQL = vSQL & "   And Code = " & QuotStr(lsAreaPrinter, False)
                    lrsTmp = goFC.Execute(vSQL, 0)
                    If Not lrsTmp.EOF Then
                        lsPrinter = lrsTmp("Dscp") & ""
                    End If
                    lrsTmp.Close()
                    If lsPrinter = "X" Then
                        GoTo SkipPrintOrder
                    End If
                    frmTM88.PrintOrderS1(loOH.OrderPID, loOI.OrderTime, lsPrinter, "", "", Nothing)
                Else
                    frmTM88.PrintOrderS1(loOH.OrderPID, loOI.OrderTime, lsPrinter, "", "", Nothing)
                End If
SkipPrintOrder:
                ' A copy is one more identical print call to the same printer.
                If mvPrintOrderCopy = "Y" And lsPrinter <> "X" Then
                    frmTM88.PrintOrderS1(loOH.OrderPID, loOI.OrderTime, lsPrinter, "", "", Nothing)
                End If
        End Select
        ' Kitchen, counter and pack printing are all skipped when kitchen printing is turned off
        ' or the table name has the _T("補帳") prefix, but the save still succeeds.
        If chkNoPrintKB.Checked Then
            GoTo SkipKPRT
        End If
        If LeftFS(loOH.TblName, 2) = _T("補帳", "") Then
            GoTo SkipKPRT
        End If
        lsCode = GetSetting("AP7", "KP", "OK_Printer", "")
        Select Case lsCode
            Case ""
            Case Else
                ' The printer code may list several printers split by "," or "/"; "K1,K2" gives
                ' one Print_KList call each. A separator at the first position counts as no list.
                If InStr(lsCode, ",", CompareMethod.Text) > 1 Then
                    Dim strArr() As String = Split(lsCode, ",")
                    For liIdx As Integer = 0 To UBound(strArr)
                        lsCode = strArr(liIdx)
                        frmTM88.Print_KList(loOH.OrderPID, loOI.OrderTime, lsCode, False, "", Nothing)
                    Next
                ElseIf InStr(lsCode, "/", CompareMethod.Text) > 1 Then
                    Dim strArr() As String = Split(lsCode, "/")
                    For liIdx As Integer = 0 To UBound(strArr)
                        lsCode = strArr(liIdx)
                        frmTM88.Print_KList(loOH.OrderPID, loOI.OrderTime, lsCode, False, "", Nothing)
                    Next
                Else
                    frmTM88.Print_KList(loOH.OrderPID, loOI.OrderTime, lsCode, False, "", Nothing)
                End If
        End Select
        ' OB_Printer uses the same list rules as OK_Printer but passes True as the fourth argument
        ' to Print_KList.
        lsCode = GetSetting("AP7", "KP", "OB_Printer", "")
        Select Case lsCode
            Case ""
            Case Else
                If InStr(lsCode, ",", CompareMethod.Text) > 1 Then
                    Dim strArr() As String = Split(lsCode, ",")
                    For liIdx As Integer = 0 To UBound(strArr)
                        lsCode = strArr(liIdx)
                        frmTM88.Print_KList(loOH.OrderPID, loOI.OrderTime, lsCode, True, "", Nothing)
                    Next
                ElseIf InStr(lsCode, "/", CompareMethod.Text) > 1 Then
                    Dim strArr() As String = Split(lsCode, "/")
                    For liIdx As Integer = 0 To UBound(strArr)
                        lsCode = strArr(liIdx)
                        frmTM88.Print_KList(loOH.OrderPID, loOI.OrderTime, lsCode, True, "", Nothing)
                    Next
                Else
                    frmTM88.Print_KList(loOH.OrderPID, loOI.OrderTime, lsCode, True, "", Nothing)
                End If
        End Select
        Dim lsSendTime As Object
        ' When gvPrintPackALL is "Y", an empty send time is passed instead of this batch's
        ' OrderTime.
        If gvPrintPackALL = "Y" Then
            lsSendTime = ""
        Else
            lsSendTime = loOI.OrderTime
        End If
        lsPrinter = GetSetting("AP7", "KP", "PackPrinter", "")
        Select Case lsPrinter
            Case ""
            Case Else
                frmTM88.PrintPack(loOH.OrderPID, lsSendTime, lsPrinter)
                If mvPrintPackCopy = "Y" Then
                    frmTM88.PrintPack(loOH.OrderPID, lsSendTime, lsPrinter)
                End If
        End Select
SkipKPRT:
        lbSaveOK = True
ExitFunction:
        ' Errors raised while cleaning up are ignored, so the handler below is not re-entered.
        On Error Resume Next
        If lbTransOK Then
            goFC.RollbackTrans() '在local err trap後面 才不會轉error
            ' After rollback, rows marked saved get RNo 0 again so a retry writes them again. A
            ' sequence allocated in this call (piSeqNo 0) is cleared from miTblSeq.
            For Each liRow As Integer In lcSavedRows
                fgTmp(liRow, FGTMP_RNo) = 0
            Next
            If gsTableService = "Y" And piSeqNo = 0 Then miTblSeq = 0
        End If
        ' The result is True only if a success point was reached; errors and early failures return
        ' False.
        SaveNewOrder = lbSaveOK
        Exit Function

ErrHand:
        ' The error is logged, then control goes to ExitFunction, which rolls back if the
        ' transaction is still open.
        ErrorProc(gPOSID & "_" & "SaveNewOrder")
        GoTo ExitFunction
        Resume Next
    End Function
End Class
