' Builds the special order lines that this POS ordering form gets from ticket, coupon and point
' operations. Each routine either fills an OrderItem passed by reference for the caller to add, or
' writes rows into the fgTmp grid itself. The routines reach a ticket service through bmCTK, an IC
' card through DoICCard, or the host database through goFC, and share form state such as fgTmp,
' lblVipNo, mvLogRno, msICCardNo and vSQL. Every routine uses the same error pattern: an error
' goes to ErrorProc and then to LEnd, which exits with the result still False unless it was set
' just before.
Option Strict Off
Option Explicit On

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form
	

    ''' <summary>
    ''' Adds a +49 and a -49 row that cancel out, recalculates, then saves the order; returns True
    ''' only when SaveNewOrder succeeds, and the two rows stay in the grid even when the save fails.
    ''' </summary>
    Private Function MILK_writecouponitem(psCouponCode As String, psVipNo As String) As Boolean
        Dim NewItem As OrderItem
        Dim isFly As String
        On Error GoTo ErrMILK_writecouponitem
        MILK_writecouponitem = False

        '1.多寫一個叫 "吐司"的品項 +49
        NewItem.TypeNo = "999"
        NewItem.ItemName = "吐司"
        NewItem.Price = 49
        NewItem.Qty = 1
        NewItem.Amt = NewItem.Price * NewItem.Qty
        ' Coupon code and member number are joined with "~", e.g. coupon C1 and member V9 give
        ' "C1~V9".
        NewItem.ItemNote = psCouponCode & "~" & psVipNo
        ' "LK" is the same row tag that IC_PointProc and VIP_PointProc put on their items.
        NewItem.RowData = "LK"
        NewItem.ItemType = ""
        NewItem.ItemCode = ""
        NewItem.KPType = ""
        AddFgTmp(NewItem, 0)
        ' Keeps the grid selection on the row just added.
        fgTmp.Row = fgTmp.Rows - 1

        '2.寫一個"快一點吐司兌換券" -49
        NewItem.TypeNo = "999"
        NewItem.ItemName = "快一點吐司兌換券"
        NewItem.Price = -49
        NewItem.Qty = 1
        NewItem.Amt = NewItem.Price * NewItem.Qty
        NewItem.ItemNote = psCouponCode & "~" & psVipNo
        NewItem.RowData = "LK"
        NewItem.ItemType = ""
        NewItem.ItemCode = ""
        NewItem.KPType = ""
        AddFgTmp(NewItem, 0)
        fgTmp.Row = fgTmp.Rows - 1

        ' Totals are recalculated before saving so the saved order includes both rows, which net
        ' to zero.
        CalcTotal()

        If Not SaveNewOrder(bmBK3.gOPDate, miTblSeq, "", "") Then
            isFly = _T("沖正票券完成, 但是更新點單資料錯誤", "")
            frmMsg.ShowMsg(isFly, "", False)
            WriteAPLog(App.EXEName, "沖正票券完成但是更新清單錯誤", "SaveNewOrder Error", Nothing)
        Else
            MILK_writecouponitem = True
        End If

LEnd:
        On Error Resume Next
        Exit Function
