' Drives a customer-facing display that shows three lines of text above a copy of the order grid
' held in fmAP03.fgTmp. ShowForm fills the labels, shows the form and calls ShowOrderI to mirror
' the grid, while ShowMsg changes only the text. HideForm does not hide at once: it starts Timer1,
' and Timer1_Tick hides the form on the third tick and deletes a marker file. A ShowForm call in
' between stops the timer and resets the shared counter l. The constructor sets layout, screen
' placement and column widths once through initForm.
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic
Public Class fmCustDispFS
    ''' <summary>
    ''' Column count of the display grid. It must be larger than the highest index below (14), so
    ''' every copied column exists here.
    ''' </summary>
    Const DISP_COLS = 15

    ''' <summary>
    ''' Column indexes shared with fmAP03.fgTmp. ShowOrderI copies by position, so these must match
    ''' that grid's layout.
    ''' </summary>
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
    Const FGTMP_AvailQty As Integer = 13
    Const Fgtmp_ItemCode = 14

    ''' <summary>
    ''' Counts Timer1 ticks since HideForm started the countdown. ShowForm resets it, and so does
    ''' the tick that hides the form.
    ''' </summary>
    Dim l As Integer
    Public Sub HideForm()
        On Error GoTo L1

        ' With a 1000 ms interval and a limit of three ticks in Timer1_Tick, the form hides about
        ' three seconds after this call unless ShowForm runs first.
        Timer1.Interval = 1000
        Timer1.Enabled = True
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("HideForm")
        Resume Next
    End Sub
    Public Sub ShowForm(ByVal psLine1 As String, ByVal psLine2 As String, _
                        ByVal psLine3 As String)
        On Error GoTo L1
        Dim lsTmp1 As String = ""
        Dim lsTmp2 As String = ""

        bmBase.WriteLog("fmCustDispFS.ShowForm")
        ' This cancels a pending hide. The tick count l is reset, so the next countdown
        ' starts from zero.
        Timer1.Enabled = False
        l = 0
        lblLine1.Text = psLine1
        lblLine2.Text = psLine2
        lblLine3.Text = psLine3

        Me.Show()
        ShowOrderI()
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorSave("fmCustDispFS_ShowForm", "")
        Resume Next
    End Sub
    Public Sub ShowMsg(ByVal psLine1 As String, ByVal psLine2 As String, _
                        ByVal psLine3 As String)
        On Error GoTo L1
        Dim lsTmp1 As String = ""
        Dim lsTmp2 As String = ""

        ' Only the labels change here; the grid and any pending hide countdown are left as they
        ' are.
        lblLine1.Text = psLine1
        lblLine2.Text = psLine2
        lblLine3.Text = psLine3

L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorSave("fmCustDispFS_ShowMsg", "")
        Resume Next
    End Sub
    Public Sub ShowOrderI()
        On Error GoTo L1

        Dim i, j, lnRows As Object
        Dim lsItemCode As String
        With fmAP03.fgTmp
            lnRows = .Rows
            ' Fast path: the source grid has exactly one more row than this one, and its cursor is
            ' on that last row, so only the new row is copied. Example: this grid has 4 rows and
            ' the source has 5 with Row = 4, so only row 4 is copied.
            If lnRows = fgTmp.Rows + 1 And _
                           .Row = lnRows - 1 Then
                fgTmp.Rows = CInt(lnRows)
                lsItemCode = CStr(.Cell(CellPropertySettings.flexcpText, _
                                        CInt(lnRows - 1), 0, CInt(lnRows - 1), _
                                        Fgtmp_ItemCode))
                fgTmp.Cell(CellPropertySettings.flexcpText, _
                                           CInt(lnRows - 1), 0, CInt(lnRows - 1), _
                                           Fgtmp_ItemCode) = lsItemCode
            Else
                ' Any other change, such as removed, edited or several new rows, resizes to match
                ' and copies data rows 1 to lnRows - 1. A source with only the header row leaves
                ' just the header and copies nothing.
                fgTmp.Rows = CInt(lnRows)
                If lnRows > 1 Then
                    lsItemCode = CStr(.Cell(CellPropertySettings.flexcpText, _
                                            1, 0, CInt(lnRows - 1), Fgtmp_ItemCode))
                    fgTmp.Cell(CellPropertySettings.flexcpText, _
                                           1, 0, CInt(lnRows - 1), Fgtmp_ItemCode) = lsItemCode
                End If
            End If
        End With
        ' In this mode a source row that is hidden is hidden here too, one row at a time, so both
        ' grids show the same lines.
        If gvCustApp = "T2" Then   '來數隱藏
            For j = 1 To lnRows - 1
                If fmAP03.fgTmp.RowHidden(CInt(j)) = True Then
                    fgTmp.RowHidden(CInt(j)) = True
                Else
                    fgTmp.RowHidden(CInt(j)) = False
                End If
            Next
        End If
L0:
        On Error Resume Next
        ' Control reaches here after normal completion and also after an error, because L1 resumes
        ' into code that falls through. It selects the last row, and once the source has more than
        ' 12 rows (the value of FGTMP_Remark) it scrolls that row to the top.
        fgTmp.Row = fgTmp.Rows - 1
        If lnRows > FGTMP_Remark Then
            fgTmp.TopRow = CInt(lnRows - 1)
        End If
        Exit Sub
