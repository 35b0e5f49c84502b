' Splits one open table order into as many as four orders on screen and then writes the split back
' to the database. ShowForm loads the open header and its open items into the first of four
' OrderPanel wrappers and shows the form modally. The add and remove buttons show or hide further
' panels, and the page count label tracks how many are in use. Clicking a row in one grid and then
' another grid moves quantity between panels through the mSourcePanel state. cmdOK_Click marks the
' old item rows, re-inserts every panel's items under the original or a freshly numbered order,
' and then retires the marked rows.
Imports ADODB


Public Class fmSplitOrder
    ''' <summary>
    ''' Wraps one panel of the form: its grid, amount label, customer button and order id label,
    ''' plus the ORDERI list behind the grid. Grid row r (counting from 1 after the header) always
    ''' holds OrderList(r - 1), and AddOrder and SplitOrder keep the two aligned.
    ''' </summary>
    Private Class OrderPanel
        ''' <summary>
        ''' Sum of Amt over every item in OrderList, hidden rows included, recomputed by CalcAmt.
        ''' </summary>
        Public OrderAmt As Decimal = 0
        Public OrderList As New List(Of ORDERI)
        Public OrderGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Private AmtLabel As Label
        Private CustButton As Button
        Private mCustTotal As Integer = 0
        Private OrderPIDLabel As Label
        Private mPanel As Panel
        Private Const Col_RNo As Integer = 0
        Private Const Col_ItemName As Integer = 1
        Private Const Col_Qty As Integer = 2
        Public Property CustTotal() As Integer
            Get
                Return Me.mCustTotal
            End Get
            Set(ByVal value As Integer)
                Me.mCustTotal = value
                ' The button caption shows the count, so setting the property is the only step
                ' needed to keep the display current.
                Me.CustButton.Text = bmBase._T("客數", "") & ":" & Me.mCustTotal
            End Set
        End Property
        Public Property OrderPID As String
            Get
                Return Me.OrderPIDLabel.Text
            End Get
            Set(value As String)
                Me.OrderPIDLabel.Text = value
            End Set
        End Property
        ''' <summary>
        ''' Finds the panel's child controls by their Tag letters rather than by name. The computed
        ''' lName is never used.
        ''' </summary>
        Public Sub New(ByVal pPanel As Panel)
            On Error GoTo ErrProc
            Dim lControl As Control
            Dim lName As String
            Dim ltag As String
            For Each lControl In pPanel.Controls
                lName = lControl.Name.ToLower
                ltag = lControl.Tag
                Select Case ltag
                    Case "O"
                        ' The grid's and button's Tags are replaced with this wrapper so the
                        ' form's shared click handlers can get the panel back from the sender.
                        Me.OrderGrid = lControl
                        lControl.Tag = Me
                    Case "C"
                        Me.CustButton = lControl
                        lControl.Tag = Me
                    Case "A"
                        Me.AmtLabel = lControl
                    Case "T"
                        Me.OrderPIDLabel = lControl
                End Select
            Next
            ' Three columns: a hidden RNo, the item name, and the quantity still available. Grids
            ' are read-only and select whole rows.
            With Me.OrderGrid
                .Cols = 3
                GridFunc.FGSetHeader(OrderGrid, bmBase._T("Rno|品名|數量", ""))
                .FixedCols = 0
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
                .ColHidden(Col_RNo) = True
                .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
                .ColWidth(Col_Qty) = 60
                .ColAlignment(Col_ItemName) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(Col_Qty) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
                .ExtendLastCol = True
            End With
            ' Assigned last, so an error in the setup above leaves mPanel unset and Visible would
            ' then fail.
            Me.mPanel = pPanel
ErrExit:
            On Error Resume Next
            Exit Sub
ErrProc:
            bmBase.ErrorProc("fmSplitOrder.OrderPanel.New")
            GoTo ErrExit
            Resume Next
        End Sub
        Public Property Visible As Boolean
            Get
                Return Me.mPanel.Visible
            End Get
            Set(ByVal value As Boolean)
                Me.mPanel.Visible = value
            End Set
        End Property
        ''' <summary>
        ''' Resets to the header row only and empties the list, which keeps the row and list
        ''' alignment at zero items.
        ''' </summary>
        Public Sub Clear()
            On Error GoTo ErrProc
            Me.CustButton.Text = bmBase._T("客數", "")
            Me.OrderPIDLabel.Text = ""
            Me.AmtLabel.Text = "0"
            Me.OrderGrid.Rows = 1
            Me.OrderList.Clear()
