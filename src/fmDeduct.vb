' Runs a modal stored-value card form for a point-of-sale, which can deduct or add money, add or
' deduct points, issue a new card, or show a card's history, using the Cust and VCardLog tables
' through a FitsConnection. DoESVCard picks a Show*2 method. That method clears CardNo and LogRNo,
' clears mbOK in every mode but query, shows only the tabs the mode needs, and blocks in
' ShowDialog. A button handler then reads the card number from the keypad, writes a VCardLog row,
' may print a receipt, updates Cust, sets mbOK and hides the form, which ends ShowDialog. The Show
' method returns mbOK, and DoESVCard copies CardNo and LogRNo back to the caller.
Option Explicit On
Option Strict Off

Public Class fmDeduct
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Member database connection used by the handlers. DoESVCard, ShowAddPoint2 and
    ''' ShowDedutPoint2 set it from goFC. The amount and point handlers refuse to run while it is
    ''' Nothing.
    ''' </summary>
    Private moCntCust As FitsConnection
    ''' <summary>
    ''' Success flag. A handler sets it just before hiding the form, and the Show*2 methods turn it
    ''' into their return value. The handlers' ErrExit blocks also check it to decide whether to
    ''' write a success line to the log.
    ''' </summary>
    Private mbOK As Boolean
    ''' <summary>
    ''' Card number of the last successful transaction. Each Show*2 method clears it, and DoESVCard
    ''' passes it back to the caller through psCardNo.
    ''' </summary>
    Private CardNo As String
    ''' <summary>
    ''' RNo of the first VCardLog row written since the last Show*2 call. Handlers fill it only
    ''' while it is still 0, so later rows in the same session don't replace it.
    ''' </summary>
    Private LogRNo As Long
    ''' <summary>
    ''' Transaction type texts. They are stored in VCardLog.TxnType and printed on receipts.
    ''' PointTxn also puts them into its messages and tells adding from deducting by comparing
    ''' against TXNTYPE_ADDPOINT, so that value must stay different from TXNTYPE_DEDUCTPOINT.
    ''' </summary>
    Const TXNTYPE_DEDUCTAMT As String = "抵扣" '1
    Const TXNTYPE_ADDAMT As String = "加值" '2
    Const TXNTYPE_DEDUCTAMT_VOID As String = "抵扣沖正" '3
    Const TXNTYPE_ADDAMT_VOID As String = "加值沖正" '4
    Const TXNTYPE_VOID As String = "衝正" '5
    Const TXNTYPE_REISUCARD As String = "換卡" '6
    Const TXNTYPE_ADDPOINT As String = "加點" '7
    Const TXNTYPE_DEDUCTPOINT As String = "扣點" '8
    Const TXNTYPE_ADDPOINT_VOID As String = "加點沖正" '9
    Const TXNTYPE_DEDUCTPOINT_VOID As String = "扣點沖正" '10
    Const TXNTYPE_EXCHANGE As String = "兌換禮品" '11
    ''' <summary>
    ''' Indexes into TabPage.TabPages. The add-points page is index 2 and the deduct-points page is
    ''' index 3, which is not the order they are declared in. Each Show*2 method sets TabVisible on
    ''' all eight pages and then selects one.
    ''' </summary>
    Const PAGE_Deduct As Integer = 0
    Const PAGE_AddAmt As Integer = 1
    Const PAGE_DeductPoint As Integer = 3
    Const PAGE_AddPoint As Integer = 2
    Const PAGE_VoidTxn As Integer = 4
    Const PAGE_IsuCard As Integer = 5
    Const PAGE_ReIsuCard As Integer = 6
    Const PAGE_Setting As Integer = 7
    ''' <summary>
    ''' Column indexes of fgList. They follow the header set in initForm and the column order of the
    ''' vCardLog query in cmdReadCard_Click, so all three must change together.
    ''' </summary>
    Private Const FGLIST_RNo As Integer = 0
    Private Const FGLIST_TxnDate As Integer = 1
    Private Const FGLIST_RefCheckNo As Integer = 2
    Private Const FGLIST_TxnType As Integer = 3
    Private Const FGLIST_TxnAmt As Integer = 4
    Private Const FGLIST_TxnPoint As Integer = 5
    Private Const FGLIST_Remark As Integer = 6
    Private Const FGLIST_UserID As Integer = 7
    Private Const FGLIST_TxnDept As Integer = 8
    Private Const FGLIST_FileDate As Integer = 9

    ''' <summary>
    ''' Runs once from the constructor. It starts the one-second clock, applies captions and sets up
    ''' the history grid headers.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo ErrHandler

        Me.Cursor = Cursors.WaitCursor
        DoEvents()


        Dim oToolTip As New ToolTip()
        ' Hovering over the program label shows App.UpdateDate.
        oToolTip.SetToolTip(Me.lblProgID, App.UpdateDate)
        Timer1.Interval = 1000
        Timer1.Enabled = True

        initCaption(Me)
        Me.Cursor = Cursors.Default
        DoEvents()

        ' FGList Initial
        GridFunc.FGSetHeader(Me.fgList, "<RNo|<交易日|<桌次|^類別|>金額|>點數|<備註|<人員|<店代號|<作業時間")
        ' Column 1 is FGLIST_TxnDate, so the business date is loaded into the grid but not shown.
        fgList.ColHidden(1) = True

ErrExit:
        On Error Resume Next
        Exit Sub

ErrHandler:
        ' ErrorProc reports the failure under this name, and the method then leaves through
        ' ErrExit.
        ErrorProc("initForm")
        GoTo ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Entry point for callers. psTxnType is matched case-insensitively against "damt", "addamt",
    ''' "query", "isucard", "addpoint" and "dpoint"; anything else shows a message and returns
    ''' False. psCardNo and piLogRNo are filled for damt, addamt and the point moves. pdDeductAmt can be less than piTxnAmt when the
    ''' card balance is short.
    ''' </summary>
    Public Function DoESVCard(ByVal psTxnType As String, ByVal psOrderPID As String, ByVal piTxnAmt As Decimal, ByVal piTxnPoint As Integer,
    ByRef psCardNo As String, ByRef piLogRNo As Integer, Optional ByRef pdDeductAmt As Decimal = 0) As Boolean

        On Error GoTo ErrHandler

        Dim bOK As Boolean = False
        ' The handlers test moCntCust for Nothing, so the shared connection must be assigned
        ' before any Show*2 method opens the form.
        moCntCust = goFC
        Select Case LCase(psTxnType)
            Case "damt"
                ' pdDeductAmt receives the amount actually taken. ShowDeduct2 reads it back from
                ' txtCheckAmt, which can be lower than piTxnAmt.
                If Not ShowDeduct2(piTxnAmt, psOrderPID, pdDeductAmt) Then GoTo ErrExit
                ' This copy runs only when the Show method returned True. Otherwise the jump to
                ' ErrExit skips it and leaves psCardNo and piLogRNo as the caller passed them.
                psCardNo = CardNo
                piLogRNo = LogRNo
            Case "addamt"
                If Not ShowAddAmt2(piTxnAmt, psOrderPID) Then GoTo ErrExit
                psCardNo = CardNo
                piLogRNo = LogRNo
            Case "query"
                ' The query result is not checked, so this mode reaches bOK = True unless an error
                ' is raised.
                ShowQuery2()
            Case "isucard" '開卡
                ' Issuing a card does not fill psCardNo or piLogRNo, even though NewCard_C2 sets
                ' CardNo and LogRNo.
                If Not ShowIsuCard2() Then GoTo ErrExit
            Case "addpoint"
                If Not ShowAddPoint2(piTxnPoint) Then GoTo ErrExit
                psCardNo = CardNo
                piLogRNo = LogRNo
            Case "dpoint"
                If Not ShowDedutPoint2(piTxnPoint) Then GoTo ErrExit
                psCardNo = CardNo
                piLogRNo = LogRNo
            Case Else

                Dim vMsg As String = "不支援此交易型式:" & psTxnType & "，本作業無法執行"
                frmMsg.ShowMsg(vMsg, "")

                GoTo ErrExit

        End Select

        ' bOK becomes True only when the Select finished without jumping to ErrExit.
        bOK = True
ErrExit:
        On Error Resume Next
        Return bOK

ErrHandler:
        ErrorProc(gPOSID & "_DoESVCard")
        GoTo ErrExit
        Resume Next
    End Function

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Hiding ends the modal ShowDialog without setting mbOK. As a result, every Show*2 method
        ' except ShowQuery2 returns False when the form is closed this way.
        Me.Hide()

    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim vToday As String
        ' Runs every second, using the interval set in initForm, to show the current time in
        ' lblMode.
        vToday = Format(Now, "HH:mm:ss")
        lblMode.Text = vToday
    End Sub


    Public Sub New()
        InitializeComponent()

        ' Must follow InitializeComponent, because initForm uses Timer1, lblProgID and fgList.
        initForm()

    End Sub

    Private Sub cmdCardNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCardNo.Click
        Dim vInput As String
        On Error GoTo ErrHandler
        ' The card number is typed or read through frmANumKey. Cancelling leaves txtNewCardNo
        ' unchanged.
        If frmANumKey.ShowInput2(vInput, "請放上IC卡") = False Then
            GoTo ErrExit
        End If
        txtNewCardNo.Text = vInput

ErrExit:
        On Error Resume Next
        Exit Sub

ErrHandler:
        ErrorProc("cmdCardNo_Click")
        GoTo ErrExit
        Resume Next

    End Sub

    ''' <summary>
    ''' Order matters here: the log row is written first, then the receipt is printed, then the Cust
    ''' balance is updated. If the log insert fails, the balance is left unchanged. The new balance
    ''' is computed from the value GetCustNo read, and the stored balance is reduced by the deducted
    ''' amount rather than overwritten.
    ''' </summary>
    Private Sub cmdDeduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeduct.Click
        On Error GoTo ErrHandler

        Dim vMsg As String
        Dim bHit As Boolean
        Dim vTxnAmt As Decimal
        Dim o As VCardLog
        Dim TxnAmt As Decimal
        Dim vTBonusAmt As Decimal
        Dim vCustNo As String
        Dim vNewBonusAmt As Decimal
        Dim vRemark As String

        If moCntCust Is Nothing Then
            vMsg = "沒有連接到會員資料庫,無法抵扣"
            frmMsg.ShowMsg(vMsg)
            GoTo ErrExit
        End If

        '取得輸入的金額
        vTxnAmt = ValFS(txtCheckAmt.Text)
        If vTxnAmt <= 0 Then
            vMsg = "結帳金額不可以小於或等於零"
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        vCustNo = ""
        vTBonusAmt = 0
        ' GetCustNo shows the card prompt. On failure, vCustNo still holds whatever was entered,
        ' so the message shows the number that could not be found.
        If GetCustNo(vCustNo, vTBonusAmt) = False Then
            vMsg = "讀卡錯誤:" & vCustNo
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        bHit = False
        Dim vPoint As Integer
        Dim vTxnType As String

        vPoint = 0
        ' The button is hidden so it can't be pressed twice while the transaction runs. ErrExit
        ' shows it again on every exit path, including when the user declines the partial
        ' deduction.
        cmdDeduct.Visible = False
        vTxnType = ""

        If vTBonusAmt < vTxnAmt Then
            vMsg = "此張卡的可用餘額不足" & vbCrLf
            vMsg += "目前可用餘額為" & vTBonusAmt & "元" & vbCrLf
            vMsg += "要全部抵扣嗎？"
            If frmSure.ShowMsg(vMsg, _T("餘額不足")) = False Then GoTo ErrExit

            ' Short balance: with a 500 check and a 300 balance, TxnAmt is 300, vTxnAmt keeps the
            ' unpaid 200, and the new balance is 0. txtCheckAmt is set to 300, and ShowDeduct2
            ' returns that value as the deducted amount.
            TxnAmt = vTBonusAmt
            vTxnAmt = vTxnAmt - TxnAmt
            vNewBonusAmt = 0
            txtCheckAmt.Text = TxnAmt
        Else
            ' Enough balance: with 800 on the card and a 500 check, the new balance is 300 and
            ' TxnAmt is 500.
            vNewBonusAmt = vTBonusAmt - vTxnAmt

            TxnAmt = vTxnAmt
            vTxnAmt = 0
        End If

        o = New VCardLog
        o.CardNo = vCustNo
        o.POSID = gPOSID
        o.RefCheckNo = txtOrderPID.Text
        o.Remark = "交易餘額:" & vNewBonusAmt & ", 點數:" & vPoint
        ' Deductions are logged as negative amounts, so a 300 deduction is stored as -300.
        o.TxnAmt = TxnAmt * -1
        o.TxnDate = gOPDate
        o.TxnDept = gStoreID
        o.TxnPoint = 0
        o.TxnType = TXNTYPE_DEDUCTAMT
        o.UserID = gUserID
        ' If the log insert fails, the message goes to lblMsg, the form stays open and mbOK stays
        ' False, so the operator can try again.
        If o.AddNew(moCntCust) = False Then
            vMsg = "寫入卡片交易記錄檔失敗"
            DisplblMsg(lblMsg, vMsg)
        Else
            CardNo = o.CardNo
            ' LogRNo keeps the first row of this session. ShowDeduct2 reset it to 0 before the
            ' dialog opened.
            If LogRNo = 0 Then
                LogRNo = o.RNo
            End If

            ' The receipt prints only when chkPrintIC is ticked. PrintICTxn's result is ignored,
            ' so a missing printer does not stop the deduction.
            If chkPrintIC.Checked Then
                PrintICTxn(vCustNo, TXNTYPE_DEDUCTAMT, True, TxnAmt, vNewBonusAmt, txtOrderPID.Text)
            End If
            moCntCust.SQL = " update cust set TBonusAmt = TBonusAmt - " & TxnAmt & " where custno = " & QuotStr(vCustNo)
            moCntCust.Execute()

            vMsg = "成功自卡片上抵扣" & TxnAmt & "元" & vbCrLf & vbCrLf
            vMsg += "抵扣前餘額為" & vTBonusAmt & "元" & vbCrLf & vbCrLf
            vMsg += "目前餘額為" & vNewBonusAmt & "元" & vbCrLf
            frmMsg.ShowMsg(vMsg, "")

            mbOK = True
            bHit = True
            vRemark = ""
            ' Hiding ends ShowDialog in ShowDeduct2, which then sees mbOK = True.
            Me.Hide()
        End If
ErrExit:
        On Error Resume Next
        ' A success line goes to the log only when mbOK was set. The values come from the locals
        ' filled above.
        If mbOK = True Then
            vMsg = "抵扣作業成功，卡號:" & vCustNo & "抵扣前" & vTBonusAmt & "-抵扣後" & vNewBonusAmt
            WriteLog(gPOSID & ":" & vMsg)
        End If
        cmdDeduct.Visible = True
        Exit Sub

ErrHandler:
        ErrorProc("fmDeduct_cmdDeduct_Click")
        GoTo ErrExit
        Resume Next

    End Sub


    ''' <summary>
    ''' Opens the form on the void/query tab only, with the entry fields cleared. It does not reset
    ''' mbOK, and it returns True whenever the dialog closes without an error.
    ''' </summary>
    Public Function ShowQuery2() As Boolean

        On Error GoTo ErrHandler
        Dim bOK As Boolean = False


        Me.lblTitle.Text = "IC卡作業"
        Me.lblMsg.Text = ""

        Me.lblOrderPID.Visible = False
        Me.txtOrderPID.Visible = False
        Me.cmdGoodThru.Visible = False
        Me.cmdExChange.Visible = False

        Me.txtGoodThru.Visible = False

        Me.cmdExChange.Visible = False

        Me.TabPage.TabPages(PAGE_Deduct).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddAmt).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddPoint).TabVisible = False
        Me.TabPage.TabPages(PAGE_DeductPoint).TabVisible = False

        Me.TabPage.TabPages(PAGE_VoidTxn).TabVisible = True
        Me.TabPage.TabPages(PAGE_IsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_ReIsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_Setting).TabVisible = False

        Me.TabPage.SelectedIndex = PAGE_VoidTxn


        Me.txtNewCardNo.Text = ""
        Me.txtCustName.Text = ""
        Me.txtTel.Text = ""
        Me.txtGoodThru.Text = ""
        Me.textOldCardNo.Text = ""
        Me.textNewCardNo.Text = ""
        Me.txtQryData.Text = ""
        ' Setting Rows to 1 keeps only the header row of the second grid.
        Me.fgList2.Rows = 1

        CardNo = ""
        LogRNo = 0
        ' There is no order to refer to, so the POS id is used as the reference number.
        Me.txtOrderPID.Text = gPOSID
        Me.ShowDialog()

        bOK = True


ErrExit:
        On Error Resume Next
        Return bOK

ErrHandler:
        ErrorProc("fmDeduct_ShowQuery2")
        GoTo ErrExit
        Resume Next

    End Function

    Public Function ShowIsuCard2(Optional ByVal pvTblName As String = "") As Boolean

        On Error GoTo ErrHandler
        Dim bOK As Boolean = False


        ' Clearing the Tag makes cmdIsuCard_Click require a typed card number.
        Me.cmdChangeCard.Tag = ""

        mbOK = False

        Me.lblTitle.Text = "VIP開卡"
        Me.lblMsg.Text = ""
        Me.lblOrderPID.Visible = False
        Me.txtOrderPID.Visible = False
        Me.cmdGoodThru.Visible = False
        Me.txtGoodThru.Visible = False
        Me.cmdExChange.Visible = False
        Me.TabPage.TabPages(PAGE_Deduct).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddAmt).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddPoint).TabVisible = False
        Me.TabPage.TabPages(PAGE_DeductPoint).TabVisible = False


        Me.TabPage.TabPages(PAGE_VoidTxn).TabVisible = True
        Me.TabPage.TabPages(PAGE_IsuCard).TabVisible = True
        Me.TabPage.TabPages(PAGE_ReIsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_Setting).TabVisible = False


        Me.TabPage.SelectedIndex = PAGE_IsuCard

        Me.txtNewCardNo.Text = ""
        Me.txtCustName.Text = ""
        Me.txtGoodThru.Text = ""
        Me.textOldCardNo.Text = ""
        Me.textNewCardNo.Text = ""
        Me.txtQryData.Text = ""
        Me.txtTel.Text = ""
        Me.fgList2.Rows = 1


        CardNo = ""
        LogRNo = 0

        ' txtOrderPID becomes the RefCheckNo of the card-issue log row written by NewCard_C2. It
        ' falls back to the POS id when no table name is given.
        If pvTblName = "" Then
            Me.txtOrderPID.Text = gPOSID
        Else
            Me.txtOrderPID.Text = pvTblName
        End If
        ' Blocks until cmdIsuCard_Click or cmdExit_Click hides the form.
        Me.ShowDialog()

        If mbOK = True Then
            bOK = True
        End If


ErrExit:
        On Error Resume Next
        Return bOK

ErrHandler:
        ErrorProc("fmDeduct_ShowIsuCard2")
        GoTo ErrExit
        Resume Next

    End Function

    Public Function ShowAddAmt2(ByVal pvAddAmt As Decimal, Optional ByVal pvTblName As String = "") As Boolean
        On Error GoTo ErrHandler
        Dim bOK As Boolean = False
        Dim vMsg As String

        mbOK = False
        ' A zero or negative amount is refused before the form is shown, and the method returns
        ' False.
        If pvAddAmt <= 0 Then
            vMsg = "加值金額不可以小於0"
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If
        Me.lblTitle.Text = "IC卡加值"
        Me.lblMsg.Text = ""
        Me.lblOrderPID.Visible = False
        Me.txtOrderPID.Visible = False
        If pvAddAmt = 0 Then
            Me.cmdAmt.Enabled = True
        Else
            Me.cmdAmt.Enabled = False
        End If
        Me.cmdExChange.Visible = False
        Me.TabPage.TabPages(PAGE_Deduct).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddAmt).TabVisible = True
        Me.TabPage.TabPages(PAGE_AddPoint).TabVisible = False
        Me.TabPage.TabPages(PAGE_DeductPoint).TabVisible = False

        Me.TabPage.TabPages(PAGE_VoidTxn).TabVisible = True
        Me.TabPage.TabPages(PAGE_IsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_ReIsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_Setting).TabVisible = False

        Me.TabPage.SelectedIndex = PAGE_AddAmt
        ' cmdAddAmt_Click reads the amount back from this text box, so the caller's value is what
        ' gets added.
        Me.txtAddAmt.Text = pvAddAmt
        Me.txtCardNo.Text = ""
        Me.txtBalAmt.Text = ""
        CardNo = ""
        LogRNo = 0
        If pvTblName = "" Then
            Me.txtOrderPID.Text = gPOSID
        Else
            Me.txtOrderPID.Text = pvTblName
        End If
        ' Clears the history grid left over from an earlier lookup, keeping only its header row.
        Me.fgList.Rows = 1
        ' CCenterForm positions the form before it is shown.
        CCenterForm(Me)
        Me.ShowDialog()
        If mbOK = True Then
            bOK = True
        End If

ErrExit:
        On Error Resume Next
        Return bOK

ErrHandler:
        ErrorProc("fmDeduct_ShowAddAmt2")
        GoTo ErrExit
        Resume Next
    End Function

    ''' <summary>
    ''' pvTxnAmt arrives as text and is placed directly into txtCheckAmt, which cmdDeduct_Click
    ''' parses with ValFS.
    ''' </summary>
    Public Function ShowDeduct2(ByVal pvTxnAmt As String, ByVal pvOrderPID As String, ByRef pvDeductAmt As Decimal) As Boolean
        On Error GoTo ErrHandler
        Dim bOK As Boolean = False

        mbOK = False

        Me.lblTitle.Text = "IC卡抵扣"
        Me.lblMsg.Text = ""
        Me.lblOrderPID.Visible = False
        Me.txtOrderPID.Visible = False
        Me.cmdDeductAmt.Visible = True

        Me.cmdExChange.Visible = False

        Me.TabPage.TabPages(PAGE_Deduct).TabVisible = True
        Me.TabPage.TabPages(PAGE_AddAmt).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddPoint).TabVisible = False
        Me.TabPage.TabPages(PAGE_DeductPoint).TabVisible = False

        Me.TabPage.TabPages(PAGE_VoidTxn).TabVisible = True
        Me.TabPage.TabPages(PAGE_IsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_ReIsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_Setting).TabVisible = False

        Me.TabPage.SelectedIndex = PAGE_Deduct
        Me.txtCardNo.Text = ""
        Me.txtBalAmt.Text = ""
        Me.txtCheckAmt.Text = pvTxnAmt
        '2011-0712
        Me.txtCheckAmt.Tag = pvTxnAmt
        CardNo = ""
        LogRNo = 0
        Me.fgList.Rows = 1
        CCenterForm(Me)
        ' txtOrderPID is written to the log as RefCheckNo and printed on the receipt as the bill
        ' number.
        If pvOrderPID = "" Then
            Me.txtOrderPID.Text = gPOSID
        Else
            Me.txtOrderPID.Text = pvOrderPID
        End If
        Me.ShowDialog()
        If mbOK = True Then
            bOK = True
            ' The text is converted to Decimal under Option Strict Off. After a short-balance
            ' deduction this is the balance that was taken, not pvTxnAmt.
            pvDeductAmt = txtCheckAmt.Text
        End If
ErrExit:
        On Error Resume Next
        Return bOK

ErrHandler:
        ErrorProc("fmDeduct_ShowDeduct2")
        GoTo ErrExit
        Resume Next
    End Function

    ''' <summary>
    ''' pvAddPoint has no declared type, so the comparisons and the text assignment below rely on
    ''' late-bound conversion.
    ''' </summary>
    Public Function ShowAddPoint2(ByVal pvAddPoint) As Boolean
        On Error GoTo ErrHandler
        Dim bOK As Boolean = False
        Dim vMsg As String

        mbOK = False
        moCntCust = goFC
        ' Zero is allowed here and enables cmdInputPoint_ADD for manual entry. PointTxn still
        ' refuses zero when the button is pressed.
        If pvAddPoint < 0 Then
            vMsg = "點數不可以小於0"
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If
        Me.lblTitle.Text = "IC卡加點"
        Me.lblMsg.Text = ""
        Me.lblOrderPID.Visible = False
        Me.txtOrderPID.Visible = False
        Me.cmdExChange.Visible = False
        Me.TabPage.TabPages(PAGE_Deduct).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddAmt).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddPoint).TabVisible = True
        Me.TabPage.TabPages(PAGE_DeductPoint).TabVisible = False

        ' Unlike the other amount and point modes, the void/query tab is hidden here.
        Me.TabPage.TabPages(PAGE_VoidTxn).TabVisible = False
        Me.TabPage.TabPages(PAGE_IsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_ReIsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_Setting).TabVisible = False

        Me.TabPage.SelectedIndex = PAGE_AddPoint
        Me.txtAddPoint.Text = pvAddPoint
        CardNo = ""
        LogRNo = 0
        If pvAddPoint = 0 Then
            Me.cmdInputPoint_ADD.Enabled = True
        Else
            Me.cmdInputPoint_ADD.Enabled = False
        End If
        Me.fgList.Rows = 1
        CCenterForm(Me)
        ' Point transactions always use the POS id as the reference number.
        Me.txtOrderPID.Text = gPOSID
        Me.ShowDialog()
        If mbOK = True Then
            bOK = True
        End If
ErrExit:
        On Error Resume Next
        Return bOK

ErrHandler:
        ErrorProc("fmDeduct_ShowAddPoint")
        GoTo ErrExit
        Resume Next
    End Function

    ''' <summary>
    ''' Mirrors ShowAddPoint2 for deductions, but keeps the void/query tab visible and hides
    ''' cmdDeductAmt, which ShowDeduct2 shows.
    ''' </summary>
    Public Function ShowDedutPoint2(ByVal pvDeductPoint) As Boolean
        On Error GoTo ErrHandler
        Dim bOK As Boolean = False
        Dim vMsg As String

        mbOK = False
        moCntCust = goFC
        If pvDeductPoint < 0 Then
            vMsg = "抵扣點數不可以小於0"
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If
        Me.lblTitle.Text = "IC卡點數抵扣"
        Me.lblMsg.Text = ""
        Me.lblOrderPID.Visible = False
        Me.txtOrderPID.Visible = False
        Me.cmdDeductAmt.Visible = False
        Me.cmdExChange.Visible = False
        Me.TabPage.TabPages(PAGE_Deduct).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddAmt).TabVisible = False
        Me.TabPage.TabPages(PAGE_AddPoint).TabVisible = False
        Me.TabPage.TabPages(PAGE_DeductPoint).TabVisible = True

        Me.TabPage.TabPages(PAGE_VoidTxn).TabVisible = True
        Me.TabPage.TabPages(PAGE_IsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_ReIsuCard).TabVisible = False
        Me.TabPage.TabPages(PAGE_Setting).TabVisible = False

        Me.TabPage.SelectedIndex = PAGE_DeductPoint
        ' PointTxn reads txtDeductPoint through cmdDeductPoint_Click when the button is pressed.
        Me.txtDeductPoint.Text = pvDeductPoint
        If pvDeductPoint = 0 Then
            Me.cmdInputPoint_Deduct.Enabled = True
        Else
            Me.cmdInputPoint_Deduct.Enabled = False
        End If

        CardNo = ""
        LogRNo = 0
        Me.fgList.Rows = 1
        Me.txtOrderPID.Text = gPOSID
        CCenterForm(Me)
        Me.ShowDialog()
        If mbOK = True Then
            bOK = True
        End If

ErrExit:
        On Error Resume Next
        Return bOK

ErrHandler:
        ErrorProc("fmDeduct_ShowDedutPoint2")
        GoTo ErrExit
        Resume Next
    End Function

    ''' <summary>
    ''' Prints a receipt for one money or points transaction on the counter printer. It returns
    ''' False without printing when no printer is configured or the printer is not installed.
    ''' </summary>
    Private Function PrintICTxn(ByVal pvCardNo As String, ByVal pvTxnType As String, ByVal pbAmt As Boolean, ByVal pvTxnAmt As Decimal, ByVal pvBalAmt As Decimal, ByVal pvCheckNo As String) As Boolean
        On Error GoTo ErrHandler
        Dim FM As New frmVSPBlank
        Dim bOK As Boolean = False

        Dim vPrinter As Object
        Dim vLine1 As Object
        Dim rs As FitsRS
        Dim vCustName As Object
        ' The printer name comes from the AP7/KP/CPrinter registry setting. A blank value ends the
        ' method before anything is printed.
        vPrinter = GetSetting("AP7", "KP", "CPrinter", "")
        If vPrinter = "" Then
            GoTo ErrExit
        End If

        If FM.IsPrinterInstalled(vPrinter) = False Then
            GoTo ErrExit
        End If

        FM.vsp.Device = vPrinter

        With FM.vsp

            .Preview = False
            .StartDoc()
            .FontSize = 14
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
            .FontBold = True
            vLine1 = "IC卡交易憑據"
            .Paragraph = vLine1
            .FontBold = False
            .FontSize = 12
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftBottom
            .CurrentY = .CurrentY + 200
            vLine1 = "卡號:" & pvCardNo

            ' When chkPrintName is ticked, the customer name is looked up in Cust and appended in
            ' brackets. A card with no row or no name prints the number alone.
            If chkPrintName.Checked Then
                vSQL = "Select CustName , BonusAmtValidDate from Cust "
                vSQL = vSQL & " Where CustNo = " & QuotStr(pvCardNo)
                rs = moCntCust.Execute(vSQL)
                If rs.EOF = False Then vCustName = rs("CustName") & ""
                If vCustName <> "" Then
                    vLine1 = vLine1 & " (" & vCustName & ")"
                End If
            End If

            .Paragraph = vLine1
            vLine1 = "營業日:" & gOPDate

            .Paragraph = vLine1

            vLine1 = "交易型式:" & pvTxnType
            .Paragraph = vLine1
            vLine1 = "作業人員:" & gUserID
            .Paragraph = vLine1
            ' pbAmt chooses the money labels or the points labels. PointTxn passes False, so
            ' pvTxnAmt and pvBalAmt hold points there.
            If pbAmt Then
                vLine1 = "交易金額:" & pvTxnAmt
                .Paragraph = vLine1
                vLine1 = "餘額:" & pvBalAmt
                .Paragraph = vLine1
            Else
                vLine1 = "交易點數:" & pvTxnAmt
                .Paragraph = vLine1
                vLine1 = "剩餘點數:" & pvBalAmt
                .Paragraph = vLine1
            End If
            .CurrentY = .CurrentY + 100
            ' The bill number line and its spacing are added only when a reference number was
            ' given.
            If pvCheckNo <> "" Then
                vLine1 = "帳單號:" & pvCheckNo
                .Paragraph = vLine1
                .CurrentY = .CurrentY + 100
            End If
            .FontSize = 10
            vLine1 = "列印時間:" & FormatFS(Now(), "YYY/MM/DD HH:mm:SS")
            .Paragraph = vLine1

            .CurrentY = .CurrentY + 200
            .EndDoc()

            .PrintDoc()

        End With
        bOK = True

ErrExit:
        On Error Resume Next
        ' FM is disposed here, so the printing form is released both after a print and after an
        ' early exit.
        PrintICTxn = bOK
        FM.Dispose()
        Exit Function

ErrHandler:
        ErrorProc("fmDeduct_PrintICTxn")
        GoTo ErrExit
        Resume Next
    End Function

    ''' <summary>
    ''' Prints a summary of a card's balance and points. Unlike PrintICTxn, it has no transaction
    ''' type, no bill number and no optional customer name.
    ''' </summary>
    Private Function PrintIC(ByVal pvCardNo As String, ByVal pvBalance As Decimal, ByVal pvTotalPoint As Integer) As Boolean
        On Error GoTo ErrHandler
        Dim FM As New frmVSPBlank
        Dim bOK As Boolean = False

        Dim vPrinter As String
        Dim vLine1 As String

        vPrinter = GetSetting("AP7", "KP", "CPrinter", "")
        If vPrinter = "" Then
            Exit Function
        End If

        If FM.IsPrinterInstalled(vPrinter) = False Then
            GoTo ErrExit
        End If

        FM.vsp.Device = vPrinter

        With FM.vsp

            .Preview = False
            .StartDoc()
            .FontSize = 14
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
            .FontBold = True
            vLine1 = "IC卡交易憑據"
            .Paragraph = vLine1
            .FontBold = False
            .FontSize = 12
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftBottom
            .CurrentY = .CurrentY + 200
            vLine1 = "卡號:" & pvCardNo
            .Paragraph = vLine1
            vLine1 = "營業日:" & gOPDate
            .Paragraph = vLine1
            vLine1 = "作業人員:" & gUserID
            .Paragraph = vLine1
            vLine1 = "IC卡餘額:" & pvBalance
            .Paragraph = vLine1
            vLine1 = "IC卡點數:" & pvTotalPoint
            .Paragraph = vLine1
            .CurrentY = .CurrentY + 100
            .FontSize = 10
            vLine1 = "列印時間:" & FormatFS(Now(), "YYY/MM/DD HH:mm:SS")
            .Paragraph = vLine1

            .CurrentY = .CurrentY + 200
            .EndDoc()

            .PrintDoc()

        End With
        bOK = True

ErrExit:
        On Error Resume Next
        PrintIC = bOK
        Exit Function

ErrHandler:
        ErrorProc("fmDeduct_PrintICTxn")
        GoTo ErrExit
        Resume Next
    End Function

    ''' <summary>
    ''' Prints a void receipt from before and after values. A money or points section is added only
    ''' when that value changed.
    ''' </summary>
    Private Function PrintICVoidTxn(ByVal pvCardNo As String, ByVal pvBalAmt As Decimal, ByVal pvBalAmtPrev As Decimal, ByVal pvPoint As Integer, ByVal pvPointPrev As Integer) As Boolean
        On Error GoTo ErrHandler
        Dim FM As New frmVSPBlank
        Dim bOK As Boolean = False

        Dim vPrinter As String
        Dim vLine1 As String

        vPrinter = GetSetting("AP7", "KP", "CPrinter", "")
        If vPrinter = "" Then
            Exit Function
        End If

        If FM.IsPrinterInstalled(vPrinter) = False Then
            GoTo ErrExit
        End If

        FM.vsp.Device = vPrinter

        With FM.vsp

            .Preview = False
            .StartDoc()
            .FontSize = 14
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
            .FontBold = True
            vLine1 = "IC卡交易憑據"
            .Paragraph = vLine1
            .FontBold = False
            .FontSize = 12
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftBottom
            .CurrentY = .CurrentY + 200
            vLine1 = "卡號:" & pvCardNo
            .Paragraph = vLine1
            vLine1 = "交易型式: 衝正交易"
            .Paragraph = vLine1
            vLine1 = "營業日:" & gOPDate
            .Paragraph = vLine1
            vLine1 = "作業人員:" & gUserID
            .Paragraph = vLine1
            ' The change is after minus before. For example, 300 before and 500 after prints 200,
            ' and a reduction prints a negative number.
            If pvBalAmt <> pvBalAmtPrev Then
                vLine1 = "衝正前餘額:" & pvBalAmtPrev
                .Paragraph = vLine1
                vLine1 = "衝正金額:" & pvBalAmt - pvBalAmtPrev
                .Paragraph = vLine1
                vLine1 = "衝正後餘額:" & pvBalAmt
                .Paragraph = vLine1
            End If
            ' The points section follows the same rule, so 80 before and 50 after prints -30.
            If pvPoint <> pvPointPrev Then
                vLine1 = "衝正前點數:" & pvPointPrev
                .Paragraph = vLine1
                vLine1 = "衝正點數:" & pvPoint - pvPointPrev
                .Paragraph = vLine1
                vLine1 = "衝正後點數:" & pvPoint
                .Paragraph = vLine1
            End If

            .CurrentY = .CurrentY + 100
            .FontSize = 10
            vLine1 = "列印時間:" & FormatFS(Now(), "YYY/MM/DD HH:mm:SS")
            .Paragraph = vLine1

            .CurrentY = .CurrentY + 200
            .EndDoc()

            .PrintDoc()

        End With
        bOK = True

ErrExit:
        On Error Resume Next
        PrintICVoidTxn = bOK
        Exit Function

ErrHandler:
        ErrorProc("fmDeduct_PrintICTxn")
        GoTo ErrExit
        Resume Next
    End Function

    ''' <summary>
    ''' Creates a Cust row for a new card and logs the issue. It returns False with pvErrMsg filled
    ''' when the number is blank, already exists, or the insert affects no rows.
    ''' </summary>
    Private Function NewCard_C2(ByVal pvCardNo As String, ByVal pvCardType As String, ByVal pvBonusAmt As Decimal, ByVal pvPoint As Integer, ByVal pvOldCardNo As String, ByVal pvAddAmt As Decimal, ByVal pvAddPoint As Integer, ByRef pvErrMsg As String) As Boolean
        On Error GoTo ErrHandler
        Dim bOK As Boolean = False

        Dim RS As FitsRS
        Dim o2 As VCardLog
        Dim vMsg As String

        If Trim(pvCardNo) = "" Then
            pvErrMsg = "請輸入IC卡卡號"
            GoTo ErrExit
        End If

        ' A card number that already has a Cust row is refused, so issuing a card never overwrites
        ' an existing member.
        vSQL = "Select CustName , BonusAmtValidDate from Cust "
        vSQL = vSQL & " Where CustNo = " & QuotStr(pvCardNo)
        RS = moCntCust.Execute(vSQL)
        If RS.EOF = False Then
            pvErrMsg = "IC卡卡號已建檔"
            GoTo ErrExit
        Else
            '不知道以前有無卡片
            vSQL = "Insert into Cust (CustNo , CustName ,PreAmt, TBonusAmt  , TPoint  , CustMark , tel1 , fileDate ) values ("
            vSQL = vSQL & QuotStr(pvCardNo) & " , "
            vSQL = vSQL & QuotStr(Trim(txtCustName.Text)) & " , "
            vSQL = vSQL & " 0 , "
            vSQL = vSQL & ValFS(CStr(pvBonusAmt)) & " , "
            vSQL = vSQL & ValFS(CStr(pvPoint)) & " , "
            vSQL = vSQL & QuotStr(pvCardType) & " , "
            vSQL = vSQL & QuotStr(Trim(txtTel.Text)) & " , "

            vSQL = vSQL & gGetDate & " ) "
            moCntCust.Execute(vSQL, vRecAffected)
            ' vRecAffected is filled by Execute. Fewer than one affected row is treated as a
            ' failed insert.
            If vRecAffected < 1 Then
                pvErrMsg = "沒有成功建立新的IC卡資訊"
                GoTo ErrExit
            End If
        End If

        ' The issue is logged with the add amount and add points, and txtOrderPID as the
        ' reference.
        o2 = New VCardLog
        o2.CardNo = pvCardNo

        o2.POSID = gPOSID
        o2.RefCheckNo = txtOrderPID.Text
        o2.TxnAmt = pvAddAmt
        o2.TxnDate = gOPDate
        o2.TxnDept = gStoreID
        o2.TxnType = "開卡"
        o2.UserID = gUserID
        o2.TxnPoint = pvAddPoint
        ' A failed log insert is only written to the log file. Because the card row already
        ' exists, the method still returns True.
        If o2.AddNew(moCntCust) = False Then
            WriteLog("VCardLog Addnew Fail:" & gPOSID)
        End If
        ' CardNo and LogRNo are filled only if empty, so values already set in this session are
        ' kept.
        If CardNo = "" Then
            CardNo = o2.CardNo
        End If
        If LogRNo = 0 Then
            LogRNo = o2.RNo
        End If

        vMsg = "IC卡資訊成功寫入資料庫"
        DisplblMsg(lblMsg, vMsg)
        bOK = True

ErrExit:
        On Error Resume Next
        NewCard_C2 = bOK
        Exit Function

ErrHandler:
        ErrorProc("fmDeduct_NewCard_C")
        GoTo ErrExit
        Resume Next
    End Function

    Private Sub cmdAddAmt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAmt.Click
        On Error GoTo ErrHandler

        Dim vMsg As String
        Dim bHit As Boolean
        Dim vTxnAmt As Decimal
        Dim o As VCardLog
        Dim vTBonusAmt As Decimal
        Dim vCustNo As String
        Dim vRemark As String

        ' The amount-add handler shows the same no-connection message as the deduct handler.
        If moCntCust Is Nothing Then
            vMsg = "沒有連接到會員資料庫,無法抵扣"
            frmMsg.ShowMsg(vMsg)
            GoTo ErrExit
        End If

        '取得輸入的金額
        vTxnAmt = ValFS(txtAddAmt.Text)
        If vTxnAmt <= 0 Then
            vMsg = "加值金額不可以小於或等於零"
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        vCustNo = ""
        vTBonusAmt = 0
        If GetCustNo(vCustNo, vTBonusAmt) = False Then
            vMsg = "讀卡失敗,請再試"
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        bHit = False
        Dim vPoint As Integer
        Dim vBonusAmt2 As Decimal
        Dim vTxnType As String

        vPoint = 0
        ' The button is hidden during processing to stop a double submit, and ErrExit shows it
        ' again.
        cmdAddAmt.Visible = False
        ' The new balance is computed from the value GetCustNo read. For example, 300 on the card
        ' plus 200 gives 500.
        vBonusAmt2 = vTBonusAmt + vTxnAmt
        vTxnType = ""

        o = New VCardLog
        o.CardNo = vCustNo
        o.POSID = gPOSID
        o.RefCheckNo = txtOrderPID.Text
        o.Remark = "餘額:" & vBonusAmt2 & ",點數:" & vPoint
        ' Additions are logged as positive amounts, the opposite sign of deductions.
        o.TxnAmt = vTxnAmt
        o.TxnDate = gOPDate
        o.TxnDept = gStoreID
        o.TxnPoint = 0
        o.TxnType = TXNTYPE_ADDAMT
        o.UserID = gUserID
        ' If the log insert fails, the form stays open and the balance is not changed.
        If o.AddNew(moCntCust) = False Then
            vMsg = "寫入交易記錄檔失敗"
            DisplblMsg(lblMsg, vMsg)
        Else
            CardNo = o.CardNo
            If LogRNo = 0 Then
                LogRNo = o.RNo
            End If

            If chkPrintIC.Checked Then '列印交易憑據勾選時才列印
                PrintICTxn(vCustNo, TXNTYPE_ADDAMT, True, vTxnAmt, vBonusAmt2, txtOrderPID.Text)
            End If
            ' Adds to the stored TBonusAmt in SQL rather than writing vBonusAmt2.
            moCntCust.SQL = " update cust set TBonusAmt = TBonusAmt + " & vTxnAmt & " where custno = " & QuotStr(vCustNo)
            moCntCust.Execute()

            vMsg = "成功自卡片上加值" & vTxnAmt & "元" & vbCrLf & vbCrLf
            vMsg += "抵扣前餘額為" & vTBonusAmt & "元" & vbCrLf & vbCrLf
            vMsg += "目前餘額為" & vBonusAmt2 & "元" & vbCrLf
            frmMsg.ShowMsg(vMsg, "")

            mbOK = True
            bHit = True
            vRemark = ""
            Me.Hide()
        End If
ErrExit:
        On Error Resume Next
        If mbOK = True Then
            vMsg = "加值作業成功，卡號:" & vCustNo & "加值前" & vTBonusAmt & "-抵扣後" & vBonusAmt2
            WriteLog(gPOSID & ":" & vMsg)
        End If
        cmdAddAmt.Visible = True
        Exit Sub

ErrHandler:
        ErrorProc("fmDeduct_cmdAddAmt_Click")
        GoTo ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' cmdAddAmt_Click on the card's points (Cust.TPoint) instead of its balance.
    ''' </summary>
    Private Sub cmdAddPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPoint.Click
        ' ValFS turns the entered text into a number. PointTxn then checks that it is positive.
        PointTxn(TXNTYPE_ADDPOINT, ValFS(txtAddPoint.Text), cmdAddPoint)
    End Sub

    ''' <summary>
    ''' cmdDeduct_Click on the card's points; a deduction larger than the card's points is refused.
    ''' </summary>
    Private Sub cmdDeductPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeductPoint.Click
        PointTxn(TXNTYPE_DEDUCTPOINT, ValFS(txtDeductPoint.Text), cmdDeductPoint)
    End Sub

    ''' <summary>
    ''' Adds (TXNTYPE_ADDPOINT) or deducts piTxnPoint points on the card read from the keypad: log,
    ''' print, then update, as cmdAddAmt_Click. Deductions are logged as negative points.
    ''' </summary>
    Private Sub PointTxn(ByVal psTxnType As String, ByVal piTxnPoint As Integer, ByVal poButton As Button)
        On Error GoTo ErrHandler

        Dim vMsg As String
        Dim o As VCardLog
        Dim vTBonusAmt As Decimal
        Dim vTPoint As Integer
        Dim vNewPoint As Integer
        Dim vCustNo As String = ""
        ' Any type other than TXNTYPE_ADDPOINT is treated as a deduction.
        Dim bAdd As Boolean = (psTxnType = TXNTYPE_ADDPOINT)

        If moCntCust Is Nothing Then
            vMsg = "沒有連接到會員資料庫,無法" & psTxnType
            frmMsg.ShowMsg(vMsg)
            GoTo ErrExit
        End If

        ' Zero and negative counts are refused, even though the Show methods allow zero to open
        ' manual entry.
        If piTxnPoint <= 0 Then
            vMsg = psTxnType & "點數不可以小於或等於零"
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        ' The optional third argument makes GetCustNo also return the card's current points.
        If GetCustNo(vCustNo, vTBonusAmt, vTPoint) = False Then
            vMsg = "讀卡錯誤:" & vCustNo
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        ' With 120 points on the card, a request to deduct 200 is refused and nothing is logged.
        If Not bAdd AndAlso vTPoint < piTxnPoint Then
            vMsg = "此張卡的點數不足" & vbCrLf
            vMsg += "目前點數為" & vTPoint & "點"
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        poButton.Visible = False
        ' With 120 points, adding 30 gives 150 and deducting 50 gives 70.
        vNewPoint = vTPoint + If(bAdd, piTxnPoint, -piTxnPoint)

        o = New VCardLog
        o.CardNo = vCustNo
        o.POSID = gPOSID
        o.RefCheckNo = txtOrderPID.Text
        o.Remark = "餘額:" & vTBonusAmt & ",點數:" & vNewPoint
        o.TxnAmt = 0
        o.TxnDate = gOPDate
        o.TxnDept = gStoreID
        ' The log stores the signed change, so the deduction example is recorded as -50.
        o.TxnPoint = vNewPoint - vTPoint
        o.TxnType = psTxnType
        o.UserID = gUserID
        If o.AddNew(moCntCust) = False Then
            vMsg = "寫入交易記錄檔失敗"
            DisplblMsg(lblMsg, vMsg)
        Else
            CardNo = o.CardNo
            If LogRNo = 0 Then
                LogRNo = o.RNo
            End If

            If chkPrintIC.Checked Then
                ' The receipt shows the positive count requested and the new total.
                PrintICTxn(vCustNo, psTxnType, False, piTxnPoint, vNewPoint, txtOrderPID.Text)
            End If
            ' The placeholders are filled in order: first the signed change, then the card number.
            ' The stored TPoint is adjusted by that change rather than overwritten.
            moCntCust.ExecuteP("update cust set TPoint = TPoint + ? where custno = ?", vNewPoint - vTPoint, vCustNo)

            vMsg = "成功自卡片上" & psTxnType & piTxnPoint & "點" & vbCrLf & vbCrLf
            vMsg += psTxnType & "前點數為" & vTPoint & "點" & vbCrLf & vbCrLf
            vMsg += "目前點數為" & vNewPoint & "點" & vbCrLf
            frmMsg.ShowMsg(vMsg, "")

            mbOK = True
            Me.Hide()
        End If
ErrExit:
        On Error Resume Next
        If mbOK = True Then
            ' The log line records the points before and after, and is written only after a
            ' successful transaction.
            WriteLog(gPOSID & ":" & psTxnType & "作業成功，卡號:" & vCustNo & "前" & vTPoint & "-後" & vNewPoint)
        End If
        poButton.Visible = True
        Exit Sub

ErrHandler:
        ErrorProc("fmDeduct_PointTxn")
        GoTo ErrExit
        Resume Next
    End Sub

    Private Sub cmdIsuCard_Click(sender As Object, e As EventArgs) Handles cmdIsuCard.Click
        Dim vMsg As String
        Dim bOK As Boolean
        Dim NewCardNo As String
        Dim CustName As Object
        Dim GoodPeriodDate As Object
        Dim TBonusAmt As Object
        Dim TPoint As Object
        Dim OldCardNo As Object
        Dim AddAmt As Object
        Dim AddPoint As Object
        Dim ErrMsg As String = ""
        On Error GoTo ErrHandler

        ' A card number is required unless cmdChangeCard.Tag is set. ShowIsuCard2 clears that Tag.
        If Trim(Me.txtNewCardNo.Text) = "" And Me.cmdChangeCard.Tag = "" Then
            vMsg = "請輸入新的會員卡卡號"
            frmSure.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        bOK = False
        NewCardNo = Trim(Me.txtNewCardNo.Text)
        CustName = Trim(Me.txtCustName.Text)
        GoodPeriodDate = Trim(Me.txtGoodThru.Text)
        ErrMsg = ""
        ErrMsg = ""

        ' Cards issued here always get the card type "IC". Failure text comes back through ErrMsg
        ' and is shown to the operator.
        bOK = Me.NewCard_C2(NewCardNo, "IC", TBonusAmt, TPoint, OldCardNo, AddAmt, AddPoint, ErrMsg)
        If bOK = False Then
            vMsg = ErrMsg
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        ' Sets CardNo to the trimmed number entered on the form.
        CardNo = NewCardNo

        ErrMsg = ""
        bOK = True
        mbOK = True
        vMsg = "開卡作業成功"
        frmMsg.ShowMsg(vMsg, "")
        ' Hiding ends ShowDialog in ShowIsuCard2, which returns True because mbOK is set.
        Me.Hide()

ErrExit:
        On Error Resume Next
        Exit Sub

ErrHandler:
        ErrorProc("fmDeductIC_cmdIsuCard_Click")
        GoTo ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Prompts for a card and reads its Cust row. It returns True with the balance, and the points
    ''' if asked for, only when a row exists. A cancelled prompt, a blank number or an unknown card
    ''' returns False.
    ''' </summary>
    Private Function GetCustNo(ByRef psCustNo As String, ByRef piTBonusAmt As Decimal, Optional ByRef piTPoint As Integer = 0) As Boolean
        Dim bOK As Boolean = False

        On Error GoTo ErrHandler

        Dim RS As FitsRS
        ' Cleared first so that a cancelled prompt leaves an empty number for the caller.
        psCustNo = ""
        If frmANumKey.ShowInput2(psCustNo, "請放上IC卡") = False Then GoTo ErrExit

        If psCustNo = "" Then GoTo ErrExit

        moCntCust.SQL = "Select * from cust where custno = " & QuotStr(psCustNo)
        RS = moCntCust.Execute()
        ' For an unknown card, psCardNo keeps the entered number and the balance and points are
        ' left unchanged.
        If RS.EOF = True Then GoTo ErrExit

        ' Appending "" turns a null field into text before ValFS parses it.
        piTBonusAmt = ValFS(RS("TBonusAmt") & "")
        piTPoint = ValFS(RS("TPoint") & "")

        bOK = True

