' Declares the designer half of a Windows Forms form. It releases the designer's component
' container when the form is disposed. It also holds the controls used by the form's event code:
' two classic flex grids, navigation buttons, import, export and rebuild buttons, file and folder
' dialogs, and a text box. Finally, it defines the column-index constants by which grid cells are
' addressed.
Imports Lib_Ctrl
Imports VELROREN.Prompt


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmPromo
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call (disposing True). During
            ' finalization they are left alone. The Nothing check also covers a form whose
            ' container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form still releases its resources even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdExportData As System.Windows.Forms.Button
    Friend WithEvents fgCheck As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents fgDOItem As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdLast As System.Windows.Forms.Button
    Friend WithEvents cmdFirst As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdPrevious As System.Windows.Forms.Button
    Friend WithEvents cmdRebuild As System.Windows.Forms.Button
    Friend WithEvents cmdImportData As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtAvailTime As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label

    Private mIXLATO_PromoItem As IXLATO_Pormo
    Private miListNo As Integer
    Private mByCall As Boolean
    Private mvQuerySQL As String
    Const C_PriceCap = "S"
    '--- Grid Function Macro ---
    Const FGTMP_ListNo = 0
    Const FGTMP_ItemName = 1
    Const FGTMP_PriceCap = 2
    Const FGTMP_Qty = 3
    Const FGTMP_Amt = 4
    Const FGTMP_Price = 5
    Const FGTMP_PriceType = 6
    Const FGTMP_ItemType = 7
    Const FGTMP_TypeNo = 8
    Const FGTMP_KPType = 9
    Const FGTMP_ItemNote = 10
    Const FGTMP_DelMark = 11
    Const FGTMP_Remark = 12
    Const FGTMP_AvailQty = 13
    Const Fgtmp_ItemCode = 14
    Const Fgtmp_CtrlFlag = 15

    ''' <summary>
    ''' CK_ indices 0 to 13 form a separate set, so one number names different columns: 2 is
    ''' CK_MatchItem here but FGTMP_PriceCap above.
    ''' </summary>
    Const CK_PromoName = 0
    Const CK_CheckItem = 1
    Const CK_MatchItem = 2
    Const CK_MatchGroup = 3
    Const CK_MatchItem2 = 4
    Const CK_MatchGroup2 = 5
    Const CK_PromoType = 6
    Const CK_PriceCode = 7
    Const CK_MatchQty = 8
    Const CK_Remark = 9
    Const CK_StoreID = 10
    Const CK_PDateB = 11
    Const CK_PDateE = 12
    Const CK_CheckGroup = 13


    Dim mMode As FormMode

    Dim mfgList As FitsGrid
    Dim mfgCheck As FitsGrid
    Dim mvGroupField As String
    Dim mvTypeNo As String
    Dim mbPromoFlag As Boolean
    Dim mbFromCheck As Boolean
    Dim mvGroupCol As Integer
    '---List grid Colum 
    Const col_RNo = 0
    Const col_PromoName = 1
    Const col_MatchItem = 2
    Const col_MatchGroup = 3
    Const col_MatchItem2 = 4
    Const col_MatchGroup2 = 5
    Const col_PDateB = 6
    Const col_PDateE = 7
    Const col_PromoType = 8
    Const col_CheckItem = 9
    Const col_CheckGroup = 10
    Const col_PriceCode = 11
    Const col_MatchQty = 12
    Const col_Remark = 13
    Const col_StoreID = 14
    Const col_UserID = 15
    Const col_FileDate = 16
    Const col_UPDDate = 17
End Class
