' Reverses a coupon-purchase line on the open order and checks that an order's header total agrees
' with its detail lines. The reversal takes the row selected in fgTmp and rejects rows that cannot
' be reversed. It then finds the purchase record in VCARDLOG, asks the CTK service how many uses
' remain, and calls bmDRADAVEX to cancel the coupon. Only after that does it zero the ORDERI line,
' refresh the grid totals and save the order. CheckAmtCheck compares ORDERH, the summed ORDERI
' amounts and the bill's amount for rows whose OPDate is still NULL.
Imports C1.Win.C1FlexGrid
Imports ADODB

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    Private miState As Integer


    ''' <summary>
    ''' Reports every outcome through message boxes or logs and never sets a return value. An early
    ''' exit leaves the database and grid untouched.
    ''' </summary>
    Function DRADAVEX_CanceCouponSend()
        On Error GoTo ErrorHandle

        Dim lsCouponID As String
        Dim lsCardNo As String
        Dim lsDepID As String
        Dim lsItemNo As String
        Dim scanduponAry() As String
        Dim aryData() As String
        Dim aryItemNote() As String
        Dim i As Integer
        Dim long_RNO As Integer

        Dim lsModule As String

        Dim rs As FITSRS
        Dim lsErrMsg As String

        Dim rUDT_CTK As bmCTK.UDT_CTK

        ' FlexGrid row 0 is the header, so a value below 1 means no data row is selected.
        i = fgTmp.Row

        If i < 1 Then
            lsErrMsg = bmBase._T("請選擇購買票券沖正", "")
            frmMsg.ShowMsg(lsErrMsg, "", False)
            Exit Function
        End If

        ' A row number below 1 marks an item added in this session that has not been saved yet, so
        ' there is no stored line to reverse.
        long_RNO = Convert.ToInt32(bmBase.ValFS(CStr(fgTmp(i, FGTMP_RNo))))

        '新點品項不可選取, 不允許沖正
        If long_RNO < 1 Then
            lsErrMsg = bmBase._T("新點品項無法沖正", "")
            frmMsg.ShowMsg(lsErrMsg, "", False)
            Exit Function
        End If

        ' Column 3 is the quantity; it is zeroed together with column 4 after a successful
        ' reversal.
        If fgTmp(i, 3) <= 0 Then
            lsErrMsg = bmBase._T("品項數量小於1, 無法沖正", "")
            frmMsg.ShowMsg(lsErrMsg, "", False)
            Exit Function
        End If

        ' A line already reversed carries this remark from ORDERI.
        If fgTmp(i, FGTMP_ItemNote) = "操作取消" Then
            lsErrMsg = bmBase._T("已經被沖正過, 無法沖正", "")
            frmMsg.ShowMsg(lsErrMsg, "", False)
            Exit Function
        End If

        ' The item note must look like "itemno~deptid". For example, "A123~D01" gives item A123
        ' and department D01. A note without "~" makes index 1 fail, and control goes to
        ' ErrorHandle.
        Dim tmpItemCode As String = fgTmp(i, FGTMP_ItemNote)
        ' Column 1 holds the coupon type name tested by the Select Case below.
        Dim tmpCouponType As String = fgTmp(i, 1)

        aryItemNote = Split(tmpItemCode, "~")
        lsItemNo = aryItemNote(0)
        lsDepID = aryItemNote(1)

        lsErrMsg = vbCrLf + bmBase._T("選擇的票券將進行自動沖正作業", "") + vbCrLf + vbCrLf
        lsErrMsg = lsErrMsg + bmBase._T("沖正後無法復原, 請再次確認", "")
        ' If the user declines confirmation, the action is only logged and nothing is changed.
        If frmSure.ShowMsg(lsErrMsg, "", True) = False Then
            Call bmADODB.WriteAPLog(App.EXEName, "沖正票券再次確認時取消", tmpItemCode, Nothing)
            Exit Function
        End If

        bmADODB.vSQL = "SELECT * "
        bmADODB.vSQL += "FROM VCARDLOG "
        bmADODB.vSQL += "WHERE CardNo = " & bmBase.QuotStr(lsItemNo, False)
        bmADODB.vSQL += " AND TxnDept = " & bmBase.QuotStr(lsDepID, False)
        bmADODB.vSQL += " AND TxnType = '票券購買'"
        ' Only the first matching purchase record is read, and its Remark supplies the coupon ID.
        rs = FitsDB.goFC.Execute(bmADODB.vSQL, 0)

        If rs.EOF = False Then
            lsCouponID = rs("Remark") & ""
            lsCardNo = rs("Cardno") & ""
            ' A query request (quantity 0, 30-second timeout) that asks the CTK service for the
            ' coupon's current state.
            rUDT_CTK.TKAPID = "DRADAVEX2"
            rUDT_CTK.TxnType = "COUPSGQY"
            rUDT_CTK.TKNo = lsCouponID
            rUDT_CTK.CALL_TIME_OUT = 30
            rUDT_CTK.TKType = "C"
            rUDT_CTK.LINE_CardNo = lsCardNo
            rUDT_CTK.Quantity = 0
            If bmCTK.ProcCTK(rUDT_CTK, False) = False Then
                frmMsg.ShowMsg(rUDT_CTK.ErrorMsg, "", False)
                Exit Function
            End If
            ' The reply is split on commas, then field 3 on "|", and element 2 is the
            ' remaining-use count. For example, "a,b,c,x|y|7" yields "7", which is below 10, so
            ' the coupon counts as used and is refused.
            aryData = Split(rUDT_CTK.RMSG, ",")
            scanduponAry = Split(aryData(3), "|")
            ' Only these two coupon types get the usage check; any other type goes straight to
            ' cancellation.
            Select Case tmpCouponType
                Case "厚道消費抵用券(5000面額)"
                    If scanduponAry(2) < 10 Then '條件為0也可執行沖正 但系統抓到的數值為剩餘次數 註記10
                        lsErrMsg = vbCrLf + bmBase._T("票券號碼 : ", "") + lsCardNo + vbCrLf + vbCrLf
                        lsErrMsg = lsErrMsg + bmBase._T("可抵扣次數 : ", "") + scanduponAry(2) + vbCrLf + vbCrLf
                        lsErrMsg = lsErrMsg + bmBase._T("本票券已經使用過, 無法執行沖正作業", "")
                        frmMsg.ShowMsg(lsErrMsg, "", False)
                        Exit Function
                    End If
                Case "HiQ禮物券(5000面額)"
                    If scanduponAry(2) < 10 Then '條件為0也可執行沖正 但系統抓到的數值為剩餘次數 
                        lsErrMsg = vbCrLf + bmBase._T("票券號碼 : ", "") + lsCardNo + vbCrLf + vbCrLf
                        lsErrMsg = lsErrMsg + bmBase._T("可抵扣次數 : ", "") + scanduponAry(2) + vbCrLf + vbCrLf
                        lsErrMsg = lsErrMsg + bmBase._T("本票券已經使用過, 無法執行沖正作業", "")
                        frmMsg.ShowMsg(lsErrMsg, "", False)
                        Exit Function
                    End If
            End Select
            ' If the external cancel fails, the order line stays as it was and the failure is only
            ' written to the application log.
            If bmDRADAVEX.HIQbm_CouponSendCancel(lsCouponID, lsCardNo, lsDepID) = False Then
                Call bmADODB.WriteAPLog(App.EXEName, "沖正票券發動CTK錯誤", lsCardNo & "\" & lsCouponID, Nothing)
                Exit Function
            End If
        Else
            ' With no purchase record the coupon ID is still empty, so the messages identify the
            ' coupon by its item number alone.
            lsCardNo = lsItemNo
            lsErrMsg = bmBase._T("無對應沖正票券資料, 請與資訊部門聯繫 : ", "") & lsCardNo
            frmMsg.ShowMsg(lsErrMsg, "", False)
            lsErrMsg = bmBase._T("票券沖正作業, ", "") & lsModule & ": Coupon_id:" & lsCardNo & bmBase._T(" : VCardLog 無對應資料", "")
            bmBase.WriteLog(lsErrMsg)
            Call bmADODB.WriteAPLog(App.EXEName, bmBase._T("沖正票券無對應vCardLog", ""), lsCardNo & "\" & lsCouponID, Nothing)
            Exit Function
        End If

        ' Marks the line as cancelled and zeroes its quantity and amount, but only while the order
        ' is open (OPDate NULL).
        bmADODB.vSQL = "UPDATE ORDERI set " & _
                       "Remark = '操作取消'" & _
                       ",Qty=0,Amt=0"

        bmADODB.vSQL = bmADODB.vSQL + " WHERE RNO =" + bmBase.QuotStr(CStr(long_RNO), False)
        bmADODB.vSQL += " AND OPDate is NULL"
        FitsDB.goFC.Execute(bmADODB.vSQL, 0)

        ' Mirrors the database change into the grid and recalculates totals before SaveNewOrder
        ' persists the order.
        fgTmp(i, 3) = 0
        fgTmp(i, 4) = 0
        fgTmp(i, FGTMP_ItemNote) = "取消"
        CalcTotal()

        ' By this point the coupon is already cancelled externally, so a save failure is only
        ' warned about and logged, not undone.
        If SaveNewOrder(bmBK3.gOPDate, miTblSeq, "", "") = False Then
            lsErrMsg = bmBase._T("沖正票券完成, 但是更新點單資料錯誤", "")
            frmMsg.ShowMsg(lsErrMsg, "", False)
            Call bmADODB.WriteAPLog(App.EXEName, "沖正票券完成但是更新清單錯誤", "SaveNewOrder Error", Nothing)
        End If

EXIT_Sub:

        On Error Resume Next

        Exit Function

' Any runtime error is reported under this name, then execution resumes at EXIT_Sub.
ErrorHandle:   bmBase.ErrorProc("DRADAVEX_CancelCouponSend") : Resume EXIT_Sub
        Resume Next

    End Function

    Private Sub cmdTotalDO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTotalDO.Click

    End Sub

    ''' <summary>
    ''' Returns True only when the bill amount equals the trimmed sum of the detail lines. Every
    ''' other path leaves the default False. The order key is table name, "-", then sequence, e.g.
    ''' "A5-2".
    ''' </summary>
    Private Function CheckAmtCheck(ByVal puRec As OCHECK) As Boolean
        On Error GoTo ErrorHandle

        Dim rs As FitsRS
        Dim lsMsg As String
        Dim ldOrderAmt As Decimal
        Dim ldItemAmt As Decimal
        Dim ldSumAmt As Decimal
        Dim lsOrderPID As String = msTblName & "-" & CStr(miTblSeq)

        bmADODB.vSQL = "SELECT OrderAmt FROM ORDERH"
        bmADODB.vSQL = bmADODB.vSQL & " WHERE OrderPID = " & bmBase.QuotStr(lsOrderPID, False)
        bmADODB.vSQL += "   AND OPDate IS NULL "
        rs = FitsDB.goFC.Execute(bmADODB.vSQL, 0)
        ' No open header usually means another workstation moved the table, so the user is sent
        ' back to the table-status screen.
        If rs.EOF Then
            lsMsg = bmBK3.gPOSID & "_查不到本桌次資料: " & lsOrderPID
            bmBase.WriteLog(lsMsg)
            lsMsg += vbCrLf & "  可能被其它工作站換桌了"
            lsMsg += vbCrLf & "  請回到桌況畫面再試一次"
            frmMsg.ShowMsg(lsMsg, "", False)
        Else
            ldOrderAmt = bmBase.ValFS(rs("OrderAmt") & "")
            ' Sums the detail amounts of the same open order so they can be compared with the
            ' header.
            bmADODB.vSQL = " Select Sum(Amt) as OrderAmt From ORDERI "
            bmADODB.vSQL += " Where OPDate is NULL "
            bmADODB.vSQL = bmADODB.vSQL & "   AND OrderPID = " & bmBase.QuotStr(lsOrderPID, False)
            rs = FitsDB.goFC.Execute(bmADODB.vSQL, 0)
            If rs.EOF Then
                lsMsg = bmBK3.gPOSID & "_查不到本桌次點單明細: " & lsOrderPID
                bmBase.WriteLog(lsMsg)
                lsMsg += vbCrLf & "  可能被其它工作站換桌了"
                lsMsg += vbCrLf & "  請回到桌況畫面再試一次"
                frmMsg.ShowMsg(lsMsg, "", False)
            Else
                ldSumAmt = bmBase.ValFS(rs("OrderAmt") & "")
                ' The raw sum goes through TrimAmtFS before comparison, so both sides use the same
                ' amount form.
                ldItemAmt = bmBK3.TrimAmtFS(ldSumAmt)
                ' A bill that disagrees with the details is refused, and the user must settle
                ' again.
                If puRec.OrderAmt <> ldItemAmt Then
                    lsMsg = lsOrderPID & bmBase._T("明細金額:", "") & CStr(ldItemAmt) & ","
                    lsMsg = lsMsg & bmBase._T("帳單金額:", "") & CStr(puRec.OrderAmt) & ","
                    lsMsg += "有差異"
                    bmBase.WriteLog(lsMsg)
                    lsMsg += vbCrLf & "   請重新買單"
                    frmMsg.ShowMsg(lsMsg, "", False)
                Else
                    ' When the bill matches the details but the header does not, the header is
                    ' rewritten. For example, header 980 with details and bill at 1000 becomes
                    ' 1000, and the function returns True.
                    If ldItemAmt <> ldOrderAmt Then
                        bmADODB.vSQL = "Update ORDERH Set OrderAmt = " & CStr(ldItemAmt)
                        bmADODB.vSQL = bmADODB.vSQL & " WHERE OrderPID = " & bmBase.QuotStr(lsOrderPID, False)
                        bmADODB.vSQL += "   AND OPDate IS NULL "
                        FitsDB.goFC.Execute(bmADODB.vSQL, 0)
                        lsMsg = bmBK3.gPOSID & "_自動修正OrderH.OrderAmt:" & lsOrderPID
                        bmBase.WriteLog(lsMsg)
                    End If
                    CheckAmtCheck = True
                End If
            End If
        End If

EXIT_Function:

        On Error Resume Next

        Exit Function

ErrorHandle:   bmBase.ErrorProc("CheckAmtCheck") : Resume EXIT_Function
        Resume Next

    End Function

    ''' <summary>
    ''' Pairs a payment button with the label showing its amount. The button's Tag records whether
    ''' that payment was made.
    ''' </summary>
    Class Payment
        Private _payButton As Button
        Private _payLabel As Label
        Public Sub New(ByRef pButton As Button, ByRef pLabel As Label)
            _payButton = pButton
            _payLabel = pLabel
        End Sub
        Public ReadOnly Property PayDscp As String
            Get
                Return _payButton.Text
            End Get
        End Property
        Public ReadOnly Property PayAmt As Decimal
            Get
                ' The label text is formatted with "#0", so no decimal places remain, and then
                ' parsed back to a number.
                Return bmBase.ValFS(bmBase.FormatFS(_payLabel.Text, "#0"))
            End Get
        End Property
        Public Property Paid As Boolean
            Get
                ' Any Tag other than "Y", including an empty one, reads as unpaid.
                If _payButton.Tag = "Y" Then
                    Return True
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If value = True Then
                    _payButton.Tag = "Y"
                Else
                    _payButton.Tag = ""
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the fields of one order line. RNo is its stored row number and RowData keeps the row
    ''' as a string.
    ''' </summary>
    Structure OrderItem
        Public ListNo As Integer
        Public ItemName As String
        Public PriceCap As String
        Public Qty As Decimal
        Public Amt As Decimal
        Public Price As Decimal
        Public PriceType As String
        Public ItemType As String
        Public TypeNo As Integer
        Public KPType As String
        Public ItemNote As String
        Public DelMark As String
        Public Remark As String
        Public AvailQty As Integer
        Public ItemCode As String
        Public CtrlFlag As String
        Public ServType As String
        Public Price1 As Decimal
        Public Price2 As Decimal
        Public Price3 As Decimal
        Public Price1Cap As String
        Public Price2Cap As String
        Public Price3Cap As String
        Public RNo As Long
        Public RowData As String
    End Structure

End Class
