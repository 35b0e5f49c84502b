' Handles a click on one of the checkout form's pay-item buttons, turning the chosen menu item
' into an OrderItem row in the fgTmp grid. getMenuItem resolves the button text to an item, and
' the item name picks a branch. The branches cover member point deduction, health-coin redemption,
' ticket sale or deduction checked through ProcCTK, voids, point programs, or a general path keyed
' on the first two letters of CtrlFlag. Branches that add their own rows jump to ExitFor, skipping
' the shared AddFgTmp at ExitProc. Both labels then recompute totals, save the order when table
' service is on and refresh the check amount, while cancels and failures jump to ExitSub and skip
' all of that.
Option Strict Off
Option Explicit On
Imports bmTable
Imports bmCTK
Imports bmSrvHour
Imports C1.Win.C1FlexGrid
Imports bmSignPad

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    Private Sub cmdPayItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPayItem.Click
        ' Any runtime error in the handler jumps to SetCheckType_Error, which logs it through
        ' ErrorProc and leaves by ExitSub.
        On Error GoTo SetCheckType_Error

        Dim VvInput As String, VvMsg As String
        Dim VvInp As String

        Dim iBtn As System.Windows.Forms.Button
        ' The sender must be a Button; otherwise iBtn is Nothing, and reading its Text raises an
        ' error that goes to the error handler.
        iBtn = TryCast(sender, System.Windows.Forms.Button)

        Dim Vi As Integer
        Dim VsTmp As String, VsItemName As String, VsItemNo As String
        Dim VcItem As OrderItem : VcItem = New OrderItem
        Dim VsCheckType As String, VsCheckTypeNo As Integer
        Dim VsSelectTMNo As String
        Dim VbPayItemFinished As Boolean = False
        Dim VsGroupItem As String
        Dim VsVipNo, VsVipTKID As String
        Dim ntxnprice As Integer
        Dim VnTKPoint As Integer

        ' The numeric pay-type number is used both by getMenuItem and by the paging call below.
        VsCheckTypeNo = ValFS(msPayTypeNo)
        VsItemName = iBtn.Text

        '==== 下一頁 ====
        If iBtn.Text = _T("下一頁", "") Then
            ' The paging button only redraws the item buttons from the page value in its Tag; no
            ' item is added and no totals are recomputed.
            DispPayItem(msPayTypeNo, iBtn.Tag)
            GoTo ExitSub
        End If

        ' Under one gvCustApp value, the 員工點 item is refused unless CheckLANRAREL_ITEM_PD passes.
        If gvCustApp = "LANRAREL" Then
            '檢查該POS機終端是否為點餐機
            If VsItemName = "員工點" And CheckLANRAREL_ITEM_PD() = False Then GoTo ExitSub
        End If

        VbPayItemFinished = False

        ' getMenuItem fills VcItem from the pay type and button text; a False result means no
        ' matching item, so nothing happens.
        If getMenuItem(VsCheckTypeNo, VsItemName, VcItem) = False Then GoTo ExitSub

        CheckIDE()

        VsItemNo = VcItem.ItemName

        ' Any item name that begins with this 8-character prefix is collapsed to the prefix
        ' itself, so all its variants reach the shared case further down.
        If Mid(VsItemNo, 1, 8) = "OCBS點數抵扣" Then VsItemNo = "OCBS點數抵扣"

        Select Case VsItemNo
            Case "TH點數抵扣"
                ' With no member selected, the member lookup is opened; if the label is still
                ' empty afterwards, the lookup was cancelled and the click ends.
                If lblVipNo.Text = "" Then cmdVipNo.PerformClick()

                If lblVipNo.Text = "" Then GoTo ExitSub

                ' TH_CalcCanDeduct gives the amount that can be deducted; zero or less ends the
                ' click. TKPointDeduct then returns the points used, which become the row amount.
                ntxnprice = TH_CalcCanDeduct(lblVipNo.Text)
                If ntxnprice <= 0 Then GoTo ExitSub

                '99年取消每次10點限制，有用就累點
                If TKPointDeduct(lblVipNo.Text, ntxnprice, VnTKPoint) = False Then GoTo ExitSub
                VcItem.Amt = VnTKPoint
                VcItem.RowData = "LK"
            Case "健康幣沖正"
                DRADAVEX_PointCancel()
                GoTo ExitSub
            Case "健康幣抵扣"
                '抵扣前，先判斷是否有憑證抵扣
                For I As Object = 1 To fgTmp.Rows - 1
                    VsItemName = fgTmp(I, 1)
                    Dim VsConsumeID = fgTmp(I, 3)
                    Dim VsActivityID = fgTmp(I, 4)

                    If VsItemName = "健康幣抵扣" And VsConsumeID <> 0 And VsActivityID <> 0 Then
                        VvInput = "已經有健康幣抵扣, 無法同帳單重複抵扣"
                        frmMsg.ShowMsg(VvInput, "", False)
                        GoTo ExitSub
                    End If
                Next
                If lblVipNo.Text = "" Then
                    VvInput = "請輸入會員資料查詢健康幣"
                    frmMsg.ShowMsg(VvInput, "", False)
                End If
                ' The member lookup opens even when a member is already shown, so the member is
                ' always confirmed before a coin redemption.
                cmdVipNo.PerformClick()

                If lblVipNo.Text = "" Then GoTo ExitSub

                '顯示會員健康幣餘額
                If lblVipNo.Tag <= 0 Then
                    VvInput = "會員資料健康幣不足"
                    frmMsg.ShowMsg(VvInput, "", False)

                    GoTo ExitSub
                End If
                Dim VnDecuYoumax As Integer = 0
                ' calcDRADAVEX_VipDeduct returns this transaction's deduction cap through
                ' VnDecuYoumax.
                calcDRADAVEX_VipDeduct("Y", VnDecuYoumax)
                VvInput = "本次可抵扣上限金額為:" & VnDecuYoumax & vbCrLf & vbCrLf
                VvInput = VvInput & "會員尚有健康幣:" & lblVipNo.Tag
                frmMsg.ShowMsg(VvInput, "", False)
                '輸入折抵金額, 篩選
                If frmNumKey.ShowInput(VvInp, "請輸入抵扣金額", "") = False Then
                    GoTo ExitSub
                End If
                If ValFS(VvInp) <= 0 Then
                    GoTo ExitSub
                End If
                Dim VnTK_AMT2 As Integer = ValFS(VvInp)
                '是否超過上限
                If VnTK_AMT2 > VnDecuYoumax Then
                    VvInput = "超過可抵扣上限, 上限:" & VnDecuYoumax
                    frmMsg.ShowMsg(VvInput, "", False)
                    GoTo ExitSub
                End If
                '超過會員餘額
                If VnTK_AMT2 > ValFS(lblVipNo.Tag) Then
                    VvInput = "健康幣餘額不足, 上限:" & lblVipNo.Tag
                    frmMsg.ShowMsg(VvInput, "", False)
                    GoTo ExitSub
                End If
                VvInput = vbCrLf & " 健康幣抵扣 : " & VnTK_AMT2 & vbCrLf & vbCrLf
                VvInput = VvInput & " 請確認是否繼續?"
                If frmSure.ShowMsg(VvInput, "", True) = False Then GoTo ExitSub

                '先消費
                '帳號 ,activity ID , terminalid , pin , amount
                Dim rtnData As UDT_CTK = Nothing
                Dim rorderno As String
                ' The redemption runs before any row is added, so a failed call adds nothing.
                ' rorderno comes back from the call and is stored with the reply.
                If DRADAVEX_PointRedeem(lblVipNo.Text, "HI-QPoint001", "normal", "point", VnTK_AMT2, "-", rtnData, rorderno) = False Then
                    GoTo ExitSub
                End If
                ' The reply RMSG is comma-separated, and its fourth field goes into ItemNote with
                ' the order number. Price and amount are negated, so 250 becomes a row of -250
                ' that lowers the total.
                Dim aryTxnMsg = Split(rtnData.RMSG, ",")
                VcItem.Price = VnTK_AMT2 * -1
                VcItem.PriceType = "H"
                VcItem.ItemNote = aryTxnMsg(3) & "~" & rorderno
                VcItem.Amt = VnTK_AMT2 * -1
                VcItem.Qty = 1
            Case "墨攻禮券銷售", "墨攻餘額券補登", "墨攻餘額券補登[開]"

                Dim VfrmInp As frmANumKey : VfrmInp = New frmANumKey
                Dim VsDRADAVEX_TK_NO As String = ""
                Dim sipt_tkid, sntt_tkid, sntt_tkno, sserv_type As String, rtn_str_arr() As String
                ' Each pass scans one barcode and rejects it if DRADAVEX_TK_Exists finds it under
                ' flag S. It then queries it with a QUERYTK request of "barcode,0,S" and a 30
                ' timeout, and needs reply code 0000 to continue.
                Do
                    If VcItem.ItemName = "墨攻禮券銷售" Then
                        VvInput = "請輸入禮券條碼"
                    Else
                        VvInput = "請輸入餘額券條碼"
                    End If


                    If VfrmInp.ShowInput2(VsDRADAVEX_TK_NO, VvInput, "") = False Then GoTo ExitFor
                    If VsDRADAVEX_TK_NO = "" Then GoTo ExitFor
                    '判斷是否重複
                    '1.至SVC_TRAN_H09查有無此票號
                    '	重複則以下邏輯則不動作
                    If DRADAVEX_TK_Exists(VsDRADAVEX_TK_NO, "S") = True Then
                        VvInput = "本票券重複入帳"
                        frmMsg.ShowMsg(VvInput, "", False)
                        GoTo ExitFor
                    End If


                    '原抓票號改呼叫CTK
                    Dim rtnData As UDT_CTK = Nothing

                    rtnData.TKAPID = "HIQT"
                    rtnData.TxnType = "QUERYTK"
                    rtnData.CTK_Request = VsDRADAVEX_TK_NO & ",0,S"
                    rtnData.CALL_TIME_OUT = 30
                    If ProcCTK(rtnData, False) = False Then
                        frmMsg.ShowMsg(rtnData.RMSG, "", False)

                        GoTo ExitFor
                    End If
                    If rtnData.CTK_RCode <> "0000" Then
                        frmMsg.ShowMsg(rtnData.RMSG, "", False)
                        GoTo ExitFor
                    End If
                    ' The reply fields are used by position: 0 is the ticket id prefix source, 1
                    ' the price, 2 the ticket number, 3 an item name and 4 a category.
                    rtn_str_arr = Split(rtnData.RMSG, ",")

                    sipt_tkid = rtn_str_arr(0)
                    sntt_tkno = rtn_str_arr(1)
                    sntt_tkid = rtn_str_arr(2)

                    Dim sitemname = rtn_str_arr(3)
                    Dim awcm_cat = rtn_str_arr(4)

                    ' A sale needs fields 3 and 2 to be equal, while a balance-ticket registration
                    ' needs them to differ; a mismatch shows the ticket number and stops.
                    If VcItem.ItemName = "墨攻禮券銷售" Then
                        If sitemname <> sntt_tkid Then
                            VvInput = "票號：" & sntt_tkid & "是餘額券"
                            frmMsg.ShowMsg(VvInput, "", False)
                            GoTo ExitFor
                        End If
                    Else
                        If sitemname = sntt_tkid Then
                            VvInput = "票號：" & sntt_tkid & "非餘額券"
                            frmMsg.ShowMsg(VvInput, "", False)
                            GoTo ExitSub
                        End If
                    End If


                    '啟用：證字號/編號/品名/價格/數量
                    VcItem.ItemType = "IA"
                    ' The first six characters of field 0 choose the row's item name. For the
                    ' third prefix, the cashier picks between two balance-ticket names.
                    sipt_tkid = LeftFS(sipt_tkid, 6)
                    Select Case sipt_tkid
                        Case "Hi-Q健康"
                            sipt_tkid = "Hi-Q健康銷售"
                        Case "Hi-Q厚道"
                            sipt_tkid = "Hi-Q厚道銷售"
                        Case "Hi-Q禮券"
                            VvInput = "是否為 健康餘額券?"

                            If frmSure.ShowMsg(VvInput, "", True) = True Then
                                sipt_tkid = "Hi-Q餘額券健康"
                            Else
                                sipt_tkid = "Hi-Q餘額券厚道"
                            End If
                            ' If the grid already holds a row whose name starts with 振興券 and has
                            ' nonzero columns 3 and 4, the row is typed NS instead of IA.
                            For I As Object = 1 To fgTmp.Rows - 1
                                Dim consumeitemname As String = Mid(fgTmp(I, 1), 1, 3)
                                Dim consumeid = fgTmp(I, 3)
                                Dim consumeitemno = fgTmp(I, 4)

                                If consumeitemname = "振興券" And consumeid <> 0 And consumeitemno <> 0 Then
                                    VcItem.ItemType = "NS"
                                End If
                            Next
                    End Select
                    ' An empty category field gives service type T00N; any value gives T00Y.
                    If awcm_cat = "" Then
                        sserv_type = "T00N"
                    Else
                        sserv_type = "T00Y"
                    End If

                    VcItem.ServType = sserv_type

                    VcItem.ItemName = sipt_tkid

                    VcItem.Price = ValFS(sntt_tkno)
                    VcItem.Amt = ValFS(sntt_tkno)
                    VcItem.Qty = "1"
                    VcItem.ItemNote = sntt_tkid & "/" & sitemname
                    VcItem.RowData = "LK"

                    ' Each scanned ticket is added here as its own row, which is why this branch
                    ' leaves through ExitFor and skips the second add at ExitProc.
                    AddFgTmp(VcItem, 0)
                    fgTmp.Row = fgTmp.Rows - 1


                    ' Only the sale item keeps scanning; the registration items add one ticket and
                    ' stop.
                    If VsItemName <> "墨攻禮券銷售" Then
                        GoTo ExitFor
                    End If
                Loop While getMenuItem(VsCheckTypeNo, VsItemName, VcItem)
                GoTo ExitFor
            Case "墨攻禮券抵扣"
                Dim VfrmInp As frmANumKey : VfrmInp = New frmANumKey
                Dim VsDRADAVEX_TK_NO As String = ""
                Dim DRADAVEX_TK_ID As String
                Dim DRADAVEX_PY_AMT As String
                Dim DRADAVEX_TK_NO As String
                Dim ITEM_NAME As String
                Dim NC_CUPON_NAME As String
                Dim rtn_str As String, rtn_str_arr() As String

                ' Deduction works like the sale loop with flag U. The duplicate check runs twice,
                ' first on the scanned barcode and then on the ticket number returned in field 2.
                Do
                    If VfrmInp.ShowInput2(VsDRADAVEX_TK_NO, "請輸入禮券條碼", "") = False Then GoTo ExitFor

                    If VsDRADAVEX_TK_NO = "" Then GoTo ExitFor
                    '	'判斷是否重複
                    '	'1.至SVC_TRAN_H09查有無此票號
                    '	'	重複則以下邏輯則不動作
                    If DRADAVEX_TK_Exists(VsDRADAVEX_TK_NO, "U") = True Then
                        VvInput = "本票券重複入帳"
                        frmMsg.ShowMsg(VvInput, "", False)
                        GoTo ExitFor
                    End If

                    Dim rtnData As UDT_CTK = Nothing
                    rtnData.TKAPID = "HIQT"
                    rtnData.TxnType = "QUERYTK"
                    rtnData.CTK_Request = VsDRADAVEX_TK_NO & ",0,U"
                    rtnData.CALL_TIME_OUT = 30
                    If ProcCTK(rtnData, False) = False Then
                        frmMsg.ShowMsg(rtnData.RMSG, "", False)

                        GoTo ExitFor
                    End If

                    If rtnData.CTK_RCode <> "0000" Then
                        frmMsg.ShowMsg(rtnData.RMSG, "", False)
                        GoTo ExitFor
                    End If
                    rtn_str_arr = Split(rtnData.RMSG, ",")

                    DRADAVEX_TK_ID = rtn_str_arr(0)
                    DRADAVEX_PY_AMT = rtn_str_arr(1)
                    DRADAVEX_TK_NO = rtn_str_arr(2)

                    ITEM_NAME = rtn_str_arr(3)
                    NC_CUPON_NAME = rtn_str_arr(4)

                    If DRADAVEX_TK_Exists(DRADAVEX_TK_NO, "U") = True Then

                        VvInput = "本票券重複入帳"
                        frmMsg.ShowMsg(VvInput, "", False)
                        GoTo ExitFor
                    End If

                    ' An empty field 4 gives type IA, T00N and the plain names. Any value gives
                    ' type NS, T00Y and the names ending in [開].
                    If NC_CUPON_NAME = "" Then
                        VcItem.ServType = "T00N"

                        VcItem.ItemType = "IA"
                        '帶入TK_ID
                        DRADAVEX_TK_ID = LeftFS(DRADAVEX_TK_ID, 6)
                        Select Case DRADAVEX_TK_ID
                            Case "Hi-Q健康"
                                DRADAVEX_TK_ID = "Hi-Q健康抵扣"
                            Case "Hi-Q厚道"
                                DRADAVEX_TK_ID = "Hi-Q厚道抵扣"
                            Case "Hi-Q禮券"
                                VvInput = "是否為 健康餘額券?"

                                If frmSure.ShowMsg(VvInput, "", True) = True Then
                                    DRADAVEX_TK_ID = "Hi-Q餘額券健康抵扣"
                                Else
                                    DRADAVEX_TK_ID = "Hi-Q餘額券厚道抵扣"
                                End If
                        End Select

                    Else
                        VcItem.ServType = "T00Y"

                        VcItem.ItemType = "NS"
                        '帶入TK_ID
                        DRADAVEX_TK_ID = LeftFS(DRADAVEX_TK_ID, 6)
                        Select Case DRADAVEX_TK_ID
                            Case "Hi-Q健康"
                                DRADAVEX_TK_ID = "Hi-Q健康抵扣[開]"
                            Case "Hi-Q厚道"
                                DRADAVEX_TK_ID = "Hi-Q厚道抵扣[開]"
                            Case "Hi-Q禮券"
                                VvInput = "是否為 健康餘額券?"

                                If frmSure.ShowMsg(VvInput, "", True) = True Then
                                    DRADAVEX_TK_ID = "Hi-Q餘額券健康抵扣[開]"
                                Else
                                    DRADAVEX_TK_ID = "Hi-Q餘額券厚道抵扣[開]"
                                End If
                        End Select

                    End If
                    VcItem.RowData = "LK"
                    VcItem.ItemName = DRADAVEX_TK_ID

                    ' The paid amount from field 1 is negated, so each scanned ticket lowers the
                    ' bill by its value.
                    VcItem.Price = ValFS(DRADAVEX_PY_AMT) * -1
                    VcItem.Amt = ValFS(DRADAVEX_PY_AMT) * -1
                    VcItem.Qty = "1"
                    VcItem.ItemNote = DRADAVEX_TK_NO & "/" & ITEM_NAME

                    AddFgTmp(VcItem, 0)
                    fgTmp.Row = fgTmp.Rows - 1

                Loop While getMenuItem(VsCheckTypeNo, VsItemName, VcItem)
                GoTo ExitFor
            Case "取消墨攻餘額券補登"
                ' The void routines do their own work; ExitFor then only recomputes totals and the
                ' check amount.
                void_HIQTU()
                GoTo ExitFor
            Case "取消墨攻抵扣"
                void_HIQTD()
                GoTo ExitFor
            Case "HIQ票券抵扣"
                VvInput = vbCrLf & "票券抵扣請於點餐畫面使用"
                frmMsg.ShowMsg(VvInput, "", False)
                GoTo ExitSub
            Case "HIQ票券沖正"
                VvInput = vbCrLf & "票券沖正請於點餐畫面使用"
                frmMsg.ShowMsg(VvInput, "", False)

                GoTo ExitSub
            Case "OCBS點數折抵", "OCBS儲值折抵", "OCBS儲值累點", "OCBS點數抵扣"
                ' The item is processed only when mvTKAPID is one of these two values; otherwise
                ' it falls through unchanged to ExitProc and is added as fetched.
                Select Case mvTKAPID
                    Case "OCBS", "OCBS2"
                        If ProcItem_OCBS(VcItem) = False Then GoTo ExitSub
                        VcItem.RowData = "LK"
                End Select
            Case Else
                Dim VnCheckAmt As Decimal
                ' lblCheckAmt.Tag holds the amount still due on this check, which caps the
                ' stored-value payment below.
                VnCheckAmt = lblCheckAmt.Tag
                ' When a stored-value service is configured, these two items take a partial
                ' payment through DoSVCPay. On success the negated amount is added at ExitProc,
                ' bypassing the CtrlFlag handling.
                If gvSVCTYPE <> "" Then
                    Select Case VsItemName
                        Case "儲值抵扣", "點數抵扣"
                            '要針對點數抵扣特別處理
                            If frmNumKey.ShowInput(VvInp, _T("請輸入抵扣金額", ""), "") = False Then GoTo ExitSub
                            If ValFS(VvInp) > VnCheckAmt Then
                                VvInput = _T("抵扣金額不能大於結帳金額", "")
                                frmMsg.ShowMsg(VvInput, "", False)
                                GoTo ExitSub
                            End If
                            Dim VnPayAMT As Decimal
                            VnPayAMT = ValFS(VvInp)
                            '可支付部份付款
                            If DoSVCPay(VsCheckTypeNo, VsItemName, VnPayAMT) Then

                                VcItem.Price = VnPayAMT * -1
                                VcItem.Amt = VnPayAMT * -1
                                '付款成功，全額支付則刷新AP03頁面
                                If VnPayAMT = VnCheckAmt Then
                                    VbPayItemFinished = True
                                    GoTo ExitProc
                                Else
                                    GoTo ExitProc
                                End If
                            Else
                                GoTo ExitSub
                            End If
                    End Select
                End If

                VsSelectTMNo = lblVipNo.Text
                VsGroupItem = ""
                ' VsCheckType joins table name and sequence, such as A1-2, and is passed to the TS
                ' and TU forms.
                VsCheckType = msTblName & "-" & miTblSeq
                ' The first two characters of CtrlFlag, uppercased, choose how quantity and amount
                ' are filled.
                VsTmp = UCase(LeftFS(VcItem.CtrlFlag, 2))

                Select Case VsTmp
                    Case "" '一般
                        ' Unless the price caption is 時價, the cashier enters a quantity and amount
                        ' becomes quantity times price, so 3 × 120 gives 360.
                        If VcItem.PriceCap <> _T("時價", "") Then
                            If frmNumKey.ShowInput(VvInp, _T("請輸入數量", ""), "") = False Then GoTo ExitSub
                            VcItem.Qty = ValFS(VvInp)
                            VcItem.Amt = VcItem.Qty * VcItem.Price
                        End If
                    Case "TS" '餐照點，單點
                        Dim intItemQty As Integer = 0
                        Dim sRTagNo As String = ""
                        Dim sRemk As String = ""
                        ' The form returns quantity, a tag number and a remark. The remark is
                        ' stored as tag-remark, or as the tag alone, and only when a tag number
                        ' came back.
                        If fmTK2.ShowFormTS(VsCheckType, VcItem.ItemName, VcItem.Price, intItemQty, sRTagNo, sRemk) = False Then
                            GoTo ExitSub
                        End If
                        VcItem.Qty = intItemQty
                        VcItem.Amt = VcItem.Price * VcItem.Qty
                        Dim sItemRemk As String = ""
                        If sRTagNo <> "" Then
                            sItemRemk = sRTagNo
                            If sRemk <> "" Then sItemRemk = sItemRemk & "-" & sRemk
                            VcItem.Remark = sItemRemk

                        End If

                    Case "TU"
                        Dim intItemQty As Integer = 0
                        Dim sRTagNo As String = ""
                        Dim sRemk As String = ""
                        If fmTK2.ShowFormTU(VsCheckType, VcItem.ItemName, intItemQty, sRTagNo, sRemk) = False Then
                            GoTo ExitSub
                        End If

                        VcItem.Qty = intItemQty
                        VcItem.Amt = VcItem.Price * VcItem.Qty

                        Dim sItemRemk As String = ""
                        If sRTagNo <> "" Then
                            sItemRemk = sRTagNo
                            If sRemk <> "" Then sItemRemk = sItemRemk & "-" & sRemk
                            VcItem.Remark = sItemRemk
                        End If
                    Case "TK" '同餐組
                        If ProcItem_TK(VcItem) = False Then GoTo ExitSub
                        VcItem.RowData = "LK"
                    Case "QQ"
                        ' A cancelled or non-positive entry keeps the fetched quantity and amount.
                        ' Otherwise the amount is rounded half up, so 2.5 × 35 = 87.5 becomes 88.
                        If frmNumKey.ShowInput(VvInp, "", "") = True Then
                            If Val(VvInp) > 0 Then
                                VcItem.Qty = Val(VvInp)
                                VcItem.Amt = VcItem.Qty * VcItem.Price
                                VcItem.Amt = Int(VcItem.Amt + 0.5)
                            End If
                        End If
                    Case "P+", "P-"
                        '項目為點數，直接入預存
                        If gsBatchKey = "" Then
                            If VIP_PointProc(VcItem) = False Then GoTo ExitSub
                        ElseIf IC_PointProc(VcItem) = False Then
                            GoTo ExitSub
                        End If
                        VcItem.RowData = "LK"
                    Case "DI" '金額折扣項目
                        Dim VnDiscRate As Decimal
                        ' The characters after the two-letter flag give the rate, so DI85 yields
                        ' 85; the rate must be above 0 and at most 99.
                        VnDiscRate = ValFS(Mid(VcItem.CtrlFlag, 3))
                        If VnDiscRate <= 0 Or VnDiscRate > 99 Then
                            VvInput = _T("折扣率設定錯誤", "")
                            frmMsg.ShowMsg(VvInput, "", False)
                            GoTo ExitSub
                        End If

                        Dim VnOrderAmt As Decimal, VsDiscountName As String, VnDiscountAmt, VnServiceAMt As Decimal
                        VnOrderAmt = lblOrderAmt.Tag
                        VsDiscountName = ""
                        VnDiscountAmt = 0
                        VnServiceAMt = lblService.Tag

                        ' CalcDiscount03 computes the discount amount and name from the order
                        ' amount and service charge. They are kept on cmdDiscount.Tag and
                        ' lblDiscount.Tag, and the row carries the negated amount.
                        If fmDiscountType.CalcDiscount03(msAreaNo, msTblName, miTblSeq, VnOrderAmt, VnServiceAMt, VnDiscountAmt, VsDiscountName, fgTmp, 0) = False Then GoTo ExitSub
                        cmdDiscount.Tag = VsDiscountName
                        lblDiscount.Tag = VnDiscountAmt

                        VcItem.Price = VnDiscountAmt * -1
                        VcItem.Amt = VcItem.Price
                    ' TU is already matched by the earlier case, so only CU reaches here and is
                    ' added with no prompt.
                    Case "TU", "CU"
                    Case "TM"
                        VcItem.RowData = "LK"
                    ' Any other flag behaves like an empty flag.
                    Case Else
                        If VcItem.PriceCap <> _T("時價", "") Then
                            If frmNumKey.ShowInput(VvInp, _T("請輸入數量", ""), "") = False Then GoTo ExitSub

                            VcItem.Qty = ValFS(VvInp)
                            VcItem.Amt = VcItem.Qty * VcItem.Price
                        End If
                End Select
        End Select