ErrExit:
            On Error Resume Next
            Exit Sub
ErrProc:
            bmBase.ErrorProc("fmSplitOrder.OrderPanel.Clear")
            GoTo ErrExit
            Resume Next
        End Sub
        ''' <summary>
        ''' Moves all or part of the selected row's available quantity into pTaget and returns True
        ''' only when something moved. The available quantity is Qty minus DelMark, which is read as
        ''' a number.
        ''' </summary>
        Public Function SplitOrder(ByRef pTaget As OrderPanel) As Boolean
            On Error GoTo ErrProc
            Dim lCount As Decimal
            Dim lIndex As Integer
            Dim lsplitQty As Decimal
            Dim lOrderI As ORDERI
            Dim lNewOrderI As ORDERI
            Dim lMsg As String
            SplitOrder = False
            Dim lAns As String = ""
            lMsg = ""
            ' No data rows or no selected data row means nothing to split, and the function
            ' returns False.
            If Me.OrderGrid.Rows = 1 Then
                GoTo ErrExit
            End If
            lIndex = Me.OrderGrid.Row
            If lIndex < 1 OrElse lIndex > Me.OrderGrid.Rows - 1 Then
                GoTo ErrExit
            End If
            ' Relies on the row and list alignment: grid row 1 is list index 0.
            lOrderI = Me.OrderList(lIndex - 1)
            lCount = lOrderI.Qty - ValFS(lOrderI.DelMark)
            If lCount <= 0 Then
                GoTo ErrExit
            End If
            lsplitQty = 0
            ' One available unit is moved without asking. Otherwise the user types a quantity
            ' between 1 and the available count.
            If lCount = 1 Then
                lsplitQty = 1
            Else
                If frmNumKey.ShowInput(lAns, _T("請輸入要拆出的數量", ""), "") = False Then
                    GoTo ErrExit
                End If
                lsplitQty = Val(lAns)
                If lsplitQty <= 0 Then
                    lMsg = _T("要拆出的數量不可以小於或等於零", "")
                    frmMsg.ShowMsg(lMsg, _T("拆單作業", ""), False)
                    GoTo ErrExit
                End If
                If lsplitQty > lCount Then
                    lMsg = _T("要拆出的數量大於可拆數量", "")
                    frmMsg.ShowMsg(lMsg, _T("拆單作業", ""), False)
                    GoTo ErrExit
                End If
            End If
            ' The whole item object moves only when all of it is available and DelMark is empty.
            ' Its grid row and list entry are removed together so alignment holds.
            If lsplitQty = lCount AndAlso lOrderI.DelMark = "" Then
                pTaget.AddOrder(lOrderI)
                Me.OrderGrid.RemoveItem(lIndex)
                Me.OrderList.Remove(lOrderI)
            Else
                ' Otherwise a copy with an empty DelMark carries the split quantity and the
                ' original keeps the rest. Example: Qty 5 and DelMark "2" give 3 available;
                ' splitting 3 leaves the original with Qty 2, showing 2 - 2 = 0, so its row is
                ' hidden.
                lNewOrderI = New ORDERI
                lOrderI.CopyItem(lNewOrderI)
                lNewOrderI.DelMark = ""
                lOrderI.Qty -= lsplitQty
                lNewOrderI.Qty = lsplitQty
                ' Amounts are recomputed from Price only for priced items. At Price 10, splitting
                ' 3 from 5 gives the new item 30 and leaves the original with 20.
                If lOrderI.Amt <> 0 Then
                    lNewOrderI.Amt = lNewOrderI.Qty * lNewOrderI.Price
                    lOrderI.Amt = lOrderI.Qty * lOrderI.Price
                End If
                pTaget.AddOrder(lNewOrderI)
                Me.OrderGrid(lIndex, Col_Qty) = CDbl(lOrderI.Qty) - Val(lOrderI.DelMark)
                If CDbl(lOrderI.Qty) = Val(lOrderI.DelMark) Then
                    Me.OrderGrid.RowHidden(lIndex) = True
                End If
            End If
            ' Moving the selection back to the header row means a later click must pick a row
            ' again.
            Me.OrderGrid.Row = 0
            Me.CalcAmt()
            SplitOrder = True
ErrExit:
            On Error Resume Next
            Exit Function
ErrProc:
            bmBase.ErrorProc("fmSplitOrder.OrderPanel.SplitOrder")
            GoTo ErrExit
            Resume Next
        End Function
        ''' <summary>
        ''' Appends to both the list and the grid, so the new row index equals the list count. It
        ''' then refreshes the panel total.
        ''' </summary>
        Public Sub AddOrder(ByRef pItem As ORDERI)
            On Error GoTo ErrProc
            Dim lrow As Integer
            Me.OrderList.Add(pItem)
            Me.OrderGrid.AddItem("")
            lrow = Me.OrderGrid.Rows - 1
            Me.OrderGrid(lrow, Col_RNo) = pItem.RNo
            Me.OrderGrid(lrow, Col_ItemName) = pItem.ItemName
            Me.OrderGrid(lrow, Col_Qty) = pItem.Qty - ValFS(pItem.DelMark)
            ' Rows with nothing left after DelMark, or with a negative quantity, stay in the grid
            ' but are hidden, so the list indexes still line up.
            If pItem.Qty <= ValFS(pItem.DelMark) OrElse pItem.Qty < 0 Then
                Me.OrderGrid.RowHidden(lrow) = True
            End If
            Me.CalcAmt()
            Me.OrderGrid.AutoSizeCol(Col_ItemName)
            Me.OrderGrid.Row = 0
ErrExit:
            On Error Resume Next
            Exit Sub
ErrProc:
            bmBase.ErrorProc("fmSplitOrder.OrderPanel.AddOrder")
            GoTo ErrExit
            Resume Next
        End Sub
        ''' <summary>
        ''' Totals every item's Amt into OrderAmt and shows it using gAmtFmt.
        ''' </summary>
        Private Sub CalcAmt()
            On Error GoTo ErrProc
            Dim lOrderi As ORDERI
            Me.OrderAmt = 0
            For Each lOrderi In Me.OrderList
                Me.OrderAmt += lOrderi.Amt
            Next
            Me.AmtLabel.Text = FormatFS(Me.OrderAmt, gAmtFmt)
