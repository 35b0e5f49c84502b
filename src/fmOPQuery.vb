' Windows Forms designer partial class for a query form built from panels, a docking tab with
' several pages, four FlexGrid grids, and action buttons. It also holds constants for tab-page
' positions and grid column positions. These let code address pages and cells by name rather than
' by bare number. The Dispose override releases the designer's component container before handing
' off to the base form.
Imports System.Windows.Forms.Cursors
Imports ADODB


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmOPQuery
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if releasing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone; it may also be Nothing if the designer never created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses; Friend
    ''' exposes them to the rest of the assembly.
    ''' </summary>
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblProgID As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Docking tab whose pages are reached by index; the PAGE_ constants below give those indices
    ''' names.
    ''' </summary>
    Friend WithEvents tabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pag0 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag5 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    Friend WithEvents fg1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgItemSum As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdPrintItem As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdReDoTxn As System.Windows.Forms.Button
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fg2 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdRePrintBList As System.Windows.Forms.Button
    Friend WithEvents cmdRePrintKList As System.Windows.Forms.Button
    Friend WithEvents cmdRePrintOrder As System.Windows.Forms.Button
    Friend WithEvents cmdQryOrder As System.Windows.Forms.Button
    Friend WithEvents cmdCancelCheck As System.Windows.Forms.Button
    Friend WithEvents cmdPrintItem8cm As System.Windows.Forms.Button
    Friend WithEvents cmdRePrintCheck As System.Windows.Forms.Button
    Friend WithEvents cmdRePrintPack As System.Windows.Forms.Button
    Friend WithEvents pag6 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgVCardLog As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdPrintInvEList As System.Windows.Forms.Button
    Friend WithEvents cmdRePrintInv As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdInvDelMark As System.Windows.Forms.Button
    Friend WithEvents cmdCDPay As System.Windows.Forms.Button
    Friend WithEvents cmdUpdPayType As System.Windows.Forms.Button
    Friend WithEvents cmdVoidLinePay As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents fgInv As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents chkPOSview As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Boolean flag that starts as False until code sets it.
    ''' </summary>
    Dim mbInvE_AP7 As Boolean

    ''' <summary>
    ''' Declared without As, so its type is Object when Option Strict is off, and it starts as
    ''' Nothing.
    ''' </summary>
    Dim mvStoreViewRate

    ''' <summary>
    ''' Starts as Nothing, not an empty string, until assigned.
    ''' </summary>
    Dim mvPrintOrderByArea As String

    '畫面頁次設定
    Const PAGE_STOREVIEW = 0
    ''' <summary>
    ''' Zero-based tab-page positions. Each constant has no As clause, so it takes Integer from its
    ''' literal. For example, PAGE_ITEMSUM = 3 selects the fourth page.
    ''' </summary>
    Const PAGE_OCHECK = 1
    Const PAGE_ORDERH = 2
    Const PAGE_ITEMSUM = 3
    Const PAGE_INVOICE = 4
    Const PAGE_VCardLog = 5


    '點餐資料欄位
    Const FG1_OPDate = 0
    ''' <summary>
    ''' Column indices for fg1. They run 0 to 16 and then jump to 21, so columns 17 to 20 have no
    ''' named constant here.
    ''' </summary>
    Const FG1_CheckDate = 1
    Const FG1_ShiftID = 2
    Const FG1_CheckNo = 3
    Const FG1_BillTime = 4
    Const FG1_CustTotal = 5
    Const FG1_OrderAmt = 6
    Const FG1_Service = 7
    Const FG1_Tax = 8
    Const FG1_Discount = 9
    Const fg1_DelMark = 10
    Const fg1_CheckAmt = 11
    Const fg1_CashAmt = 12
    Const fg1_PayType = 13
    Const fg1_VipNo = 14
    Const FG1_PayAmt1 = 15
    Const FG1_PayAmt2 = 16
    ''' <summary>
    ''' Changing any of these numbers shifts which grid column the named field reads or writes.
    ''' </summary>
    Const FG1_CustNo = 21
    Const FG1_UserID = 22
    Const fg1_FileDate = 23
    Const fg1_UpdDate = 24

    '點餐主檔欄位
    Const FG2_RNo = 0
    ''' <summary>
    ''' Column indices for fg2, contiguous from 0 to 12.
    ''' </summary>
    Const FG2_AreaNo = 1
    Const FG2_TblNo = 2
    Const FG2_TblName = 3
    Const FG2_OrderPID = 4
    Const FG2_CustTotal = 5
    Const FG2_OrderAmt = 6
    Const FG2_CheckNo = 7
    Const FG2_BillTime = 8
    Const FG2_ServID = 9
    Const FG2_Remark = 10
    Const FG2_FileDate = 11
    Const FG2_UpdDate = 12

    '發票
    Const FGInv_RNo = 0
    ''' <summary>
    ''' Column indices for fgInv, contiguous from 0 to 16, with the row number in column 0.
    ''' </summary>
    Const FGInv_DelMark = 1
    Const FGInv_InvNo = 2
    Const FGInv_BNo = 3
    Const FGInv_CheckNo = 4
    Const FGInv_InvMonth = 5
    Const FGInv_InvDate = 6
    Const FGInv_InvType = 7
    Const FGInv_OPDate = 8
    Const FGInv_SCharge = 9
    Const FGInv_InvAmt = 10
    Const FGInv_UserID = 11
    Const FGInv_Remark = 12
    Const FGInv_CardType = 13
    Const FGInv_POSID = 14
    Const FGInv_FileDate = 15
    Const FGInv_UpdDate = 16

    ''' <summary>
    ''' Column indices for fgVCardLog, with the row number in column 0.
    ''' </summary>
    Const fgVCardLog_RNo = 0
    Const fgVCardLog_CheckNo = 1
    Const fgVCardLog_TxnType = 2
    Const fgVCardLog_CardNo = 3
    Const fgVCardLog_TxnAmt = 4
    Const fgVCardLog_TxnPoint = 5
    Const fgVCardLog_POSID = 6
    Const fgVCardLog_UserID = 7
    Const fgVCardLog_Remark = 8
    Const fgVCardLog_FileDate = 9
    ''' <summary>
    ''' TxnDept and TxnDate sit after FileDate at 10 and 11, so they follow the file-date column in
    ''' the grid.
    ''' </summary>
    Const fgVCardLog_TxnDept = 10
    Const fgVCardLog_TxnDate = 11

End Class