L1:
        bmBase.ErrorProc("fmCustDispFS_ShowOrderI")
        Resume Next
    End Sub
    Private Sub initForm()
        On Error GoTo L1
        Dim sArray() As String
        Dim wHd As System.Windows.Forms.Control
        Dim lcs As System.Windows.Forms.Screen
        Dim lsTmp As String
        Dim lnSc1 As Integer = 24
        Dim lnSc2 As Integer = 150
        Dim lnSc3 As Integer = 45
        Dim lnSc4 As Integer = 30
        Dim lnSc5 As Integer = 60
        Dim lnSc6 As Integer = 60
        wHd = Me
        bmBase.initCaption(wHd, False)
        Me.Text = ""
        ' The sizer stays disabled while the layout changes and is enabled again after DoEvents at
        ' the end.
        Me.C1SizerLight1.Enabled = False
        Me.StartPosition = FormStartPosition.Manual
        ' With a second monitor the form covers that monitor's whole bounds. Otherwise it only
        ' moves to the primary screen's corner and keeps its designed size.
        If System.Windows.Forms.Screen.AllScreens.Length > 1 Then
            lcs = System.Windows.Forms.Screen.AllScreens(1)
            Me.Left = lcs.Bounds.Left
            Me.Top = lcs.Bounds.Top
            Me.Height = lcs.Bounds.Height
            Me.Width = lcs.Bounds.Width
        Else
            lcs = System.Windows.Forms.Screen.AllScreens(0)
            Me.Left = lcs.Bounds.Left
            Me.Top = lcs.Bounds.Top
        End If
        If goFC.GetParamValue("CustDispFmt", lsTmp) = False Then
            lsTmp = ""
        End If
        ' CustDispFmt holds six slash-separated widths for columns 0 to 4 and the ItemNote column.
        ' UBound = 5 means exactly six parts; any other count keeps all defaults. Each part
        ' replaces its default only when positive, so "30/200/0/40/70/80" keeps 45 for column 2.
        sArray = Split(lsTmp, "/")
        If UBound(sArray) = 5 Then
            If bmBase.ValFS(sArray(0)) > 0 Then lnSc1 = System.Convert.ToInt32(bmBase.ValFS(sArray(0)))
            If bmBase.ValFS(sArray(1)) > 0 Then lnSc2 = System.Convert.ToInt32(bmBase.ValFS(sArray(1)))
            If bmBase.ValFS(sArray(2)) > 0 Then lnSc3 = System.Convert.ToInt32(bmBase.ValFS(sArray(2)))
            If bmBase.ValFS(sArray(3)) > 0 Then lnSc4 = System.Convert.ToInt32(bmBase.ValFS(sArray(3)))
            If bmBase.ValFS(sArray(4)) > 0 Then lnSc5 = System.Convert.ToInt32(bmBase.ValFS(sArray(4)))
            If bmBase.ValFS(sArray(5)) > 0 Then lnSc6 = CInt(bmBase.ValFS(sArray(5)))
        End If
        With Me.fgTmp
            .Cols = DISP_COLS
            .Rows = 1
            .FontSize = 13
            .Item(0, 1) = bmBase._T("品名", "")
            .Item(0, 2) = bmBase._T("", "")
            .Item(0, 3) = bmBase._T("數", "")
            .Item(0, 4) = bmBase._T("金額", "")
            .Item(0, FGTMP_ItemNote) = bmBase._T("口味", "")
            ' Columns holding internal data stay in the grid so ShowOrderI can copy them, but they
            ' are hidden from the customer.
            .ColHidden(FGTMP_TypeNo) = True
            .ColHidden(FGTMP_Price) = True
            .ColHidden(FGTMP_PriceType) = True
            .ColHidden(FGTMP_ItemType) = True
            .ColHidden(FGTMP_KPType) = True
            .ColHidden(FGTMP_DelMark) = True
            .ColHidden(FGTMP_AvailQty) = True
            .ColHidden(Fgtmp_ItemCode) = True
            .ColWidth(0) = CInt(lnSc1)
            .ColWidth(1) = CInt(lnSc2)
            .ColWidth(2) = CInt(lnSc3)
            .ColWidth(3) = CInt(lnSc4)
            .ColWidth(4) = CInt(lnSc5)
            .ColWidth(FGTMP_ItemNote) = CInt(lnSc6)
        End With
        bmBase.DoEvents()
        Me.C1SizerLight1.Enabled = True
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorSave("fmCustDispFS.InitForm", "")
        Resume Next
    End Sub


    Public Sub New()
        InitializeComponent()
        ' initForm uses the designer controls, so it must run after InitializeComponent.
        Me.initForm()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo L1
        l = l + 1
        ' On the third tick the countdown ends: the counter is reset, the timer stopped, the form
        ' hidden and the marker file removed.
        If l >= 3 Then
            l = 0
            Timer1.Enabled = False
            Me.Hide()
            ClearPOSONfile()
        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorSave("fmCustDsipFS.Timer", "")
        Resume Next
    End Sub
    Private Sub ClearPOSONfile()
        ' Errors are ignored here, so a missing or locked file does not stop the hide.
        On Error Resume Next
        If bmBase.FileExists("C:\Image\POS.ON") = True Then
            System.IO.File.Delete("C:\Image\POS.ON")
        End If
    End Sub
End Class
