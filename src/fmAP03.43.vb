' Runs the checkout steps of a point-of-sale form: it dispatches stored-value card items to
' card-terminal routines and writes their results back into the order grid fgTmp, and it checks
' that an order is ready to submit. Other handlers pick an extra payment type, print labels, list
' open pre-orders and test whether a ticket number is already used in the grid or in unsettled
' order lines. calcDRADAVEX_VipDeduct derives a deductible amount from the check total, and
' WriteS123File writes that amount into two JSON-style files under a fixed folder. Most routines
' use On Error GoTo, with a NormalExit label as the single exit and ErrorProc for logging.
Imports System.IO
Imports System.Threading
Imports System.Data.SqlClient

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only when the matching Case runs to its end, or when no Case matches
    ''' psItemName; every early GoTo NormalExit keeps the False set below. piLogRNo is filled by the
    ''' card routines for the caller. The form stays disabled from here until NormalExit, and the
    ''' error path also passes through NormalExit.
    ''' </summary>
    Private Function DoSVCItem(piTypeNo As Integer, psItemName As String, piRow As Integer, ByRef piLogRNo As Integer) As Boolean
        Dim lcAddAmt As Decimal
        Dim lcCardNo As String
        Dim lcCardPass As String
        On Error GoTo ErrorHandler
        DoSVCItem = False
        ' Disabling the form blocks further clicks while the card terminal works; DoEvents lets
        ' the disabled state repaint before the blocking calls.
        Me.Enabled = False
        bmBase.DoEvents()
        Select Case psItemName
            Case "儲值抵扣", "點數抵扣"
                ' The two deduction items are not handled here and return False at once.
                GoTo NormalExit

            Case "隨享卡加值", "儲值卡加值", "現金加值"
                Dim lcMsg As String
                ' Row 0 is the grid header, so Rows = 2 means the top-up is the only item line;
                ' any second item blocks the top-up.
                If fgTmp.Rows > 2 Then
                    lcMsg = "儲值卡加值不可加點其它項目"
                    frmMsg.ShowMsg(lcMsg, "", False)
                    GoTo NormalExit
                End If
                ' inputSVCAddAmt returns the amount by reference; if the operator cancels, the
                ' function returns False.
                If Not inputSVCAddAmt(lcAddAmt) Then GoTo NormalExit

                ' The terminal step also returns the card number and password by reference, and
                ' the membership lookup below uses that card number.
                If Not bmSVC.DoSVCCard("加值", lcAddAmt, piLogRNo, lcCardNo, lcCardPass) Then GoTo NormalExit

                System.Threading.Thread.Sleep(3000)