ErrExit:
        On Error Resume Next
        Return bOK

ErrHandler:

        ErrorProc("fmDeductIC_cmdIsuCard_Click")
        GoTo ErrExit

        Resume Next

    End Function

    Private Sub cmdTel_Click(sender As Object, e As EventArgs) Handles cmdTel.Click
        Dim vInput As String
        On Error GoTo ErrHandler
        ' The phone number uses frmNumKey, while names and card numbers use frmANumKey.
        If frmNumKey.ShowInput(vInput, "請輸入電話號碼") = False Then
            GoTo ErrExit
        End If
        txtTel.Text = vInput

ErrExit:
        On Error Resume Next
        Exit Sub

ErrHandler:
        ErrorProc("cmdTel_Click")
        GoTo ErrExit
        Resume Next

    End Sub

    Private Sub cmdCustName_Click(sender As Object, e As EventArgs) Handles cmdCustName.Click
        Dim vInput As String
        On Error GoTo ErrHandler
        If frmANumKey.ShowInput2(vInput, "請輸入姓名") = False Then
            GoTo ErrExit
        End If
        txtCustName.Text = vInput

ErrExit:
        On Error Resume Next
        Exit Sub

ErrHandler:
        ErrorProc("cmdCustName_Click")
        GoTo ErrExit
        Resume Next

    End Sub

    ''' <summary>
    ''' Shows a card's balance, points and transaction history without changing anything.
    ''' </summary>
    Private Sub cmdReadCard_Click(sender As Object, e As EventArgs) Handles cmdReadCard.Click
        Dim RS As FitsRS
        Dim vMsg As String
        Dim vInput As String

        On Error GoTo ErrHandler

        Dim vCustNo As String

        If frmANumKey.ShowInput2(vInput, "請放上IC卡") = False Then
            GoTo ErrExit
        End If


        vCustNo = Trim(vInput)

        fgList.Rows = 1

        vSQL = "Select * from Cust "
        vSQL = vSQL & " Where Custno = " & QuotStr(vCustNo)
        ' Queries goFC directly rather than moCntCust, so a lookup does not depend on which Show
        ' method opened the form.
        RS = goFC.Execute(vSQL)

        If RS.EOF = True Then
            vMsg = "找不到卡號的基本資訊??"
            frmMsg.ShowMsg(vMsg, "")
            GoTo ErrExit
        End If

        txtCardNo.Text = vCustNo
        ' Balance and points are shown as numbers parsed from the Cust row.
        txtBalAmt.Text = ValFS(RS("TBonusAmt"))
        txtPoint.Text = ValFS(RS("TPoint"))

        ' The selected columns follow the FGLIST_ order, and ordering by RNo puts the newest row
        ' last.
        vSQL = "Select RNo,TxnDate , RefCheckNo , TxnType , TxnAmt , txnpoint , Remark , UserID , TxnDept, FileDate From vCardLog "
        vSQL = vSQL & " Where CardNo = " & QuotStr(vCustNo)
        vSQL = vSQL & " order by RNo "
        GridFunc.FGLoad(fgList, vSQL)
        ' More than one row means at least one log entry below the header. The grid then sizes its
        ' columns and scrolls to the newest entry.
        If fgList.Rows > 1 Then
            fgList.AutoSize(0, fgList.Cols - 1)
            fgList.Row = fgList.Rows - 1
            fgList.TopRow = fgList.Rows - 1
        End If

ErrExit:
        On Error Resume Next
        ' Enables the form again on every exit path.
        Me.Enabled = True
        Exit Sub
ErrHandler:
        ErrorProc("fmDeduct_cmdReadCard_Click")
        GoTo ErrExit
        Resume Next
    End Sub


End Class
