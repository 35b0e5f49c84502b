' Runs a modal discount picker for an order and returns the chosen discount to the caller.
' CalcDiscount03 scans the caller's order grid. It splits the lines into a non-discountable amount
' and per-category subtotals, then either applies a given rate at once or shows the form. Three
' tabs offer a rate on the discountable amount (fg0), rates per category (fg2 over fgTypeSum) and
' a rate on the total with or without service (fg3), and each one feeds a percentage through
' CalcDiscByRate. The OK and Cancel buttons write lblDiscount.Tag and mvDiscountDscp and clear
' mvCancel before hiding, and CalcDiscount03 reads those back after ShowDialog returns.
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Holds the per-call order amounts and parameter values in the fields below, so CalcDiscount03
''' must run before any click handler uses them.
''' </summary>
Public Class fmDiscountType
    Private msOrderPID As String

    Private mdService As Decimal        ''服務費
    Private mdOrderAmt As Decimal       ''原訂單金額
    Private mvDiscountNoMinAmt     ''折扣低消
    ''' <summary>
    ''' Set to True before ShowDialog; only cmdOK, cmdOK2, cmdOK3 and cmdCancel set it to False, so
    ''' leaving by cmdExit or closing the window makes CalcDiscount03 return False.
    ''' </summary>
    Private mvCancel     ''按取消鈕
    Private mvDiscountDscp     ''折扣別
    ''' <summary>
    ''' CalcDiscByRate also tests "2", "S" and "R"; an empty value, set when the parameter is
    ''' missing, falls to the default branches.
    ''' </summary>
    Private mvDiscountRound     ''取得無條件捨去進位: 1-無條件捨去, 其他-四捨五入
    Private msDiscountNoService     ''是否服務費不折扣
    Private mvOrderPIDstr
    ''' <summary>
    ''' Only the upper-cased value "Y" turns on the take-out exclusion in CalcDiscount03.
    ''' </summary>
    Private mvTakeOutND     ''外帶加入不可折扣項目. Y/N

    ''' <summary>
    ''' Column indexes into the caller's order grid pFG; some reads below use the literal indexes 1
    ''' to 5, which match ItemName, PriceCap, Qty, Amt and Price.
    ''' </summary>
    Private Const FGTMP_ListNo As Integer = 0
    Private Const FGTMP_ItemName As Integer = 1
    Private Const FGTMP_PriceCap As Integer = 2

    Private Const FGTMP_Qty As Integer = 3
    Private Const FGTMP_Amt As Integer = 4

    ''價錢
    Private Const FGTMP_Price As Integer = 5
    Private Const FGTMP_PriceType As Integer = 6
    Private Const FGTMP_ItemType As Integer = 7
    Private Const FGTMP_TypeNo As Integer = 8
    Private Const FGTMP_KPType As Integer = 9


    Private Const FGTMP_ItemNote As Integer = 10
    Private Const FGTMP_DelMark As Integer = 11
    Private Const FGTMP_MenuRemark As Integer = 12
    ''庫存量
    Private Const FGTMP_AvailQty As Integer = 13
    Private Const Fgtmp_ItemCode As Integer = 14
    Private Const Fgtmp_CtrlFlag As Integer = 15


    Private Const FGTMP_Price1 As Integer = 16
    Private Const FGTMP_Price2 As Integer = 17
    Private Const FGTMP_Price3 As Integer = 18
    Private Const FGTMP_Price1Cap As Integer = 19
    Private Const FGTMP_Price2Cap As Integer = 20
    Private Const FGTMP_Price3Cap As Integer = 21

    Private Const FGTMP_ServType As Integer = 22
    Private Const FGTMP_RNo As Integer = 23                 ' 單身Key
    Private Const FGTMP_PromoFlag As Integer = 24

    ''' <summary>
    ''' Returns True with pdDiscount and psDiscountDscp filled when a discount is confirmed or when
    ''' piDiscRate is applied directly. psDiscountDscp is also read on entry as the current
    ''' description, and pFG is only read.
    ''' </summary>
    Function CalcDiscount03(ByVal psAreaNo As String _
                            , ByVal psTblName As String _
                            , ByVal piTblSeq As Integer _
                            , ByVal pdOrderAmt As Decimal _
                            , ByVal pdService As Decimal _
                            , ByRef pdDiscount As Decimal _
                            , ByRef psDiscountDscp As String _
                            , ByRef pFG As C1FlexGridClassic _
                            , Optional ByVal piDiscRate As Integer = 0 _
                            ) As Boolean

        ' In every handler here, errors go to ErrorProc and then to Lxit, so the function returns
        ' whatever CalcDiscount03 held at the time, which is False unless a later step set it.
        On Error GoTo errHandler

        Dim lvOldVal As Object
        Dim ldNo_disc_amt As Decimal
        Dim li_row As Object
        Dim ldDiscount As Decimal
        Dim ldToDisAmt As Decimal
        Dim lvItemType As Object
        Dim lvKind As Object
        Dim lvPriceType As Object
        Dim ldSubTemp As Decimal
        Dim ldAmt As Decimal
        Dim lsWO As String
        Dim lsItemNote As String
        Dim lsItemName As String

        CalcDiscount03 = False

        ' Always opens on the first tab, because the form is reused across calls.
        tabPage.SelectedIndex = 0

        If piTblSeq > 0 Then
            msOrderPID = psTblName & "-" & piTblSeq
        Else
            msOrderPID = ""
        End If
        mdOrderAmt = pdOrderAmt
        mdService = pdService
        mvDiscountDscp = psDiscountDscp

        ''DiscountNoService=Y不可折扣服務費
        If FitsDB.goFC.GetParamValue("DiscountNoService", msDiscountNoService) = False Then
            ' A missing DiscountNoService parameter counts as "N", so the service fee is included
            ' by default.
            msDiscountNoService = "N"
        Else
            msDiscountNoService = UCase(msDiscountNoService)
        End If


        If FitsDB.goFC.GetParamValue("TakeOutND", mvTakeOutND) = False Then
            mvTakeOutND = ""
        Else
            mvTakeOutND = UCase(mvTakeOutND)
        End If

        ' Not upper-cased, unlike the other parameters, so CalcDiscByRate sees the stored case as
        ' it is.
        If FitsDB.goFC.GetParamValue("DiscountRound", mvDiscountRound) = False Then
            mvDiscountRound = ""
        End If
        ' Clears the non-discountable list to its header row so rows from a previous call don't
        ' carry over.
        fgNoDiscount.Rows = 1
        fgNoDiscount.Cols = 3

        ' With DiscountNoService "Y", the base amount excludes the service fee and the
        ' include-service box starts unchecked; otherwise both include it.
        If msDiscountNoService = "Y" Then
            ldAmt = pdOrderAmt
            lblAlertMsg1.Visible = False
            chkIncludeService.Checked = False

        Else
            ldAmt = pdOrderAmt + mdService
            lblAlertMsg1.Visible = True
            chkIncludeService.Checked = True

        End If

        ' Tag holds the numeric value that later logic reads, and Text is only the display;
        ' lblTotalAmt later changes with chkIncludeService while lblOrderAmt keeps this starting
        ' value.
        lblOrderAmt.Tag = ldAmt
        lblOrderAmt.Text = ldAmt
        lblTotalAmt.Tag = ldAmt
        lblTotalAmt.Text = ldAmt

        ' Resets the results of all three tabs so an earlier call's discount is not returned by
        ' mistake.
        lblDiscount.Tag = 0
        lblDiscount.Text = ""
        lblDiscount2.Tag = 0
        lblDiscount2.Text = ""
        lblDiscount3.Tag = 0
        lblDiscount3.Text = ""

        ''折扣
        vSQL = "Select Code, Dscp, Remark FROM xxCODE "
        vSQL = vSQL & " WHERE CodeType = 'Discount' "
        vSQL = vSQL & " Order By Code Desc"

        ' Reloads all three rate lists on each call, sorted by code descending whatever
        ' chkCodeSortDesc says; column 0 is the rate and column 2 the Remark rules used by fg0 and
        ' fg3.
        FGLoad(fg0, vSQL)
        fg0.AutoSize(FGTMP_ListNo)

        FGLoad(fg2, vSQL)
        fg2.AutoSize(FGTMP_ListNo)
        FGLoad(fg3, vSQL)
        fg3.AutoSize(FGTMP_ListNo)


        Dim lsNoCalSer As String
        lsNoCalSer = ""
        ' An area number of 90 or more, or a table name that starts with the translated take-out
        ' or delivery text, marks the whole order as take-out.
        If Val(psAreaNo) >= 90 Then lsNoCalSer = "Y"   '外帶, 外送區


        Select Case LeftFS(psTblName, 2)
            Case bmBase._T("外帶", ""), bmBase._T("外送", "")
                lsNoCalSer = "Y"
        End Select

        lblDiscountDscp.Text = psDiscountDscp

        ''掃瞄品項
        Dim lvItemNo As Object
        Dim lsItemCode As String = ""
        Dim lsItemName2 As String = ""
        Dim iX As Integer

        '類別小計
        fgTypeSum.Rows = 1
        ' Row 0 is the header, so the scan starts at row 1.
        For li_row = 1 To pFG.Rows - 1
            lvItemNo = pFG.Item(li_row, FGTMP_TypeNo)
            lvItemType = pFG.Item(li_row, FGTMP_ItemType)
            lvPriceType = pFG.Item(li_row, FGTMP_PriceType)
            lvKind = LeftFS(pFG.Item(li_row, FGTMP_PriceCap), 2)
            ldSubTemp = ValFS(pFG.Item(li_row, FGTMP_PromoFlag))
            ' Despite its name, lsItemCode holds the item-name column; the "*ND" suffix test below
            ' reads it.
            lsItemCode = pFG.Item(li_row, FGTMP_ItemName)
            lsItemNote = pFG.Item(li_row, FGTMP_MenuRemark)

            ''類別小計
            iX = fgTypeSum.FindRow(lvItemNo, 1, 0, False, True)
            ' FindRow searches column 0 from row 1 and returns -1 when the category is missing, so
            ' a new category row is added and iX points to it.
            If iX < 1 Then
                lsItemName = bmBK3.getTypeName(lvItemNo)
                fgTypeSum.AddItem(lvItemNo & vbTab & lsItemName)
                iX = fgTypeSum.Rows - 1
            End If

            ' Every line's amount goes into its category subtotal, including lines excluded below,
            ' so fgTypeSum covers the whole order.
            fgTypeSum(iX, 2) = ValFS(fgTypeSum(iX, 2)) + ValFS(pFG.Item(li_row, 4))

            ' A case-insensitive match of the take-out text anywhere in the item note marks just
            ' that line as take-out.
            If InStr(pFG.Item(li_row, FGTMP_ItemNote), bmBase._T("外帶", ""), CompareMethod.Text) > 0 Then
                lsWO = "Y"
            Else
                lsWO = ""
            End If
            ''外帶, 外送不計入折扣
            If mvTakeOutND = "Y" Then
                If lsNoCalSer = "Y" Or lsWO = "Y" Then
                    ' The row text is item name plus price caption, then quantity and amount,
                    ' separated by tabs to match fgNoDiscount's columns.
                    lvOldVal = pFG.Item(li_row, 1) & pFG.Item(li_row, 2)
                    lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 3)
                    lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 4)
                    fgNoDiscount.AddItem(lvOldVal)

                    ''總金額
                    ldNo_disc_amt = ldNo_disc_amt + ValFS(pFG.Item(li_row, 4))
                    ' The exclusion rules are tried in order and the first match jumps to the next
                    ' line, so each line adds to ldNo_disc_amt at most once.
                    GoTo nextline3
                End If
            End If

            ''不可折扣項目
            If Val(lvItemNo) > 100 Or lvItemType = "ND" Then
                ' A category number above 100 or an item type of "ND" excludes the line.
                lvOldVal = pFG.Item(li_row, 1) & pFG.Item(li_row, 2)
                lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 3)
                lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 4)
                fgNoDiscount.AddItem(lvOldVal)

                ''總金額
                ldNo_disc_amt = ldNo_disc_amt + ValFS(pFG.Item(li_row, 4))
                GoTo nextline3
            End If

            ''不可折扣項目*ND
            If lvKind = "ND" Or lvPriceType = "D" Then
                lvOldVal = pFG.Item(li_row, 1) & pFG.Item(li_row, 2)
                lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 3)
                lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 4)
                fgNoDiscount.AddItem(lvOldVal)

                ''總金額
                ldNo_disc_amt = ldNo_disc_amt + ValFS(pFG.Item(li_row, 4))
                GoTo nextline3
            End If

            ''備註若是*ND
            If Mid(lsItemNote, 1, 3) = "*ND" Then
                lvOldVal = pFG.Item(li_row, 1) & pFG.Item(li_row, 2)
                lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 3)
                lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 4)
                fgNoDiscount.AddItem(lvOldVal)

                ''總金額
                ldNo_disc_amt = ldNo_disc_amt + ValFS(pFG.Item(li_row, 4))
                GoTo nextline3
            End If

            ' Item names ending in "*ND" are excluded, just like menu remarks that start with
            ' "*ND".
            If RightFS(lsItemCode, 3) = "*ND" Then
                lvOldVal = pFG.Item(li_row, 1) & pFG.Item(li_row, 2)
                lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 3)
                lvOldVal = lvOldVal & vbTab & pFG.Item(li_row, 4)
                fgNoDiscount.AddItem(lvOldVal)

                ''總金額
                ldNo_disc_amt = ldNo_disc_amt + ValFS(pFG.Item(li_row, 4))
                GoTo nextline3
            End If

            ''不可折扣項目
            If ldSubTemp > 0 Then
                ' A positive promo flag is treated as a count of units to exclude, with the amount
                ' taken as flag times the price in column 5. For example, flag 2 at price 50
                ' excludes 100 and the rest of the line stays discountable.
                lvOldVal = pFG.Item(li_row, 1) & pFG.Item(li_row, 2)
                lvOldVal = lvOldVal & vbTab & ldSubTemp
                lvOldVal = lvOldVal & vbTab & (ldSubTemp * Val(pFG.Item(li_row, 5)))
                fgNoDiscount.AddItem(lvOldVal)

                ''總金額
                ldNo_disc_amt = ldNo_disc_amt + (ldSubTemp * Val(pFG.Item(li_row, 5)))

            End If
