' The partial class holds the designer-side declarations for a Windows Forms form, along with the
' form's module-level state. Controls are declared as WithEvents fields, so event handlers
' elsewhere in the class can attach with Handles clauses. Private fields hold configuration
' strings, printer names, payment amounts, table and customer-count values, and discount, service
' and tax settings that the rest of the form's code reads and writes. A block of integer constants
' gives fixed column positions in a temporary grid. The Dispose override releases the designer's
' component container before handing off to the base Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form cleanup still runs even if disposing the
        ' component container throws.
        Try
            ' disposing is False when the call comes from the finalizer, and managed objects must
            ' not be touched then. components stays Nothing until the designer adds a non-visual
            ' component, so it is checked first.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on both the True and False paths, so the base Form always releases its
            ' window handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one moves every
    ''' Handles-bound handler onto the new instance and detaches it from the old one.
    ''' </summary>
    Friend WithEvents lblNextInvNo As System.Windows.Forms.Label
    Friend WithEvents lblInvBNo As System.Windows.Forms.Label
    Friend WithEvents cmdInvBNo As System.Windows.Forms.Button
    Friend WithEvents cmdInvSet As System.Windows.Forms.Button
    Friend WithEvents lblOrderAmt As System.Windows.Forms.Label
    Friend WithEvents cmdOrderAmt As System.Windows.Forms.Button
    Friend WithEvents cmdService As System.Windows.Forms.Button
    Friend WithEvents lblService As System.Windows.Forms.Label
    Friend WithEvents cmdTax As System.Windows.Forms.Button
    Friend WithEvents lblTax As System.Windows.Forms.Label
    Friend WithEvents cmdCustTotal As Button
    Friend WithEvents chkNoPrintKB As CheckBox
    Friend WithEvents chkPrintOrder As CheckBox
    Friend WithEvents chkPrintLabel As CheckBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdItemReturn As Button
    Friend WithEvents cmdSplitOrder As Button
    Friend WithEvents cmdExtPay As Button
    Friend WithEvents cmdPrintCheck As Button
    ''' <summary>
    ''' The four label and button pairs numbered 5 to 8 share one numeric suffix, so lblPayAmtN
    ''' pairs with cmdPayAmtN.
    ''' </summary>
    Friend WithEvents lblPayAmt8 As Label
    Friend WithEvents lblPayAmt7 As Label
    Friend WithEvents lblPayAmt6 As Label
    Friend WithEvents lblPayAmt5 As Label
    Friend WithEvents cmdPayAmt8 As Button
    Friend WithEvents cmdPayAmt7 As Button
    Friend WithEvents cmdPayAmt6 As Button
    Friend WithEvents cmdPayAmt5 As Button
    Friend WithEvents cmdICDeduct As Button
    Friend WithEvents cmdTakeOut As Button
    Friend WithEvents lblInvAlert As Label
    Friend WithEvents cmdItemDO As Button
    Friend WithEvents cmdMultiDiscount As Button
    Friend WithEvents chkChangeItem As CheckBox
    Friend WithEvents cmdLine As Button
    Friend WithEvents cmdItemDown As Button
    Friend WithEvents cmdItemUp As Button
    Friend WithEvents cmdJoinCheck As Button
    Friend WithEvents cmdSplitCheck As Button
    Friend WithEvents pnlPayItem As Panel
    Friend WithEvents cmdPayItem As Button
    Friend WithEvents lblPayExt As Label
    Friend WithEvents cmdPayExt As Button
    Friend WithEvents cmdFuncB As System.Windows.Forms.Button
    Friend WithEvents cmdFuncA As System.Windows.Forms.Button
    Friend WithEvents cmdPrintLabel As System.Windows.Forms.Button
    Friend WithEvents cmdPOQuery As Button
    Friend WithEvents cmdKPDelay As Button
    Friend WithEvents cmdTotalDO As Button