ErrMILK_writecouponitem:
        ErrorProc("MILK_writecouponitem")
        GoTo LEnd
        Resume Next
    End Function

    Private Function ProcItem_TK(ByRef puItem As OrderItem)
        Dim iRow As Integer, s As String
        Dim sArr() As String
        Dim sMOHTID As String
        Dim adoRs As FitsRS
        Dim colCTK As bmCTK.UDT_CTK
        Dim oCardLog As VCardLog
        Dim sCtrl As String
        Dim sTKNo As String

        On Error GoTo ErrProcItem_TK
        ProcItem_TK = False


        ' The selected grid row is read once here and is the target of any rate discount below.
        iRow = fgTmp.Row

        '可折扣
        sTKNo = ""
        ' Prices of zero or below, and prices of 1 or more, pass through unchanged; only a price
        ' strictly between 0 and 1 is turned into a discount on the selected row.
        Select Case puItem.Price
            Case Is < 0
            Case 0

            Case Is > 0

                If puItem.Price >= 1 Then

                Else
                    ' A row below 1 means no item line is selected, so the ticket is refused.
                    If iRow < 1 Then
                        '先選要折扣的品項..
                        s = _T("請先在左邊品項區選擇要折扣的商品!", "")
                        frmMsg.ShowMsg(s, "", False)
                        GoTo LEnd
                    Else
                        sCtrl = fgTmp.Item(iRow, 1)
                    End If

                    ' A non-empty Remark limits the ticket to rows whose column 1 equals it.
                    If puItem.Remark <> "" Then
                        '有設定優惠限制品項
                        If sCtrl <> puItem.Remark Then
                            s = _T("所選品項不是票券設定的優惠品項!", "")
                            frmMsg.ShowMsg(s, "", False)
                            GoTo LEnd
                        End If
                    End If

                    ' C_ITEMPRICEOFF takes off the selected row's full price; any other fraction
                    ' is a rate, e.g. 0.2 on a column-5 price of 150 gives -30.
                    If puItem.Price = C_ITEMPRICEOFF Then
                        puItem.Price = ValFS(fgTmp.Item(iRow, 5)) * -1

                    Else
                        puItem.Price = ValFS(fgTmp.Item(iRow, 5)) * puItem.Price * -1
                    End If
                    puItem.Amt = puItem.Price

                End If
        End Select

        ' Cancelling the prompt or entering nothing ends with False and no service call.
        If frmANumKey.ShowInput2(sTKNo, _T("請輸入票券號碼", ""), "") = False Then GoTo LEnd

        If sTKNo = "" Then GoTo LEnd

        puItem.ItemNote = "TK:" & sTKNo
        '連線作業
        lblMsg.Text = "票券核銷連線作業中, 請稍候.."
        colCTK = New bmCTK.UDT_CTK
        ' Nothing here assigns TKAPID again, so the provider codes tested below come from the
        ' ProcCTK result.
        colCTK.TKAPID = "    "
        colCTK.TKNo = sTKNo
        colCTK.CTK_Request = colCTK.TKNo & ",1"

        colCTK.TxnType = "REDEEM"
        colCTK.CALL_TIME_OUT = 30

        ' The ticket-query item switches the call to TKINFO; only the redeem path sets the result
        ' to True, so a query ends with False after its message.
        If puItem.ItemName = _T("票券查詢", "") Then
            colCTK.TxnType = "TKINFO"
        End If

        If bmCTK.ProcCTK(colCTK, False) = False Then
            '連線失敗
            lblMsg.Text = ""
            frmMsg.ShowMsg(colCTK.ErrorMsg, "", False)
            GoTo LEnd
        Else
            lblMsg.Text = ""
            If colCTK.TxnType = "TKINFO" Then
                'CardLog不另寫記錄
                s = _T("查詢OK, 本票券可使用, 票號:", "") & colCTK.TKNo
                frmMsg.ShowMsg(s, "", False)
            Else

                ' For MOHT the first comma field of RMSG is a menu item code, and the item takes
                ' that menu row's name, type, price and codes; an unknown code leaves the item as
                ' it was.
                If colCTK.TKAPID = "MOHT" Then
                    'CTK回傳有品項代號, 記錄品項
                    sArr = Split(colCTK.RMSG, ",")
                    sMOHTID = sArr(0)
                    vSQL = "Select itemname , typeno , price1 , kptype , itemtype , itemCode from menuitem "
                    vSQL = vSQL & " where  itemcode = " & QuotStr(sMOHTID, False)
                    adoRs = goFC.Execute(vSQL, 0)
                    If Not adoRs.EOF Then
                        puItem.TypeNo = CInt(adoRs("TypeNo") & "")
                        puItem.ItemName = adoRs("ItemName") & ""
                        puItem.Price = ValFS(adoRs("Price1") & "")
                        puItem.Amt = puItem.Price
                        puItem.KPType = adoRs("KPtype") & ""
                        puItem.ItemType = adoRs("ItemType") & ""
                        puItem.ItemCode = adoRs("ItemCode") & ""
                    End If
                End If

                ' A positive TKPrice overrides any price set above with the negated face value,
                ' e.g. 80 gives -80.
                If colCTK.TKPrice > 0 Then
                    '優惠券逾期, 回傳票面金額
                    s = _T("優惠券逾期,價格改為", "") & colCTK.TKPrice
                    frmMsg.ShowMsg(s, "", False)
                    puItem.Price = (colCTK.TKPrice) * -1
                    puItem.Amt = puItem.Price
                End If

                ' The bare ticket number replaces the "TK:" note written before the call.
                puItem.ItemNote = colCTK.TKNo
                '新增CardLog
                oCardLog = New VCardLog
                oCardLog.TxnType = _T("票券核銷", "")
                oCardLog.Remark = colCTK.TKAPID
                oCardLog.CardNo = colCTK.TKNo
                oCardLog.POSID = bmBK3.gPOSID
                oCardLog.TxnPoint = 1
                oCardLog.RefCheckNo = bmBK3.gPOSID
                oCardLog.TxnDate = bmBK3.gOPDate
                oCardLog.TxnDept = bmBK3.gStoreID
                If colCTK.TKAPID = "MOHT" Then
                    oCardLog.UserID = colCTK.CTK_TxnID
                Else
                    oCardLog.UserID = bmBase.gUserID
                End If
                ' A failed VCardLog insert is only written to the log; the redemption still
                ' succeeds.
                If oCardLog.AddNew(goFC) = False Then
                    s = _T("TK作業, ", "") & bmBK3.gPOSID & _T(" : 寫入VCardLog失敗", "")
                    WriteLog(s)
                End If
                ' Only the first log row is kept: once mvLogRno is non-zero, later redemptions
                ' leave it alone, though IC_PointProc overwrites it.
                If mvLogRno = 0 Then
                    '第一筆Log
                    mvLogRno = oCardLog.RNo
                    s = "VCardLog_RNo:" & oCardLog.RNo
                    WriteLog(s)
                End If

                ' For these providers RMSG fields are read as item code, points used, points left,
                ' member number and customer number; fewer than four fields makes the sArr(3) read
                ' raise an error, which goes to ErrorProc.
                If colCTK.TKAPID = "OCBS" Or colCTK.TKAPID = "TF_M" Then
                    '東森會員積點
                    sArr = Split(colCTK.RMSG, ",")
                    WriteLog(colCTK.RMSG)

                    sMOHTID = sArr(0)
                    vSQL = "Select itemname , typeno , price1 , kptype , itemtype , itemCode from menuitem "
                    vSQL = vSQL & " where itemcode = " & QuotStr(sMOHTID, False)
                    adoRs = goFC.Execute(vSQL, 0)
                    If Not adoRs.EOF Then
                        puItem.TypeNo = CInt(adoRs("TypeNo") & "")
                        puItem.ItemName = adoRs("ItemName") & ""
                        ' The menu price is used only when no face value came back, so the price
                        ' set from TKPrice survives.
                        If colCTK.TKPrice <= 0 Then
                            puItem.Price = ValFS(adoRs("Price1") & "")
                            puItem.Amt = puItem.Price
                        End If
                        puItem.KPType = adoRs("KPtype") & ""
                        puItem.ItemType = adoRs("ItemType") & ""
                        puItem.ItemCode = adoRs("ItemCode") & ""
                    End If
                    lblVipNo.Text = sArr(3)
                    ' The points popup depends on the form field mvTKAPID, not on this reply's
                    ' TKAPID.
                    If LeftFS(mvTKAPID, 4) = "OCBS" Then
                        '東森會員積點
                        s = _T("客戶號碼:", "") & sArr(4)
                        s = s & vbCrLf & _T("交易點數:", "") & sArr(1)
                        s = s & vbCrLf & _T("剩餘點數:", "") & sArr(2)
                        frmMsg.ShowMsg(s, "", False)
                    End If
                End If

                ProcItem_TK = True
            End If

        End If