'增加去HIQ會員積分檔查詢
                Dim tAddMemberPoint As String
                ' A failed member lookup does not undo the top-up, which has already gone through;
                ' the log gets only the card number and failure line, and the message on screen
                ' adds what the operator must record and report.
                If Not HIQSVCCardNoCheck(lcCardNo) Then
                    tAddMemberPoint = "精誠卡號 : " & lcCardNo & vbCrLf
                    tAddMemberPoint = tAddMemberPoint & "查詢開店123會員失敗" & vbCrLf
                    Call bmADODB.WriteAPLog(App.EXEName, "DoSVCItem", tAddMemberPoint, Nothing)
                    tAddMemberPoint = tAddMemberPoint & "請記錄會員編號與帳單號碼" & vbCrLf
                    tAddMemberPoint = tAddMemberPoint & "並且通知後台調整相關點數作業"
                    frmMsg.ShowMsg(tAddMemberPoint, "", False)
                End If

                ' The top-up amount goes into columns 4 and 5 of the row passed in, and CalcTotal
                ' then recomputes the totals from the grid.
                fgTmp(piRow, 4) = lcAddAmt
                fgTmp(piRow, 5) = lcAddAmt
                CalcTotal()

                ' A cash top-up goes straight into cash checkout by clicking that button in code.
                If psItemName = "現金加值" Then
                    cmdCashCheck.PerformClick()
                End If

            ' Credit top-up has two steps: the credit card is charged through ProcSVC, and then
            ' the stored-value card is credited through DoSVCCard.
            Case "信用加值"
                Dim lcMsg As String
                If fgTmp.Rows > 2 Then
                    lcMsg = "儲值卡加值不可加點其它項目"
                    Call frmMsg.ShowMsg(lcMsg, "", False)
                    GoTo NormalExit
                End If
                If Not inputSVCAddAmt(lcAddAmt) Then GoTo NormalExit

                '處理信用加值
                Dim MySVC As bmSVC.UDT_SVC_InData
                Dim MySVCOut As bmSVC.UDT_SVC_OutData
                MySVC.TransAmt = lcAddAmt   '儲值金額
                MySVC.CardType = "10"       '"10"--> 信用卡
                MySVCOut.CheckNo = bmBK3.gPOSID  'POSID
                MySVC.TransType = "11"      '我們用的信用加值要傳 "11", 卡機規格寫 "02"
                MySVC.CouponID = ""

                Dim tMsg As String
                tMsg = "信用加值=>信用卡扣款:" & MySVC.TransAmt
                bmBase.WriteLog(tMsg)
                ' If the charge fails, nothing is credited. On success, the log record number from
                ' the charge replaces piLogRNo and is passed on to the credit step.
                If Not bmSVC.ProcSVC(MySVC, MySVCOut) Then GoTo NormalExit
                piLogRNo = MySVCOut.VCardLog_RNo
                tMsg = "信用加值=>OK 授權碼:" & MySVCOut.ResponseCode
                bmBase.WriteLog(tMsg)

                tMsg = "!!確認連線作業完成,卡機回到待機畫面後再按確定"
                frmMsg.ShowMsg(tMsg, "", False)

                ' The credit step repeats until it succeeds; if the operator declines a retry, the
                ' function returns False after the charge from ProcSVC has already been made.
                Do While Not bmSVC.DoSVCCard("信用加值", lcAddAmt, piLogRNo, lcCardNo, lcCardPass) '"11" means 卡機儲值金額 = 信用卡 - 手續費
                    tMsg = "信用加值交易錯誤,是否要重試?"
                    If Not frmSure.ShowMsg(tMsg, "", True) Then GoTo NormalExit
                Loop
                ' The payment type is set to "1" only after the card has been credited.
                If Not SetPayTypeCheck("1") Then GoTo NormalExit

            ' Returns False whatever DoSVCCard reports, because both paths go to NormalExit.
            Case "餘額查詢", "查詢餘額"

                If bmSVC.DoSVCCard(psItemName, lcAddAmt, piLogRNo, lcCardNo, lcCardPass) Then
                    GoTo NormalExit
                End If
                GoTo NormalExit

            Case "多卡兌換"
                Dim lcPointName As String
                Dim lcAddPoint As Integer
                Dim lcPoint As Decimal
                Dim lcMsg As String
                Dim i As Integer
                lcPoint = 0
                ' Loops over the item rows from 1, skipping the header. Only rows with "BP" in
                ' column 7 add points: per-unit points from the menu-remark column times the
                ' quantity in column 3. Example: rows of 50 points x 2 and 30 points x 1 give 130.
                For i = 1 To fgTmp.Rows - 1
                    lcPointName = fgTmp(i, 7)
                    lcAddPoint = bmBase.ValFS(fgTmp(i, 3))
                    If lcPointName = "BP" Then
                        lcPoint = lcPoint + (bmBase.ValFS(fgTmp(i, FGTMP_MenuRemark)) * lcAddPoint)   '兌換點數是存於FGTMP_MenuRemark(12)
                    End If
                Next
                ' A total of zero or less stops here, before any card operation.
                If lcPoint <= 0 Then
                    lcMsg = "點數不得為0，請先選擇可兌換禮品"
                    Call frmMsg.ShowMsg(lcMsg, "", False)
                    GoTo NormalExit
                End If
                lcMsg = "是否進行兌換點數: " & lcPoint
                If Not frmSure.ShowMsg(lcMsg, "", True) Then GoTo NormalExit

                ' The point total goes to DoSVCCard in the amount argument.
                If Not bmSVC.DoSVCCard(psItemName, lcPoint, piLogRNo, lcCardNo, lcCardPass) Then
                    GoTo NormalExit
                End If

                If Not SetPayTypeCheck("") Then GoTo NormalExit

            ' Same point sum as multi-card exchange, but there is no confirmation, no payment type
            ' is set, and the total is written into the quantity column of the last grid row.
            Case "點數兌換"
                Dim lcPointName As String
                Dim lcAddPoint As Integer
                Dim lcPoint As Decimal
                Dim lcMsg As String
                Dim i As Integer
                lcPoint = 0
                For i = 1 To fgTmp.Rows - 1
                    lcPointName = fgTmp(i, 7)
                    lcAddPoint = bmBase.ValFS(fgTmp(i, 3))
                    If lcPointName = "BP" Then
                        lcPoint = lcPoint + (bmBase.ValFS(fgTmp(i, FGTMP_MenuRemark)) * lcAddPoint)   '兌換點數是存於FGTMP_MenuRemark(12)
                    End If
                Next
                If lcPoint <= 0 Then
                    lcMsg = "點數不得為0，請先選擇禮品"
                    Call frmMsg.ShowMsg(lcMsg, "", False)
                    GoTo NormalExit
                End If
                ' With a header and three items, Rows = 4, so the total lands in row 3.
                i = fgTmp.Rows - 1
                fgTmp(i, 3) = lcPoint    'BonusPoint 點數存入數量欄
                lcMsg = "兌換點數: " & lcPoint & ", 請刷卡.."
                Call bmBase.DisplblMsg(lblMsg, lcMsg, 0)
                If Not bmSVC.DoSVCCard(psItemName, lcPoint, piLogRNo, lcCardNo, lcCardPass) Then
                    GoTo NormalExit
                End If

            ' Points are typed on the numeric keypad; a cancel or a value of zero ends with False.
            Case "點數積點"
                Dim lcMsg As String
                Dim i As Integer
                Dim lcPoint As Integer
                i = fgTmp.Rows - 1
                If Not frmNumKey.ShowInput(lcPoint, "請輸入點數", "") Then
                    GoTo NormalExit
                End If
                If bmBase.ValFS(lcPoint) = 0 Then GoTo NormalExit
                lcPoint = CInt(bmBase.ValFS(lcPoint))
                lcMsg = "積點: " & lcPoint & ", 請刷卡.."
                Call bmBase.DisplblMsg(lblMsg, lcMsg, 0)
                If Not bmSVC.DoSVCCard(psItemName, lcPoint, piLogRNo, lcCardNo, lcCardPass) Then
                    GoTo NormalExit
                End If
        End Select
        ' Also reached when psItemName matches no Case, so an unknown item returns True without
        ' doing anything.
        DoSVCItem = True