ErrExit:
            On Error Resume Next
            Exit Sub
ErrProc:
            bmBase.ErrorProc("fmSplitOrder.OrderPanel.CalcAmt")
            GoTo ErrExit
            Resume Next
        End Sub
    End Class
    ''' <summary>
    ''' Filled once by InitForm with the four panels in screen order. Index 0 is always the original
    ''' order.
    ''' </summary>
    Private panelList As New List(Of OrderPanel)
    Private mOrderH As ORDERH
    Private Const C_Pages As Integer = 4
    ''' <summary>
    ''' The panel whose row was clicked first in a move, or Nothing when no move is pending.
    ''' </summary>
    Private mSourcePanel As OrderPanel
    ''' <summary>
    ''' Set only after a completed split. ShowForm returns it.
    ''' </summary>
    Private mbOK As Boolean = False
    ''' <summary>
    ''' Hides the last visible panel, but only if it holds no rows, and hands its customer count
    ''' back to panel 0.
    ''' </summary>
    Private Sub cmdDelSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelSeq.Click
        Dim lPages As Integer
        Dim lMsg As String
        Dim lTitle As String = ""
        On Error GoTo ErrProc
        lMsg = ""
        ' The page count label holds how many panels are in use, so count - 1 is the index of the
        ' last visible one.
        lPages = ValFS(Me.lblPageCount.Text)
        lPages -= 1
        If lPages = 0 Then
            lMsg = _T("只剩一番，不得減番!", "")
            frmMsg.ShowMsg(lMsg, Me.lblTitle.Text, False)
            GoTo ErrExit
        End If
        If panelList(lPages).OrderGrid.Rows > 1 Then
            lMsg = _T("已轉入菜式項目，不得減番!", "")
            frmMsg.ShowMsg(lMsg, Me.lblTitle.Text, False)
            GoTo ErrExit
        End If
        With panelList(0)
            .CustTotal += panelList(lPages).CustTotal
        End With
        panelList(lPages).Clear()
        panelList(lPages).Visible = False
        Me.lblPageCount.Text = lPages
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.cmdDelSeq_Click")
        GoTo ErrExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Shows the next hidden panel. When panel 0 has more than one customer, one customer moves to
    ''' the new panel; otherwise the new panel starts at zero.
    ''' </summary>
    Private Sub cmdAddSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSeq.Click
        Dim lPages As Integer
        Dim lMsg As String
        Dim lArr() As String
        Dim lInt As Integer
        On Error GoTo ErrProc
        lPages = ValFS(Me.lblPageCount.Text)
        lMsg = ""
        If lPages >= C_Pages Then
            lMsg = _T("拆單不可以超過4番", "")
            frmMsg.ShowMsg(lMsg, Me.lblTitle.Text, False)
            GoTo ErrExit
        End If
        panelList(lPages).Visible = True
        If panelList(0).CustTotal > 1 Then
            With panelList(0)
                .CustTotal -= 1
            End With
            panelList(lPages).CustTotal = 1
        Else
            panelList(lPages).CustTotal = 0
        End If
        ' Builds a display id from the original id's text after the first dash plus the panel
        ' index. For example, "A1-3" with one panel already in use shows "A1-4". The ids actually
        ' saved come from GetTblSeq in cmdOK_Click.
        lArr = Split(mOrderH.OrderPID, "-")
        lInt = Val(lArr(1))
        lInt += lPages
        panelList(lPages).OrderPID = lArr(0) & "-" & lInt
        lPages += 1
        Me.lblPageCount.Text = lPages
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.cmdAddSeq_Click")
        GoTo ErrExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Writes the split only when more than one panel is in use, and every extra panel must hold at
    ''' least one item.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim lblFunction As Boolean
        On Error GoTo ErrProc
        Dim lPages As Integer
        Dim lRS As FitsRS
        Dim lBillTime As String
        Dim lCheckNo As String
        Dim lMsg As String = ""
        Dim lTitle As String = ""
        Dim i As Integer
        Dim J As Integer
        Dim llCustTotal As Integer
        lPages = ValFS(Me.lblPageCount.Text)
        If lPages <> 1 Then
            For i = 1 To lPages - 1
                If panelList(i).OrderList.Count = 0 Then
                    lMsg = _T("有空番，拆單取消", "")
                    frmMsg.ShowMsg(lMsg, Me.lblTitle.Text, False)
                    GoTo ErrExit
                End If
            Next
            ' Reads the header again so a bill paid or printed since the form opened blocks the
            ' split.
            FitsDB.goFC.SQL = "Select  CheckNo , BillTime  " &
                              "from OrderH  " &
                              "Where OPdate is null   " &
                              " and orderpid = " & QuotStr(mOrderH.OrderPID, False)
            With FitsDB.goFC
                lRS = .Execute("", 0)
                If lRS.EOF Then
                    GoTo ErrExit
                End If
            End With
            lBillTime = lRS("BillTime") & ""
            lCheckNo = lRS("CheckNo") & ""
            If CheckOrderH(mOrderH.OrderPID, lBillTime, lCheckNo) = False Then
                GoTo ErrExit
            End If
            lMsg = "fmSplitOrder_cmdOK_Click:" & mOrderH.OrderPID
            bmBase.WriteLog(lMsg)
            lblFunction = True
            ' Every open item of the original order is tagged '*'. The ErrExit block later uses
            ' this tag to either untag or retire these rows.
            FitsDB.goFC.SQL = "Update OrderI " &
                              "Set ItemCode = '*' " &
                              " Where OPDate is Null      " &
                              " And OrderPID = " & QuotStr(mOrderH.OrderPID, False)
            FitsDB.goFC.Execute("", 0)

            ' Panel 0 is processed first with mOrderH unchanged, so its items are inserted again
            ' under the original order id.
            For i = 0 To lPages - 1
                llCustTotal = panelList(i).CustTotal
                If i > 0 Then
                    Dim lblTableName As String = ""
                    Dim tblSeq As Integer = 0
                    Dim lblOrderPID As String
                    Dim value As Integer
                    ' Each extra panel gets a new order id of the form TblName-seq. mOrderH is
                    ' overwritten and added as a new header, keeping the other fields it already
                    ' held, such as FileDate.
                    If bmBK3.GetTblSeq(bmBK3.gvNoByDate, mOrderH.AreaNo, mOrderH.TblNo, mOrderH.TblName, tblSeq) = False Then
                        lMsg = _T("自動編號程序錯誤", "")
                        frmMsg.ShowMsg(lMsg, "", False)
                        GoTo ErrExit
                    End If
                    lblOrderPID = mOrderH.TblName & "-" & tblSeq

                    mOrderH.OrderPID = lblOrderPID
                    mOrderH.OrderAmt = 0.0D
                    mOrderH.CustTotal = 0
                    mOrderH.TblSeq = tblSeq
                    mOrderH.CustTotal = panelList(i).CustTotal
                    mOrderH.ServID = gUserID
                    mOrderH.POSID = bmBK3.gPOSID
                    If mOrderH.AddNew(FitsDB.goFC) = False Then
                        lMsg = _T("點單拆單失敗", "")
                        frmMsg.ShowMsg(lMsg, Me.lblTitle.Text, False)
                        GoTo ErrExit
                    End If

                    FitsDB.goFC.SQL = "UPDATE TBLINFO SET SeqCount = SeqCount + 1 " &
                                      "WHERE TblName = " & bmBase.QuotStr(mOrderH.TblName, False)
                    value = 0
                    FitsDB.goFC.Execute("", value)
                    ' The table's sequence counter must update exactly one row; any other count
                    ' stops the split.
                    If value <> 1 Then
                        lMsg = "更新桌次輪序失敗"
                        frmMsg.ShowMsg(lMsg, Me.lblTitle.Text, False)
                        GoTo ErrExit
                    End If
                End If
                ' Transfer OrderI
                For J = 0 To panelList(i).OrderList.Count - 1
                    Dim lItem As ORDERI
                    lItem = panelList(i).OrderList(J)
                    ' Items are renumbered from 1 within each panel and given the current order
                    ' id, POS id and table sequence.
                    lItem.ListNo = J + 1
                    lItem.OrderPID = mOrderH.OrderPID
                    lItem.POSID = bmBK3.gPOSID
                    lItem.TblSeq = mOrderH.TblSeq
                    If lItem.AddNew_KA(FitsDB.goFC) = False Then
                        lMsg = _T("點單拆單失敗", "")
                        frmMsg.ShowMsg(lMsg, Me.lblTitle.Text, False)
                        GoTo ErrExit
                    End If
                Next
                ' Saves the panel's totals on whichever header mOrderH currently names.
                FitsDB.goFC.SQL = "Update OrderH " &
                                        "Set OrderAmt = " & panelList(i).OrderAmt & " , " &
                                        "CustTotal = " & Val(panelList(i).CustTotal) & " , " &
                                        "FileDate = " & FitsDB.goFC.QuotDate(mOrderH.FileDate) & " " &
                                        "Where OPDate is Null     " &
                                        " And OrderPID = " & QuotStr(mOrderH.OrderPID, False)
                FitsDB.goFC.Execute("", 0)
            Next
            ' Cleared only after every panel has been written, which tells ErrExit the run
            ' completed.
            lblFunction = False
            lMsg = _T("拆單完成", "")
            frmMsg.ShowMsg(lMsg, Me.lblTitle.Text, False)
            lMsg = _T("桌次", "") & ":" & mOrderH.OrderPID & _T("拆單完成", "")
            bmADODB.WriteAPLog(App.EXEName, _T("拆單作業", ""), lMsg, Nothing)
            mbOK = True
        End If
ErrExit:
        On Error Resume Next
        ' lblOrderPID still holds the original id, because mOrderH.OrderPID was overwritten. After
        ' a failure part-way through, the '*' tags are removed.
        If lblFunction Then
            FitsDB.goFC.SQL = "Update OrderI Set itemcode  = '' " &
                              " Where OPDate is Null   " &
                              " And OrderPID = " & QuotStr(Me.lblOrderPID.Text, False) &
                              "   And ItemCode = '*' "
            FitsDB.goFC.Execute("", 0)
        Else
            ' Otherwise the '*' rows get a fixed OPDate and OrderDate, so the "OPDate is null"
            ' filters no longer select them and only the re-inserted rows remain open.
            FitsDB.goFC.SQL = "Update OrderI Set OPDate = " & FitsDB.goFC.QuotDate("2000/01/01") & " ," &
                              " OrderDate =  " & FitsDB.goFC.QuotDate("2000/01/01") &
                              " Where OPDate is Null   " &
                              " And OrderPID = " & QuotStr(Me.lblOrderPID.Text, False) &
                              "   And ItemCode = '*' "
            FitsDB.goFC.Execute("", 0)
        End If
        Me.Hide()
        Exit Sub
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.cmdOK_Click")
        GoTo ErrExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns False, after telling the user, when the order already has a bill time or a check
    ''' number longer than six characters.
    ''' </summary>
    Private Function CheckOrderH(ByVal psOrderPID As String, ByVal psBillTime As String, ByVal psCheckNo As String) As Boolean
        Dim lsMsg As String
        On Error GoTo ErrProc
        lsMsg = ""
        CheckOrderH = False
        If psBillTime <> "" Then
            lsMsg = _T("本桌次", "") & ":" & psOrderPID & _T("已結帳收款, 無法拆單.", "")
            frmMsg.ShowMsg(lsMsg, Me.lblTitle.Text, False)
            GoTo ErrExit
        End If
        If psCheckNo.Length > 6 Then
            lsMsg = _T("本桌次", "") & ":" & psOrderPID & _T("已印帳單, 單號", "") & ":" & psCheckNo
            lsMsg = lsMsg & vbCrLf & _T("無法拆單.", "")
            frmMsg.ShowMsg(lsMsg, Me.lblTitle.Text, False)
            GoTo ErrExit
        End If
        CheckOrderH = True
ErrExit:
        On Error Resume Next
        Exit Function
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.CheckOrderH")
        GoTo ErrExit
        Resume Next
    End Function
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error GoTo ErrProc
        Me.Hide()
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.cmdExit_Click")
        GoTo ErrExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Shared by all four customer buttons. The panel comes from the Tag set in OrderPanel.New, and
    ''' cancelling the number input leaves the count as it was.
    ''' </summary>
    Private Sub cmdCust01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCust01.Click, cmdCust02.Click, cmdCust03.Click, cmdCust04.Click
        Dim lButton As Button
        Dim lOrderPanel As OrderPanel
        Dim lCustTotal As String
        On Error GoTo ErrProc
        lButton = TryCast(sender, Button)
        lOrderPanel = TryCast(lButton.Tag, OrderPanel)
        lCustTotal = ""
        If frmNumKey.ShowInput(lCustTotal, Me.lblTitle.Text, "") = False Then
            Exit Sub
        End If
        lOrderPanel.CustTotal = ValFS(lCustTotal)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.cmdCust01_Click")
        GoTo ErrExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Shared by all four grids. The first click on a grid with a selected data row records the
    ''' source panel, and a click on a different grid then moves the source's selected row there.
    ''' </summary>
    Private Sub fgOrder01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgOrder01.Click, fgOrder02.Click, fgOrder03.Click, fgOrder04.Click
        Dim lOrderPanel As OrderPanel
        Dim lGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim lMsg As String
        Dim lTitle As String
        Dim lInt As Integer
        On Error GoTo ErrProc
        lTitle = ""
        lMsg = ""
        lGrid = TryCast(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        lOrderPanel = TryCast(lGrid.Tag, OrderPanel)
        If mSourcePanel Is Nothing Then
            If lGrid.Rows = 1 Then
                Exit Sub
            End If
            lInt = lGrid.Row
            If lInt >= 1 AndAlso lInt <= lGrid.Rows - 1 Then
                mSourcePanel = lOrderPanel
            End If
        Else
            ' Clicking the source grid again keeps the move pending.
            If mSourcePanel Is lOrderPanel Then
                Exit Sub
            End If
            ' A failed or cancelled split keeps the source selected, so the user can try another
            ' target.
            If mSourcePanel.SplitOrder(lOrderPanel) = False Then
                Exit Sub
            End If
            mSourcePanel = Nothing
        End If
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.fgOrder01_Click")
        GoTo ErrExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Loads an open order by id into panel 0 and shows the form modally, returning whether a split
    ''' was saved. An empty id, an order not found, or an order already billed returns without
    ''' showing the form.
    ''' </summary>
    Public Function ShowForm(ByVal psOrderPID As String) As Boolean
        Dim lRS As FitsRS
        Dim lOrderI As ORDERI
        Dim lMsg As String
        Dim lTitle As String
        On Error GoTo ErrProc
        ShowForm = Me.mbOK
        lMsg = ""
        lTitle = ""
        Call InitForm()
        Call ClearWorkData()
        If psOrderPID = "" Then
            Exit Function
        End If
        ' The trimmed id stays in this label for the whole session, and cmdOK_Click relies on it
        ' to find the original rows.
        Me.lblOrderPID.Text = psOrderPID.Trim
        FitsDB.goFC.SQL = "select * from orderh where opdate is null and orderpid = " & QuotStr(Me.lblOrderPID.Text, False)
        With FitsDB.goFC
            lRS = .Execute("", 0)
            If lRS.EOF Then
                lMsg = _T("本桌次:", "") & "" & psOrderPID & _T("資料無法查詢. 請回到桌況畫面重試", "")
                frmMsg.ShowMsg(lMsg, Me.lblTitle.Text, False)
                Exit Function
            End If

        End With

        ' The header is checked here when the form opens and again when OK is pressed.
        mOrderH = New ORDERH(lRS)
        If CheckOrderH(psOrderPID, mOrderH.BillTime, mOrderH.CheckNo) = False Then
            Exit Function
        End If
        Me.lblCustTotal.Text = mOrderH.CustTotal
        Me.lblTotalAmt.Text = FormatFS(mOrderH.OrderAmt, gAmtFmt)
        Me.lblMsg.Text = _T("入座時間:", "") & FormatFS(mOrderH.FileDate, "HH:mm")
        FitsDB.goFC.SQL = "select * from orderi where opdate is null and orderpid = " & QuotStr(Me.lblOrderPID.Text, False)
        With FitsDB.goFC
            lRS = .Execute("", 0)
            If lRS.EOF Then
                Exit Function
            End If
        End With
        ' Every open item goes to panel 0, and each AddOrder call refreshes that panel's total.
        While lRS.EOF = False
            lOrderI = New ORDERI(lRS)
            Me.panelList(0).AddOrder(lOrderI)
            lRS.MoveNext()
        End While
        Me.panelList(0).OrderPID = mOrderH.OrderPID
        Me.panelList(0).CustTotal = mOrderH.CustTotal
        Me.ShowDialog()
        ShowForm = Me.mbOK