LEnd:
        On Error Resume Next
        Exit Function
ErrProcItem_TK:
        ErrorProc(bmBK3.gPOSID & "_ProcItem_TK")
        GoTo LEnd
        Resume Next
    End Function

    ''' <summary>
    ''' Turns each dot-separated piece of an item's note into its own qty-1 grid row of type A1 with
    ''' no price, under the same TypeNo and KPType.
    ''' </summary>
    Private Sub ProcAutoNoteItem(ByVal puItem As OrderItem)
        Dim i As Integer
        Dim NewItem As OrderItem
        Dim sArr() As String
        Dim sStr As String

        On Error GoTo ErrProcAutoNoteItem

        NewItem = New OrderItem
        sStr = puItem.ItemNote
        ' E.g. a note "A..B." splits into "A", "", "B", "", and the empty pieces are skipped, so
        ' two rows are added.
        sArr = sStr.Split(".")

        NewItem.TypeNo = puItem.TypeNo
        NewItem.Remark = ""
        NewItem.ItemCode = ""
        NewItem.CtrlFlag = ""
        NewItem.KPType = puItem.KPType
        NewItem.ItemType = "A1"
        NewItem.Price1 = Nothing
        NewItem.Price2 = Nothing
        NewItem.Price3 = Nothing

        NewItem.Price1Cap = ""
        NewItem.Price2Cap = ""
        NewItem.Price3Cap = ""
        NewItem.DelMark = ""
        NewItem.Price = Nothing
        NewItem.PriceCap = ""
        NewItem.PriceType = "1"
        NewItem.Qty = 1

        For i = 0 To UBound(sArr)
            If sArr(i) <> "" Then
                NewItem.ItemName = sArr(i)
                AddFgTmp(NewItem, 0)
            End If
        Next

