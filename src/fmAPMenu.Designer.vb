Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command

Partial Class fmAPMenu
    Inherits System.Windows.Forms.Form

    '注意: 以下為 Windows 表單設計工具所需的程序
    '可以使用 Windows 表單設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblUserID = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pag0 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdBKSendBHQ = New System.Windows.Forms.Button()
        Me.pnlVIP = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdVIP203 = New System.Windows.Forms.Button()
        Me.cmdVIP202 = New System.Windows.Forms.Button()
        Me.cmdVIP201 = New System.Windows.Forms.Button()
        Me.cmdVIP101 = New System.Windows.Forms.Button()
        Me.pnlPunchCard = New System.Windows.Forms.Panel()
        Me.cmdBKPunch = New System.Windows.Forms.Button()
        Me.lblSetting = New System.Windows.Forms.Label()
        Me.cmdBK0216 = New System.Windows.Forms.Button()
        Me.cmdID0103 = New System.Windows.Forms.Button()
        Me.pnlSys = New System.Windows.Forms.Panel()
        Me.lblSys = New System.Windows.Forms.Label()
        Me.cmdBK0002 = New System.Windows.Forms.Button()
        Me.cmdBK0012 = New System.Windows.Forms.Button()
        Me.cmdBKSQLbackup = New System.Windows.Forms.Button()
        Me.cmdBK0011 = New System.Windows.Forms.Button()
        Me.cmdID0104 = New System.Windows.Forms.Button()
        Me.cmdPOS = New System.Windows.Forms.Button()
        Me.pnl03 = New System.Windows.Forms.Panel()
        Me.lbl03 = New System.Windows.Forms.Label()
        Me.cmdBK0309 = New System.Windows.Forms.Button()
        Me.cmdBK0306 = New System.Windows.Forms.Button()
        Me.cmdBK0303 = New System.Windows.Forms.Button()
        Me.cmdBK0302 = New System.Windows.Forms.Button()
        Me.cmdBK0301 = New System.Windows.Forms.Button()
        Me.cmdBK0213 = New System.Windows.Forms.Button()
        Me.pnlPO = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdBHQ0616 = New System.Windows.Forms.Button()
        Me.cmdBHQ0615 = New System.Windows.Forms.Button()
        Me.cmdBHQ0611 = New System.Windows.Forms.Button()
        Me.cmdBHQ0601 = New System.Windows.Forms.Button()
        Me.pnlProd = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdBK0403 = New System.Windows.Forms.Button()
        Me.cmdBKPO = New System.Windows.Forms.Button()
        Me.cmdBK0401 = New System.Windows.Forms.Button()
        Me.pnlMAT = New System.Windows.Forms.Panel()
        Me.cmdBK0308 = New System.Windows.Forms.Button()
        Me.lbl08 = New System.Windows.Forms.Label()
        Me.cmdBK0111 = New System.Windows.Forms.Button()
        Me.cmdBK0110 = New System.Windows.Forms.Button()
        Me.cmdBK0217 = New System.Windows.Forms.Button()
        Me.cmdBK0215 = New System.Windows.Forms.Button()
        Me.pnl02 = New System.Windows.Forms.Panel()
        Me.cmdBK0208 = New System.Windows.Forms.Button()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.cmdBK0220 = New System.Windows.Forms.Button()
        Me.cmdBK0209 = New System.Windows.Forms.Button()
        Me.cmdBK0201 = New System.Windows.Forms.Button()
        Me.pnl01 = New System.Windows.Forms.Panel()
        Me.lblCmd01 = New System.Windows.Forms.Label()
        Me.cmdBK0105 = New System.Windows.Forms.Button()
        Me.cmdBK0104 = New System.Windows.Forms.Button()
        Me.cmdBK0103 = New System.Windows.Forms.Button()
        Me.cmdBK0102 = New System.Windows.Forms.Button()
        Me.cmdBK0101 = New System.Windows.Forms.Button()
        Me.fgProc = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdToGoPrinter = New System.Windows.Forms.Button()
        Me.txtDefUserID = New System.Windows.Forms.TextBox()
        Me.cmdDefUserID = New System.Windows.Forms.Button()
        Me.chkPrintPackESC = New System.Windows.Forms.CheckBox()
        Me.tabPag1 = New C1.Win.C1Command.C1DockingTab()
        Me.pag11 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkNoServType = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderByArea = New System.Windows.Forms.CheckBox()
        Me.chkLocalPrintCheckOFF = New System.Windows.Forms.CheckBox()
        Me.chkLocalPOS02Mode = New System.Windows.Forms.CheckBox()
        Me.chkNoBillCheck = New System.Windows.Forms.CheckBox()
        Me.chkPrintPack58mm = New System.Windows.Forms.CheckBox()
        Me.txtDispTBLArea = New System.Windows.Forms.TextBox()
        Me.cmdDispTBLArea = New System.Windows.Forms.Button()
        Me.txtEscP_SpaceC = New System.Windows.Forms.TextBox()
        Me.cmdEscP_SpaceC = New System.Windows.Forms.Button()
        Me.txtEscP_SpaceL = New System.Windows.Forms.TextBox()
        Me.cmdEscP_SpaceL = New System.Windows.Forms.Button()
        Me.chkPrintOrder58mm = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheck58mm = New System.Windows.Forms.CheckBox()
        Me.chkNoBell = New System.Windows.Forms.CheckBox()
        Me.chkEscP_DH = New System.Windows.Forms.CheckBox()
        Me.pag12 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdUCardPay = New System.Windows.Forms.Button()
        Me.cmdEDCType = New System.Windows.Forms.Button()
        Me.txtEDCtype = New System.Windows.Forms.TextBox()
        Me.pnlEDC = New System.Windows.Forms.Panel()
        Me.txtDirectType = New System.Windows.Forms.TextBox()
        Me.cmdDirectType = New System.Windows.Forms.Button()
        Me.txtEDCAmountLen = New System.Windows.Forms.TextBox()
        Me.cmdEDCAmountLen = New System.Windows.Forms.Button()
        Me.txtEDCAmountPos = New System.Windows.Forms.TextBox()
        Me.cmdEDCAmountPos = New System.Windows.Forms.Button()
        Me.txtEDCTransType = New System.Windows.Forms.TextBox()
        Me.cmdEDCTransType = New System.Windows.Forms.Button()
        Me.txtRespCodeLen = New System.Windows.Forms.TextBox()
        Me.cmdRespCodeLen = New System.Windows.Forms.Button()
        Me.txtApprCodeLen = New System.Windows.Forms.TextBox()
        Me.cmdApprCodeLen = New System.Windows.Forms.Button()
        Me.txtRespCodePos = New System.Windows.Forms.TextBox()
        Me.cmdRespCodePos = New System.Windows.Forms.Button()
        Me.txtApprCodePos = New System.Windows.Forms.TextBox()
        Me.cmdApprCodePos = New System.Windows.Forms.Button()
        Me.txtEDCMsgLen = New System.Windows.Forms.TextBox()
        Me.cmdEDCMsgLen = New System.Windows.Forms.Button()
        Me.txtEDCHostID = New System.Windows.Forms.TextBox()
        Me.cmdEDCHostID = New System.Windows.Forms.Button()
        Me.txtEDCBaudRate = New System.Windows.Forms.TextBox()
        Me.cmdEDCBaudRate = New System.Windows.Forms.Button()
        Me.cmdEDCPort = New System.Windows.Forms.Button()
        Me.txtEDCPort = New System.Windows.Forms.TextBox()
        Me.txtEDCPortSetting = New System.Windows.Forms.TextBox()
        Me.cmdEDCPortSetting = New System.Windows.Forms.Button()
        Me.pag13 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdUpdDB = New System.Windows.Forms.Button()
        Me.cmdUpdateBKService = New System.Windows.Forms.Button()
        Me.cmdSaveReg = New System.Windows.Forms.Button()
        Me.cmdLoadReg = New System.Windows.Forms.Button()
        Me.cmdTestU220 = New System.Windows.Forms.Button()
        Me.cmdUpdateAPProg = New System.Windows.Forms.Button()
        Me.cmdTestAllPrinters = New System.Windows.Forms.Button()
        Me.cmdUpd_EXE = New System.Windows.Forms.Button()
        Me.cmdUpdateProg = New System.Windows.Forms.Button()
        Me.cmdD8Test = New System.Windows.Forms.Button()
        Me.chkPrintOBESC = New System.Windows.Forms.CheckBox()
        Me.chkPrintOKESC = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderESC = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckESC = New System.Windows.Forms.CheckBox()
        Me.cmdTestLabelPrinter = New System.Windows.Forms.Button()
        Me.cmdTestCD = New System.Windows.Forms.Button()
        Me.cmdTestCashDrawer = New System.Windows.Forms.Button()
        Me.cmdTestTM88 = New System.Windows.Forms.Button()
        Me.txtBillPrinter = New System.Windows.Forms.TextBox()
        Me.chkStartPOS = New System.Windows.Forms.CheckBox()
        Me.cmdBillPrinter = New System.Windows.Forms.Button()
        Me.txtWeightPort = New System.Windows.Forms.TextBox()
        Me.cmdWeightPort = New System.Windows.Forms.Button()
        Me.txtWeightType = New System.Windows.Forms.TextBox()
        Me.cmdWeightType = New System.Windows.Forms.Button()
        Me.txtOB_Printer = New System.Windows.Forms.TextBox()
        Me.cmdOB_Printer = New System.Windows.Forms.Button()
        Me.txtToGoPrinter = New System.Windows.Forms.TextBox()
        Me.txtLabelPrinter = New System.Windows.Forms.TextBox()
        Me.cmdLabelPrinter = New System.Windows.Forms.Button()
        Me.txtPrintLabel = New System.Windows.Forms.TextBox()
        Me.cmdPrintLabel = New System.Windows.Forms.Button()
        Me.txtDrawerPort = New System.Windows.Forms.TextBox()
        Me.cmdDrawerPort = New System.Windows.Forms.Button()
        Me.txtDrawerType = New System.Windows.Forms.TextBox()
        Me.cmdDrawerType = New System.Windows.Forms.Button()
        Me.txtCDPort = New System.Windows.Forms.TextBox()
        Me.cmdCDPort = New System.Windows.Forms.Button()
        Me.txtCDType = New System.Windows.Forms.TextBox()
        Me.cmdCDType = New System.Windows.Forms.Button()
        Me.txtOK_Printer = New System.Windows.Forms.TextBox()
        Me.cmdOK_Printer = New System.Windows.Forms.Button()
        Me.txtPackPrinter = New System.Windows.Forms.TextBox()
        Me.cmdPackPrinter = New System.Windows.Forms.Button()
        Me.txtPrintPack = New System.Windows.Forms.TextBox()
        Me.txtOrderPrinter = New System.Windows.Forms.TextBox()
        Me.cmdOrderPrinter = New System.Windows.Forms.Button()
        Me.txtPrintOrder = New System.Windows.Forms.TextBox()
        Me.txtPOSID = New System.Windows.Forms.TextBox()
        Me.cmdPOSID = New System.Windows.Forms.Button()
        Me.txtCPrinter = New System.Windows.Forms.TextBox()
        Me.cmdCPrinter = New System.Windows.Forms.Button()
        Me.txtPrintCheck = New System.Windows.Forms.TextBox()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkNoPreviewSR = New System.Windows.Forms.CheckBox()
        Me.chkNoPreviewDR = New System.Windows.Forms.CheckBox()
        Me.txtCheckAlertAmt = New System.Windows.Forms.TextBox()
        Me.cmdCheckAlertAmt = New System.Windows.Forms.Button()
        Me.txtTblHold = New System.Windows.Forms.TextBox()
        Me.cmdPOHead = New System.Windows.Forms.Button()
        Me.txtPOHead = New System.Windows.Forms.TextBox()
        Me.cmdTblHold = New System.Windows.Forms.Button()
        Me.txtLastDayUpdate = New System.Windows.Forms.TextBox()
        Me.cmdLastDayUpdate = New System.Windows.Forms.Button()
        Me.txtAP7EMail = New System.Windows.Forms.TextBox()
        Me.cmdAP7EMail = New System.Windows.Forms.Button()
        Me.chkUseSplitCheck = New System.Windows.Forms.CheckBox()
        Me.txtAP7CID = New System.Windows.Forms.TextBox()
        Me.cmdAP7CID = New System.Windows.Forms.Button()
        Me.chkUseJoinCheck = New System.Windows.Forms.CheckBox()
        Me.chkDiscountNDItem = New System.Windows.Forms.CheckBox()
        Me.chkUseMultiDiscount = New System.Windows.Forms.CheckBox()
        Me.chkUseItemDO = New System.Windows.Forms.CheckBox()
        Me.chkUseItemDiscount = New System.Windows.Forms.CheckBox()
        Me.txtMCDateE = New System.Windows.Forms.TextBox()
        Me.chkTakeOutND = New System.Windows.Forms.CheckBox()
        Me.cmdAuthAP7 = New System.Windows.Forms.Button()
        Me.chkTakeOutNS = New System.Windows.Forms.CheckBox()
        Me.chkDiscountNoService = New System.Windows.Forms.CheckBox()
        Me.txtVIPDiscount = New System.Windows.Forms.TextBox()
        Me.chkCalcService = New System.Windows.Forms.CheckBox()
        Me.cmdVIPDiscount = New System.Windows.Forms.Button()
        Me.txtMinAmtCalcService = New System.Windows.Forms.TextBox()
        Me.cmdMinAmtCalcService = New System.Windows.Forms.Button()
        Me.txtMinAmtCust2 = New System.Windows.Forms.TextBox()
        Me.cmdMinAmtCust2 = New System.Windows.Forms.Button()
        Me.txtMinAmtCust = New System.Windows.Forms.TextBox()
        Me.cmdMinAmtCust = New System.Windows.Forms.Button()
        Me.txtClearOrderDOM = New System.Windows.Forms.TextBox()
        Me.cmdClearOrderDOM = New System.Windows.Forms.Button()
        Me.chkReadCardOnly = New System.Windows.Forms.CheckBox()
        Me.chkInputCustCheck = New System.Windows.Forms.CheckBox()
        Me.chkBKPunchNoPrint = New System.Windows.Forms.CheckBox()
        Me.chkServiceNoAdjust = New System.Windows.Forms.CheckBox()
        Me.chkCasherNeedCard = New System.Windows.Forms.CheckBox()
        Me.chkServiceNoCheck = New System.Windows.Forms.CheckBox()
        Me.txtReturnPassword = New System.Windows.Forms.TextBox()
        Me.cmdReturnPassword = New System.Windows.Forms.Button()
        Me.txtCashDrawerPassword = New System.Windows.Forms.TextBox()
        Me.cmdCashDrawerPassword = New System.Windows.Forms.Button()
        Me.chkServiceNoReturn = New System.Windows.Forms.CheckBox()
        Me.chkLoginCheck = New System.Windows.Forms.CheckBox()
        Me.chkLoginCard = New System.Windows.Forms.CheckBox()
        Me.cmdAddParam = New System.Windows.Forms.Button()
        Me.cmdGroupRight = New System.Windows.Forms.Button()
        Me.txtInvHead3 = New System.Windows.Forms.TextBox()
        Me.cmdInvHead3 = New System.Windows.Forms.Button()
        Me.txtInvHead2 = New System.Windows.Forms.TextBox()
        Me.cmdInvHead2 = New System.Windows.Forms.Button()
        Me.txtInvHead1 = New System.Windows.Forms.TextBox()
        Me.cmdInvHead1 = New System.Windows.Forms.Button()
        Me.txtInvHead0 = New System.Windows.Forms.TextBox()
        Me.cmdInvHead0 = New System.Windows.Forms.Button()
        Me.txtINICustName = New System.Windows.Forms.TextBox()
        Me.cmdINICustName = New System.Windows.Forms.Button()
        Me.txtStoreID = New System.Windows.Forms.TextBox()
        Me.cmdStoreID = New System.Windows.Forms.Button()
        Me.pag3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabParam = New C1.Win.C1Command.C1DockingTab()
        Me.pagParam0 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkChangeMsgLF = New System.Windows.Forms.CheckBox()
        Me.txtFgTmpFontSize = New System.Windows.Forms.TextBox()
        Me.cmdFgTmpFontSize = New System.Windows.Forms.Button()
        Me.chkUsePayExt = New System.Windows.Forms.CheckBox()
        Me.chkShowTableAmt = New System.Windows.Forms.CheckBox()
        Me.chkNoCashCheck = New System.Windows.Forms.CheckBox()
        Me.chkCountItem = New System.Windows.Forms.CheckBox()
        Me.txtMenuItemRow = New System.Windows.Forms.TextBox()
        Me.cmdMenuItemRow = New System.Windows.Forms.Button()
        Me.txtAP03TmpFmt = New System.Windows.Forms.TextBox()
        Me.cmdAP03TmpFmt = New System.Windows.Forms.Button()
        Me.txtPOSDefTblNo = New System.Windows.Forms.TextBox()
        Me.cmdPOSDefTblNo = New System.Windows.Forms.Button()
        Me.txtMenuButtonSpace = New System.Windows.Forms.TextBox()
        Me.cmdMenuButtonSpace = New System.Windows.Forms.Button()
        Me.txtTakeOutPriceType = New System.Windows.Forms.TextBox()
        Me.cmdTakeOutPriceType = New System.Windows.Forms.Button()
        Me.txtCustDispFmt = New System.Windows.Forms.TextBox()
        Me.cmdCustDispFmt = New System.Windows.Forms.Button()
        Me.chkInputCardNo = New System.Windows.Forms.CheckBox()
        Me.chkCashDrawerOpen = New System.Windows.Forms.CheckBox()
        Me.chkDispMENUByArea = New System.Windows.Forms.CheckBox()
        Me.txtMenuTypeRow = New System.Windows.Forms.TextBox()
        Me.cmdMenuTypeRow = New System.Windows.Forms.Button()
        Me.chkUseItemUpDn = New System.Windows.Forms.CheckBox()
        Me.chkUseDrawLine = New System.Windows.Forms.CheckBox()
        Me.chkUseChangeItem = New System.Windows.Forms.CheckBox()
        Me.txtMenuFontName = New System.Windows.Forms.TextBox()
        Me.cmdMenuFontName = New System.Windows.Forms.Button()
        Me.txtCalcCashDrawerAmt = New System.Windows.Forms.TextBox()
        Me.cmdCalcCashDrawerAmt = New System.Windows.Forms.Button()
        Me.txtMenuNoteRow = New System.Windows.Forms.TextBox()
        Me.cmdMenuNoteRow = New System.Windows.Forms.Button()
        Me.txtItemNoteFontSize = New System.Windows.Forms.TextBox()
        Me.cmdItemNoteFontSize = New System.Windows.Forms.Button()
        Me.txtMenuItemFontSize = New System.Windows.Forms.TextBox()
        Me.cmdMenuItemFontSize = New System.Windows.Forms.Button()
        Me.chkConfirmClearTbl = New System.Windows.Forms.CheckBox()
        Me.txtMenuTypeFontSize = New System.Windows.Forms.TextBox()
        Me.cmdMenuTypeFontSize = New System.Windows.Forms.Button()
        Me.chkShowTableTime = New System.Windows.Forms.CheckBox()
        Me.chkCalcWeekDayNS = New System.Windows.Forms.CheckBox()
        Me.pagParam1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkPrintCheckVipName = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckGroupND = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckHRemark = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderSort = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderNoNeg = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckDeductPay = New System.Windows.Forms.CheckBox()
        Me.chkPrintKListWithAmt = New System.Windows.Forms.CheckBox()
        Me.chkPrintKListTotal = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderOpenCode = New System.Windows.Forms.CheckBox()
        Me.chkTblHoldPrint = New System.Windows.Forms.CheckBox()
        Me.chkKPNoChgList = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderListAll = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderTableAgain = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckInvNo = New System.Windows.Forms.CheckBox()
        Me.chkNoChgList = New System.Windows.Forms.CheckBox()
        Me.txtKPListTopMargin = New System.Windows.Forms.TextBox()
        Me.cmdKPListTopMargin = New System.Windows.Forms.Button()
        Me.chkPrintOrderSVC = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderTotal = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckItemRemark = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckNoNo = New System.Windows.Forms.CheckBox()
        Me.chkPrintNoSeqNo = New System.Windows.Forms.CheckBox()
        Me.cmdKPListFontSize = New System.Windows.Forms.Button()
        Me.chkPrintPackCopy = New System.Windows.Forms.CheckBox()
        Me.txtKPListFontSize = New System.Windows.Forms.TextBox()
        Me.txtPrintLabelFontSize = New System.Windows.Forms.TextBox()
        Me.cmdPrintLabelFontSize = New System.Windows.Forms.Button()
        Me.txtPrintCheckFontSize = New System.Windows.Forms.TextBox()
        Me.cmdPrintCheckFontSize = New System.Windows.Forms.Button()
        Me.txtPrintOrderFontSize = New System.Windows.Forms.TextBox()
        Me.cmdPrintOrderFontSize = New System.Windows.Forms.Button()
        Me.txtSlipRemark4 = New System.Windows.Forms.TextBox()
        Me.cmdSlipRemark4 = New System.Windows.Forms.Button()
        Me.txtSlipRemark3 = New System.Windows.Forms.TextBox()
        Me.cmdSlipRemark3 = New System.Windows.Forms.Button()
        Me.txtSlipRemark2 = New System.Windows.Forms.TextBox()
        Me.cmdSlipRemark2 = New System.Windows.Forms.Button()
        Me.txtSlipRemark1 = New System.Windows.Forms.TextBox()
        Me.cmdSlipRemark1 = New System.Windows.Forms.Button()
        Me.txtSlipRemark = New System.Windows.Forms.TextBox()
        Me.cmdSlipRemark = New System.Windows.Forms.Button()
        Me.chkPrintCheckNoTime = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckCustName = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckInvHead = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckChange = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderIN = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderNoAmt = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckOFF = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckSkip = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckSort = New System.Windows.Forms.CheckBox()
        Me.chkPrintCheckCopy = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderCopy = New System.Windows.Forms.CheckBox()
        Me.pagParam2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkShiftReportCashCount = New System.Windows.Forms.CheckBox()
        Me.chkAP209MAX = New System.Windows.Forms.CheckBox()
        Me.chkProdAPP = New System.Windows.Forms.CheckBox()
        Me.chkDailyCheckShift = New System.Windows.Forms.CheckBox()
        Me.chkDailyAutoShift = New System.Windows.Forms.CheckBox()
        Me.chkDailyResetKPType = New System.Windows.Forms.CheckBox()
        Me.txtSign0301 = New System.Windows.Forms.TextBox()
        Me.cmdSign0301 = New System.Windows.Forms.Button()
        Me.txtSign0213 = New System.Windows.Forms.TextBox()
        Me.cmdSign0213 = New System.Windows.Forms.Button()
        Me.chkDRCountS1 = New System.Windows.Forms.CheckBox()
        Me.chkDRPrintCashCount = New System.Windows.Forms.CheckBox()
        Me.chkDRNoDOItemDetail = New System.Windows.Forms.CheckBox()
        Me.chkDRInvoiceSum = New System.Windows.Forms.CheckBox()
        Me.chkDRPrintTimeRpt = New System.Windows.Forms.CheckBox()
        Me.chkShiftReportItemSum = New System.Windows.Forms.CheckBox()
        Me.chkDRTaxIsSales = New System.Windows.Forms.CheckBox()
        Me.chkDRPrintFreeAmtSum = New System.Windows.Forms.CheckBox()
        Me.chkDRPrintTblType = New System.Windows.Forms.CheckBox()
        Me.chkDailyReportItemSum = New System.Windows.Forms.CheckBox()
        Me.pagParam3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtKPortTopMargin = New System.Windows.Forms.TextBox()
        Me.cmdKPortTopMargin = New System.Windows.Forms.Button()
        Me.chkKPByArea = New System.Windows.Forms.CheckBox()
        Me.txtKPSlipMinLen = New System.Windows.Forms.TextBox()
        Me.cmdKPSlipMinLen = New System.Windows.Forms.Button()
        Me.txtKPItemFontSize = New System.Windows.Forms.TextBox()
        Me.cmdKPItemFontSize = New System.Windows.Forms.Button()
        Me.txtKPFontSize = New System.Windows.Forms.TextBox()
        Me.cmdKPFontSize = New System.Windows.Forms.Button()
        Me.chkKPTakeOutRED = New System.Windows.Forms.CheckBox()
        Me.chkKPPrintPrice = New System.Windows.Forms.CheckBox()
        Me.chkKPChangeItemRed = New System.Windows.Forms.CheckBox()
        Me.chkKPSplitS1item = New System.Windows.Forms.CheckBox()
        Me.chkKPSortByType = New System.Windows.Forms.CheckBox()
        Me.chkKPAddTblName = New System.Windows.Forms.CheckBox()
        Me.chkKPPrintMenuRemark = New System.Windows.Forms.CheckBox()
        Me.chkKPSplitS2item = New System.Windows.Forms.CheckBox()
        Me.chkKPAlertQty = New System.Windows.Forms.CheckBox()
        Me.pagParam4 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkInvESetAmt = New System.Windows.Forms.CheckBox()
        Me.chkInvLoginCheck = New System.Windows.Forms.CheckBox()
        Me.txtNoInvPayType = New System.Windows.Forms.TextBox()
        Me.cmdNoInvPayType = New System.Windows.Forms.Button()
        Me.txtInvHeadSkip = New System.Windows.Forms.TextBox()
        Me.cmdInvHeadSkip = New System.Windows.Forms.Button()
        Me.txtInvAdjustIA = New System.Windows.Forms.TextBox()
        Me.cmdInvAdjustIA = New System.Windows.Forms.Button()
        Me.txtInvNoPrintS2 = New System.Windows.Forms.TextBox()
        Me.cmdInvNoPrintS2 = New System.Windows.Forms.Button()
        Me.txtInvNoPrintQty = New System.Windows.Forms.TextBox()
        Me.cmdInvNoPrintQty = New System.Windows.Forms.Button()
        Me.txtInvPrintPoint = New System.Windows.Forms.TextBox()
        Me.cmdInvPrintPoint = New System.Windows.Forms.Button()
        Me.txtInvPrintMark = New System.Windows.Forms.TextBox()
        Me.cmdInvPrintMark = New System.Windows.Forms.Button()
        Me.txtInvType = New System.Windows.Forms.TextBox()
        Me.cmdInvType = New System.Windows.Forms.Button()
        Me.chkInvPrintConfirm = New System.Windows.Forms.CheckBox()
        Me.chkInvNoCheckNo = New System.Windows.Forms.CheckBox()
        Me.chkInvNoPrintAmt0 = New System.Windows.Forms.CheckBox()
        Me.chkInvTaxNo = New System.Windows.Forms.CheckBox()
        Me.pagParam5 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkPrintLabelOFF = New System.Windows.Forms.CheckBox()
        Me.chkPrintLabelAddSeq = New System.Windows.Forms.CheckBox()
        Me.txtPrintLabelDept = New System.Windows.Forms.TextBox()
        Me.cmdPrintLabelDept = New System.Windows.Forms.Button()
        Me.chkPrintLabelTakeOut = New System.Windows.Forms.CheckBox()
        Me.chkPrintLabel_K = New System.Windows.Forms.CheckBox()
        Me.pag4 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdCode_AreaPayType = New System.Windows.Forms.Button()
        Me.cmdCode_TSColor = New System.Windows.Forms.Button()
        Me.txtPayCode8 = New System.Windows.Forms.TextBox()
        Me.cmdPayCode8 = New System.Windows.Forms.Button()
        Me.txtPayCode7 = New System.Windows.Forms.TextBox()
        Me.cmdPayCode7 = New System.Windows.Forms.Button()
        Me.txtPayCode6 = New System.Windows.Forms.TextBox()
        Me.cmdPayCode6 = New System.Windows.Forms.Button()
        Me.txtPayCode5 = New System.Windows.Forms.TextBox()
        Me.cmdPayCode5 = New System.Windows.Forms.Button()
        Me.pnlXXCode = New System.Windows.Forms.Panel()
        Me.cmdSetTSColor = New System.Windows.Forms.Button()
        Me.fgCode = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdQryCode = New System.Windows.Forms.Button()
        Me.cmdSetCodeSU = New System.Windows.Forms.Button()
        Me.cmdDelCode = New System.Windows.Forms.Button()
        Me.cmdAddCode = New System.Windows.Forms.Button()
        Me.cmdHQSyncCode = New System.Windows.Forms.Button()
        Me.cmdCode_Set = New System.Windows.Forms.Button()
        Me.cmdCode_KPType = New System.Windows.Forms.Button()
        Me.cmdCode_FreeTypeCode = New System.Windows.Forms.Button()
        Me.cmdCode_Discount = New System.Windows.Forms.Button()
        Me.txtPayCode4 = New System.Windows.Forms.TextBox()
        Me.cmdPayCode4 = New System.Windows.Forms.Button()
        Me.txtPayCode3 = New System.Windows.Forms.TextBox()
        Me.cmdPayCode3 = New System.Windows.Forms.Button()
        Me.txtPayCode2 = New System.Windows.Forms.TextBox()
        Me.cmdPayCode2 = New System.Windows.Forms.Button()
        Me.txtPayCode1 = New System.Windows.Forms.TextBox()
        Me.cmdPayCode1 = New System.Windows.Forms.Button()
        Me.pag5 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabCustPage = New C1.Win.C1Command.C1DockingTab()
        Me.pagCustAVM = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdPrintMPOQRCode = New System.Windows.Forms.Button()
        Me.cmdAP220 = New System.Windows.Forms.Button()
        Me.cmdClear01 = New System.Windows.Forms.Button()
        Me.chkAVM_LINEPAY = New System.Windows.Forms.CheckBox()
        Me.cmdClear05 = New System.Windows.Forms.Button()
        Me.cmdClear10 = New System.Windows.Forms.Button()
        Me.cmdClear50 = New System.Windows.Forms.Button()
        Me.txtPayTimeOut = New System.Windows.Forms.TextBox()
        Me.cmdPayTimeOut = New System.Windows.Forms.Button()
        Me.txtAVM_TimeOut = New System.Windows.Forms.TextBox()
        Me.cmdAVM_TimeOut = New System.Windows.Forms.Button()
        Me.cmdResetCOIN = New System.Windows.Forms.Button()
        Me.cmdUpdateAVM01 = New System.Windows.Forms.Button()
        Me.cmdAVMClear = New System.Windows.Forms.Button()
        Me.txtCheckPrinterIP = New System.Windows.Forms.TextBox()
        Me.cmdAVMReport1 = New System.Windows.Forms.Button()
        Me.cmdCheckPrinterIP = New System.Windows.Forms.Button()
        Me.txtAVMTestPath = New System.Windows.Forms.TextBox()
        Me.cmdAVMTestPath = New System.Windows.Forms.Button()
        Me.pag6 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkInvE_NoList2 = New System.Windows.Forms.CheckBox()
        Me.chkInvE_D = New System.Windows.Forms.CheckBox()
        Me.cmdOpenInvE = New System.Windows.Forms.Button()
        Me.chkInvEPrintLogo = New System.Windows.Forms.CheckBox()
        Me.cmdInvPostlog = New System.Windows.Forms.Button()
        Me.cmdInvTXTCheck = New System.Windows.Forms.Button()
        Me.cmdInvE_init = New System.Windows.Forms.Button()
        Me.cmdUpdateInvProg = New System.Windows.Forms.Button()
        Me.chkWPT810 = New System.Windows.Forms.CheckBox()
        Me.cmdTestInvPrinter = New System.Windows.Forms.Button()
        Me.chkInvE_AP7 = New System.Windows.Forms.CheckBox()
        Me.cmdPrintInvTest = New System.Windows.Forms.Button()
        Me.pnlInvSet = New System.Windows.Forms.Panel()
        Me.cmdReadInvSrv = New System.Windows.Forms.Button()
        Me.cmdInvE_Next = New System.Windows.Forms.Button()
        Me.cmdInvPostINI = New System.Windows.Forms.Button()
        Me.chkWP_K650 = New System.Windows.Forms.CheckBox()
        Me.cmdInvE_Restore = New System.Windows.Forms.Button()
        Me.cmdClearInvSetting = New System.Windows.Forms.Button()
        Me.cmdCheckInvSetting = New System.Windows.Forms.Button()
        Me.cmdInvPostDU = New System.Windows.Forms.Button()
        Me.cmdBK0214 = New System.Windows.Forms.Button()
        Me.cmdBK0003 = New System.Windows.Forms.Button()
        Me.pagSys = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtTKAPID = New System.Windows.Forms.TextBox()
        Me.cmdTKAPID = New System.Windows.Forms.Button()
        Me.chkCalcPromoType2 = New System.Windows.Forms.CheckBox()
        Me.chkBKPunch = New System.Windows.Forms.CheckBox()
        Me.cmdLoadAP = New System.Windows.Forms.Button()
        Me.cmdTKHost = New System.Windows.Forms.Button()
        Me.txtTKHost = New System.Windows.Forms.TextBox()
        Me.chkPOS02Mode = New System.Windows.Forms.CheckBox()
        Me.cmdVIPPointRate = New System.Windows.Forms.Button()
        Me.txtVIPPointRate = New System.Windows.Forms.TextBox()
        Me.chkCalcPromo = New System.Windows.Forms.CheckBox()
        Me.cmdAP7ini = New System.Windows.Forms.Button()
        Me.txtKPFire = New System.Windows.Forms.TextBox()
        Me.cmdKPFire = New System.Windows.Forms.Button()
        Me.chkNoMenu = New System.Windows.Forms.CheckBox()
        Me.chkUseKPortSrv = New System.Windows.Forms.CheckBox()
        Me.chkSingleSEQ = New System.Windows.Forms.CheckBox()
        Me.cmdBatchKey = New System.Windows.Forms.Button()
        Me.txtBatchKey = New System.Windows.Forms.TextBox()
        Me.cmdWriteSlip = New System.Windows.Forms.Button()
        Me.cmdServiceRate = New System.Windows.Forms.Button()
        Me.cmdCustApp = New System.Windows.Forms.Button()
        Me.cmdStoreViewRate = New System.Windows.Forms.Button()
        Me.cmdDiscountRound = New System.Windows.Forms.Button()
        Me.cmdCustCheckType = New System.Windows.Forms.Button()
        Me.cmdCheckTblTime = New System.Windows.Forms.Button()
        Me.cmdBakPath = New System.Windows.Forms.Button()
        Me.txtAutoRefreshTime = New System.Windows.Forms.TextBox()
        Me.cmdAutoRefreshTime = New System.Windows.Forms.Button()
        Me.txtStoreViewRate = New System.Windows.Forms.TextBox()
        Me.chkModVIP = New System.Windows.Forms.CheckBox()
        Me.chkModPO = New System.Windows.Forms.CheckBox()
        Me.chkShiftReportByCasher = New System.Windows.Forms.CheckBox()
        Me.chkBKSendBHQ = New System.Windows.Forms.CheckBox()
        Me.txtWriteSlip = New System.Windows.Forms.TextBox()
        Me.txtServiceRate = New System.Windows.Forms.TextBox()
        Me.txtDiscountRound = New System.Windows.Forms.TextBox()
        Me.txtCustApp = New System.Windows.Forms.TextBox()
        Me.txtCustCheckType = New System.Windows.Forms.TextBox()
        Me.txtCheckTblTime = New System.Windows.Forms.TextBox()
        Me.txtBakPath = New System.Windows.Forms.TextBox()
        Me.chkCalcTax = New System.Windows.Forms.CheckBox()
        Me.chkInputCustCount = New System.Windows.Forms.CheckBox()
        Me.chkModProd = New System.Windows.Forms.CheckBox()
        Me.chkUseMultiOrder = New System.Windows.Forms.CheckBox()
        Me.chkDailyNoClear = New System.Windows.Forms.CheckBox()
        Me.chkDispItemByNo = New System.Windows.Forms.CheckBox()
        Me.chkTableService = New System.Windows.Forms.CheckBox()
        Me.cmdSetParam = New System.Windows.Forms.Button()
        Me.chkShiftReportByPOSID = New System.Windows.Forms.CheckBox()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage.SuspendLayout()
        Me.pag0.SuspendLayout()
        Me.pnlVIP.SuspendLayout()
        Me.pnlPunchCard.SuspendLayout()
        Me.pnlSys.SuspendLayout()
        Me.pnl03.SuspendLayout()
        Me.pnlPO.SuspendLayout()
        Me.pnlProd.SuspendLayout()
        Me.pnlMAT.SuspendLayout()
        Me.pnl02.SuspendLayout()
        Me.pnl01.SuspendLayout()
        CType(Me.fgProc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag1.SuspendLayout()
        CType(Me.tabPag1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPag1.SuspendLayout()
        Me.pag11.SuspendLayout()
        Me.pag12.SuspendLayout()
        Me.pnlEDC.SuspendLayout()
        Me.pag13.SuspendLayout()
        Me.pag2.SuspendLayout()
        Me.pag3.SuspendLayout()
        CType(Me.tabParam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabParam.SuspendLayout()
        Me.pagParam0.SuspendLayout()
        Me.pagParam1.SuspendLayout()
        Me.pagParam2.SuspendLayout()
        Me.pagParam3.SuspendLayout()
        Me.pagParam4.SuspendLayout()
        Me.pagParam5.SuspendLayout()
        Me.pag4.SuspendLayout()
        Me.pnlXXCode.SuspendLayout()
        CType(Me.fgCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag5.SuspendLayout()
        CType(Me.tabCustPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCustPage.SuspendLayout()
        Me.pagCustAVM.SuspendLayout()
        Me.pag6.SuspendLayout()
        Me.pnlInvSet.SuspendLayout()
        Me.pagSys.SuspendLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblUserID)
        Me.pnlBottom.Controls.Add(Me.lblDate)
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 661)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1012, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblUserID
        '
        Me.lblUserID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblUserID.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(783, 8)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(98, 26)
        Me.lblUserID.TabIndex = 17
        Me.lblUserID.Text = "UserID"
        Me.lblUserID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDate.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(3, 8)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(118, 26)
        Me.lblDate.TabIndex = 13
        Me.lblDate.Text = "2014-09-11"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(235, 2)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(541, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(134, 8)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(94, 26)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(896, 1)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(108, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.tabPage)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1012, 702)
        Me.pnlMain.TabIndex = 3
        '
        'tabPage
        '
        Me.tabPage.Controls.Add(Me.pag0)
        Me.tabPage.Controls.Add(Me.pag1)
        Me.tabPage.Controls.Add(Me.pag2)
        Me.tabPage.Controls.Add(Me.pag3)
        Me.tabPage.Controls.Add(Me.pag4)
        Me.tabPage.Controls.Add(Me.pag5)
        Me.tabPage.Controls.Add(Me.pag6)
        Me.tabPage.Controls.Add(Me.pagSys)
        Me.tabPage.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tabPage.ItemSize = New System.Drawing.Size(110, 36)
        Me.tabPage.Location = New System.Drawing.Point(3, 7)
        Me.tabPage.Name = "tabPage"
        Me.tabPage.Size = New System.Drawing.Size(1005, 654)
        Me.tabPage.TabIndex = 2
        Me.tabPage.TabsSpacing = 1
        Me.tabPage.TabStyle = CType(1, C1.Win.C1Command.TabStyleEnum)
        Me.tabPage.VisualStyle = CType(0, C1.Win.C1Command.VisualStyle)
        Me.tabPage.VisualStyleBase = CType(13, C1.Win.C1Command.VisualStyle)
        '
        'pag0
        '
        Me.pag0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pag0.Controls.Add(Me.cmdBKSendBHQ)
        Me.pag0.Controls.Add(Me.pnlVIP)
        Me.pag0.Controls.Add(Me.pnlPunchCard)
        Me.pag0.Controls.Add(Me.cmdID0103)
        Me.pag0.Controls.Add(Me.pnlSys)
        Me.pag0.Controls.Add(Me.cmdPOS)
        Me.pag0.Controls.Add(Me.pnl03)
        Me.pag0.Controls.Add(Me.pnlPO)
        Me.pag0.Controls.Add(Me.pnlProd)
        Me.pag0.Controls.Add(Me.pnlMAT)
        Me.pag0.Controls.Add(Me.pnl02)
        Me.pag0.Controls.Add(Me.pnl01)
        Me.pag0.Controls.Add(Me.fgProc)
        Me.pag0.Location = New System.Drawing.Point(2, 40)
        Me.pag0.Name = "pag0"
        Me.pag0.Size = New System.Drawing.Size(999, 610)
        Me.pag0.TabIndex = 0
        Me.pag0.Text = "常用作業"
        '
        'cmdBKSendBHQ
        '
        Me.cmdBKSendBHQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdBKSendBHQ.FlatAppearance.BorderSize = 0
        Me.cmdBKSendBHQ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBKSendBHQ.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBKSendBHQ.Location = New System.Drawing.Point(540, 435)
        Me.cmdBKSendBHQ.Name = "cmdBKSendBHQ"
        Me.cmdBKSendBHQ.Size = New System.Drawing.Size(173, 43)
        Me.cmdBKSendBHQ.TabIndex = 15
        Me.cmdBKSendBHQ.Tag = "BKSendBHQ"
        Me.cmdBKSendBHQ.Text = "分店資料傳送作業"
        Me.cmdBKSendBHQ.UseVisualStyleBackColor = False
        Me.cmdBKSendBHQ.Visible = False
        '
        'pnlVIP
        '
        Me.pnlVIP.Controls.Add(Me.Label3)
        Me.pnlVIP.Controls.Add(Me.cmdVIP203)
        Me.pnlVIP.Controls.Add(Me.cmdVIP202)
        Me.pnlVIP.Controls.Add(Me.cmdVIP201)
        Me.pnlVIP.Controls.Add(Me.cmdVIP101)
        Me.pnlVIP.Location = New System.Drawing.Point(775, 196)
        Me.pnlVIP.Name = "pnlVIP"
        Me.pnlVIP.Size = New System.Drawing.Size(201, 141)
        Me.pnlVIP.TabIndex = 42
        Me.pnlVIP.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(35, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 19)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "客戶資料管理"
        '
        'cmdVIP203
        '
        Me.cmdVIP203.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdVIP203.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdVIP203.Location = New System.Drawing.Point(74, 145)
        Me.cmdVIP203.Name = "cmdVIP203"
        Me.cmdVIP203.Size = New System.Drawing.Size(173, 35)
        Me.cmdVIP203.TabIndex = 15
        Me.cmdVIP203.Tag = "VIP203"
        Me.cmdVIP203.Text = "客戶生日報表列印"
        Me.cmdVIP203.UseVisualStyleBackColor = False
        Me.cmdVIP203.Visible = False
        '
        'cmdVIP202
        '
        Me.cmdVIP202.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdVIP202.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdVIP202.Location = New System.Drawing.Point(14, 128)
        Me.cmdVIP202.Name = "cmdVIP202"
        Me.cmdVIP202.Size = New System.Drawing.Size(173, 35)
        Me.cmdVIP202.TabIndex = 14
        Me.cmdVIP202.Tag = "VIP202"
        Me.cmdVIP202.Text = "客戶郵寄列印"
        Me.cmdVIP202.UseVisualStyleBackColor = False
        Me.cmdVIP202.Visible = False
        '
        'cmdVIP201
        '
        Me.cmdVIP201.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdVIP201.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVIP201.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdVIP201.Location = New System.Drawing.Point(14, 87)
        Me.cmdVIP201.Name = "cmdVIP201"
        Me.cmdVIP201.Size = New System.Drawing.Size(173, 35)
        Me.cmdVIP201.TabIndex = 13
        Me.cmdVIP201.Tag = "VIP201"
        Me.cmdVIP201.Text = "客戶資料分析報表"
        Me.cmdVIP201.UseVisualStyleBackColor = False
        '
        'cmdVIP101
        '
        Me.cmdVIP101.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdVIP101.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVIP101.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdVIP101.Location = New System.Drawing.Point(14, 46)
        Me.cmdVIP101.Name = "cmdVIP101"
        Me.cmdVIP101.Size = New System.Drawing.Size(173, 35)
        Me.cmdVIP101.TabIndex = 12
        Me.cmdVIP101.Tag = "VIP101"
        Me.cmdVIP101.Text = "客戶基本資料"
        Me.cmdVIP101.UseVisualStyleBackColor = False
        '
        'pnlPunchCard
        '
        Me.pnlPunchCard.Controls.Add(Me.cmdBKPunch)
        Me.pnlPunchCard.Controls.Add(Me.lblSetting)
        Me.pnlPunchCard.Controls.Add(Me.cmdBK0216)
        Me.pnlPunchCard.Location = New System.Drawing.Point(775, 15)
        Me.pnlPunchCard.Name = "pnlPunchCard"
        Me.pnlPunchCard.Size = New System.Drawing.Size(201, 153)
        Me.pnlPunchCard.TabIndex = 49
        '
        'cmdBKPunch
        '
        Me.cmdBKPunch.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdBKPunch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBKPunch.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBKPunch.Location = New System.Drawing.Point(14, 101)
        Me.cmdBKPunch.Name = "cmdBKPunch"
        Me.cmdBKPunch.Size = New System.Drawing.Size(173, 35)
        Me.cmdBKPunch.TabIndex = 52
        Me.cmdBKPunch.Tag = "BKPunch"
        Me.cmdBKPunch.Text = "出勤刷卡"
        Me.cmdBKPunch.UseVisualStyleBackColor = False
        '
        'lblSetting
        '
        Me.lblSetting.AutoSize = True
        Me.lblSetting.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblSetting.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSetting.Location = New System.Drawing.Point(49, 14)
        Me.lblSetting.Name = "lblSetting"
        Me.lblSetting.Size = New System.Drawing.Size(89, 19)
        Me.lblSetting.TabIndex = 51
        Me.lblSetting.Text = "出勤管理"
        '
        'cmdBK0216
        '
        Me.cmdBK0216.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0216.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0216.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0216.Location = New System.Drawing.Point(14, 45)
        Me.cmdBK0216.Name = "cmdBK0216"
        Me.cmdBK0216.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0216.TabIndex = 39
        Me.cmdBK0216.Tag = "BK0216"
        Me.cmdBK0216.Text = "出勤報表作業"
        Me.cmdBK0216.UseVisualStyleBackColor = False
        '
        'cmdID0103
        '
        Me.cmdID0103.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdID0103.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdID0103.Location = New System.Drawing.Point(730, 576)
        Me.cmdID0103.Name = "cmdID0103"
        Me.cmdID0103.Size = New System.Drawing.Size(173, 35)
        Me.cmdID0103.TabIndex = 14
        Me.cmdID0103.Tag = "ID0103"
        Me.cmdID0103.Text = "代碼檔維護"
        Me.cmdID0103.UseVisualStyleBackColor = False
        Me.cmdID0103.Visible = False
        '
        'pnlSys
        '
        Me.pnlSys.Controls.Add(Me.lblSys)
        Me.pnlSys.Controls.Add(Me.cmdBK0002)
        Me.pnlSys.Controls.Add(Me.cmdBK0012)
        Me.pnlSys.Controls.Add(Me.cmdBKSQLbackup)
        Me.pnlSys.Controls.Add(Me.cmdBK0011)
        Me.pnlSys.Controls.Add(Me.cmdID0104)
        Me.pnlSys.Location = New System.Drawing.Point(27, 293)
        Me.pnlSys.Name = "pnlSys"
        Me.pnlSys.Size = New System.Drawing.Size(199, 263)
        Me.pnlSys.TabIndex = 47
        '
        'lblSys
        '
        Me.lblSys.AutoSize = True
        Me.lblSys.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblSys.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSys.Location = New System.Drawing.Point(51, 9)
        Me.lblSys.Name = "lblSys"
        Me.lblSys.Size = New System.Drawing.Size(89, 19)
        Me.lblSys.TabIndex = 49
        Me.lblSys.Text = "系統維護"
        '
        'cmdBK0002
        '
        Me.cmdBK0002.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0002.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0002.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0002.Location = New System.Drawing.Point(14, 172)
        Me.cmdBK0002.Name = "cmdBK0002"
        Me.cmdBK0002.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0002.TabIndex = 13
        Me.cmdBK0002.Tag = "BK0002"
        Me.cmdBK0002.Text = "送廚服務設定"
        Me.cmdBK0002.UseVisualStyleBackColor = False
        '
        'cmdBK0012
        '
        Me.cmdBK0012.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0012.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0012.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0012.Location = New System.Drawing.Point(14, 127)
        Me.cmdBK0012.Name = "cmdBK0012"
        Me.cmdBK0012.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0012.TabIndex = 18
        Me.cmdBK0012.Tag = "BK0012"
        Me.cmdBK0012.Text = "資料清檔作業"
        Me.cmdBK0012.UseVisualStyleBackColor = False
        '
        'cmdBKSQLbackup
        '
        Me.cmdBKSQLbackup.BackColor = System.Drawing.Color.Aqua
        Me.cmdBKSQLbackup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBKSQLbackup.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBKSQLbackup.Location = New System.Drawing.Point(14, 213)
        Me.cmdBKSQLbackup.Name = "cmdBKSQLbackup"
        Me.cmdBKSQLbackup.Size = New System.Drawing.Size(173, 35)
        Me.cmdBKSQLbackup.TabIndex = 16
        Me.cmdBKSQLbackup.Tag = "BKSQLbackup"
        Me.cmdBKSQLbackup.Text = "SQL資料庫備份作業"
        Me.cmdBKSQLbackup.UseVisualStyleBackColor = False
        Me.cmdBKSQLbackup.Visible = False
        '
        'cmdBK0011
        '
        Me.cmdBK0011.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0011.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0011.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0011.Location = New System.Drawing.Point(14, 86)
        Me.cmdBK0011.Name = "cmdBK0011"
        Me.cmdBK0011.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0011.TabIndex = 17
        Me.cmdBK0011.Tag = "BK0011"
        Me.cmdBK0011.Text = "資料庫復原作業"
        Me.cmdBK0011.UseVisualStyleBackColor = False
        '
        'cmdID0104
        '
        Me.cmdID0104.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdID0104.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdID0104.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdID0104.Location = New System.Drawing.Point(14, 45)
        Me.cmdID0104.Name = "cmdID0104"
        Me.cmdID0104.Size = New System.Drawing.Size(173, 35)
        Me.cmdID0104.TabIndex = 15
        Me.cmdID0104.Tag = "ID0104"
        Me.cmdID0104.Text = "作業記錄檔查詢"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
        Me.InitializeComponentPart8()
    End Sub

End Class