ExitProc:
        ' For these item types, the new row is made current before fmSetAuto opens with the grid.
        Select Case VcItem.ItemType
            Case "S1", "SN" '時價，需選設定組員
                AddFgTmp(VcItem, 0)
                fgTmp.Row = fgTmp.Rows - 1
                fmSetAuto.ShowForm(VcItem.TypeNo, VcItem.ItemName, VcItem.ItemType, fgTmp)
            Case Else
                AddFgTmp(VcItem, 0)
                fgTmp.Row = fgTmp.Rows - 1
        End Select
ExitFor:
        ' Totals are recomputed whether the row was added at ExitProc or inside a branch that
        ' jumped here directly.
        CalcTotal()

        ' VcItem holds the last item added. An NS or IA type marks a grouped item, which skips
        ' CalcForCheck below.
        Select Case VcItem.ItemType
            Case "NS", "IA"
                VsGroupItem = "Y"
        End Select

        ' With table service on, the order is saved first, and a failed save ends the click before
        ' the check amount is recomputed.
        If gsTableService = "Y" Then
            '新增或更新資料到POS_SALES_D
            If SaveNewOrder(gOPDate, miTblSeq, "", "") = False Then
                VvInput = _T("點單資料錯誤", "")
                frmMsg.ShowMsg(VvInput, "", False)
                GoTo ExitSub
            End If
            If VsGroupItem <> "Y" Then
                CalcForCheck(VsGroupItem)
            End If
        Else
            If VsGroupItem <> "Y" Then
                CalcForCheck("")
            End If
        End If

        CalcCheckAmt()

        ' A fully paid check resets the pay screen. Otherwise the grid scrolls so that the newest
        ' row is visible.
        If VbPayItemFinished Then
            SetPayTypeCheck("")
            SetOrderMode()
        Else
            If fgTmp.RowIsVisible(fgTmp.Rows - 1) = False Then
                fgTmp.TopRow = fgTmp.Rows - 1
            End If
        End If

ExitSub:
        ' Errors are ignored from here on, so leaving the handler cannot raise again.
        On Error Resume Next
        Exit Sub
SetCheckType_Error:
        ' The error is logged under the POS id joined with this handler's name, and the click then
        ' ends through ExitSub.
        ErrorProc(gPOSID & "_cmdPayItem_Click")
        GoTo ExitSub
        Resume Next
    End Sub

End Class