LEnd:
        On Error Resume Next
        Exit Sub
ErrProcAutoNoteItem:
        ErrorProc(bmBK3.gPOSID & "_ProcAutoNoteItem")
        GoTo LEnd
        Resume Next
    End Sub


    ''' <summary>
    ''' CtrlFlag decides the IC card action: a leading "P+" adds points, anything else deducts, and
    ''' the text from the third character gives the points per unit.
    ''' </summary>
    Private Function IC_PointProc(ByRef puOrderItem As OrderItem) As Boolean
        '將ICCardNo記錄到ItemNote, 未來查詢zcardlog
        On Error GoTo ErrIC_PointProc
        IC_PointProc = False

        Dim Iret As Boolean, svalue As String, rtnRNo As Long, RtnVal As String

        Dim p As Integer, Qty As Integer


        ' E.g. CtrlFlag "P+5" gives 5 points per unit; a missing or non-positive value stops here.
        p = ValFS(Mid(puOrderItem.CtrlFlag, 3))
        '計算Qty
        If p <= 0 Then
            svalue = _T("未設定作業點數", "")
            frmMsg.ShowMsg(svalue, "", False)
            GoTo LEnd
        End If
        ' Remark "FQ" fixes the quantity at 1 with no prompt.
        If puOrderItem.Remark = "FQ" Then
            Qty = 1
        Else
            If frmNumKey.ShowInput(RtnVal, _T("請輸入數量", ""), "") = False Then
                GoTo LEnd
            Else
                Qty = ValFS(RtnVal)
            End If
            If Qty <= 0 Then GoTo LEnd
        End If

        ' Points scale with quantity, e.g. 5 per unit times qty 3 sends 15 to the card.
        p = p * Val(Qty)

        If LeftFS(puOrderItem.CtrlFlag, 2) = "P+" Then
            Iret = DoICCard("AddPoint", msTblName, 0, p, svalue, rtnRNo, 0)
            If Iret = False Then
                svalue = _T("IC卡作業失敗", "")
                frmMsg.ShowMsg(svalue, "", False)
                GoTo LEnd
            End If
        Else
            Iret = DoICCard("DPoint", msTblName, 0, p, svalue, rtnRNo, 0)
            If Iret = False Then
                svalue = _T("IC卡作業失敗", "")
                frmMsg.ShowMsg(svalue, "", False)
                GoTo LEnd
            End If
        End If

        '記錄
        msICCardNo = svalue
        ' svalue now holds what DoICCard returned, which is kept as the card number in both the
        ' form and the item note; mvLogRno is replaced by this card log row.
        mvLogRno = rtnRNo
        puOrderItem.ItemNote = svalue
        puOrderItem.Qty = Qty
        puOrderItem.Amt = Qty * puOrderItem.Price
        puOrderItem.RowData = "LK"

        IC_PointProc = True
LEnd:
        On Error Resume Next
        Exit Function