nextline3:

        Next

        ' Appends the service fee as category "999". fg2's automatic pass skips codes of 100 or
        ' more, so this row gets a rate only when it is selected.
        If mdService > 0 Then
            lsItemName2 = "999" & vbTab & bmBase._T("服務費", "") & vbTab & mdService
            fgTypeSum.AddItem(lsItemName2)

        End If

        ''===recalc total amount
        If ldNo_disc_amt = 0 Then
            ' With no exclusions, the discountable amount is the displayed order amount, which
            ' includes service unless DiscountNoService is "Y".
            lblNoDiscount.Tag = 0
            lblNoDiscount.Text = ""
            lblToDiscount.Tag = lblOrderAmt.Tag
            lblToDiscount.Text = lblOrderAmt.Text
        Else
            ' With exclusions, the base is the raw order amount without service. For example,
            ' order 1000, service 100 and 200 excluded show 1100 and 800.
            ldToDisAmt = pdOrderAmt - ldNo_disc_amt
            lblNoDiscount.Tag = ldNo_disc_amt
            lblNoDiscount.Text = ldNo_disc_amt
            lblToDiscount.Tag = ldToDisAmt
            lblToDiscount.Text = ldToDisAmt

        End If


        ''直接指定位置折扣
        If piDiscRate > 0 Then
            ' A positive piDiscRate skips the dialog, applies the rate to the discountable amount
            ' and labels the result with the automatic-discount text.
            If CalcDiscByRate(lblToDiscount.Tag, piDiscRate, ldDiscount) Then
                lblDiscount.Tag = ldDiscount
                lblDiscount.Text = Format(ldDiscount, gAmtFmt)
                ' pdDiscount receives the value CalcDiscByRate returns, which is the net amount
                ' after the rate and not the amount taken off.
                pdDiscount = lblDiscount.Tag
                psDiscountDscp = bmBase._T("自動折扣", "")

                CalcDiscount03 = True

            Else
                CalcDiscount03 = False
            End If

            GoTo Lxit
        End If


        mvCancel = True
        ' Blocks until a button hides the form; the results are then read from lblDiscount.Tag and
        ' mvDiscountDscp.
        Me.ShowDialog()
        If mvCancel = True Then
            GoTo Lxit
        End If
        pdDiscount = lblDiscount.Tag
        psDiscountDscp = mvDiscountDscp
        CalcDiscount03 = True