#Region "Variables/Constants"
    ''' <summary>
    ''' With no As clause, the field is typed Object and can hold a value of any type. The same
    ''' applies to the other untyped fields below.
    ''' </summary>
    Private mvCheckAmtCheck

    Private msInvE_NoList2 As String  '先記著下次時傳回來Ap21Q
    Private msChangeMsgLF As String
    Private mvCheckAlertAmt As Decimal '客用明細表
    Private mvCheckAlertAmtA As Decimal '點菜印單
    Private mvShowMPOStatus '20150806 如果外帶不等於1的時候 FORM_ACTIVATE要KMSA030mpo顯示=select EDIT OR ADD
    Private msPOS02Mode As String
    Private mvTblHoldPrint As String
    Private msShowItemJPG As String
    Private msUsePayExt As String
    Private msPrintOrderNoNeg
    Private msPrintOrderOpenCode As String
    Private miMenuButtonSpace As Integer

    ''' <summary>
    ''' The field starts as Nothing and stays that way until an InvPrinter is assigned, so any use
    ''' of it needs that assignment to have happened first.
    ''' </summary>
    Private moInvPrn As InvPrinter
    Private mbInvE_AP7 As Boolean

    Private mvPrintOrderByArea As String
    Private msCalcPromo As String

    Private msLabelPrinter As String 'IR9 品名的列印機 B20
    Private msBillPrinter As String
    Private msOrderPrinter As String
    Private msPrintLabelDept As String

    Private mvTKAPID As String
    Private msPayTypeNo As String
    Private mvNoInvPayType As String
    Private mbInvVoidMode As Boolean
    ''' <summary>
    ''' Despite the mb prefix, the field is a Decimal amount, not a Boolean. It defaults to 0.
    ''' </summary>
    Private mbInvVoidAmt As Decimal
    '新版功能訊息
    Private msRunMsg As String
    Private msAP03TmpFmt As String
    Private mvDiscountNDItem As String
    Private mvPrintInvoice As String '列印明細

    Private mvInvE_Dir As String '每日統一發票所用目錄
    Private mvInvE_BakDir As String '每日統一發票所用備份目錄
    Private mvInvLoginCheck As String
    Private uTblInfo As TBLINFO
    Private mvIC_ADDAMT As Decimal
    Private mvIC_DEDUCT As Decimal
    Private msServiceNoAdjust As String
    Private msCalcService As String
    Private msTakeOutPriceType As String
    Private msTakeOutNS As String '1:與內用分開算 , 0:與內用一起計算
    ''' <summary>
    ''' Both customer-count thresholds are Integers and default to 0 until they are set.
    ''' </summary>
    Private miMinAmtCust As Integer '需n人以上才收取低消
    Private miMinAmtCust2 As Integer '需n人以上才收取低消
    Private msMinAmtTimeB As String  '低消限時內是 1:低消優先繼續點 0:限時優先
    Private msMinAmtCalcService As String ' 低消設定是否含服務費  1:含 0:不含
    Private mbCalcMinAmt As Boolean '要計算低消

    ''' <summary>
    ''' These per-method payment totals are Decimal, so sums of currency values keep exact cents,
    ''' which Double would not.
    ''' </summary>
    Private mdLINEPayAmt As Decimal
    Private mdCCardPayAmt As Decimal
    Private mdCUP_PayAmt As Decimal

    Private mvPrintCheckOFF As String
    Private mvPrintOrderOFF As String
    Private mvPrintLabelOFF As String
    Private mvLabelPrintType As String
    Private mvMsgFile As String
    Private mvDispMENUByArea As String
    Private mvMenuTypeFontSize
    Private mvMenuItemFontSize
    Private mvItemNoteFontSize
    Private mvDispItemByNo As String  '材料品項依序號顯示
    Private mvPOS02LeftFormat
    Private mvCashDrawerPort As String
    Private mvCashDrawerType As String
    Private mvCashDrawerOpen As String

    Private msWeightType As String
    Private msWeightPort As String
    Private mvDefAreaNo As String
    Private mvDefTblNo As String
    Private msAreaNo As String
    Private msTblNo As String
    Private msTblName As String
    ''' <summary>
    ''' Class-level Integer fields start at 0, so the table sequence and the four customer counts
    ''' read as zero until they are assigned.
    ''' </summary>
    Private miTblSeq As Integer
    Private mvCustCount01 As Integer
    Private mvCustCount02 As Integer
    Private mvCustCount03 As Integer
    Private mvCustCount04 As Integer
    Private mvPO_PICK As String '取貨單

    Private fvPO_UBNo As String '負責傳入取得PO_H的值
    Private mvConfirmClearTbl As String
    Private mvTblEnterTime As String

    Private miVIPDiscount As Integer
    Private mvDiscountRound As String '  N :無條件捨去 , R:四捨五入   ( KMSALIB.TW.ADD_DISCOUNT )
    Private msDiscountNoService As String   '0:Discount with service charge , 1:Discount without Service Charge
    Private mvServiceRate As String
    Private mvCalcTax '20150924 如果不計算稅 確認一下顯示 => KMSA030XA.VB POOUERY
    Private msICCardNo As String '為了要判斷數量 ( 數量處)
    ''' <summary>
    ''' A Long leaves room for a large running log sequence without the overflow an Integer would
    ''' hit above 2,147,483,647.
    ''' </summary>
    Private mvLogRno As Long '作業LOG  Sequence No
    Private mvCheckNoBase
    Private mvPrintLabelTakeOut As String '1:列印外帶標籤機 (因為可以有自取 , 外送 單要印) , 2:列印純外帶(自取) 不列印外送單
    Private msPrintLabel_K As String
    Private mvPrintOrderIN As String '不列印點菜單(外帶類)
    '98.11.24 新加入物件變數----------------------------
    Private mFG As FitsGrid

    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private fields above.
    ''' </summary>
    Dim mSelectedType As MENUTYPE

    '-------------------------------------------------
#End Region


    '98.11.30 取消價格四捨五入  98.12.05
#Region "Constants"
    ''' <summary>
    ''' VB's / operator always returns Double, so 1 / 100 evaluates to 0.01 at compile time. That
    ''' value is a binary approximation, not an exact hundredth.
    ''' </summary>
    Const C_ITEMPRICEOFF As Double = 1 / 100
#End Region

#Region "fgTmp Constants"
    ''' <summary>
    ''' The zero-based column indexes run from 0 through 24 without gaps, which gives 25 columns.
    ''' Inserting a column means shifting every constant after it.
    ''' </summary>
    Private Const FGTMP_ListNo As Integer = 0
    Private Const FGTMP_ItemName As Integer = 1
    Private Const FGTMP_PriceCap As Integer = 2
    Private Const FGTMP_Qty As Integer = 3
    Private Const FGTMP_Amt As Integer = 4
    Private Const FGTMP_Price As Integer = 5
    Private Const FGTMP_PriceType As Integer = 6
    Private Const FGTMP_ItemType As Integer = 7
    Private Const FGTMP_TypeNo As Integer = 8
    Private Const FGTMP_KPType As Integer = 9 '20150618 在原本KMSA030由P_Menu顯示的時候顯示KPType 可能會影響到列印所以拿掉=> KMSA030A.vb CalcTotal
    Private Const FGTMP_ItemNote As Integer = 10
    Private Const FGTMP_DelMark As Integer = 11
    Private Const FGTMP_MenuRemark As Integer = 12
    Private Const FGTMP_AvailQty As Integer = 13
    ''' <summary>
    ''' Visual Basic identifiers are case-insensitive, so the Fgtmp_ spelling refers to the same
    ''' kind of constant as the FGTMP_ ones.
    ''' </summary>
    Private Const Fgtmp_ItemCode As Integer = 14
    Private Const Fgtmp_CtrlFlag As Integer = 15
    ''' <summary>
    ''' Each price column sits exactly 3 positions before its caption column. For example,
    ''' FGTMP_Price2 at 17 plus 3 gives FGTMP_Price2Cap at 20, and code that relies on this offset
    ''' breaks if either group moves.
    ''' </summary>
    Private Const FGTMP_Price1 As Integer = 16
    Private Const FGTMP_Price2 As Integer = 17
    Private Const FGTMP_Price3 As Integer = 18
    Private Const FGTMP_Price1Cap As Integer = 19
    Private Const FGTMP_Price2Cap As Integer = 20
    Private Const FGTMP_Price3Cap As Integer = 21
    Private Const FGTMP_ServType As Integer = 22
    ''' <summary>
    ''' FGTMP_RNo and FGTMP_PromoFlag are the last two indexes, 23 and 24, so a grid built from
    ''' these constants needs at least 25 columns.
    ''' </summary>
    Private Const FGTMP_RNo As Integer = 23
    Private Const FGTMP_PromoFlag As Integer = 24

#End Region

End Class