ErrIC_PointProc:
        ErrorProc(bmBK3.gPOSID & "_IC_PointProc")
        GoTo LEnd
        Resume Next
    End Function

    ''' <summary>
    ''' Adds or deducts member points on the host: it reads the Cust balance, confirms with the
    ''' user, inserts a VIPPointI record and then writes the new balance back to Cust.
    ''' </summary>
    Private Function VIP_PointProc(ByRef puOrderItem As OrderItem) As Boolean
        'Table= VIPPointI
        On Error GoTo ErrVIP_PointProc

        Dim oVPointI As VIPPointI
        Dim svalue As String, sVipNo As String
        Dim p As Integer, rsCust As FitsRS, VPoint As Integer, Qty As Integer
        Dim tVPoint As Integer, Title As String


        VIP_PointProc = False


        p = ValFS(Mid(puOrderItem.CtrlFlag, 3))

        If p <= 0 Then
            svalue = _T("未設定作業點數", "")
            frmMsg.ShowMsg(svalue, "", False)
            GoTo LEnd
        End If
        If puOrderItem.Remark = "FQ" Then
            Qty = 1
        Else
            If frmNumKey.ShowInput(svalue, _T("請輸入數量", ""), "") = False Then
                GoTo LEnd
            Else
                Qty = ValFS(svalue)
            End If
            If Qty <= 0 Then GoTo LEnd
        End If

        p = p * Val(Qty)

        ' The member already shown on the form is reused; otherwise the user is prompted.
        sVipNo = lblVipNo.Text
        If sVipNo = "" Then
            If frmANumKey.ShowInput2(sVipNo, _T("請輸入會員編號", ""), "") = False Then
                GoTo LEnd
            End If
        End If

        vSQL = "Select TPoint , custname from Cust "
        vSQL = vSQL & " Where CustNo = " & QuotStr(sVipNo, False)
        rsCust = goFC.Execute(vSQL, 0)

        If rsCust.EOF Then
            svalue = _T("客戶檔內無此客戶編號:" & sVipNo, "")
            frmMsg.ShowMsg(svalue, "", False)
            GoTo LEnd
        End If

        '顯示會員資料
        VPoint = CInt(ValFS(rsCust("TPoint") & ""))
        svalue = _T("會員編號: ", "") & sVipNo & " " & rsCust("CustName")
        svalue = svalue & vbCrLf & _T("現有點數:", "") & rsCust("TPoint")
        If LeftFS(puOrderItem.CtrlFlag, 2) = "P+" Then
            '點數新增
            Title = _T("點數新增", "")
            svalue = svalue & vbCrLf & _T("確定要新增", "") & p & _T("點?", "")
            tVPoint = VPoint + p
        Else
            '點數折抵
            Title = _T("點數抵扣", "")
            ' A deduction larger than the balance is refused, e.g. 40 points against a balance of
            ' 30.
            If p > VPoint Then
                svalue = svalue & vbCrLf & "點數不足, 無法抵扣" & p & _T("點", "")
                frmMsg.ShowMsg(svalue, "", False)
                GoTo LEnd
            End If
            svalue = svalue & vbCrLf & _T("確定要抵扣", "") & p & _T("點?", "")
            tVPoint = VPoint - p
            ' p is negated so VIPPointI records a signed change, e.g. balance 100, 20 per unit,
            ' qty 2 gives -40 and a new balance of 60.
            p = p * -1
        End If
        svalue = svalue & vbCrLf & _T("作業後點數餘額:", "") & CStr(tVPoint)
        If Not frmSure.ShowMsg(svalue, "", True) Then
            GoTo LEnd
        End If

        '寫入 主機VIPPointI()
        oVPointI = New VIPPointI
        oVPointI.VIPNo = sVipNo
        oVPointI.ItemType = Title
        oVPointI.Remark = bmBK3.gStoreID
        oVPointI.TransDate = bmBK3.gOPDate
        oVPointI.VIPName = rsCust("CustName") & ""
        oVPointI.Point = p
        ' A failed VIPPointI insert is only logged; the Cust update below still runs.
        If oVPointI.AddNew(goFC) = False Then
            svalue = _T("會員號碼:", "") & oVPointI.VIPNo & "-" & _T("異動點數:", "") & oVPointI.Point
            WriteLog(Title & ": VIPPointI新增失敗" & svalue)
            WriteAPLog(App.EXEName, Title, "VIPPointI新增失敗" & svalue, Nothing)
        End If

        '回寫主機Cust.Tpoint
        '== 更新客戶資料, 含點數
        vSQL = "Update Cust Set TPoint = " & CStr(tVPoint)
        vSQL = vSQL & " , PointValidDate = " & goFC.QuotDate(bmBK3.gOPDate)
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " Where CustNo = " & QuotStr(sVipNo, False)
        ' TPoint is set to the balance computed from the earlier read rather than adjusted in SQL,
        ' and PointValidDate takes the business date.
        goFC.Execute(vSQL, 0)

        '記錄
        puOrderItem.ItemNote = sVipNo
        ' The member number stays on the form for the next ticket or point item.
        lblVipNo.Text = sVipNo
        puOrderItem.Qty = Qty
        puOrderItem.Amt = Qty * puOrderItem.Price
        puOrderItem.RowData = "LK"

        VIP_PointProc = True
        GoTo LEnd


LEnd:
        On Error Resume Next
        Exit Function
ErrVIP_PointProc:
        ErrorProc(bmBK3.gPOSID & "_VIP_PointProc")
        GoTo LEnd
        Resume Next
    End Function

End Class
