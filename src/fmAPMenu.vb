' Declares the fields, column numbers and Windows API calls for a designer-built form. The form
' holds four pay-code text box and button pairs, a code panel with a grid and its query, add,
' delete and set buttons, and a five-page tab control of check boxes and text boxes for settings.
' Column index constants give the grid's layout. Two user32 imports let the form find another
' top-level window by class or title and bring it to the front.
Imports System.Data.SqlClient
Imports System.IO.File
Imports ADODB
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The pay codes come as four numbered pairs, each text box beside its own button, so code for
    ''' one pair usually has a twin for the other three.
    ''' </summary>
    Friend WithEvents txtPayCode4 As System.Windows.Forms.TextBox
    Friend WithEvents cmdPayCode4 As System.Windows.Forms.Button
    Friend WithEvents txtPayCode3 As System.Windows.Forms.TextBox
    Friend WithEvents cmdPayCode3 As System.Windows.Forms.Button
    Friend WithEvents txtPayCode2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdPayCode2 As System.Windows.Forms.Button
    Friend WithEvents txtPayCode1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdPayCode1 As System.Windows.Forms.Button
    Friend WithEvents cmdHQSyncCode As System.Windows.Forms.Button
    Friend WithEvents cmdCode_Set As System.Windows.Forms.Button
    Friend WithEvents cmdCode_KPType As System.Windows.Forms.Button
    ''' <summary>
    ''' This panel gathers the code grid and the query, add, delete and set buttons that work on it.
    ''' </summary>
    Friend WithEvents pnlXXCode As System.Windows.Forms.Panel
    Friend WithEvents cmdSetCodeSU As System.Windows.Forms.Button
    Friend WithEvents cmdDelCode As System.Windows.Forms.Button
    Friend WithEvents cmdAddCode As System.Windows.Forms.Button
    Friend WithEvents cmdQryCode As System.Windows.Forms.Button
    ''' <summary>
    ''' The Classic grid is addressed by row and column number, and the FGCODE constants below
    ''' supply the column numbers.
    ''' </summary>
    Friend WithEvents fgCode As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    ''' <summary>
    ''' The tab control's pages are numbered 0 to 4. The parameter controls below are spread across
    ''' these pages.
    ''' </summary>
    Friend WithEvents tabParam As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pagParam0 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pagParam1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdAddParam As System.Windows.Forms.Button
    Friend WithEvents pagParam2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pagParam3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pagParam4 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdSetParam As System.Windows.Forms.Button
    Friend WithEvents chkCalcTax As System.Windows.Forms.CheckBox
    Friend WithEvents chkInputCustCount As System.Windows.Forms.CheckBox
    Friend WithEvents chkModProd As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseMultiOrder As System.Windows.Forms.CheckBox
    Friend WithEvents chkShiftReportByCasher As System.Windows.Forms.CheckBox
    Friend WithEvents chkDailyNoClear As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispItemByNo As System.Windows.Forms.CheckBox
    Friend WithEvents chkTableService As System.Windows.Forms.CheckBox
    Friend WithEvents txtBakPath As System.Windows.Forms.TextBox
    Friend WithEvents txtWriteSlip As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceRate As System.Windows.Forms.TextBox
    Friend WithEvents txtDiscountRound As System.Windows.Forms.TextBox
    Friend WithEvents txtStoreViewRate As System.Windows.Forms.TextBox
    Friend WithEvents txtPOHead As System.Windows.Forms.TextBox
    Friend WithEvents txtCustApp As System.Windows.Forms.TextBox
    Friend WithEvents txtCustCheckType As System.Windows.Forms.TextBox
    Friend WithEvents txtCheckTblTime As System.Windows.Forms.TextBox
    Friend WithEvents chkBKSendBHQ As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Font sizes and passwords use a text box followed by a Button, the same pairing as the pay
    ''' codes.
    ''' </summary>
    Friend WithEvents txtMenuTypeFontSize As System.Windows.Forms.TextBox
    Friend WithEvents cmdMenuTypeFontSize As System.Windows.Forms.Button
    Friend WithEvents chkShowTableTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkCalcWeekDayNS As System.Windows.Forms.CheckBox
    Friend WithEvents chkCalcService As System.Windows.Forms.CheckBox
    Friend WithEvents chkServiceNoReturn As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoginCheck As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoginCard As System.Windows.Forms.CheckBox
    Friend WithEvents txtReturnPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdReturnPassword As System.Windows.Forms.Button
    Friend WithEvents txtCashDrawerPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdCashDrawerPassword As System.Windows.Forms.Button
    Friend WithEvents txtMenuItemFontSize As System.Windows.Forms.TextBox
    Friend WithEvents cmdMenuItemFontSize As System.Windows.Forms.Button
    Friend WithEvents chkConfirmClearTbl As System.Windows.Forms.CheckBox
    Friend WithEvents chkTakeOutND As System.Windows.Forms.CheckBox
    Friend WithEvents chkTakeOutNS As System.Windows.Forms.CheckBox
    Friend WithEvents txtItemNoteFontSize As System.Windows.Forms.TextBox
    Friend WithEvents cmdItemNoteFontSize As System.Windows.Forms.Button

    ''' <summary>
    ''' The constants are zero-based grid columns running from 0 to 7. The grid needs at least eight
    ''' columns for all of them to be valid, and moving a column means changing its constant. For
    ''' example, FGCODE_Dscp reads column 3.
    ''' </summary>
    Private Const FGCODE_Rno As Integer = 0
    Private Const FGCODE_CodeType As Integer = 1
    Private Const FGCODE_Code As Integer = 2
    Private Const FGCODE_Dscp As Integer = 3
    Private Const FGCODE_ProgCode As Integer = 4
    Private Const FGCODE_Remark As Integer = 5
    Private Const FGCODE_filedate As Integer = 6
    Private Const FGCODE_upddate As Integer = 7

    ''' <summary>
    ''' The alias binds the ANSI entry point. Passing Nothing for the class name matches by window
    ''' title alone. It returns 0 when no window matches.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    ''' <summary>
    ''' This takes an IntPtr while FindWindow returns an Integer, so a handle found above must be
    ''' wrapped, as with New IntPtr(h), before it is passed here.
    ''' </summary>
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As IntPtr) As Integer ' for .net

End Class
