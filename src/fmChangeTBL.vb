''' <summary>
''' Lets an operator move an open table order to an empty table, or merge it into another table's
''' open order, from a modal dialog. The constructor builds a fixed 6x6 grid of buttons once, and
''' ShowChgTbl resets the public result fields, shows page 1 of the open orders on those buttons and
''' blocks until the form is hidden or closed. lblTitle.Tag holds the current page number and is
''' shared by DispOrderPID and the click handler. Clicking an order button runs the whole change:
''' checks on both tables, optional bill cancellation, a database transaction, printing of change
''' notes and renaming of pre-order files. After ShowChgTbl returns, the caller can read
''' FROM_PREORDER and NEW_ORDERPID, which are filled only when a pre-order table was seated and the
''' user chose to send its order.
''' </summary>
Public Class fmChangeTBL
    ''' <summary>
    ''' Filled once by AddButtonToPanel in grid order, row by row. DispOrderPID relies on its count
    ''' to size a page, and the last entry is always used for the next-page button.
    ''' </summary>
    Private mButtonList As New List(Of Button)
    Public FROM_PREORDER As String
    Public NEW_ORDERPID As String

    ''' <summary>
    ''' Returns True once the dialog has closed normally, and False if an error is raised while
    ''' preparing or showing it. Every routine here follows the same pattern: errors jump to
    ''' ErrorProc and then to a common exit.
    ''' </summary>
    Public Function ShowChgTbl() As Boolean
        On Error GoTo L1

        Dim sTmp As String
        Dim sWord As String

        sTmp = ""
        sWord = ""
        ShowChgTbl = False

        lblProgID.Text = _T("換併桌作業")
        ' lblTitle.Tag is the page index that DispOrderPID reads, so each call of ShowChgTbl
        ' starts from the first page.
        lblTitle.Tag = 1

        ' These are cleared on every call so that values from an earlier session cannot reach the
        ' caller.
        FROM_PREORDER = ""
        NEW_ORDERPID = ""

        DispOrderPID()

        Me.ShowDialog()

        ShowChgTbl = True

L0:     On Error Resume Next
        Exit Function
L1:     ErrorProc("ShowChgTbl") : GoTo L0 : Resume Next
    End Function

    ''' <summary>
    ''' Called from the constructor after InitializeComponent, because it needs the designer's
    ''' controls. The sizer is disabled while buttons are created and re-enabled at the end.
    ''' </summary>
    Private Sub initForm()

        On Error GoTo L1

        C1SizerLight1.Enabled = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        DoEvents()
        'toolTip
        Dim ToolTip1 As New ToolTip
        ToolTip1.SetToolTip(lblProgID, App.UpdateDate)

        '時間顯示
        Timer1.Interval = 1000         '設定 Timer 控制項的作用頻率
        Timer1.Enabled = True           '啟用 Timer 控制項
        initCaption(Me)

        ' Builds the 36 order buttons. DispOrderPID's paging assumes the list is filled before it
        ' first runs.
        AddButtonToPanel(pnlOrderPID, 6, 6, mButtonList)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        DoEvents()

        C1SizerLight1.Enabled = True

L0:     On Error Resume Next
        Return
