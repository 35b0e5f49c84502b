' Handles three buttons on the order form: choosing a member (VIP) number for the current sale,
' querying or reloading earlier orders, and editing the table remark or choosing a table. The
' member button branches first on bmBK3.gvCustApp and then on bmBK3.gvCustCheckType and mvTKAPID.
' Depending on the branch, it gets the number from a code list, a keypad, an external service
' through bmCTK.ProcCTK, or a lookup in the Cust table. Each path leaves its result in
' lblVipNo.Text, and some also store points or a discount in lblVipNo.Tag. When gsTableService is
' "Y", the query and table buttons work on the open order named by msTblName and miTblSeq instead
' of using the plain query form and the table picker.
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Card type added to the OCBS2 VIPQUERY request when it is not empty. When it equals "2", the
    ''' third field of the reply is shown as the deductible amount.
    ''' </summary>
    Dim mvOCARDTYPE As Object

    Private Sub cmdVIPNo_Click(sender As System.Object, e As System.EventArgs) Handles cmdVipNo.Click
        ' Every cancel and every error ends at ErrExit, so the form is always re-enabled (the TFM
        ' branch disables it) and focus returns to fgTmp.
        On Error GoTo ErrHand
        Dim lvI As Int32        ' 4 byte
        Dim rsRD As FitsRS
        Dim lsMsg As String, lsVIPNo As String = "", lsCardNo As String = "", lsMobile As String = "", sNo As String = ""
        Dim vMoney As Decimal
        Dim lsDate As String
        Dim arrOutput(), arrOutput1() As String
        Dim oForm As fmHIQVIP
        lsMsg = ""
        Select Case bmBK3.gvCustApp
            Case "IXLATO"
                ' Each list entry is a code, a tab and a description. SelectItem writes the chosen
                ' code into lsVIPNo, so the label holds a two-letter category such as "CM", not a
                ' member number. Cancelling clears the label.
                Dim frm As New frmCombo
                frm.fgCode.AddItem("DP" & vbTab & "異業合作優惠")
                frm.fgCode.AddItem("CM" & vbTab & "老顧客")
                frm.fgCode.AddItem("OG" & vbTab & "OCard金級會員")
                frm.fgCode.AddItem("OP" & vbTab & "OCard鉑金級會員")
                If frm.SelectItem(lsVIPNo, "", "", "") = False Then
                    lblVipNo.Text = ""
                Else
                    lblVipNo.Text = lsVIPNo
                End If
            Case "TAIHU"
                lsMsg = bmBase._T("請輸入會員編號", "")
                If frmNumKey.ShowInput(lsVIPNo, lsMsg, "") = False Then GoTo ErrExit
                ' TKPointQuery returns the member's points in lvI, and those points are kept in
                ' lblVipNo.Tag. If the query fails, the method leaves before the label is touched,
                ' so the previous member stays.
                If bmTKPoint.TKPointQuery(lsVIPNo, lvI, True) = False Then GoTo ErrExit
                lblVipNo.Text = lsVIPNo
                lblVipNo.Tag = lvI


            Case "MILK"
                lsMsg = vbCrLf & bmBase._T("請消費者準備好手機, 掃描手機上的會員條碼", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                lsMsg = bmBase._T("請掃描手機會員條碼", "")
                ' The scanned code is accepted as it is, with no lookup or validation.
                If frmANumKey.ShowInput(lsVIPNo, "") = False Then GoTo ErrExit
                lblVipNo.Text = lsVIPNo



            Case Else
                Dim uCTK As New bmCTK.UDT_CTK
                Dim lsTmp As String
                lsTmp = ""
                Select Case bmBK3.gvCustCheckType

                    Case "DRADAVEX"
                        oForm = New fmHIQVIP
                        ' The dialog is shown only when no member is set yet. An existing label
                        ' value is re-queried instead.
                        If lblVipNo.Text = "" Then
                            oForm.ShowDialog()
                            If oForm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                                GoTo ErrExit
                            Else
                                If oForm.NumberType = "O" Then
                                    lblVipNo.Text = oForm.VIPNo
                                End If
                                lblVipNo.Text = oForm.VIPNo

                            End If
                        Else
                            ' The dialog is skipped here. Its properties are set directly so that
                            ' the query below re-checks the current label value as type "C".
                            oForm.NumberType = "C"
                            oForm.VIPNo = lblVipNo.Text
                        End If

                        ' On success the number returned in lsTmp replaces the label. On failure
                        ' the label is cleared, the operator is told, and the failed number is
                        ' logged.
                        If bmDRADAVEX.DRADAVEX_NVQuery(oForm.VIPNo, lsTmp, oForm.NumberType) Then
                            lblVipNo.Text = lsTmp
                        Else
                            lsMsg = "查詢號碼 : " & oForm.VIPNo & vbCrLf & vbCrLf
                            lsMsg = lsMsg & "查詢失敗" & vbCrLf
                            lsMsg = lsMsg & "請與相關單位聯繫"
                            frmMsg.ShowMsg(lsMsg, "", False)
                            lblVipNo.Text = ""
                            bmBase.WriteLog("查詢失敗" & oForm.VIPNo)
                        End If


                    Case "TFM"

                        lsMsg = bmBase._T("請輸入會員編號", "")
                        If frmNumKey.ShowInput(lsVIPNo, lsMsg, "") = False Then GoTo ErrExit
                        ' The form is disabled during the remote call and re-enabled at ErrExit.
                        ' DoEvents lets the disabled state take effect before the call blocks.
                        Me.Enabled = False
                        bmBase.DoEvents()
                        uCTK.TKAPID = "TF_M"
                        uCTK.TxnType = "CUSTDATA"
                        uCTK.CTK_Request = lsVIPNo

                        ' When the service cannot be reached, the operator may still keep the
                        ' number. It is then stored with a leading "*" so an unchecked number can
                        ' be told apart in the label.
                        If bmCTK.ProcCTK(uCTK, False) = False Then
                            frmSure.ShowMsg(uCTK.ErrorMsg, "", True)
                            lsMsg = "無法連線檢查會員資料, 是否使用此編號?"
                            If frmSure.ShowMsg(lsMsg, "", True) = False Then
                                lblVipNo.Text = ""
                            Else
                                lblVipNo.Text = "*" & lsVIPNo
                            End If
                            '失敗
                        Else
                            lblVipNo.Text = lsVIPNo
                            ' The reply is comma separated: name first, then points. For example,
                            ' "A,120" gives the message "A" plus points 120, and Tag = 120. If
                            ' there is only a name field, the Tag is left as it was.
                            arrOutput = Split(uCTK.RMSG, ",")
                            lsMsg = bmBase._T("會員:", "") & arrOutput(0)
                            If UBound(arrOutput) > 0 Then
                                lblVipNo.Tag = bmBase.ValFS(arrOutput(1))
                                bmBase.WriteLog("lblVipNo.tag:" & lblVipNo.Tag)
                                lsMsg = lsMsg & bmBase._T(", 點數:", "") & lblVipNo.Tag
                            End If
                            frmMsg.ShowMsg(lsMsg, "", False)
                        End If

                    Case Else

                        ' For OCBS the service is asked for USERDATA with an empty request, and
                        ' the reply itself is taken as the member number. If the call fails, the
                        ' mobile number typed by the operator is used as the member number
                        ' instead.
                        If mvTKAPID = "OCBS" Then
                            '會員
                            uCTK.TKAPID = mvTKAPID
                            uCTK.TxnType = "USERDATA"
                            uCTK.CTK_Request = ""
                            If bmCTK.ProcCTK(uCTK, False) = False Then
                                lsMsg = uCTK.ErrorMsg & vbCrLf & bmBase._T("請手動輸入會員手機號碼", "")
                                frmMsg.ShowMsg(lsMsg, "", False)
                                If frmNumKey.ShowInput(lsMobile, "", "") = False Then GoTo ErrExit
                                lsVIPNo = lsMobile
                            Else
                                lsVIPNo = uCTK.RMSG
                            End If
                            lblVipNo.Text = lsVIPNo
                        ElseIf mvTKAPID = "OCBS2" Then
                            lsMsg = bmBase._T("請輸入會員編號", "")
                            If frmNumKey.ShowInput(lsCardNo, lsMsg, "") = False Then GoTo ErrExit
                            lsVIPNo = lsCardNo
                            uCTK.TKAPID = "OCBS"
                            uCTK.TxnType = "VIPQUERY"
                            uCTK.CTK_Request = lsVIPNo
                            ' The request becomes "number,type", for example "12345,2".
                            If mvOCARDTYPE <> "" Then
                                uCTK.CTK_Request = uCTK.CTK_Request & "," & mvOCARDTYPE
                            End If
                            If bmCTK.ProcCTK(uCTK, False) = False Then
                                lsMsg = uCTK.ErrorMsg
                                frmMsg.ShowMsg(lsMsg, "", False)
                            Else
                                ' The reply fields are member name, remaining points and
                                ' deductible amount. The number and the returned name are passed
                                ' to CheckAddCust before the label is set.
                                arrOutput1 = Split(uCTK.RMSG, ",")
                                '會員姓名, 剩餘點數, 折抵金額
                                lsMsg = "會員查詢OK" & vbCrLf
                                lsMsg = lsMsg & "會員姓名 : " & arrOutput1(0) & vbCrLf
                                lsMsg = lsMsg & "剩餘點數 : " & arrOutput1(1) & vbCrLf
                                If mvOCARDTYPE = "2" And UBound(arrOutput1) > 1 Then
                                    lsMsg = lsMsg & "可扣抵金額 : " & arrOutput1(2)
                                End If
                                frmMsg.ShowMsg(lsMsg, "", False)
                                CheckAddCust(lsVIPNo, arrOutput1(0))
                                lblVipNo.Text = lsVIPNo
                            End If
                        Else
                            lsMsg = bmBase._T("請輸入會員編號. (或 %查詢條件% ) ", "")
                            If frmANumKey.ShowInput(sNo, "") = False Then GoTo ErrExit
                            ' Input without "%" is treated as a member number. Empty input clears
                            ' the label and leaves. Input containing "%" is treated as a search
                            ' pattern.
                            If InStr(sNo, "%") < 1 Then
                                lsVIPNo = sNo
                                If lsVIPNo = "" Then
                                    lblVipNo.Text = lsVIPNo
                                    GoTo ErrExit


                                End If
                            End If

                            If InStr(sNo, "%") > 0 Then
                                bmADODB.vSQL = "Select CustNo, CustName, Tel1, Mobile, CustSex, BirthDate, CustSName "
                                bmADODB.vSQL = bmADODB.vSQL & " From Cust"
                                ' The input is wrapped in "%" on both sides and matched against
                                ' name, both phones, mobile and number. For example, "%0912"
                                ' becomes "%%0912%", which matches any field containing "0912".
                                bmADODB.vSQL = bmADODB.vSQL & " Where CustName Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                bmADODB.vSQL = bmADODB.vSQL & "   or Tel1 Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                bmADODB.vSQL = bmADODB.vSQL & "   or Tel2 Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                bmADODB.vSQL = bmADODB.vSQL & "   or Mobile Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                bmADODB.vSQL = bmADODB.vSQL & "   or CustNo Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                bmADODB.vSQL = bmADODB.vSQL & " Order By CustNo "
                                rsRD = FitsDB.goFC.Execute(bmADODB.vSQL, 0)
                                If rsRD.EOF = True Then
                                    lsMsg = bmBase._T("沒有找到符合條件的資料", "") & "(" & sNo & ")"
                                    frmMsg.ShowMsg(lsMsg, "", False)
                                    GoTo ErrExit
                                End If
                                ' PickRST lists the matching rows. PickCode returns the CustNo of
                                ' the chosen row, and cancelling leaves without changing the
                                ' label.
                                If frmSelect.PickRST(rsRD, bmBase._T("編號|會員名稱|電話|手機||生日|", ""), bmBase._T("請選擇會員資料..", ""), False, 0) = False Then GoTo ErrExit
                                lsVIPNo = frmSelect.PickCode
                            Else
                                Select Case bmBK3.gvCustCheckType
                                    ' For check types "A" and "B", CheckAddCust decides. The typed
                                    ' number is kept only when it returns True.
                                    Case "A", "B"
                                        If CheckAddCust(sNo, "") = True Then

                                            lsVIPNo = sNo
                                        Else
                                            GoTo ErrExit
                                        End If
                                    Case Else
                                        ' An exact CustNo match is tried first. If there is none,
                                        ' the same fuzzy search is run, so a partial name or phone
                                        ' typed without "%" still finds the customer.
                                        bmADODB.vSQL = "select * "
                                        bmADODB.vSQL = bmADODB.vSQL & " From CUST "
                                        bmADODB.vSQL = bmADODB.vSQL & " Where CustNo = " & bmBase.QuotStr(sNo, False)
                                        rsRD = FitsDB.goFC.Execute(bmADODB.vSQL, 0)
                                        If rsRD.EOF = False Then
                                            lsVIPNo = sNo
                                        Else
                                            bmADODB.vSQL = "Select CustNo, CustName, Tel1, Mobile, CustSex, BirthDate "
                                            bmADODB.vSQL = bmADODB.vSQL & " From Cust"
                                            bmADODB.vSQL = bmADODB.vSQL & " Where CustName Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                            bmADODB.vSQL = bmADODB.vSQL & "   or Tel1 Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                            bmADODB.vSQL = bmADODB.vSQL & "   or Tel2 Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                            bmADODB.vSQL = bmADODB.vSQL & "   or Mobile Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                            bmADODB.vSQL = bmADODB.vSQL & "   or CustNo Like " & bmBase.QuotStr("%" & sNo & "%", False)
                                            bmADODB.vSQL = bmADODB.vSQL & " Order By CustNo "
                                            rsRD = FitsDB.goFC.Execute(bmADODB.vSQL, 0)
                                            If rsRD.EOF = True Then
                                                lsMsg = bmBase._T("沒有找到符合條件的資料", "") & "(" & sNo & ")"
                                                frmMsg.ShowMsg(lsMsg, "", False)
                                                GoTo ErrExit
                                            End If
                                            If frmSelect.PickRST(rsRD, bmBase._T("編號|會員名稱|電話|手機||生日", ""), bmBase._T("請選擇會員資料..", ""), False, 0) = False Then GoTo ErrExit
                                            lsVIPNo = frmSelect.PickCode
                                        End If
                                End Select
                            End If
                            '進行相關的輸入動作.........................
                            lblVipNo.Text = lsVIPNo
                            ' This runs before the detail lookup below, so the number is saved
                            ' even when that lookup finds no row.
                            If bmBK3.gsTableService = "Y" Then
                                SaveCustNo()
                            End If
                            bmADODB.vSQL = "select * "
                            bmADODB.vSQL = bmADODB.vSQL & " From CUST "
                            bmADODB.vSQL = bmADODB.vSQL & " Where CustNo = " & bmBase.QuotStr(lsVIPNo, False)
                            rsRD = FitsDB.goFC.Execute(bmADODB.vSQL, 0)
                            If rsRD.EOF = True Then
                                lsMsg = bmBase._T("卡號", "") & lsVIPNo & bmBase._T("查不到此客戶資料", "")
                                bmBase.DisplblMsg(lblMsg, lsMsg, 0)
                                GoTo ErrExit
                            End If
                            ' DiscRate becomes the discount in lvI. Values of 200 or more, and
                            ' negative values, are treated as no discount: for example, 250 gives
                            ' 0 and 90 stays 90.
                            lvI = bmBase.ValFS(rsRD!DiscRate & "")
                            If lvI >= 200 Or lvI < 0 Then lvI = 0
                            ' GoodThru is formatted in the configured calendar and compared to
                            ' gOPDate as a string. An earlier date zeroes the discount. The
                            ' comparison orders correctly only when both dates share the same
                            ' fixed-width format.
                            lsDate = bmBase.FormatFS(rsRD!GoodThru & "", bmBase.gCalendar)
                            If lsDate <> "" Then
                                If lsDate < bmBK3.gOPDate Then
                                    lsTmp = bmBase._T("  [已過期!!]", "")
                                    lvI = 0
                                End If
                            End If
                            ' Appending "" turns a database Null into an empty string, so optional
                            ' fields that are Null are left out of the message.
                            vMoney = bmBase.ValFS(rsRD!TotalAmt & "")
                            lsMsg = bmBase._T("會員姓名:", "") & rsRD!CustName
                            If rsRD!BirthDate & "" <> "" Then lsMsg = lsMsg & vbCrLf & bmBase._T("生 日:", "") & rsRD!BirthDate & ""
                            lsMsg = lsMsg & vbCrLf & bmBase._T("電 話:", "") & rsRD!Tel1 & ""
                            If rsRD!Mobile & "" <> "" Then lsMsg = lsMsg & vbCrLf & bmBase._T("手 機:", "") & rsRD!Mobile & ""
                            If rsRD!CustSName & "" <> "" Then lsMsg = lsMsg & vbCrLf & bmBase._T("簡 稱:", "") & rsRD!CustSName & ""
                            If rsRD!GoodThru & "" <> "" Then lsMsg = lsMsg & vbCrLf & bmBase._T("有效期限:", "") & rsRD!GoodThru & ""
                            If rsRD!Dept & "" <> "" Then lsMsg = lsMsg & vbCrLf & bmBase._T("部 門", "") & rsRD!Dept & ""
                            If rsRD!Title & "" <> "" Then lsMsg = lsMsg & vbCrLf & bmBase._T("職 稱:", "") & rsRD!Title & ""
                            If rsRD!BNo & "" <> "" Then
                                lsMsg = lsMsg & vbCrLf & bmBase._T("統 編:", "") & rsRD!BNo & ""
                                ' The customer's tax number fills the invoice field only when it
                                ' is empty. For RPSC the next line always overwrites it, even with
                                ' an empty value.
                                If lblInvBNo.Text = "" Then
                                    lblInvBNo.Text = rsRD!BNo & ""
                                End If
                            End If
                            If bmBK3.gvCustApp = "RPSC" Then lblInvBNo.Text = rsRD!BNo & ""
                            If bmBase.ValFS(rsRD!TPoint & "") <> 0 Then lsMsg = lsMsg & vbCrLf & bmBase._T("累積點數:", "") & rsRD!TPoint & ""

                            If lvI > 0 Then lsMsg = lsMsg & vbCrLf & bmBase._T("折扣率:", "") & CStr(lvI) & ""
                            ' The creating store is shown only when it differs from this store.
                            If rsRD!FmComID & "" <> bmBK3.gStoreID Then lsMsg = lsMsg & vbCrLf & bmBase._T("建檔店別:", "") & rsRD!FmComID & ""
                            If rsRD!CustMark & "" <> "" Then lsMsg = lsMsg & vbCrLf & bmBase._T("特殊註記:", "") & rsRD!CustMark & ""
                            If vMoney > 0 Then lsMsg = lsMsg & vbCrLf & bmBase._T("累計消費:", "") & CStr(vMoney) & ""
                            If rsRD!Remark & "" <> "" Then lsMsg = lsMsg & vbCrLf & bmBase._T("備註", "") & rsRD!Remark & ""
                            If rsRD!Remark1 & "" <> "" Then lsMsg = lsMsg & vbCrLf & bmBase._T("備註", "") & rsRD!Remark1 & ""
                            ' The OCHECK aggregate gives the visit count and total spending for
                            ' this member. An aggregate without GROUP BY returns one row even when
                            ' nothing matches, and a Null sum shows as blank.
                            bmADODB.vSQL = "Select Count(*) as CountCheck, Sum(CheckAmt) as SumCheck "
                            bmADODB.vSQL = bmADODB.vSQL & " From OCHECK "
                            bmADODB.vSQL = bmADODB.vSQL & " Where VIPNo = " & bmBase.QuotStr(lsVIPNo, False)
                            rsRD = FitsDB.goFC.Execute(bmADODB.vSQL, 0)
                            If rsRD.EOF = False Then
                                lsMsg = lsMsg & vbCrLf & bmBase._T("來店次數:", "") & rsRD!CountCheck & ""
                                lsMsg = lsMsg & vbCrLf & bmBase._T("本店消費:", "") & rsRD!SumCheck & ""
                            End If
                            frmMsg.ShowMsg(lsMsg, "", False)
                            ' cmdVipNo.Tag keeps the customer's own rate, which is 0 when expired
                            ' or out of range, before the fallback to miVIPDiscount.
                            cmdVipNo.Tag = lvI
                            If lvI <= 0 Then
                                If miVIPDiscount > 0 Then lvI = miVIPDiscount
                            End If
                            ' A positive rate is applied to the lines first, and then the check
                            ' amount is recalculated from the discounted lines.
                            If lvI > 0 Then
                                CalcAutoDiscount(lvI)
                                CalcCheckAmt()
                            End If
                        End If

                End Select

        End Select
ErrExit:
        ' Resume Next stops a failure during cleanup from re-entering ErrHand and looping.
        On Error Resume Next
        Me.Enabled = True
        fgTmp.Focus()
        Exit Sub
ErrHand:
        ' The error is reported under the POS ID and the handler name, and cleanup still runs.
        bmBase.ErrorProc(bmBK3.gPOSID & "_cmdVIPNo_Click")
        GoTo ErrExit
        Resume Next
    End Sub

    Private Sub cmdQuery_Click(sender As System.Object, e As System.EventArgs) Handles cmdQuery.Click
        On Error GoTo ErrHand
        Dim lsOP_No As String = ""

        Dim lsMessage As String = ""
        ' With table service on, a query happens only for an open table, where miTblSeq > 0.
        If bmBK3.gsTableService = "Y" Then
            If miTblSeq > 0 Then
                Dim lsOrderPID As String
                ' The order key is the table name and sequence joined by "-". For example, table
                ' "A3" with sequence 2 gives "A3-2".
                lsOrderPID = msTblName & "-" & CStr(miTblSeq)
                fmQryOrder.QryOrder(bmBK3.gOPDate, lsOrderPID)
                If fmQryOrder.ITEM_RETURN_FLAG = True Then
                    ' The grid is cut back to its header row and Tag is reset, so DispOrderI
                    ' refills the order from scratch.
                    fgTmp.Tag = 0
                    fgTmp.Rows = 1
                    DispOrderI(lsOrderPID)
                End If
            End If
        Else
            Dim frm As New fmOPQuery
            frm.ShowForm(lsMessage)
            frm = Nothing
            ' "REDOTXN" returned by the query form means the saved temporary transaction is
            ' reloaded into the grid.
            If lsMessage = "REDOTXN" Then
                bmBK3.TxnTmpFileLoad(fgTmp)
                Dim K As Int32
                ' Column 0 of each data row is renumbered from 1 after the reload, and then the
                ' totals are recalculated.
                For K = 1 To fgTmp.Rows - 1
                    fgTmp.Item(K, 0) = K
                Next
                CalcTotal()
            End If
        End If
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHand:
        bmBase.ErrorProc(bmBK3.gPOSID & "_cmdQuery_Click")
        GoTo ErrExit
        Resume Next
    End Sub

    Private Sub cmdTbl_Click(sender As System.Object, e As System.EventArgs) Handles cmdTbl.Click
        On Error GoTo ErrHand
        Dim lsTmp As String
        Dim lsMsg As String
        If bmBK3.gsTableService = "Y" Then
            lsMsg = bmBase._T("輸入本桌次備註資料", "")
            ' The input box is prefilled from lblTitle.Tag. The new remark is stored in both Text
            ' and Tag, so the next edit starts from it.
            If frmANumKey.ShowInput2(lsTmp, lsMsg, lblTitle.Tag) = False Then GoTo ErrExit
            lblTitle.Text = lsTmp
            lblTitle.Tag = lsTmp

            If miTblSeq > 0 Then
                Dim lsOrderPID As String
                lsOrderPID = msTblName & "-" & CStr(miTblSeq)
                ' Only an order whose OPDate is still Null is updated. Exactly one affected row
                ' counts as success; any other count, including 0 when the order is already
                ' closed, shows a warning.
                bmADODB.vSQL = "UPDATE ORDERH SET Remark = " & bmBase.QuotStr(lsTmp, False)
                bmADODB.vSQL = bmADODB.vSQL & " WHERE OrderPID = " & bmBase.QuotStr(lsOrderPID, False)
                bmADODB.vSQL = bmADODB.vSQL & "   AND OPDate IS NULL"
                FitsDB.goFC.Execute(bmADODB.vSQL, bmADODB.vRecAffected)
                If bmADODB.vRecAffected <> 1 Then
                    lsMsg = bmBase._T("無法將備註寫入", "")
                    frmMsg.ShowMsg(lsMsg, "", False)
                End If
            End If
        Else
            ' Without table service, this button opens the table selection instead.
            SelectTable()
        End If
ErrExit:
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub
ErrHand:
        bmBase.ErrorProc(bmBK3.gPOSID & "_cmdTbl_Click")
        GoTo ErrExit
        Resume Next
    End Sub


End Class
