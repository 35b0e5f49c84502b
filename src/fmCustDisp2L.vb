''' <summary>
''' Mirrors the order grid and subtotal of fmAP03 into a second, customer-facing grid. The
''' constructor builds the layout once through initForm: it places the window, preferring a second
''' screen when there is one, and reads the window and column widths from parameters. ShowMsg is
''' then called from elsewhere each time the order changes, copying either the newest row or the
''' whole block of rows. Both methods pass errors to ErrorSave and carry on.
''' </summary>
Public Class fmCustDisp2L
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The FGTMP_ constants index the grid columns; cells are copied by position from fmAP03.fgTmp,
    ''' so these positions line up with that grid's columns.
    ''' </summary>
    Const DISP_COLS As Integer = 15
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
    Const FGTMP_DelMark As Integer = 11
    Const FGTMP_Remark As Integer = 12
    Const FGTMP_AvailQty As Integer = 13
    Const Fgtmp_ItemCode As Integer = 14

    Public Sub ShowMsg()
        On Error GoTo ErrHandler
        lblTotal.Text = fmAP03.lblSubTotal.Text

        Dim r As Object
        Dim v As String

        With fmAP03.fgTmp
            r = .Rows
            ' When the source has exactly one row more than this grid and its cursor is on that
            ' last row, only the new row is copied. For example, with 6 source rows, 5 here and
            ' source Row 5, only row 5 is copied; any other case recopies rows 1 to r-1.
            If (r = fgTmp.Rows + 1) And (.Row = r - 1) Then
                fgTmp.Rows = r
                ' Reads columns 0 through Fgtmp_ItemCode of the row as one text value and writes
                ' it to the same range here.
                v = .Cell(0, r - 1, 0, r - 1, Fgtmp_ItemCode)
                fgTmp.Cell(0, r - 1, 0, r - 1, Fgtmp_ItemCode) = v
            Else
                fgTmp.Rows = r
                ' Skipped when the source holds only the header row, so there is nothing to copy.
                If (r > 1) Then
                    v = .Cell(0, 1, 0, r - 1, Fgtmp_ItemCode)
                    fgTmp.Cell(0, 1, 0, r - 1, Fgtmp_ItemCode) = v
                End If
            End If

            '2019/Dec/30 
            If gvCustApp = "T2" Then
                ' For T2, each row's hidden state follows the source, so rows hidden there are
                ' hidden here too.
                For n = 1 To r - 1
                    If fmAP03.fgTmp.RowHidden(n) Then
                        fgTmp.RowHidden(n) = True
                    Else
                        fgTmp.RowHidden(n) = False
                    End If
                Next
            End If

        End With

        ' From here on, errors are ignored rather than logged.
        On Error Resume Next
        fgTmp.Row = fgTmp.Rows - 1
        ' FGTMP_Remark's value, 12, is used as a row-count threshold. Past it, the grid scrolls so
        ' the last row is the top visible row.
        If r > FGTMP_Remark Then fgTmp.TopRow = r - 1

        Exit Sub
ErrHandler:
        ' Logs the error and resumes at the next statement, so a failed copy does not skip the
        ' steps after it.
        ErrorSave("frmCustDisp2L_ShowMsg", "")
        Resume Next
    End Sub

    Private Sub initForm()
        Dim v As String
        Dim bChkBox As Boolean
        Dim w As Integer
        Dim w1 As Integer, w2 As Integer, w3 As Integer, w4 As Integer, w5 As Integer, w6 As Integer
        Dim a() As String

        On Error GoTo ErrHandler

        If goFC.GetParamValue("CustDispWidth", v) = False Then v = ""
        w = ValFS(v)

        WriteLog("fmCustDisp2L.initForm:" & v)


        '中央子測試機
        Me.C1SizerLight1.Enabled = False
        Dim scrInfo As Screen

        Me.StartPosition = FormStartPosition.Manual
        ' With more than one screen, the form sits on the second screen below fmCustDisp and takes
        ' the remaining height.
        If Screen.AllScreens.Length > 1 Then
            '多於1個screen，副機第2個screen先存在
            scrInfo = Screen.AllScreens(1)
            Me.Left = scrInfo.Bounds.Left
            Me.Top = scrInfo.Bounds.Top + fmCustDisp.Height
            Me.Height = scrInfo.Bounds.Height - fmCustDisp.Height
            Me.fgTmp.Height = Me.Height
        Else
            scrInfo = Screen.AllScreens(0)
            Me.Left = scrInfo.Bounds.Left
            Me.Top = scrInfo.Bounds.Top + 180
        End If

        '大於1024時可調跑馬顯示長度
        If scrInfo.Bounds.Width > 1024 Then
            ' On screens wider than 1024, the width scales with the screen. For example, 1920 /
            ' 1024 * 330 = 618.75, which Int truncates to 618.
            Me.Width = Int(scrInfo.Bounds.Width / 1024 * 330)
            fgTmp.Width = Me.Width
        End If

        ' A positive CustDispWidth overrides the scaled width.
        If w > 0 Then
            Me.Width = w
            fgTmp.Width = Me.Width
        End If

        initCaption(Me, False)

        w1 = 24
        w2 = 100 + 50
        w3 = 45
        w4 = 30
        w5 = 60
        w6 = 60
        If goFC.GetParamValue("CustDispFmt", v) = False Then v = ""
        a = Split(v, "/")
        ' CustDispFmt must hold exactly six slash-separated widths, such as "30/160/45/30/60/60".
        ' Otherwise every default is kept, and each part that is not positive also keeps its
        ' default.
        If UBound(a) = 5 Then
            If ValFS(a(0)) > 0 Then w1 = ValFS(a(0))
            If ValFS(a(1)) > 0 Then w2 = ValFS(a(1))
            If ValFS(a(2)) > 0 Then w3 = ValFS(a(2))
            If ValFS(a(3)) > 0 Then w4 = ValFS(a(3))
            If ValFS(a(4)) > 0 Then w5 = ValFS(a(4))
            If ValFS(a(5)) > 0 Then w6 = ValFS(a(5))

        End If

        With fgTmp
            ' The grid starts with only the header row; ShowMsg sets the row count later.
            .Cols = DISP_COLS : .Rows = 1 : .FontSize = 13

            .Item(0, 1) = _T("品名", "")
            .Item(0, 2) = _T("", "")    'Unit
            .Item(0, 3) = _T("數", "")
            .Item(0, 4) = _T("金額", "")
            .Item(0, FGTMP_ItemNote) = _T("口味", "")

            ' These columns stay in the grid but are hidden, so copied column positions still
            ' match the source.
            .ColHidden(FGTMP_TypeNo) = True
            .ColHidden(FGTMP_Price) = True
            .ColHidden(FGTMP_PriceType) = True
            .ColHidden(FGTMP_ItemType) = True
            .ColHidden(FGTMP_KPType) = True
            .ColHidden(FGTMP_DelMark) = True
            .ColHidden(FGTMP_AvailQty) = True
            .ColHidden(Fgtmp_ItemCode) = True

            .ColWidth(FGTMP_ListNo) = w1
            .ColWidth(FGTMP_ItemName) = w2
            .ColWidth(FGTMP_PriceCap) = w3
            .ColWidth(FGTMP_Qty) = w4
            .ColWidth(FGTMP_Amt) = w5
            .ColWidth(FGTMP_ItemNote) = w6

        End With

        lblTotal.Text = ""
        lblSub.Text = _T("消費合計", "")

        Me.Cursor = Cursors.Default
        DoEvents()

        '中央子測試機
        Me.C1SizerLight1.Enabled = True

        On Error Resume Next
        Exit Sub

ErrHandler:
        ErrorSave("initForm", "")
        Resume Next

    End Sub
    ''' <summary>
    ''' initForm runs after InitializeComponent because it uses the designer's controls.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        initForm()
    End Sub
End Class