ErrExit:
        On Error Resume Next
        Exit Function
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.ShowForm")
        GoTo ErrExit
        Resume Next
    End Function
    ''' <summary>
    ''' Builds the four panel wrappers only on first use, because the form is hidden rather than
    ''' closed and its wrappers are reused.
    ''' </summary>
    Private Sub InitForm()
        Dim lFunc As String = ""
        Dim lMsg As String = ""
        On Error GoTo ErrProc
        If panelList.Count = 0 Then
            panelList.Add(New OrderPanel(plOrder01))
            panelList.Add(New OrderPanel(plOrder02))
            panelList.Add(New OrderPanel(plOrder03))
            panelList.Add(New OrderPanel(plOrder04))
        End If
        Call ClearWorkData()
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.InitForm")
        GoTo ErrExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Empties all four panels, shows only panel 0, resets the page count to 1 and drops any
    ''' pending move.
    ''' </summary>
    Private Sub ClearWorkData()
        On Error GoTo ErrProc
        For lInt As Integer = 0 To C_Pages - 1
            panelList(lInt).Clear()
            panelList(lInt).Visible = (lInt = 0)
        Next
        lblOrderPID.Text = ""
        lblTotalAmt.Text = "0"
        lblCustTotal.Text = "0"
        lblPageCount.Text = "1"
        lblMsg.Text = ""
        mSourcePanel = Nothing
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        bmBase.ErrorProc("fmSplitOrder.ClearWorkData")
        GoTo ErrExit
        Resume Next
    End Sub
End Class