NormalExit:
        ' Resume Next here keeps an error while re-enabling the form from looping back into
        ' ErrorHandler.
        On Error Resume Next
        Me.Enabled = True
        Exit Function
ErrorHandler:
        Call bmBase.ErrorProc(gPOSID & "_DoSVCItem")
        GoTo NormalExit
        Resume Next
    End Function

    Private Sub chkPrintInv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintInv.CheckedChanged
    End Sub

    ''' <summary>
    ''' The click only writes a log line.
    ''' </summary>
    Private Sub chkPrintInv_Click(sender As Object, e As EventArgs) Handles chkPrintInv.Click
        On Error Resume Next
        Call WriteLog("chkPrintInv_Click..")
    End Sub

    ''' <summary>
    ''' Returns True only if a table is chosen, the grid has at least one item row, and, when
    ''' gvInputCustCheck is "Y", the customer-count rules below pass.
    ''' </summary>
    Private Function CheckInputData() As Boolean
        Dim lcMsg As String
        On Error GoTo ErrorHandler
        CheckInputData = False
        If msTblName = "" Then
            lcMsg = _T("請先選擇桌號...", "")
            Call frmMsg.ShowMsg(lcMsg, "", False)
            GoTo NormalExit
        End If
        If fgTmp.Rows <= 1 Then
            lcMsg = _T("請先點菜...", "")
            Call frmMsg.ShowMsg(lcMsg, "", False)
            GoTo NormalExit
        End If

        If gvInputCustCheck = "Y" Then
            Select Case gvCustApp
                ' For these two apps the check always passes. In areas below 80 with no count, the
                ' count is set to 1 in both Text and Tag, and the table-prefix rules are skipped.
                Case "CYT", "LYSG"
                    If ValFS(msAreaNo) < 80 Then
                        If ValFS(cmdCustTotal.Tag) <= 0 Then
                            cmdCustTotal.Text = "1" & _T("人", "")                ' 就先魚目混珠
                            cmdCustTotal.Tag = 1
                            CheckInputData = True
                            Exit Function
                        End If
                    End If
                    CheckInputData = True
                    Exit Function
            End Select
            ' Areas numbered 90 and up need no customer count. Below 90, tables whose first two
            ' characters match the takeaway, expense, trial, pre-order, test or deposit prefixes,
            ' or "TO", are exempt. All other tables need a Tag above 0.
            If ValFS(msAreaNo) < 90 Then
                Select Case LeftFS(msTblName, 2)
                    Case _T("外賣", ""), _T("外帶", ""), _T("外送", "")
                    Case _T("收支", ""), _T("支出", ""), _T("試單", ""), _T("預點", ""), _T("測試", ""), _T("訂金", "")
                    Case "TO"

                    Case Else
                        If ValFS(cmdCustTotal.Tag) <= 0 Then
                            lcMsg = _T("沒有輸入客數", "")
                            Call frmMsg.ShowMsg(lcMsg, "", False)
                            GoTo NormalExit
                        End If
                End Select
            End If
        End If
        CheckInputData = True
NormalExit:
        On Error Resume Next
        Exit Function
ErrorHandler:
        Call ErrorProc(gPOSID & "_CheckInputData")
        GoTo NormalExit
        Resume Next
    End Function

    Private Sub lblDiscount_Click(sender As Object, e As EventArgs) Handles lblDiscount.Click

    End Sub


    ''' <summary>
    ''' Choosing an extra payment type clears the four payment slots and the cash slot, in both Tag
    ''' and Text. Cancelling the picker also clears lblPayExt; a pick stores the code in Tag and the
    ''' description in Text.
    ''' </summary>
    Private Sub cmdPayExt_Click(sender As Object, e As EventArgs) Handles cmdPayExt.Click
        On Error GoTo ErrorHandler
        Dim vCode As String
        Dim vDesc As String
        Dim vOrgAmt As String = ""
        Dim vSQL As String
        Dim lcOrgAmt As String = ""
        Dim vCheckAmt As Decimal
        Dim vCashAmt As Decimal
        vCheckAmt = lblCheckAmt.Tag
        vCashAmt = lblCashAmt.Tag

        lblPayAmt1.Tag = 0
        lblPayAmt2.Tag = 0
        lblPayAmt3.Tag = 0
        lblPayAmt4.Tag = 0
        lblPayAmt1.Text = ""
        lblPayAmt2.Text = ""
        lblPayAmt3.Text = ""
        lblPayAmt4.Text = ""
        lblCashAmt.Text = ""
        lblCashAmt.Tag = 0

        ' Lists PayType codes other than the empty code and codes 1 through 4, ordered by code.
        vSQL = "Select Code, Dscp From xxCode where codetype = 'PayType' "
        vSQL = vSQL & " and code <> '' "
        vSQL = vSQL & " and code <> '1' "
        vSQL = vSQL & " and code <> '2' "
        vSQL = vSQL & " and code <> '3' "
        vSQL = vSQL & " and code <> '4' "
        vSQL = vSQL & " Order By Code "
        Dim aCombo As frmCombo
        aCombo = New frmCombo
        If Not aCombo.PickSQL(vSQL, vCode, vDesc, "", "") Then
            lblPayExt.Tag = ""
            lblPayExt.Text = ""
            GoTo NormalExit
        End If
        lblPayExt.Tag = vCode
        lblPayExt.Text = vDesc
NormalExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdPayExt_Click")
        GoTo NormalExit
        Resume Next
    End Sub

    Private Sub cmdPrintLabel_Click(sender As Object, e As EventArgs) Handles cmdPrintLabel.Click
        On Error GoTo ErrorHandler
        Dim pcOrderType As Integer
        pcOrderType = 0
        ' Prints labels with order type 0.
        Call PrintLabel(pcOrderType)
NormalExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdPrintLabel_Click")
        GoTo NormalExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Treats psTKNo as a case-insensitive prefix of the grid's item note. For "S", rows with a
    ''' negative amount are skipped; for "U", rows with a positive amount are skipped; zero-amount
    ''' rows can match either. Example: ticket "AB12", note "ab12-x", amount 100, type "S" gives
    ''' True.
    ''' </summary>
    Private Function DRADAVEX_TK_Exists(psTKNo As String, psTxnType As String) As Boolean
        On Error GoTo ErrorHandler
        DRADAVEX_TK_Exists = False
        Dim aFG As FitsGrid
        aFG = New FitsGrid(fgTmp)
        ' An empty grid returns False without querying the database.
        If aFG.Rows = 0 Then GoTo NormalExit
        Dim nRow As Integer
        Dim lcTmpRemark As String
        Dim rs As FitsRS
        With aFG
            For nRow = 0 To .LastRow
                lcTmpRemark = .Item(nRow, FGTMP_ItemNote)
                If lcTmpRemark = "" Then Continue For
                Dim lcTKNO As String
                Dim lcAmt As Decimal
                ' Notes shorter than the ticket number can never match and are skipped.
                If lcTmpRemark.Length >= psTKNo.Length Then
                    lcTKNO = bmBase.LeftFS(lcTmpRemark, Len(psTKNo))
                    ' The amount is formatted with "#0", so it is rounded to a whole number before
                    ' the sign test.
                    lcAmt = bmBase.ValFS(Format(.Item(nRow, 4), "#0"))
                    If psTxnType = "S" And lcAmt < 0 Then Continue For
                    If psTxnType = "U" And lcAmt > 0 Then Continue For
                    If UCase(psTKNo) = UCase(lcTKNO) Then
                        DRADAVEX_TK_Exists = True
                        GoTo NormalExit
                    End If
                End If
            Next

            ' If the grid has no match, unsettled orderi rows (opdate null) whose remark starts
            ' with the ticket are checked. Type "S" looks for price > 0, and any other type looks
            ' for price < 0.
            With goFC
                .SQL = "Select * from orderi " _
                    & " where opdate is null " _
                    & "   and remark like " & QuotStr(psTKNo & "%", False)
                If psTxnType = "S" Then
                    .SQL = .SQL & " and price > 0 "
                Else
                    .SQL = .SQL & " and price < 0 "
                End If
                rs = .Execute("", 0)
                If rs.EOF = False Then
                    DRADAVEX_TK_Exists = True
                    GoTo NormalExit
                End If
            End With

        End With
