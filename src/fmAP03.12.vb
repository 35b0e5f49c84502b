' Reads the form's operating settings when called as initParamReg and applies them to form fields,
' globals and control visibility. The settings come from the shared goFC parameter store, from
' bmADODB, from per-machine registry values read with GetSetting, and from one row count on
' TBLINFO. The first step compares the stored business date with gOPDate and ends the process if
' they differ, so nothing else loads on a stale date. Most parameters follow one pattern: if the
' value is missing, a fixed default is used; if it is found, it is upper-cased so later checks
' against "Y" ignore case. Any runtime error is logged and loading continues with the next
' statement.
Imports ADODB
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    Sub initParamReg()
        Dim s As String

        ' Any error jumps to ErrorHandler, which logs it and resumes at the next statement. A bad
        ' value therefore skips only the statement that failed, and the rest of the settings still
        ' load.
        On Error GoTo ErrorHandler
        lblDate.Text = gOPDate

        ' The stored OPDate must be the same calendar date as gOPDate. If they differ, the user
        ' sees a message and End stops the whole process at once, with no further cleanup in this
        ' method. If OPDate is missing, the check is skipped.
        If goFC.GetParamValue("OPDate", s) Then
            If CVDate(s) <> CVDate(gOPDate) Then
                s = _T("營業日已調整, 需重新啟動程式", "")
                frmMsg.ShowMsg(s, "", False)
                End
            End If
        End If

        ' GetParamValue returns False when the parameter is missing and fills the ByRef variable
        ' when it is found. Each block below uses this to choose between a default and the
        ' upper-cased stored value.
        If Not goFC.GetParamValue("InputCardNo", gvInputCardNo) Then
            gvInputCardNo = ""
        Else
            gvInputCardNo = UCase(gvInputCardNo)
        End If
        If Not goFC.GetParamValue("InputCardType", gvInputCardType) Then
            gvInputCardType = ""
        Else
            gvInputCardType = UCase(gvInputCardType)
        End If
        If Not goFC.GetParamValue("UsePayExt", msUsePayExt) Then
            msUsePayExt = "N"
        Else
            msUsePayExt = UCase(msUsePayExt)
        End If
        If Not goFC.GetParamValue("CheckAmtCheck", mvCheckAmtCheck) Then
            mvCheckAmtCheck = "N"
        Else
            mvCheckAmtCheck = UCase(mvCheckAmtCheck)
        End If
        If Not goFC.GetParamValue("PrintOrderNoNeg", msPrintOrderNoNeg) Then
            msPrintOrderNoNeg = "N"
        Else
            msPrintOrderNoNeg = UCase(msPrintOrderNoNeg)
        End If
        If Not goFC.GetParamValue("PrintOrderOpenCode", msPrintOrderOpenCode) Then
            msPrintOrderOpenCode = "N"
        Else
            msPrintOrderOpenCode = UCase(msPrintOrderOpenCode)
        End If
        '2018/06/27
        If Not goFC.GetParamValue("ShowItemJPG", msShowItemJPG) Then
            msShowItemJPG = ""
        Else
            msShowItemJPG = UCase(msShowItemJPG)
        End If

        If Not goFC.GetParamValue("TblHoldPrint", mvTblHoldPrint) Then
            mvTblHoldPrint = ""
        Else
            mvTblHoldPrint = UCase(mvTblHoldPrint)
        End If
        '2019/08/09 limit POS02Mode
        If Not goFC.GetParamValue("POS02Mode", msPOS02Mode) Then
            msPOS02Mode = ""
        Else
            msPOS02Mode = UCase(msPOS02Mode)
        End If
        ' The per-machine registry value can only force POS02 mode on. A local "Y" overrides
        ' whatever the shared parameter says, but any other local value leaves msPOS02Mode as
        ' loaded.
        s = GetSetting("AP7", "WS", "LocalPOS02Mode", "")
        If s = "Y" Then
            msPOS02Mode = "Y"
        End If
        If Not goFC.GetParamValue("JoinItem", mvJoinItem) Then
            mvJoinItem = ""
        Else
            mvJoinItem = UCase(mvJoinItem) + ""
        End If
        If Not goFC.GetParamValue("KPbyArea", mvKPbyArea) Then
            mvKPbyArea = "N"
        Else
            mvKPbyArea = UCase(mvKPbyArea) + ""
        End If
        If Not goFC.GetParamValue("CalcPromo", msCalcPromo) Then
            msCalcPromo = ""
        Else
            msCalcPromo = UCase(msCalcPromo) + ""
        End If

        If Not goFC.GetParamValue("UseChangeItem", s) Then
            s = ""
        Else
            s = UCase(s)
        End If
        ' The button is shown only for a stored value of "y" or "Y", because the value was
        ' upper-cased. A missing value or any other text hides it. The next four blocks toggle
        ' their buttons the same way.
        If s = "Y" Then
            chkChangeItem.Visible = True
        Else
            chkChangeItem.Visible = False
        End If

        If Not goFC.GetParamValue("UseDrawLine", s) Then
            s = ""
        Else
            s = UCase(s)
        End If
        If s = "Y" Then
            cmdLine.Visible = True
        Else
            cmdLine.Visible = False
        End If

        If Not goFC.GetParamValue("UseItemUpDn", s) Then
            s = ""
        Else
            s = UCase(s)
        End If
        If s = "Y" Then
            cmdItemUp.Visible = True
            cmdItemDown.Visible = True
        Else
            cmdItemUp.Visible = False
            cmdItemDown.Visible = False
        End If

        If Not goFC.GetParamValue("UseItemDiscount", s) Then
            s = ""
        Else
            s = UCase(s)
        End If
        If s = "Y" Then
            cmdItemDiscount.Visible = True
        Else
            cmdItemDiscount.Visible = False
        End If

        If Not goFC.GetParamValue("UseMultiDiscount", s) Then
            s = ""
        Else
            s = UCase(s)
        End If
        If s = "Y" Then
            cmdMultiDiscount.Visible = True
        Else
            cmdMultiDiscount.Visible = False
        End If

        If Not goFC.GetParamValue("UseItemDO", s) Then
            s = ""
        Else
            s = UCase(s)
        End If
        If s = "Y" Then
            cmdItemDO.Visible = True
        Else
            cmdItemDO.Visible = False
        End If

        If Not goFC.GetParamValue("InputCustCheck", gvInputCustCheck) Then
            gvInputCustCheck = ""
        Else
            gvInputCustCheck = UCase(gvInputCustCheck)
        End If
        ' This block can only make the customer-total button visible. When the flag is off, the
        ' button keeps the visibility it already had.
        If gvInputCustCheck = "Y" Then
            cmdCustTotal.Visible = True
        End If

        If Not goFC.GetParamValue("CountItem", mvCountItem) Then
            mvCountItem = ""
        Else
            mvCountItem = UCase(mvCountItem)
        End If
        ' Count mode tints the mode label with RGB 255,255,192. It also mirrors the flag into the
        ' local registry as chkCountItem, so each run overwrites that local value with the shared
        ' parameter.
        If mvCountItem = "Y" Then
            lblMode.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
            '檢查本機設定 20061102
            SaveSetting("AP7", "WS", "chkCountItem", "Y")
        Else
            '檢查本機設定 20061102
            SaveSetting("AP7", "WS", "chkCountItem", "")
        End If
        '2010/4/30 def/ lkup 
        mvCashDrawerType = GetSetting("AP7", "WS", "DrawerType", "")
        mvCashDrawerPort = GetSetting("AP7", "WS", "DrawerPort", "")

        ' Either registry value being empty hides the drawer button. When both are set, the button
        ' keeps its existing visibility and is never shown here.
        If mvCashDrawerType = "" Then
            cmdCashDrawer.Visible = False
        End If
        If mvCashDrawerPort = "" Then
            cmdCashDrawer.Visible = False
        End If
        If Not goFC.GetParamValue("CashDrawerOpen", mvCashDrawerOpen) Then
            mvCashDrawerOpen = ""
        Else
            mvCashDrawerOpen = UCase(mvCashDrawerOpen)
        End If


        If Not goFC.GetParamValue("DiscountNDItem", mvDiscountNDItem) Then
            mvDiscountNDItem = ""
        Else
            mvDiscountNDItem = UCase(mvDiscountNDItem)
        End If

        '2010/4/7  def/lkup 是否顯示餐點依品號
        If Not goFC.GetParamValue("DispItemByNo", mvDispItemByNo) Then
            mvDispItemByNo = "N"
        Else
            mvDispItemByNo = UCase(mvDispItemByNo)

        End If

        '2010/4/26 
        If Not goFC.GetParamValue("MenuButtonSpace", s) Then
            ' Spacing defaults to 5 when the parameter is missing. A stored value is converted
            ' with ValFS and used without any range check.
            miMenuButtonSpace = 5
        Else
            miMenuButtonSpace = ValFS(s)
        End If

        If Not goFC.GetParamValue("MenuTypeFontSize", s) Then
            mvMenuTypeFontSize = FGTMP_MenuRemark
        Else
            mvMenuTypeFontSize = ValFS(s)
        End If
        '2011/7/7
        If mvMenuTypeFontSize > FGTMP_Price2Cap Or mvMenuTypeFontSize < 7 Then

            mvMenuTypeFontSize = FGTMP_MenuRemark
        End If

        If Not goFC.GetParamValue("MenuItemFontSize", s) Then
            mvMenuItemFontSize = FGTMP_DelMark
        Else
            mvMenuItemFontSize = ValFS(s)
        End If
        If mvMenuItemFontSize > FGTMP_Price2Cap Or mvMenuItemFontSize < 7 Then

            mvMenuItemFontSize = FGTMP_DelMark
        End If
        If Not goFC.GetParamValue("ItemNoteFontSize", s) Then
            mvItemNoteFontSize = FGTMP_DelMark
        Else
            mvItemNoteFontSize = ValFS(s)
        End If
        If mvItemNoteFontSize > FGTMP_Price2Cap Or mvItemNoteFontSize < 7 Then

            mvItemNoteFontSize = FGTMP_DelMark
        End If
        '2010703 2010101  
        If Not goFC.GetParamValue("POS02LeftFormat", mvPOS02LeftFormat) Then
            mvPOS02LeftFormat = ""
        End If
        '2010402
        If Not goFC.GetParamValue("DispMENUByArea", mvDispMENUByArea) Then
            mvDispMENUByArea = ""
        Else
            mvDispMENUByArea = UCase(mvDispMENUByArea)
        End If
        '2010/5/5 預設桌號
        If Not goFC.GetParamValue("POSDefTblNo", mvDefTblNo) Then
            mvDefTblNo = ""
        End If


        If Not goFC.GetParamValue("DiscountRound", mvDiscountRound) Then
            mvDiscountRound = ""
        Else
            mvDiscountRound = UCase(mvDiscountRound)
        End If
        'VIP折扣
        If Not goFC.GetParamValue("VIPDiscount", s) Then
            miVIPDiscount = 0
        Else
            miVIPDiscount = ValFS(s)
        End If
        ' Only a discount from 1 to 99 is kept. For example, "100" or "0" becomes 0, and so does a
        ' missing parameter.
        If miVIPDiscount > 99 Or miVIPDiscount < 1 Then
            miVIPDiscount = 0
        End If


        '警示金額
        If Not goFC.GetParamValue("CheckAlertAmt", s) Then
            mvCheckAlertAmt = 0
        Else
            mvCheckAlertAmt = ValFS(s)
        End If
        If Not goFC.GetParamValue("CheckAlertAmtA", s) Then
            mvCheckAlertAmtA = 0
        Else
            mvCheckAlertAmtA = ValFS(s)
        End If
        '2013/10/15 
        If Not goFC.GetParamValue("PrintPackCopy", mvPrintPackCopy) Then
            mvPrintPackCopy = "N"
        Else
            mvPrintPackCopy = UCase(mvPrintPackCopy)
        End If
        '2013/09/22
        If Not goFC.GetParamValue("PrintOrderCopy", mvPrintOrderCopy) Then
            mvPrintOrderCopy = "N"
        Else
            mvPrintOrderCopy = UCase(mvPrintOrderCopy)
        End If
        '2014/08/16  清除餐桌前詢問
        If Not goFC.GetParamValue("ConfirmClearTbl", mvConfirmClearTbl) Then
            mvConfirmClearTbl = "N"
        Else
            mvConfirmClearTbl = UCase(mvConfirmClearTbl)
        End If
        '2013/12/05 
        If Not goFC.GetParamValue("PrintCheckCopy", mvPrintCheckCopy) Then
            mvPrintCheckCopy = "N"
        Else
            mvPrintCheckCopy = UCase(mvPrintCheckCopy)
        End If
        '2016/05/20 add
        If Not goFC.GetParamValue("DiscountPassword", mvDiscountPassword) Then
            mvDiscountPassword = ""
        Else
            ' The password is trimmed but not upper-cased, so its case is kept for later
            ' comparison.
            mvDiscountPassword = Trim(mvDiscountPassword)
        End If
        If Not goFC.GetParamValue("PrintOrderIN", mvPrintOrderIN) Then
            mvPrintOrderIN = ""
        Else
            mvPrintOrderIN = UCase(mvPrintOrderIN)
        End If
        If Not goFC.GetParamValue("PrintLabelTakeOut", mvPrintLabelTakeOut) Then
            mvPrintLabelTakeOut = "N"
        Else
            mvPrintLabelTakeOut = UCase(mvPrintLabelTakeOut)
        End If

        If Not goFC.GetParamValue("PrintLabel_K", msPrintLabel_K) Then
            msPrintLabel_K = ""
        Else
            msPrintLabel_K = UCase(msPrintLabel_K)
        End If

        If Not goFC.GetParamValue("PrintLabelDept", msPrintLabelDept) Then
            msPrintLabelDept = "/"
        Else
            ' Both outcomes end with a slash. A missing parameter gives "/", and "a/b" becomes
            ' "A/B/".
            msPrintLabelDept = UCase(msPrintLabelDept) + "/"
        End If
        '2016/06/21 add 
        If Not goFC.GetParamValue("CalcService", msCalcService) Then
            msCalcService = "N"
        Else
            msCalcService = UCase(msCalcService)
        End If
        ' Service charge controls are only ever shown here, never hidden.
        If msCalcService = "Y" Then
            lblService.Visible = True
            cmdService.Visible = True
        End If
        If Not goFC.GetParamValue("ServiceNoAdjust", msServiceNoAdjust) Then
            msServiceNoAdjust = "N"
        Else
            msServiceNoAdjust = UCase(msServiceNoAdjust)
        End If
        If Not goFC.GetParamValue("ServiceRate", mvServiceRate) Then
            ' The rate is kept as text and is not upper-cased. The default is "10%".
            mvServiceRate = "10%"
        End If
        If Not goFC.GetParamValue("DiscountNoService", msDiscountNoService) Then
            msDiscountNoService = "N"
        Else
            msDiscountNoService = UCase(msDiscountNoService)
        End If
        If Not goFC.GetParamValue("PrintCheckOFF", mvPrintCheckOFF) Then
            mvPrintCheckOFF = "N"
        End If
        ' A local "Y" forces bill printing off whatever the shared parameter says. This value is
        ' read later when chkPrintCheck is set up.
        s = GetSetting("AP7", "WS", "LocalPrintCheckOFF", "")
        If s = "Y" Then
            mvPrintCheckOFF = "Y"
        End If
        If Not goFC.GetParamValue("PrintOrderOFF", mvPrintOrderOFF) Then
            mvPrintOrderOFF = "N"
        End If
        If Not goFC.GetParamValue("PrintLabelOFF", mvPrintLabelOFF) Then
            mvPrintLabelOFF = "N"
        End If
        If Not goFC.GetParamValue("TKAPID", mvTKAPID) Then
            mvTKAPID = ""
        Else
            mvTKAPID = UCase(mvTKAPID)
        End If
        '桌台清理
        If Not goFC.GetParamValue("TblHold", mvTblHold) Then
            mvTblHold = ""
        Else
            mvTblHold = UCase(mvTblHold)
        End If
        If Not goFC.GetParamValue("SVCTYPE", gvSVCTYPE) Then
            gvSVCTYPE = ""
        Else
            gvSVCTYPE = UCase(gvSVCTYPE)
        End If
        If Not goFC.GetParamValue("SVC_DIR", SVC_DIR) Then
            SVC_DIR = ""
        Else
            SVC_DIR = UCase(SVC_DIR)
        End If
        ' The stored-value card IDs are checked only when a card type is set. An empty ID is
        ' logged and reported, but loading goes on. When a parameter is missing, the global keeps
        ' its previous value.
        If gvSVCTYPE <> "" Then
            If Not goFC.GetParamValue("SVC_CardAmtID", gvSVC_CardAmtID) Then
            Else
                gvSVC_CardAmtID = Trim(gvSVC_CardAmtID)
            End If
            If gvSVC_CardAmtID = "" Then
                s = "儲值卡SVC_CardAmtID尚未設定"
                WriteLog(s)
                frmMsg.ShowMsg(s, "", False)
            End If
            If Not goFC.GetParamValue("SVC_CouponID", gvSVC_CouponID) Then
            Else
                gvSVC_CouponID = Trim(gvSVC_CouponID)
            End If
            If gvSVC_CouponID = "" Then
                s = "儲值卡gvSVC_CouponID尚未設定"
                WriteLog(s)
                frmMsg.ShowMsg(s, "", False)
            End If
        End If
        '客戶要求現金找零要放大   2019/03/11
        msChangeMsgLF = goFC.Param("ChangeMsgLF", "")
        If msChangeMsgLF = "Y" Then
            lblCheckAmt.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Bold)
            lblCashAmt.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Bold)
        End If
        msInvE_NoList2 = goFC.Param("InvE_NoList2", "")
        ' Only the "P" hold mode relabels the hold button. Other values leave its caption
        ' unchanged.
        Select Case mvTblHold
            Case "P"
                '預點
                cmdHold.Text = _T("預點單", "")
        End Select

        '標籤機
        msLabelPrinter = GetSetting("AP7", "KP", "LabelPrinter", "")
        ' With no label printer configured, the label option and button are hidden and unchecked.
        ' Otherwise they are shown and checked, and the print type defaults to "WINP35".
        Select Case msLabelPrinter
            Case ""
                chkPrintLabel.Visible = False
                chkPrintLabel.Checked = False
                cmdPrintLabel.Visible = False
            Case Else
                chkPrintLabel.Visible = True
                chkPrintLabel.Checked = True
                cmdPrintLabel.Visible = True


                mvLabelPrintType = GetSetting("AP7", "KP", "PrintLabel", "")
                If mvLabelPrintType = "" Then
                    mvLabelPrintType = "WINP35"
                End If
        End Select
        '工作站出單機分站列印
        msOrderPrinter = GetSetting("AP7", "KP", "OrderPrinter", "")
        ' The order-print checkbox appears only when this workstation has an order printer. It
        ' starts checked unless PrintOrderOFF is exactly "Y". That value is not upper-cased, so
        ' "y" does not turn it off.
        If msOrderPrinter = "" Then
            '20060113
            chkPrintOrder.Checked = False
            chkPrintOrder.Visible = False
        Else
            '20060113
            chkPrintOrder.Visible = True
            If mvPrintOrderOFF = "Y" Then
                chkPrintOrder.Checked = False
            Else
                chkPrintOrder.Checked = True
            End If
        End If

        mvPrintOrderByArea = GetSetting("AP7", "KP", "PrintOrderByArea", "")

        msBillPrinter = GetSetting("AP7", "KP", "BillPrinter", "")

        ' The bill-print checkbox starts unchecked when mvPrintCheckOFF is "Y", which may have
        ' been forced by the local setting read above.
        If msBillPrinter = "" Then
            chkPrintCheck.Checked = False
            chkPrintCheck.Visible = False
        Else
            chkPrintCheck.Checked = True
            If mvPrintCheckOFF = "Y" Then
                chkPrintCheck.Checked = False
            Else
                chkPrintCheck.Checked = True
            End If
        End If

        '無檢查帳單權限
        If GetSetting("AP7", "WS", "NoBillCheck", "") = "Y" Then
            cmdCheck.Visible = False
        End If

        If Not goFC.GetParamValue("MinAmtCust", s) Then
            miMinAmtCust = 0
        Else
            ' Negative values are raised to 0. A value of 0 means no minimum charge from this
            ' parameter.
            miMinAmtCust = CInt(ValFS(s))
            If miMinAmtCust < 0 Then
                miMinAmtCust = 0
            End If
        End If

        If Not goFC.GetParamValue("MinAmtCust2", s) Then
            miMinAmtCust2 = 0
        Else
            miMinAmtCust2 = CInt(ValFS(s))
            If miMinAmtCust2 < 0 Then
                miMinAmtCust2 = 0
            End If
        End If

        ' Minimum-charge calculation turns on when MinAmtCust is positive. Otherwise it turns on
        ' when at least one table row has a RoomPrice above 0 and a Remark other than 'X'. For
        ' example, with MinAmtCust 0 and two such rows, LockTbl is 2 and mbCalcMinAmt becomes
        ' True.
        mbCalcMinAmt = False
        If miMinAmtCust > 0 Then
            mbCalcMinAmt = True
        Else
            Dim LockTbl As Integer
            LockTbl = 0
            vSQL = "Select Count(*) as CountTBL From TBLINFO"
            vSQL = vSQL & " WHERE RoomPrice > 0 "
            vSQL = vSQL & "   AND Remark <> 'X' "
            With goFC.Execute(vSQL, 0)
                ' If the query returns no row, LockTbl stays 0 and the flag stays False.
                If Not .EOF Then
                    LockTbl = CInt(ValFS(.item("CountTBL") & ""))
                End If
            End With
            If LockTbl > 0 Then mbCalcMinAmt = True
        End If

        If Not goFC.GetParamValue("MinAmtTimeB", msMinAmtTimeB) Then
            msMinAmtTimeB = ""
        End If
        If Not goFC.GetParamValue("MinAmtCalcService", msMinAmtCalcService) Then
            msMinAmtCalcService = ""
        Else
            msMinAmtCalcService = UCase(msMinAmtCalcService)
        End If
        '取得外帶的價格方式，未提供時預設為1	
        '1:預設=MENU_P1
        '2:會員=MENU_P2 (2010/1/7)
        '3:用款識別(未實做)
        If Not goFC.GetParamValue("TakeOutPriceType", msTakeOutPriceType) Then
            msTakeOutPriceType = "1"
        Else
            ' Only "2" and "3" are kept. Any other value, such as "5", becomes "1". The check is
            ' exact and not upper-cased.
            Select Case msTakeOutPriceType
                Case "2", "3"
                Case Else
                    msTakeOutPriceType = "1"
            End Select
        End If
        '2010/10/04, Add
        If Not goFC.GetParamValue("TakeOutNS", msTakeOutNS) Then
            msTakeOutNS = ""
        Else
            msTakeOutNS = UCase(msTakeOutNS)
        End If

        ' This value is read through bmADODB rather than goFC, with Nothing passed as the third
        ' argument.
        If Not bmADODB.GetParamValue("OCARDTYPE", mvOCARDTYPE, Nothing) Then
            mvOCARDTYPE = ""
        Else
            mvOCARDTYPE = UCase(mvOCARDTYPE)
        End If
        ' On Error Resume Next is set before Exit Sub so the normal exit never falls into
        ' ErrorHandler.
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ' The error is reported with the POS ID and the method name. Resume Next then goes back to
        ' the statement after the one that failed, so loading continues.
        ErrorProc(gPOSID & "_initParamReg")
        Resume Next
    End Sub
End Class