L1:     ErrorProc("initForm") : GoTo L0 : Resume Next
    End Sub

    ''' <summary>
    ''' Lists unpaid open orders (no OPDate and an empty BillTime), sorted by area and table name,
    ''' on the button grid for the page in lblTitle.Tag. Each page shows at most count-1 orders,
    ''' because the last button is kept for "下一頁".
    ''' </summary>
    Private Sub DispOrderPID()

        On Error GoTo L1

        Dim rs As FitsRS
        Dim i As Integer
        Dim iBegIdx As Integer = 0
        Dim iCount As Integer
        Dim oBtn As Button
        Dim sOrderPID As String
        Dim oCell As Object
        Dim iArea As Integer '分區
        Dim iCustTotal As Integer
        iCount = mButtonList.Count

        ' An optional area filter read from the application settings; when it is empty, orders
        ' from all areas are listed.
        oCell = GetSetting("AP7", "WS", "DispTBLarea", "")
        vSQL = "SELECT ORDERH.* FROM ORDERH "
        vSQL += " WHERE ORDERH.OPDate is NULL "
        vSQL += "   AND OrderH.BILLTIME = '' "
        If oCell <> "" Then
            vSQL += "   AND OrderH.AreaNo = " & Val(oCell)
        End If
        vSQL += " ORDER By ORDERH.AreaNo, ORDERH.TblName  " '增加分區條件
        rs = goFC.Execute(vSQL)

        ' With no open orders at all, the buttons are left exactly as they were.
        If rs.EOF Then Return

        ' Skips the records shown on earlier pages. With 36 buttons and page 2, the threshold is
        ' (2-1)*35 = 35, so the loop moves past 35 records and the page starts at the 36th.
        Dim iPageIdx As Integer = Convert.ToInt32(ValFS(lblTitle.Tag)) '顯示的頁數
        If iPageIdx > 1 Then
            Do While Not rs.EOF
                iBegIdx += 1
                If iBegIdx > (iPageIdx - 1) * (iCount - 1) Then
                    Exit Do
                End If
                rs.MoveNext()
            Loop
        End If


        Dim oBtn_Next As Button
        i = -1
        ' Fills buttons in order, putting the OrderPID in Tag (read back by the click handler) and
        ' adding the guest count when it is positive.
        Do While Not rs.EOF
            i += 1
            oBtn = mButtonList.Item(i)
            oBtn.Visible = True
            ' Reaching the last button while records remain means there are more orders, so it
            ' becomes the next-page button and the loop stops. The cleanup loop below then has
            ' nothing to do.
            If i = iCount - 1 Then
                '最後一個要放"下頁"
                oBtn.Text = "下一頁"
                Exit Do
            Else
                sOrderPID = rs.Item("OrderPID")
                oBtn.Tag = sOrderPID
                oBtn.Text = CStr(oBtn.Tag)
                '分區顯示顏色
                iArea = Convert.ToInt32(ValFS(rs.Item("AreaNo") & ""))
                iCustTotal = Convert.ToInt32(ValFS(rs.Item("CustTotal") & ""))
                If iCustTotal > 0 Then
                    oBtn.Text += vbCrLf & CStr(iCustTotal) & _T("人")
                End If
                ' Area colours: 2 is green, 3 is blue, 90 and above is pink, and everything else,
                ' including area 1, is yellow.
                Select Case iArea
                    Case 2
                        oBtn.BackColor = Color.LightGreen
                    Case 3
                        oBtn.BackColor = Color.LightBlue
                    Case Is >= 90
                        oBtn.BackColor = Color.LightPink
                    Case Else
                        oBtn.BackColor = Color.LightYellow
                End Select

            End If

            rs.MoveNext()
        Loop
        ' Hides the unused buttons. On pages after the first, the last button still offers "下一頁",
        ' but Tag 0 tells the click handler to wrap back to page 1. For example, if page 2 of 36
        ' buttons is empty, i stays at -1, all 35 order buttons are hidden and the last one wraps.
        For i = i + 1 To mButtonList.Count - 1
            oBtn_Next = mButtonList.Item(i)
            If i = mButtonList.Count - 1 Then
                If iPageIdx > 1 Then
                    oBtn_Next.Tag = ""
                    oBtn_Next.Text = "下一頁"
                    lblTitle.Tag = 0
                Else
                    oBtn_Next.Text = ""
                    oBtn_Next.Visible = False
                End If
            Else
                oBtn_Next.Text = ""
                oBtn_Next.Visible = False
            End If
        Next

L0:     On Error Resume Next
        Return
L1:     ErrorProc("DispOrderPID") : GoTo L0 : Resume Next
    End Sub

    ''' <summary>
    ''' Lays out piRows by piCols equal buttons with a 3-pixel gap around and between them. For a
    ''' panel 300 pixels high and 6 rows, the reserved gap is 7*3 = 21, so each button is Int(279/6)
    ''' = 46 high and row r has its top at 3 + r*49.
    ''' </summary>
    Private Sub AddButtonToPanel(ByRef pPanel As Panel, _
                                 piRows As Integer, _
                                 piCols As Integer, _
                                 ByRef pList As List(Of Button))
        On Error GoTo L1

        ' A row count of zero or less adds nothing, which avoids dividing by zero. The column
        ' count has no such check.
        If piRows <= 0 Then Return

        Dim i As Integer
        Dim j As Integer
        Dim oBtn As Button
        Dim iBtnWidth As Integer
        Dim iBtnHeight As Integer
        Dim iInterSpace As Integer = 3
        Dim Y As Integer '每按鈕間的距離
        i = (piRows + 1) * iInterSpace
        iBtnHeight = Int((pPanel.Height - i) / piRows)
        Y = (piCols + 1) * iInterSpace
        iBtnWidth = Int((pPanel.Width - Y) / piCols)


        ' Removes existing controls from the panel but does not empty pList, so each call appends
        ' to the list.
        pPanel.Controls.Clear()
        For i = 0 To piRows - 1
            For j = 0 To piCols - 1
                oBtn = New Button
                oBtn.Width = iBtnWidth
                oBtn.Height = iBtnHeight
                oBtn.Left = iInterSpace + (j * (iInterSpace + iBtnWidth))
                oBtn.Top = iInterSpace + (i * (iInterSpace + iBtnHeight))
                oBtn.FlatStyle = FlatStyle.Standard

                pPanel.Controls.Add(oBtn)
                oBtn.BackColor = Color.Yellow
                ' Every generated button shares the order click handler, which tells order buttons
                ' from the next-page button by their text.
                AddHandler oBtn.Click, AddressOf cmdOrderPID_Click
                pList.Add(oBtn)
            Next
        Next