NormalExit:
        On Error Resume Next
        Exit Function
ErrorHandler:
        Call bmBase.ErrorProc("DRADAVEX_TK_Exists")
        GoTo NormalExit
        Resume Next
    End Function

    '保留PO.Query功能
    Private Sub cmdPOQuery_Click(sender As Object, e As EventArgs) Handles cmdPOQuery.Click
        ' Lists pre-orders shipping on gOPDate, excluding order type '1' and the picked-up and
        ' cancelled statuses. An empty result still opens the picker after the message, and the
        ' pick is not used afterward.
        On Error GoTo ErrorHandler
        Dim rs As FitsRS
        Dim lcCaption As String
        vSQL = "Select OrderNo, Status, Amt, CustName, PayType, shiptime, Tel1, Remark  " '不確定用哪些訊息
        vSQL = vSQL & " From PO_H"
        vSQL = vSQL & " Where ShipDate = " & goFC.QuotDate(gOPDate)
        vSQL = vSQL & "   And OrderType <> '1' "
        vSQL = vSQL & "   And Status <> '已取貨' "
        vSQL = vSQL & "   And Status <> '已取消' "
        vSQL = vSQL & "   And Status <> '取消' "
        vSQL = vSQL & " Order By OrderNo "
        rs = goFC.Execute(vSQL, 0)
        If rs.EOF Then
            Call frmMsg.ShowMsg("沒有找到新訂單", "", False)
        End If
        ' The eight captions are split on "|" and follow the order of the SELECT columns.
        lcCaption = "MPO 單號|狀態|總金額|客戶名稱|付款別|時間|電話|備註"   '不確定用哪些訊息
        If Not fmSelect_MPO.PickRST(rs, lcCaption, "新訂單..", False, 0) Then
        End If
NormalExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdPOQuery_Click")
        GoTo NormalExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Starts from the check amount in lblCheckAmt.Tag and subtracts the column-4 amount of each
    ''' row of type "IA" or named as one of the listed deductions. Some names match exactly, some by
    ''' their first 6 or 8 characters. The result is returned through piMaxAmt.
    ''' </summary>
    Public Function calcDRADAVEX_VipDeduct(piFlag As String, ByRef piMaxAmt As Integer) As Boolean
        calcDRADAVEX_VipDeduct = False
        On Error GoTo ErrorHandler
        Dim lcAmt As Integer
        Dim AmtRound As Integer
        Dim lcName As String
        Dim lcType As String
        Dim lcMPOAmt As Object
        lcMPOAmt = lblCheckAmt.Tag
        Dim i As Integer

        For i = 1 To fgTmp.Rows - 1
            lcName = fgTmp(i, 1)
            lcAmt = bmBase.ValFS(fgTmp(i, 4))
            lcType = fgTmp(i, 7)
            If lcType = "IA" Then          '廚房扣除，可不扣除
                lcMPOAmt = lcMPOAmt - lcAmt
            ElseIf Mid(lcName, 1, 6) = "厚道消費抵用" Then
                lcMPOAmt = lcMPOAmt - lcAmt
            ElseIf lcName = "Hi-Q厚道抵扣[開]" Then
                lcMPOAmt = lcMPOAmt - lcAmt
            ElseIf lcName = "Hi-Q健康抵扣[開]" Or lcName = "健康幣抵扣" Then
                lcMPOAmt = lcMPOAmt - lcAmt
            ElseIf lcName = "Hi-Q餘額券健康抵扣[開]" Or lcName = "Hi-Q餘額券厚道抵扣[開]" Then
                lcMPOAmt = lcMPOAmt - lcAmt
            ElseIf Mid(lcName, 1, 8) = "HiQ禮物券抵用" Then
                lcMPOAmt = lcMPOAmt - lcAmt
            End If
        Next
        ' "Y" gives 30% rounded to a whole number, and any other flag gives the whole remainder.
        ' Example: Tag 1000 and an IA row of 100 leave 900, so "Y" gives 270. Math.Round sends
        ' midpoints to the even integer, so 271.5 becomes 272.
        If piFlag = "Y" Then
            AmtRound = CInt(Math.Round(lcMPOAmt * 0.3, 0))
        Else
            AmtRound = CInt(lcMPOAmt)
        End If
        piMaxAmt = AmtRound
        calcDRADAVEX_VipDeduct = True
NormalExit:
        On Error Resume Next
        Exit Function
ErrorHandler:
        Call bmBase.ErrorProc("calcDRADAVEX_VipDeduct")
        GoTo NormalExit
        Resume Next
    End Function

    ''' <summary>
    ''' Deletes both output files before anything else, so no earlier file is left behind. A missing
    ''' folder ends the routine with no change, and an empty check number leaves both files deleted.
    ''' </summary>
    Private Sub WriteS123File(psCheckNo As String)
        On Error GoTo ErrorHandler

        Dim lcFolder As String
        lcFolder = "C:\CTK"
        If Not Directory.Exists(lcFolder) Then
            GoTo NormalExit
        End If
        Dim lcPayFile As String
        Dim lcProductFile As String
        lcPayFile = AddBackslash(lcFolder, "\") & "S123Pay.txt"
        lcProductFile = AddBackslash(lcFolder, "\") & "S123Product.txt"
        If FileExists(lcPayFile) Then
            System.IO.File.Delete(lcPayFile)
        End If
        If FileExists(lcProductFile) Then
            System.IO.File.Delete(lcProductFile)
        End If
        If psCheckNo = "" Then GoTo NormalExit
        Dim rs As FitsRS
        With goFC
            rs = .Execute("", 0)
            Dim lcPWD As String
            Dim lcPayType As String
            Dim lcTmpData As String
            Dim lcPVIP As Decimal
            Dim lcPVIC As Integer
            Dim p As Decimal
            Dim mPVIP As Integer
            lcPWD = ""
            lcPayType = ""
            lcTmpData = ""
            lcPVIP = 0
            lcPVIC = 0

            ' "N" returns the whole remainder rather than the 30% share.
            calcDRADAVEX_VipDeduct("N", mPVIP)

            .SQL = "select * from orderi where opdate is null " _
                & " and refcheckno = " & QuotStr(psCheckNo, False) _
                & " order by rno "
            rs = .Execute("", 0)

            ' Adds the amounts of the unsettled lines of this check whose item name is the
            ' health-coin deduction.
            While rs.EOF = False
                lcPayType = rs!ItemName
                If lcPayType = "健康幣抵扣" Then
                    lcPVIC = lcPVIC + Val(rs!Amt)
                End If
                rs.MoveNext()
            End While
            lcPWD = "01000000"
            ' Example: a remainder of 900 and health-coin lines totalling 100 give a payment
            ' amount of 1000.
            lcPVIP = mPVIP + lcPVIC

            ' lcTmpData is empty here, so each file holds a one-element array.
            If lcTmpData <> "" Then lcTmpData = lcTmpData & ","
            lcTmpData = lcTmpData & "{" & QuotDStr("tool_id") & ":" & QuotDStr(lcPWD)
            ' payment_amount is written as a quoted string, unlike the unquoted numbers in the
            ' product file.
            lcTmpData = lcTmpData & "," & QuotDStr("payment_amount") & ":" & QuotDStr(lcPVIP)
            lcTmpData = lcTmpData & "}"
            If lcTmpData <> "" Then WriteText("[" & lcTmpData & "]", lcPayFile, Nothing)

            '   Product_no: 001 ( 固定為 001 不可亂編 )
            '   Amount_of_goods : 固定1
            '   Taxable : 應稅 = 1  免稅 = 0

            lcTmpData = ""
            lcPayType = "消費金額"
            p = 1
            Dim amt As Decimal
            Dim lcDiscAmt As Decimal
            ' The product line uses only the remainder, without the health-coin sum, with a
            ' quantity of 1, so sum and unit price are equal.
            amt = mPVIP
            lcDiscAmt = amt

            lcPWD = "001"

            If lcTmpData <> "" Then lcTmpData = lcTmpData & ","
            lcTmpData = lcTmpData & "{" & QuotDStr("Product_no") & ":" & QuotDStr(lcPWD)
            lcTmpData = lcTmpData & "," & QuotDStr("Amount_of_goods") & ":" & p
            lcTmpData = lcTmpData & "," & QuotDStr("sum") & ":" & amt
            lcTmpData = lcTmpData & "," & QuotDStr("Unit_price") & ":" & lcDiscAmt
            lcTmpData = lcTmpData & "," & QuotDStr("Taxable") & ":" & QuotDStr("1")
            lcTmpData = lcTmpData & "}"
            If lcTmpData <> "" Then WriteText("[" & lcTmpData & "]", lcProductFile, Nothing)
        End With
NormalExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc(gPOSID & "_WriteS123File")
        GoTo NormalExit
        Resume Next
    End Sub

End Class