Lxit:

        On Error Resume Next
        Return CalcDiscount03
errHandler:
        ' ErrorProc gets the routine name, and control then returns through Lxit.
        ErrorProc("CalcDiscount03")
        GoTo Lxit
        Resume Next
    End Function

    ''' <summary>
    ''' Sets up captions, headers and column layouts once, from the constructor; the rows themselves
    ''' are loaded by CalcDiscount03.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo errHandler

        Dim loGrid As FitsGrid
        Dim lsSQL As String

        initCaption(Me, False)

        ' Both display options are read from the per-user application settings under "AP7"/"WS",
        ' and only the value "Y" turns them on.
        If GetSetting("AP7", "WS", "chkCodeSortDesc", "") = "Y" Then
            chkCodeSortDesc.Checked = True
        Else
            chkCodeSortDesc.Checked = False
        End If
        If GetSetting("AP7", "WS", "chkNoShowDiscount", "") = "Y" Then
            chkNoShowDiscount.Checked = True
        Else
            chkNoShowDiscount.Checked = False
        End If

        loGrid = New FitsGrid(fg0)
        lsSQL = "Select Code, Dscp, remark FROM xxCODE "
        lsSQL = lsSQL & " WHERE CodeType = 'Discount' "

        ' Without the sort option, the first load is left in database order.
        If chkCodeSortDesc.Checked = True Then lsSQL = lsSQL & " Order By Code Desc "

        With loGrid
            .Item(0, 0) = bmBase._T("折扣率", "")
            .Item(0, 1) = bmBase._T("折扣別", "")
            .ColHidden(2) = True
            .ColAlign(0) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .SelectionMode = SelModeSettings.flexSelectionListBox
            If chkNoShowDiscount.Checked Then
                ' A width of 1 hides the rate from view, while the click handlers still read it
                ' from column 0.
                .ColWidth(0) = 1
            End If

            .LoadFG(lsSQL)
            .AutoSize(FGTMP_ListNo, -1)

            .ExtendLastCol = True
        End With
        fg0.FontSize = 18

        ' fg2 and fg3 get headers only here; column 2 is hidden but still holds the Remark rules
        ' that the click handlers read.
        FGSetHeader(fg2, bmBase._T("折扣率|<折扣別|x", ""))
        fg2.ColAlignment(0) = AlignmentSettings.flexAlignCenterCenter
        fg2.SelectionMode = SelModeSettings.flexSelectionListBox
        If chkNoShowDiscount.Checked Then
            fg2.ColWidth(0) = 1
        End If

        fg2.ColHidden(2) = True
        fg2.FontSize = 18
        fg2.ExtendLastCol = True

        FGSetHeader(fg3, bmBase._T("折扣率|<折扣別|x", ""))
        fg3.ColAlignment(0) = AlignmentSettings.flexAlignCenterCenter
        fg3.SelectionMode = SelModeSettings.flexSelectionListBox
        If chkNoShowDiscount.Checked Then
            fg3.ColWidth(0) = 1
        End If

        fg3.ColHidden(2) = True
        fg3.FontSize = 18
        fg3.ExtendLastCol = True

        tabPage.SelectedIndex = 0
        With fgNoDiscount
            .Cols = 4
            .Item(0, 0) = bmBase._T("不可折扣項目", "")
            .Item(0, 1) = bmBase._T("數量", "")
            .Item(0, 2) = bmBase._T("金額", "")
            .SelectionMode = SelModeSettings.flexSelectionListBox
            .ColHidden(3) = True
            .ColWidth(0) = 150
            .ColWidth(1) = 70
            .ColWidth(2) = 90
            .ColAlignment(1) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(2) = AlignmentSettings.flexAlignRightCenter
            .ExtendLastCol = True
            .Rows = 1
        End With

        ' fgTypeSum holds category code, name, subtotal and discount; fg2_Click writes column 3
        ' and sums it.
        FGSetHeader(fgTypeSum, bmBase._T("^編號|<類別|>金額|>折扣", ""))
        fgTypeSum.SelectionMode = SelModeSettings.flexSelectionListBox
        fgTypeSum.ColWidth(0) = 50
        fgTypeSum.ColWidth(1) = 120
        fgTypeSum.ColWidth(2) = 70
        fgTypeSum.ColWidth(3) = 50
        fgTypeSum.ExtendLastCol = True

        Me.Cursor = Cursors.Default

Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("fmDiscountType_InitForm")
        GoTo Lxit
        Resume Next

    End Sub


    ''' <summary>
    ''' initForm must run after InitializeComponent because it configures controls that
    ''' InitializeComponent creates.
    ''' </summary>
    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()

    End Sub

    Private Sub fg0_Click(sender As System.Object, e As System.EventArgs) Handles fg0.Click
        On Error GoTo errHandler

        Dim ldDiscount As Decimal

        ' A click on the header row (row 0) does nothing.
        If fg0.Row <= 0 Then GoTo Lxit

        Dim li_disc As Integer
        Dim lsNoDisc As String
        Dim lvOldVal As Object
        Dim lvOrderAmt As Object
        Dim i As Object

        ' The hidden Remark holds slash-separated group IDs that may not use this rate; for
        ' example, "A/B" blocks the rate when gGrpID is "B".
        lvOrderAmt = fg0.Item(fg0.Row, 2)
        If lvOrderAmt <> "" Then
            lvOldVal = Split(lvOrderAmt, "/")
            For i = 0 To UBound(lvOldVal)
                If lvOldVal(i) = gGrpID Then
                    lsNoDisc = gGrpID & bmBase._T("組無法使用本折扣", "")
                    My.Forms.frmMsg.ShowMsg(lsNoDisc, "", False)
                    GoTo Lxit
                End If
            Next
        End If

        ''低消
        If Mid(lvOrderAmt, 1, 1) = ">" Then
            Dim lvOrigPrice As Decimal
            lvOrigPrice = ValFS(Mid(lvOrderAmt, 2))
            If lblOrderAmt.Tag < lvOrigPrice Then
                vMsg = bmBase._T("消費額需超過:", "") & lvOrigPrice
                My.Forms.frmMsg.ShowMsg(vMsg, "", False)
                GoTo Lxit
            End If

        End If

        ' fg0.Tag keeps the raw rate text, such as "85%", before the percent sign is stripped to
        ' give 85.
        lvOldVal = fg0.Item(fg0.Row, 0)
        Me.fg0.Tag = lvOldVal
        lvOldVal = Replace(lvOldVal, "%", "")
        li_disc = Val(lvOldVal)

        ' The rate applies to lblToDiscount.Tag, the amount left after the excluded lines.
        If CalcDiscByRate(lblToDiscount.Tag, li_disc, ldDiscount) = False Then GoTo Lxit

        mvDiscountDscp = fg0.Item(fg0.Row, 1)

        lblDiscountDscp.Text = mvDiscountDscp

        lblDiscount.Tag = ldDiscount
        lblDiscount.Text = Format(ldDiscount, gAmtFmt)

Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("fg0_Click")
        GoTo Lxit
        Resume Next

    End Sub

    ''計算折扣
    Private Function CalcDiscByRate(ByVal pdTotal As Decimal, ByVal piDiscRate As Integer _
                                    , ByRef pdDiscount As Decimal) As Boolean

        ' Applies piDiscRate percent to pdTotal, with rounding chosen by gAmtFmt and
        ' mvDiscountRound, and writes the net amount (total minus the rounded discount) into
        ' pdDiscount.
        On Error GoTo errHandler

        Dim lsTemp1 As String = ""
        Dim lsTemp2 As String = ""
        Dim ldOrderAmt2 As Decimal = 0
        Dim ldDiscount2 As Decimal = 0

        CalcDiscByRate = False

        ldOrderAmt2 = pdTotal
        ' A total of zero or less returns False and leaves pdDiscount unchanged.
        If ldOrderAmt2 <= 0 Then
            GoTo Lxit
        End If

        Dim lNetAmt As Decimal = 0

        If gAmtFmt = "#,##0" Then
            Select Case mvDiscountRound
                Case "1"
                    ' Whole-number format, option "1": 1234 at 85 gives 1048.9, truncated to 1048,
                    ' so the net is 186.
                    ldDiscount2 = Int(ldOrderAmt2 * piDiscRate / 100)
                    lNetAmt = ldOrderAmt2 - ldDiscount2

                Case "2"
                    ' Option "2" rounds up: 1048.9 becomes 1049, so the net is 185; an exact
                    ' product is kept as is.
                    If Int(ldOrderAmt2 * piDiscRate / 100) < (ldOrderAmt2 * piDiscRate / 100) Then
                        ldDiscount2 = Int(ldOrderAmt2 * piDiscRate / 100) + 1
                    Else
                        ldDiscount2 = ldOrderAmt2 * piDiscRate / 100
                    End If
                    lNetAmt = ldOrderAmt2 - ldDiscount2

                Case "S"
                    ' Option "S" rounds the net amount instead: Int(1234*15/100+0.5) = Int(185.6)
                    ' = 185, and the discount is the remainder, 1049.
                    lNetAmt = Int(ldOrderAmt2 * (100 - piDiscRate) / 100 + 0.5)
                    ldDiscount2 = ldOrderAmt2 - lNetAmt
                Case Else   ''四捨五入
                    ' The default rounds half up: Int(1048.9+0.5) = 1049, so the net is 185.
                    ldDiscount2 = Int(ldOrderAmt2 * piDiscRate / 100 + 0.5)
                    lNetAmt = ldOrderAmt2 - ldDiscount2
            End Select

        ElseIf UCase(gAmtFmt) = "GENERAL NUMBER" Then
            Select Case mvDiscountRound
                Case "1"
                    ' One-decimal truncation: 1234.5 at 85 gives Int(10493.25)/10 = 1049.3.
                    ldDiscount2 = (Int(ldOrderAmt2 * piDiscRate / 10)) / 10
                Case "R"
                    ' "R" rounds to a whole number only under the "General Number" format; the
                    ' other formats have no "R" branch.
                    ldDiscount2 = Int(ldOrderAmt2 * piDiscRate / 100 + 0.5)
                Case Else   ''四捨五入

                    ' Rounds half up to one decimal: (1049.325+0.05)*10 truncates to 10493, which
                    ' gives 1049.3.
                    ldDiscount2 = (Int((ldOrderAmt2 * piDiscRate / 100 + 0.05) * 10)) / 10
            End Select
            lNetAmt = ldOrderAmt2 - ldDiscount2
        Else    '#,##0.0
            ' Any other gAmtFmt is handled as a one-decimal format, with only truncation or
            ' half-up rounding.
            Select Case mvDiscountRound
                Case "1"
                    ldDiscount2 = (Int(ldOrderAmt2 * piDiscRate / 10)) / 10
                Case Else   ''四捨五入

                    ldDiscount2 = (Int((ldOrderAmt2 * piDiscRate / 100 + 0.05) * 10)) / 10
            End Select
            lNetAmt = ldOrderAmt2 - ldDiscount2
        End If

        pdDiscount = lNetAmt
        CalcDiscByRate = True

Lxit:
        On Error Resume Next
        Return CalcDiscByRate
errHandler:
        ErrorProc("CalcDiscByRate")
        GoTo Lxit
        Resume Next

    End Function


    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click

        On Error GoTo errHandler

        ' Confirms the fg0 tab: lblDiscount already holds its result, so clearing mvCancel is all
        ' that is needed.
        mvCancel = False

        Hide()

Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("cmdOK_Click")
        GoTo Lxit
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo errHandler

        ' Cancel still clears mvCancel, so CalcDiscount03 returns True with a zero discount and an
        ' empty description, which removes any discount.
        lblDiscount.Tag = 0
        lblDiscount.Text = "0"
        mvDiscountDscp = ""
        mvCancel = False
        Hide()

Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("cmdCancel_Click")
        GoTo Lxit
        Resume Next
    End Sub

    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        ' Leaves mvCancel True, so CalcDiscount03 returns False and the caller keeps its previous
        ' values.
        Hide()
    End Sub

    Private Sub tabPage_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tabPage.SelectedIndexChanged
        On Error GoTo errHandler

        Dim lsOSW As String = ""
        Dim lsOSWC As String = ""

        Select Case tabPage.SelectedIndex
            Case 1

            Case 2

        End Select

Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("tabPage_SelectedIndexChanged")
        GoTo Lxit
        Resume Next
    End Sub

    Private Sub fg2_Click(sender As System.Object, e As System.EventArgs) Handles fg2.Click
        On Error GoTo errHandler

        Dim ldDiscount As Decimal
        Dim li_disc As Integer
        Dim ldDiscount2 As Decimal
        Dim lvToDisAmt As Decimal
        Dim iX As Integer
        Dim iX_Select As Integer

        Dim lv As String
        ' The rate comes from fg2's current row; unlike fg0 and fg3, no Remark group or
        ' minimum-spend rules are checked.
        lv = fg2.Item(fg2.Row, 0)
        lv = Replace(lv, "%", "")
        li_disc = Val(lv)

        iX_Select = 0
        ' Selected categories get the rate, replacing any earlier discount, and are then
        ' deselected so the next click targets a new selection.
        For iX = 1 To fgTypeSum.Rows - 1
            If fgTypeSum.IsSelected(iX) Then
                iX_Select = iX_Select + 1
                lvToDisAmt = ValFS(fgTypeSum(iX, 2))
                If CalcDiscByRate(lvToDisAmt, li_disc, ldDiscount2) Then
                    fgTypeSum(iX, 3) = ldDiscount2
                End If
                fgTypeSum.IsSelected(iX) = False
            End If
        Next

        If iX_Select = 0 Then
            ' With nothing selected, the rate fills only categories below code 100 that still have
            ' a zero discount, so earlier per-category choices are kept.
            For iX = 1 To fgTypeSum.Rows - 1
                ''折扣=0代表之前並未設定折扣
                If ValFS(fgTypeSum(iX, 0)) < 100 And ValFS(fgTypeSum(iX, 3)) = 0 Then
                    lvToDisAmt = ValFS(fgTypeSum(iX, 2))
                    If CalcDiscByRate(lvToDisAmt, li_disc, ldDiscount2) Then
                        fgTypeSum(iX, 3) = ldDiscount2
                    End If
                End If
            Next
        End If

        ldDiscount = 0
        ' The tab's discount is the sum of column 3 over all categories.
        For iX = 1 To fgTypeSum.Rows - 1
            ldDiscount = ldDiscount + ValFS(fgTypeSum(iX, 3))
        Next

        lblDiscount2.Tag = ldDiscount
        lblDiscount2.Text = FormatFS(ldDiscount, gAmtFmt)

        ' Only for the "CYT" customer app does picking a rate here also set the description.
        If gvCustApp = "CYT" Then  ''中菜
            mvDiscountDscp = fg2.Item(fg2.Row, 1)
            lblDiscountDscp.Text = mvDiscountDscp
        End If

Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("fg2_Click")
        GoTo Lxit
        Resume Next

    End Sub

    Private Sub cmdOK2_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK2.Click
        On Error GoTo errHandler

        ' Moves the category tab's result into lblDiscount, the field that CalcDiscount03 reads.
        lblDiscount.Tag = lblDiscount2.Tag
        lblDiscount.Text = lblDiscount2.Text


        ' For "CYT", the description picked in fg2_Click is kept; otherwise a generic
        ' category-discount text replaces it.
        If gvCustApp = "CYT" Then  ''中菜
        Else
            mvDiscountDscp = bmBase._T("類別折扣", "")
        End If
        mvCancel = False
        Hide()

Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("cmdOK2_Click")
        GoTo Lxit
        Resume Next
    End Sub

    Private Sub cmdDiscountRemark_Click(sender As System.Object, e As System.EventArgs) Handles cmdDiscountRemark.Click
        On Error GoTo errHandler

        Dim isTemp As String = ""
        Dim lvRemark As String = ""
        Dim frm As New frmCombo
        Dim rs As FitsRS

        ' The pick list starts with "..." for free input and a clear entry, followed by the
        ' DiscountDscp codes in code order.
        With frm
            .fgCode.Rows = 1
            .fgCode.ColWidth(0) = .fgCode.Width - 3
            .fgCode.ColHidden(1) = True
            .fgCode.AddItem(bmBase._T("...", ""))
            .fgCode.AddItem(bmBase._T("清除", ""))
        End With

        vSQL = "Select Dscp From xxCODE "
        vSQL = vSQL & " WHERE CodeType = 'DiscountDscp' Order BY Code "

        rs = FitsDB.goFC.Execute(vSQL, 0)
        While rs.EOF = False
            frm.fgCode.AddItem(rs.Item("Dscp"))
            rs.MoveNext()
        End While

        ' Cancelling the pick list leaves the current description unchanged.
        If frm.PickList(lvRemark, "", "", "") = False Then GoTo Lxit

        If lvRemark = bmBase._T("清除", "") Then
            isTemp = ""
        ElseIf lvRemark = "..." Then
            ' "..." opens a text prompt titled from the clicked button's text; cancelling it
            ' leaves the description unchanged.
            If My.Forms.frmANumKey.ShowInput2(lvRemark, "請輸入" & sender.text, "") = False Then GoTo Lxit
            isTemp = lvRemark
        Else
            isTemp = lvRemark
        End If

        ' The new text, empty when the clear entry is picked, becomes both the shown description
        ' and the one returned to the caller.
        lblDiscountDscp.Text = isTemp
        mvDiscountDscp = isTemp
Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("fmDiscountType_cmdDiscountRemark_Click")
        GoTo Lxit
        Resume Next

    End Sub

    Private Sub chkIncludeService_Click(sender As System.Object, e As System.EventArgs) Handles chkIncludeService.Click
        On Error GoTo errHandler

        Dim ldVal As Decimal
        ' Changes only the fg3 base amount; the fg0 and fg2 amounts stay as CalcDiscount03 set
        ' them.
        If chkIncludeService.Checked = True Then
            ldVal = mdOrderAmt + mdService
        Else
            ldVal = mdOrderAmt
        End If

        lblTotalAmt.Tag = ldVal
        lblTotalAmt.Text = ldVal

Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("chkIncludeService_Click")
        GoTo Lxit
        Resume Next
    End Sub

    Private Sub chkIncludeService_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIncludeService.CheckedChanged
    End Sub

    Private Sub fg3_Click(sender As System.Object, e As System.EventArgs) Handles fg3.Click
        On Error GoTo errHandler

        Dim ldDiscount As Decimal
        Dim li_disc As Integer
        If fg3.Row <= 0 Then GoTo Lxit

        Dim lsNoDisc As String
        Dim lv As Object
        Dim lvOrderAmt As String
        Dim i As Object
        ' Applies the same Remark group and minimum-spend rules as fg0_Click, but tests the
        ' minimum against lblTotalAmt.
        lvOrderAmt = fg3.Item(fg3.Row, 2)
        If lvOrderAmt <> "" Then
            lv = Split(lvOrderAmt, "/")
            For i = 0 To UBound(lv)
                If lv(i) = gGrpID Then
                    lsNoDisc = gGrpID & bmBase._T("組無法使用本折扣", "")
                    My.Forms.frmMsg.ShowMsg(lsNoDisc, "", False)
                    GoTo Lxit
                End If
            Next
        End If

        ''低消
        If Mid(lvOrderAmt, 1, 1) = ">" Then
            Dim lvOrigPrice As Decimal
            lvOrigPrice = ValFS(Mid(lvOrderAmt, 2))
            If lblTotalAmt.Tag < lvOrigPrice Then
                vMsg = bmBase._T("消費額需超過:", "") & lvOrigPrice
                My.Forms.frmMsg.ShowMsg(vMsg, "", False)
                GoTo Lxit
            End If

        End If

        lv = fg3.Item(fg3.Row, 0)
        lv = Replace(lv, "%", "")
        li_disc = Val(lv)
        ' The rate applies to lblTotalAmt.Tag, which ignores the excluded lines and includes
        ' service when the box is checked.
        If CalcDiscByRate(lblTotalAmt.Tag, li_disc, ldDiscount) = False Then GoTo Lxit

        mvDiscountDscp = fg3.Item(fg3.Row, 1)
        lblDiscount3.Tag = ldDiscount
        lblDiscount3.Text = Format(ldDiscount, gAmtFmt)
Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("fg3_Click")
        GoTo Lxit
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies only the Tag of the fg3 result into lblDiscount, since CalcDiscount03 reads the Tag,
    ''' and logs the chosen description before hiding.
    ''' </summary>
    Private Sub cmdOK3_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK3.Click
        On Error GoTo errHandler
        lblDiscountDscp.Text = mvDiscountDscp
        lblDiscount.Tag = lblDiscount3.Tag
        WriteLog(bmBase._T("依總價折扣:", "") & mvDiscountDscp)
        mvCancel = False
        Hide()

Lxit:
        On Error Resume Next
        Return
errHandler:
        ErrorProc("cmdOK3_Click")
        GoTo Lxit
        Resume Next
    End Sub
End Class
