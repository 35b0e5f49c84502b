' Builds a merged summary of the current order from the rows of fmAP03.fgTmp, then shows it as a
' modal dialog. Rows with the same item name, price caption and note are folded into one line with
' summed quantity and amount. Lines are numbered only after all merging is done. The Tag value set
' by the buttons tells ShowForm, once the dialog closes, whether the clear-all choice was made.
Option Explicit On

Imports System.Windows.Forms

Public Class fmOrderList3

    ''' <summary>
    ''' Column indexes of this form's fgList, in the same order as the header built in ShowForm.
    ''' </summary>
    Const FGList_ListNo As Integer = 0
    Const FGList_ItemName As Integer = 1
    Const FGList_PriceCap As Integer = 2
    Const FGList_Qty As Integer = 3
    Const FGList_Amt As Integer = 4
    Const FGList_ItemNote As Integer = 5

    ''' <summary>
    ''' Column indexes of fmAP03.fgTmp, the source grid read row by row in ShowForm.
    ''' </summary>
    Const FGTMP_ListNo As Integer = 0
    Const FGTMP_ItemName As Integer = 1
    Const FGTMP_PriceCap As Integer = 2
    Const FGTMP_Qty As Integer = 3
    Const FGTMP_Amt As Integer = 4
    Const FGTMP_Price As Integer = 5
    Const FGTMP_PriceType As Integer = 6
    Const FGTMP_ItemType As Integer = 7
    Const FGTMP_TypeNo As Integer = 8
    Const FGTMP_KPType As Integer = 9
    Const FGTMP_ItemNote As Integer = 10

    ''' <summary>
    ''' Called from New after InitializeComponent. Any error goes to ErrorProc and execution resumes
    ''' at the next statement.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo L1

        Dim Tip As New System.Windows.Forms.ToolTip()
        Tip.SetToolTip(Me.lblProgID, App.UpdateDate)

        bmBase.initCaption(Me, False)
        Me.Text = ""
        Me.lblDate.Text = Format(Now, "yyyy-MM-dd")

        Me.lblProgID.Text = "fmOrderList3"

        bmBase.CCenterForm(Me)
        Me.Cursor = Cursors.Default

        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("InitForm:" & Me.lblProgID.Text)
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True after the dialog closes. pbClearAll is only ever set to True, when the
    ''' clear-all button was used; otherwise the caller's value is left as it was.
    ''' </summary>
    Public Function ShowForm(ByRef pbClearAll As Boolean) As Boolean
        On Error GoTo L2

        Dim lcItem As String
        Dim lcAmt As Decimal
        Dim lcLastI As Integer

        Dim lcQty As Decimal
        Dim lcItemType As Object
        Dim lcItemName As String
        Dim lcPriceCap As String
        Dim lcItemNote As String
        Dim lcInt1 As Integer, lcI As Integer
        Dim zAmt As Decimal
        Dim lcItemDscp As String
        Dim lcLeftItemDscp As String
        Dim i As Integer

        ShowForm = False
        ' Keeping only the header row makes each call start from an empty list.
        Me.fgList.Rows = 1
        Me.fgList.Cols = 6

        If gsTableService = "Y" Then
        Else
            Me.cmdClearAll.Visible = True
        End If

        Me.lblTotal.Text = fmAP03.lblSubTotal.Text

        zAmt = 0
        Call GridFunc.FGSetHeader(Me.fgList, bmBase._T("^項次|<品  名| |>數量|>金 額|<備  註", ""))
        With fmAP03.fgTmp
            For lcI = 1 To .Rows - 1
                lcItemName = .Item(lcI, FGTMP_ItemName)
                lcPriceCap = .Item(lcI, FGTMP_PriceCap)
                lcItemNote = .Item(lcI, FGTMP_ItemNote)
                lcItemDscp = lcPriceCap & lcItemNote
                lcItemType = .Item(lcI, FGTMP_ItemType)
                lcQty = ValFS(.Item(lcI, FGTMP_Qty))
                lcAmt = ValFS(.Item(lcI, FGTMP_Amt))
                Select Case lcItemType
                    Case "A1", "T1"
                    Case Else
                        zAmt = zAmt + lcQty
                End Select

                ' The search starts at row 1 and moves below each same-name row whose description
                ' differs. For example, Tea/Large 1, then Tea/Small 2, then Tea/Large 3 gives two
                ' lines, with the Tea/Large quantity becoming 4.
                lcInt1 = 1
                Do Until False
                    ' This searches column 1 (item name) from row lcInt1. A result above 0 is a
                    ' matching row; any other value ends the search and adds a new line.
                    lcLastI = Me.fgList.FindRow(lcItemName, lcInt1, 1, False)
                    Console.WriteLine("findrow:" & lcLastI)

                    ' The leading tab leaves the line-number column empty, since it is filled in
                    ' after the loop.
                    lcItem = vbTab
                    lcItem = lcItem & lcItemName & vbTab
                    lcItem = lcItem & lcPriceCap & vbTab
                    lcItem = lcItem & lcQty & vbTab
                    lcItem = lcItem & lcAmt & vbTab
                    lcItem = lcItem & lcItemNote & vbTab
                    If lcLastI > 0 Then
                        lcLeftItemDscp = Me.fgList(lcLastI, FGList_PriceCap) & Me.fgList(lcLastI, FGList_ItemNote)
                        Console.WriteLine("LeftitemDscp:[" & lcLeftItemDscp & "]")
                        Console.WriteLine("itemdscp:[" & lcItemDscp & "]")
                        If lcLeftItemDscp = lcItemDscp Then
                            Me.fgList(lcLastI, FGList_Qty) = lcQty + ValFS(Me.fgList(lcLastI, FGList_Qty))
                            Me.fgList(lcLastI, FGList_Amt) = lcAmt + ValFS(Me.fgList(lcLastI, FGList_Amt))
                            Exit Do
                        End If
                        lcInt1 = lcLastI + 1
                    Else
                        Me.fgList.AddItem(lcItem)
                        lcLastI = Me.fgList.Rows - 1
                        Exit Do
                    End If
                Loop
                Select Case lcItemType
                    Case "S2", "SX"
                        ' Right-aligns the item name for S2 and SX rows, on either the merged row
                        ' or the newly added one.
                        Me.fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, lcLastI, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                End Select
            Next
        End With
        Me.fgList.AutoSize(0, Me.fgList.Cols)
        ' Numbering waits until every merge is done, so the numbers match the final row order.
        For i = 1 To Me.fgList.Rows - 1
            Me.fgList(i, FGList_ListNo) = i
        Next
        ' Clearing Tag stops an earlier clear-all from carrying over into this showing.
        Me.Tag = ""
        Me.ShowDialog()
        If Me.Tag = "ClearAll" Then
            pbClearAll = True
        End If
        ShowForm = True

        On Error Resume Next
        Exit Function
L2:
        bmBase.ErrorProc("ShowForm")
        Resume Next
    End Function

    Private Sub fmBlank_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        ' Hiding ends the modal ShowDialog without setting Tag, so ShowForm does not report
        ' clear-all.
        Me.Hide()
    End Sub

    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()
    End Sub

    Private Sub cmdClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearAll.Click
        On Error GoTo L1

        ' ShowForm reads this Tag once ShowDialog returns after the Hide.
        Me.Tag = "ClearAll"
        Me.Hide()
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("cmdClearAll_Click")
        Resume Next
    End Sub
End Class