L0:     On Error Resume Next
        Return
L1:     ErrorProc("AddButtonToPanel") : GoTo L0 : Resume Next
    End Sub

    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        ' Hiding the modal form ends ShowDialog, so ShowChgTbl then returns True.
        Me.Hide()
    End Sub
    Private Sub fmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Shows the current time in lblMode; initForm sets the tick to one second.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim sTmp = Format(Now, "HH:mm:ss")
        lblMode.Text = sTmp
    End Sub
    ''' <summary>
    ''' Shows the creation time of the running executable as the label's tooltip. Because the
    ''' ToolTip is Static, the same instance is reused on later clicks.
    ''' </summary>
    Private Sub lblProgID_Click(sender As System.Object, e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo L1
        Dim sTmp As Object

        'get file info from file
        Dim execFilePath = Application.StartupPath & "\" & _
                           IO.Path.GetFileName(Reflection.Assembly.GetExecutingAssembly().Location)
        Dim myFile As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(execFilePath)
        sTmp = myFile.CreationTime

        'toolTip
        Static ToolTip1 As New ToolTip
        ToolTip1.SetToolTip(lblProgID, CStr(sTmp))

L0:     On Error Resume Next
        Return
L1:     ErrorProc("lblProgID_Click") : GoTo L0 : Resume Next
    End Sub

    ''' <summary>
    ''' The designer controls must exist before initForm builds the button grid inside pnlOrderPID.
    ''' </summary>
    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()
        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()
    End Sub

    ''' <summary>
    ''' Handles both paging and the table change itself. Every early exit goes to L3, which rolls
    ''' back only while bRollbackTrans is True, that is, between BeginTrans and CommitTrans.
    ''' </summary>
    Private Sub cmdOrderPID_Click(sender As System.Object, e As System.EventArgs) Handles cmdOrderPID.Click
        On Error GoTo L4
        Dim sTmp As String
        Dim sWord As String
        Dim bDone As Boolean
        Dim ei As Integer

        sTmp = ""
        sWord = ""

        Dim oBtn As Button
        oBtn = TryCast(sender, Button)
        If oBtn.Text = _T("下一頁") Or oBtn.Text = _T("下頁") Then
            ' A Tag of 0 is set by DispOrderPID when the list has run out, so the next click
            ' returns to page 1; otherwise the page number goes up by one.
            If lblTitle.Tag = 0 Then
                lblTitle.Tag = 1
                DispOrderPID()
            Else
                lblTitle.Tag = ValFS(lblTitle.Tag) + 1
                DispOrderPID()
            End If

            GoTo L3
        End If

        Dim tRs As New ORDERH
        Dim rs As FitsRS
        Dim vSQL As String
        Dim sOrderPID As String
        Dim sNewOrderPID As String
        Dim sAreaNo, sTblNo, sTblName As String
        Dim sAreaNoT, sTblNoT, sTblNameT As String
        Dim sTblSeqT As Object
        Dim sServType As String
        Dim sRemark As String
        Dim oRemark As Object
        Dim sPayType As String
        Dim dDeductAmt, dCheckAmt, dCashAmt As Double
        Dim sBillTime As String
        Dim dOrderAmt, dCustTotal As Object
        Dim lCustCount01, lCustCount02, lCustCount03, lCustCount04 As Object
        Dim tCustTotal, tCustCount01, tCustCount02, tCustCount03, tCustCount04 As Object
        Dim bNew As String
        Dim sCheckNo As String
        Dim dRoomPriceS, dMiscFeeS As Object
        Dim sTmp0, sTmp1, sTmp2, sTmp3 As String
        Dim tTable As Object
        Dim bRollbackTrans As Object
        Dim bOldNA As Object
        Dim bNewNA As Object
        Dim sPrinterName As String

        ' The OrderPID that DispOrderPID stored in the button's Tag.
        sOrderPID = CStr(oBtn.Tag)
        vSQL = " Select * From ORDERH Where OrderPID = " & QuotStr(sOrderPID)
        vSQL += " And OPDate is NULL "
        rs = goFC.Execute(vSQL)

        sAreaNo = rs("AreaNo")
        sTblNo = rs("TblNo")
        sTblName = rs("TblName")
        sRemark = CStr(rs("Remark") & "")
        Dim sFileDate As String = rs("FileDate") & ""
        Dim sCurrentDate As String = Date.Now
        ' Elapsed seconds since the order's FileDate. For example, an order written 10 seconds ago
        ' gives 10, which is below 11, so the change is refused and the user must try again later.
        sTmp0 = DateDiff("s", sFileDate, sCurrentDate)
        Console.WriteLine("sTmp: " & sTmp0)
        If sTmp0 < 11 Then
            sTmp = "避免出單錯誤, 需等9秒後才能換桌"
            frmMsg.ShowMsg(sTmp)
            GoTo L3
        End If

        sWord = gPOSID & "_fmChangeTBL:" & sTblName
        WriteLog(sWord)
        dOrderAmt = ValFS(rs("OrderAmt") & "")
        dCustTotal = ValFS(rs("CustTotal") & "")
        lCustCount01 = ValFS(rs("CustCount01") & "")
        lCustCount02 = ValFS(rs("CustCount02") & "")
        lCustCount03 = ValFS(rs("CustCount03") & "")
        lCustCount04 = ValFS(rs("CustCount04") & "")
        tCustTotal = 0
        tCustCount01 = 0
        tCustCount02 = 0
        tCustCount03 = 0
        tCustCount04 = 0
        sCheckNo = CStr(rs("CheckNo") & "")
        sBillTime = CStr(rs("BillTime") & "")
        ' A CheckNo longer than 6 characters counts as a printed bill. If BillTime is also set,
        ' the bill is paid and the change is blocked. Otherwise the bill can be cancelled after
        ' the user confirms.
        If Len(sCheckNo) > 6 Then
            If sBillTime <> "" Then
                sTmp = "原桌已買過單, 無法進行併桌作業!!!"
                frmMsg.ShowMsg(sTmp)
                GoTo L3
            Else
                sTmp = "原桌已印過帳單, 單號: " & sCheckNo
                sTmp += vbCrLf & "要先取消才能再併桌. 是否確定取消帳單?"
                If frmSure.ShowMsg(sTmp) Then
                    '取消原單號
                    oRemark = sRemark & "原" & sOrderPID
                    If Len(oRemark) > 40 Then
                        oRemark = LeftFS(CStr(oRemark), 40)
                    End If

                    'ORDER DB
                    vSQL = "UPDATE ORDERH SET "
                    vSQL += " CheckNo = '' "
                    vSQL += " WHERE OPDate is NULL"
                    vSQL += "   AND CheckNo = " & QuotStr(sCheckNo)
                    goFC.Execute(vSQL)
                    vSQL = "UPDATE ORDERI SET "
                    vSQL += " RefCheckNo = '' "
                    vSQL += " WHERE OPDate is NULL"
                    vSQL += "   AND RefCheckNo = " & QuotStr(sCheckNo)
                    goFC.Execute(vSQL)

                    '先將原單號另加註記 X
                    Dim oNow = FormatFS(DateAndTime.Now, "HH:mm")
                    vSQL = "UPDATE OCHECK SET DelMark = 'X' "
                    vSQL += " , BillTime = " & QuotStr(CStr(oNow))
                    vSQL += " , OrderAmt = 0, Service = 0, Discount = 0, Tax = 0 "
                    vSQL += " , PayType = '', DeductAmt = 0, CheckAmt = 0, CashAmt = 0, CustTotal = 0 "
                    vSQL += " , CustCount01 = 0, CustCount02 = 0, CustCount03 = 0, CustCount04 = 0 "
                    vSQL += " , PayAmt1 = 0, PayAmt2 = 0, PayAmt3 = 0, PayAmt4 = 0 "
                    ' The remark text depends on the customer setting gvCustApp; both variants
                    ' include the OrderPID and the table-change tag.
                    If gvCustApp = "DRADAVEX" Then
                        vSQL += " , Remark = " & QuotStr(_T("取消") & ":" & sOrderPID & _T("[換桌]"))
                    Else
                        vSQL += " , Remark = " & QuotStr(_T("帳單取消") & ":" & sOrderPID & _T("[換桌]"))
                    End If
                    vSQL += " , UserID = " & QuotStr(gUserID)
                    vSQL += " , UpdDate = " & gGetDate
                    vSQL += " WHERE CheckNo = " & QuotStr(sCheckNo)
                    vSQL += "   AND OPDate is NULL "
                    goFC.Execute(vSQL)

                    sTmp = sOrderPID & vbCrLf & _T("帳單取消") & ":" & sCheckNo & ")"
                    frmMsg.ShowMsg(sTmp)
                    DoEvents()
                Else
                    GoTo L3
                End If
            End If
        End If

        bNewNA = False
        bOldNA = False

        ' These are passed to fmSelectTBL already holding the source area and table, and
        ' afterwards are read as the target area (sTmp1), table (sTmp2) and name (sTmp3), while ei
        ' chooses the case. A negative ei means a reserved table (refused), 0 means an empty table
        ' (move), and a positive value is the target's sequence (merge).
        sTmp1 = sAreaNo
        sTmp2 = sTblNo
        '選擇轉出桌
        If fmSelectTBL.ShowSelect(sTmp1, sTmp2, sTmp3, ei) = False Then GoTo L3
        If ei < 0 Then  '訂位桌不可被換桌及併桌
            sTmp = _T("不能換到訂位保留桌")
            frmMsg.ShowMsg(sTmp)
            GoTo L3
        End If
        If sTmp3 = _T("補帳") Then  '補帳
            sTmp = _T("不能換到[補帳]桌.")
            frmMsg.ShowMsg(sTmp)
            GoTo L3
        End If
        If sTmp3 = sTblName Then
            sTmp = _T("不能換到同桌")
            frmMsg.ShowMsg(sTmp)
            GoTo L3
        End If
        ' Crossing the area-90 boundary changes the service type of the moved items below: moving
        ' into 90 or above sets the takeout label, and moving out of it clears the label.
        If CDbl(sAreaNo) < 90 And CDbl(sTmp1) >= 90 Then
            bNewNA = True
        ElseIf CDbl(sAreaNo) >= 90 And CDbl(sTmp1) < 90 Then
            bOldNA = True
        End If

        ' Reads the source table's room and miscellaneous fees, so that a move can carry them over
        ' to the target table.
        vSQL = " Select * From TBLINFO "
        vSQL += " Where AreaNo = " & sAreaNo
        vSQL += " And TblNo = " & sTblNo
        rs = goFC.Execute(vSQL)

        If rs.EOF Then
            sTmp = _T("資料查詢錯誤")
            frmMsg.ShowMsg(sTmp)
            GoTo L3
        End If
        dRoomPriceS = ValFS(rs("RoomPriceS") & "")
        dMiscFeeS = ValFS(rs("MiscFeeS") & "")
        ' From here until CommitTrans, any GoTo L3 or raised error rolls back the database
        ' changes.
        bRollbackTrans = True
        goFC.BeginTrans()

        ' Move to an empty table. The target's SeqCount goes up, the header is given the new
        ' OrderPID "name-seq", and a zero-value header with the old OrderPID is inserted with its
        ' OPDate set, so the old ID stays on record as closed.
        If ei = 0 Then  '訂位桌不可被換桌及併桌
            bNew = "Y"
            ' The sequence ei holds after this call is what goes into the new OrderPID, the header
            ' and the items.
            If GetTblSeq(gvNoByDate, sTmp1, sTmp2, sTmp3, ei) = False Then
                sTmp = _T("自動編號程序錯誤")
                frmMsg.ShowMsg(sTmp)
                GoTo L3
            End If

            '設定新桌號
            vSQL = " Update TBLINFO Set SeqCount = SeqCount + 1 "
            vSQL += " , RoomPriceS = " & ValFS(CStr(dRoomPriceS))
            vSQL += " , MiscFeeS = " & ValFS(CStr(dMiscFeeS))
            vSQL += " Where AreaNo = " & sTmp1
            vSQL += " And TblNo = " & sTmp2
            goFC.Execute(vSQL)

            '更新點單主檔
            sNewOrderPID = sTmp3 & "-" & CStr(ei)
            vSQL = " Update OrderH Set OrderPID = " & QuotStr(sNewOrderPID)
            vSQL += " , AreaNo = " & sTmp1
            vSQL += " , TblNo = " & sTmp2
            vSQL += " , TblName = " & QuotStr(sTmp3)
            vSQL += " , TblSeq = " & CStr(ei)
            If sRemark = "" Then
                vSQL += " , Remark = " & QuotStr(_T("原:") & sOrderPID)
            End If
            vSQL += " Where OPDate is NULL "
            vSQL += " And OrderPID = " & QuotStr(sOrderPID)
            goFC.Execute(vSQL)

            tRs.OPDate = CVDate(gOPDate)
            tRs.OrderDate = tRs.OPDate
            tRs.AreaNo = 0
            tRs.TblNo = 0
            If gvHideTimeMark = "Y" Then
                tRs.TblName = sTblName & _T("換桌")
            Else
                tRs.TblName = _T("換桌")
            End If
            tRs.OrderAmt = 0
            tRs.CustTotal = 0
            tRs.CustCount01 = 0
            tRs.CustCount02 = 0
            tRs.CustCount03 = 0
            tRs.CustCount04 = 0
            tRs.UserID = gUserID
            tRs.POSID = gPOSID
            tRs.StoreID = gStoreID
            If gvHideTimeMark = "Y" Then
                tRs.Remark = sTmp3
            Else
                tRs.Remark = sNewOrderPID
            End If
            tRs.OrderPID = sOrderPID
            tRs.TblSeq = 0
            ' A failed insert only shows a message; the transaction still continues and commits.
            If tRs.AddNew(goFC) = False Then
                sTmp = _T("寫入點單主檔失敗")
                frmMsg.ShowMsg(sTmp)
            End If
        Else
            ' Merge into the target table's open order, which must exist with an OrderPID of
            ' "name-seq" and must not have a printed bill. The source header is then zeroed,
            ' pointed at the target through Remark, and closed by setting OPDate.
            bNew = "N"
            sNewOrderPID = sTmp3 & "-" & CStr(ei)
            vSQL = "Select * From ORDERH Where OrderPID = " & QuotStr(sNewOrderPID)
            vSQL += " And OPDate is NULL "
            rs = goFC.Execute(vSQL)
            If rs.EOF Then
                sTmp = _T("找不到併桌桌次") & ":" & sNewOrderPID
                frmMsg.ShowMsg(sTmp)
                GoTo L3
            End If
            sTblNameT = rs("CheckNo") & ""
            tCustTotal = ValFS(rs("CustTotal") & "")
            tCustCount01 = ValFS(rs("CustCount01") & "")
            tCustCount02 = ValFS(rs("CustCount02") & "")
            tCustCount03 = ValFS(rs("CustCount03") & "")
            tCustCount04 = ValFS(rs("CustCount04") & "")

            If Len(sTblNameT) > 6 Then
                sTmp = _T("不能併入已買單桌次")
                sTmp += vbCrLf & _T("帳單號碼") & ":" & sTblNameT
                frmMsg.ShowMsg(sTmp)
                GoTo L3
            End If
            vSQL = " Update OrderH Set TblName =  " & QuotStr(_T("換桌"))
            vSQL += " , Remark = " & QuotStr(sNewOrderPID)
            vSQL += " , AreaNo = 0 , TblNo = 0 "
            vSQL += " , OrderAmt = 0 "
            vSQL += " , CustTotal = 0 "
            vSQL += " , CustCount01 = 0 "
            vSQL += " , CustCount02 = 0 "
            vSQL += " , CustCount03 = 0 "
            vSQL += " , CustCount04 = 0 "
            vSQL += " , CheckNo = '' "
            vSQL += " , BillTime = '' "
            vSQL += " , TblSeq = 0 "
            vSQL += " , OPDate = " & goFC.QuotDate(gOPDate)
            vSQL += " , OrderDate = " & goFC.QuotDate(gOPDate)
            vSQL += " Where OPDate is NULL "
            vSQL += " And OrderPID = " & QuotStr(sOrderPID)
            goFC.Execute(vSQL)
        End If
        '將原桌號註記為空桌
        vSQL = " Update TBLINFO Set SeqCount = SeqCount - 1  "
        vSQL += " , RoomPriceS = 0 "
        vSQL += " , MiscFeeS = 0 "
        vSQL += " , Status = '' "
        vSQL += " Where AreaNo = " & sAreaNo
        vSQL += " And TblNo = " & sTblNo
        goFC.Execute(vSQL)

        '修改原桌點菜資料
        vSQL = " Update OrderI Set OrderPID = " & QuotStr(sNewOrderPID)
        vSQL += " , TblName = " & QuotStr(sTmp3)
        vSQL += " , TblSeq = " & CStr(ei)
        If bOldNA = True Then
            vSQL += " , ServType = '' "
        ElseIf bNewNA = True Then
            vSQL += " , ServType = " & QuotStr(_T("外帶"))
        End If
        vSQL += " Where OPDate is NULL "
        vSQL += " And OrderPID = " & QuotStr(sOrderPID)
        goFC.Execute(vSQL)
        goFC.CommitTrans()
        bRollbackTrans = False

        ' After the commit, a merged order's amount is recalculated as the sum of all its items,
        ' and guest counts are added. For example, 3 guests merged into a table of 2 gives
        ' CustTotal 5. This update runs outside the transaction.
        If bNew = "N" Then
            vSQL = "Select Sum(Amt) as SumAmt From OrderI"
            vSQL += " Where OPDate is NULL "
            vSQL += " And OrderPID = " & QuotStr(sNewOrderPID)
            rs = goFC.Execute(vSQL)
            If rs.EOF = False Then
                tTable = ValFS(rs("SumAmt") & "")
                vSQL = "UPDATE ORDERH SET OrderAmt = " & tTable
                vSQL += " , CustTotal = " & dCustTotal + tCustTotal
                vSQL += " , CustCount01 = " & lCustCount01 + tCustCount01
                vSQL += " , CustCount02 = " & lCustCount02 + tCustCount02
                vSQL += " , CustCount03 = " & lCustCount03 + tCustCount03
                vSQL += " , CustCount04 = " & lCustCount04 + tCustCount04
                vSQL += " WHERE OPDate is NULL "
                vSQL += " And  OrderPID = " & QuotStr(sNewOrderPID)
                goFC.Execute(vSQL)
            End If
        End If

        sTmp = _T("[換桌]") & sOrderPID & "->" & sNewOrderPID & ". " & gPOSID & "," & _T("人員") & ":" & gUserID
        WriteAPLog(App.EXEName, gOPDate, sTmp)
        sWord = gPOSID & "_" & _T("[換桌]") & sOrderPID & "->" & sNewOrderPID & ". " & _T("人員") & ":" & gUserID
        WriteLog(sWord)
        ' Pre-order tables skip all printing. For every other table, the staff are notified and
        ' change notes are printed.
        If LeftFS(sTblName, 2) = _T("預點") Then
        Else
            sTmp = sTblName & _T(" 已更換到 ") & sTmp3 & vbCrLf
            sTmp += _T("請通知出菜人員")
            frmMsg.ShowMsg(sTmp)

            '換桌成功後 列印打包單
            Dim oPackPrinter As String = GetSetting("AP7", "KP", "PackPrinter", "")
            ' A pack slip is printed only for a target in area 90 or above, or at table 0, and
            ' only when PackPrinter is configured. Both branches continue at L0.
            If ValFS(sTmp1) >= 90 Or ValFS(sTmp2) = 0 Then
                Select Case oPackPrinter
                    Case ""
                        GoTo L0
                    Case Else
                        frmTM88.PrintPack(CStr(sNewOrderPID), "", oPackPrinter)
                        GoTo L0
                End Select

                sTmp = _T("打包單印表機型式設定錯誤:") & sTblSeqT
                frmMsg.ShowMsg(sTmp)
            End If
L0:
            Dim sOrderChgTbl As String
            Dim sOrderPrinter As String
            Dim sOB_Printer As String
            Dim sOK_Printer As String
            Dim sNoChgList As String
            Dim bCPrinted As Boolean = False
            Dim bOBPrinted As Boolean = False

            sOrderChgTbl = sOrderPID & "->" & sNewOrderPID

            sOrderPrinter = GetSetting("AP7", "KP", "OrderPrinter", "")
            sOB_Printer = GetSetting("AP7", "KP", "OB_Printer", "")
            sOK_Printer = GetSetting("AP7", "KP", "OK_Printer", "")
            ' When the NoChgList parameter is "Y", the fallback CPrinter note is suppressed. A
            ' missing parameter is treated as empty.
            If goFC.GetParamValue("NoChgList", sNoChgList) = False Then
                sNoChgList = ""
            Else
                sNoChgList = UCase(sNoChgList)
            End If
            ' OrderPrinter, if set, reprints the order under its new ID; otherwise a change note
            ' goes to CPrinter.
            If sOrderPrinter <> "" Then
                frmTM88.PrintOrderS1(CStr(sNewOrderPID), "", sOrderPrinter)
            Else
                sPrinterName = GetSetting("AP7", "KP", "CPrinter", "")
                If sPrinterName <> "" Then
                    If sNoChgList <> "Y" Then
                        frmTM88.PrintChgNote(sPrinterName, CStr(sTblName), CStr(sTmp3), sOrderChgTbl)
                    End If
                End If
            End If
            ' OK_Printer may hold one printer or a list separated by "," or "/". The separator
            ' must come after the first character to count. Each name printed is tracked so that
            ' OB_Printer and CPrinter are not printed twice.
            Select Case sOK_Printer
                Case ""
                Case Else
                    If InStr((sOK_Printer), ",", CompareMethod.Text) > 1 Then
                        Dim PrintArr() As String
                        PrintArr = Split((sOK_Printer), ",", , CompareMethod.Binary)
                        For iPrinter As Integer = 0 To UBound(PrintArr)
                            sOK_Printer = PrintArr(iPrinter)
                            frmTM88.PrintChgNote(sOK_Printer, CStr(sTblName), CStr(sTmp3), sOrderChgTbl)
                            If sOK_Printer = "CPrinter" Then bCPrinted = True
                            If sOK_Printer = sOB_Printer Then bOBPrinted = True
                        Next
                    ElseIf InStr((sOK_Printer), "/", CompareMethod.Text) > 1 Then
                        Dim PrintArr() As String
                        PrintArr = Split((sOK_Printer), "/", , CompareMethod.Binary)
                        For iPrinter As Integer = 0 To UBound(PrintArr)
                            sOK_Printer = PrintArr(iPrinter)
                            frmTM88.PrintChgNote(sOK_Printer, CStr(sTblName), CStr(sTmp3), sOrderChgTbl)
                            If sOK_Printer = "CPrinter" Then bCPrinted = True
                            If sOK_Printer = sOB_Printer Then bOBPrinted = True
                        Next
                    Else
                        frmTM88.PrintChgNote(sOK_Printer, CStr(sTblName), CStr(sTmp3), sOrderChgTbl)
                        If sOK_Printer = "CPrinter" Then
                            bCPrinted = True
                        End If
                    End If
            End Select
            ' OB_Printer is skipped when it equals OK_Printer or was already included in the
            ' OK_Printer list.
            If sOB_Printer <> "" Then
                If sOB_Printer <> sOK_Printer AndAlso Not bOBPrinted Then
                    frmTM88.PrintChgNote(sOB_Printer, CStr(sTblName), CStr(sTmp3), sOrderChgTbl)
                    If sOB_Printer = "CPrinter" Then
                        bCPrinted = True
                    End If
                End If
            End If

            '再由出單機種作業清單中順序繞出
            If goFC.GetParamValue("KPNoChgList", sTmp0) = False Then
                sTmp0 = "N"
            Else
                sTmp0 = UCase(sTmp0)
            End If
            If goFC.GetParamValue("KPChgListTo", sTmp1) = False Then
                sTmp1 = ""
            End If
            ' With KPNoChgList set to "Y", only the separate KPChgListTo printer gets the note.
            ' Otherwise, the note goes to each distinct EPSON-type kitchen port, skipping ones not
            ' installed and skipping CPrinter if it already printed.
            If sTmp0 = "Y" Then '出單機種設定不列印變更類單
                If sTmp1 <> "" Then  '但另設一台列印換菜單
                    If frmTM88.IsPrinterInstalled(sTmp1) = True Then
                        frmTM88.PrintChgNote(sTmp1, CStr(sTblName), CStr(sTmp3), sOrderChgTbl)
                    End If
                End If
            Else
                vSQL = " SELECT  Distinct KPortName FROM KPORT"
                vSQL += " WHERE KPortType like 'EPSON%' "
                rs = goFC.Execute(vSQL)
                Do While Not rs.EOF
                    tTable = CStr(rs("KPortName") & "")
                    If tTable = "CPrinter" Then
                        If bCPrinted = True Then GoTo L2
                        bCPrinted = True
                    End If
                    If frmTM88.IsPrinterInstalled(tTable) = False Then GoTo L2
                    frmTM88.PrintChgNote(CStr(tTable), CStr(sTblName), CStr(sTmp3), sOrderChgTbl)
L2:
                    rs.MoveNext()
                Loop
            End If
        End If

        ' For a pre-order table, its HT text file is renamed from the source table name to the
        ' target name, and any file already using the target name is deleted first so the move can
        ' succeed.
        If LeftFS(sTblName, 2) = _T("預點") Then
            If FileExists(App.Path & "\HT" & RightFS(CStr(gvNoByDate), 6) & "_" & CStr(sTmp3) & ".txt") Then
                IO.File.Delete(App.Path & "\HT" & RightFS(CStr(gvNoByDate), 6) & "_" & CStr(sTmp3) & ".txt")
            End If
            sTmp = App.Path & "\HT" & RightFS(CStr(gvNoByDate), 6) & "_" & CStr(sTblName) & ".txt"
            IO.File.Move(CStr(sTmp), App.Path & "\HT" & RightFS(CStr(gvNoByDate), 6) & "_" & CStr(sTmp3) & ".txt")
            sTmp = _T("預點桌已入座, 是否要確認傳送點單?")
            ' Only on confirmation are the public fields set for the caller of ShowChgTbl to send
            ' the pre-order.
            If frmSure.ShowMsg(sTmp) = True Then
                FROM_PREORDER = sTblName
                NEW_ORDERPID = sNewOrderPID
            Else
                sTmp = _T("預點桌點單尚未確認傳送")
                frmMsg.ShowMsg(sTmp)
            End If
        End If

        ' Setting DialogResult closes the modal form. Flow then falls into L3, where nothing is
        ' rolled back because the commit has already cleared bRollbackTrans.
        Me.DialogResult = Windows.Forms.DialogResult.OK

L3:     On Error Resume Next
        ' Before BeginTrans, bRollbackTrans is still unset, so exits taken earlier do not call
        ' RollbackTrans.
        If bRollbackTrans = True Then
            goFC.RollbackTrans()
        End If
        Return
L4:     ErrorProc("cmdOrderPID_Click") : GoTo L3 : Resume Next
    End Sub

End Class
