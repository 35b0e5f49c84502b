' Discounts items, inserts separator lines and reorders rows on the order grid fgTmp. A discount
' leaves the original row's price alone. Instead it adds a separate negative-priced row with
' KPType "DO" and puts an "ND" prefix on the original row's column 2. cmdItemDO_Click sends rows
' that carry a record number (RNo > 0) to SendItemDO, which also writes that prefix to ORDERI;
' rows without one are changed in the grid only. Rows 1 through the number held in fgTmp.Tag are
' fixed: lines cannot be inserted among them, and rows cannot be moved into or out of that range.
' Column 0 shows a display number equal to the row index minus Tag, and it is rewritten after each
' insert or swap.
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Discounts the saved item on grid row piRow whose ORDERI record number is piRNo. Each failed
    ''' check shows a message and returns with nothing changed. The caller disables the form before
    ''' this call and re-enables it afterwards.
    ''' </summary>
    Private Sub SendItemDO(piRow As Integer, piRNo As Integer)
        On Error GoTo ErrProc

        Dim s01, s02, s03, s04, s07, s08, s09, aPriceCap, aTypeNoCap As String
        Dim i03, i05, i04, lDiscountPrice, lDiscountUnit, iQty As Decimal
        Dim iStar, iTypeNo, lRow, lRNo As Integer

        Dim aItem As OrderItem

        lRow = piRow
        lRNo = Val(fgTmp(lRow, FGTMP_RNo))

        Dim lTypeNo As String = fgTmp(lRow, 8)
        s03 = fgTmp(lRow, 1)
        i03 = Val(fgTmp(lRow, 3))
        i05 = Val(fgTmp(lRow, 5))
        aPriceCap = fgTmp(lRow, 6)
        aTypeNoCap = fgTmp(lRow, 2)
        i04 = ValFS(fgTmp(lRow, FGTMP_DelMark))
        s07 = fgTmp(lRow, 7)

        ' The discount is worked out from the unit price, so a zero or negative price or quantity
        ' stops here.
        If i05 <= 0 Then
            s02 = _T("單價為負, 無法折價", "")
            frmMsg.ShowMsg(s02, "", False)
            Exit Sub
        End If

        If i03 <= 0 Then
            s02 = _T("數量為負, 無法折價", "")
            frmMsg.ShowMsg(s02, "", False)
            Exit Sub
        End If

        ' A column 6 value starting with "D" marks an item that was already discounted, and a
        ' second discount is refused.
        If Mid(aPriceCap, 1, 1) = "D" Then
            s02 = _T("本品項已折扣過.", "")
            frmMsg.ShowMsg(s02, "", False)
            Exit Sub
        End If

        iStar = InStr(1, s03, "*")
        Select Case s07
            Case "S1", "SN"
                If iStar > 1 And i05 = 0 Then
                    i05 = Val(Mid(s03, iStar + 1))
                End If
        End Select

        ' Items with a type number of 100 or more, or with "ND" in column 7, cannot be discounted
        ' unless mvDiscountNDItem is "Y".
        If Val(lTypeNo) >= 100 Or s07 = "ND" Then
            If mvDiscountNDItem = "Y" Then
                'Bypass
            Else
                s02 = _T("本品項已設定不能折扣", "")
                frmMsg.ShowMsg(s02, "", False)
                Exit Sub
            End If
        End If

        ' A quantity of 1 needs no prompt. Otherwise the user enters how many portions to
        ' discount, starting from the ordered quantity, and the entry must be from 1 up to that
        ' quantity: with 3 ordered, 0 or 4 is refused.
        If i03 = 1 Then
            iQty = i03
        Else
            s02 = _T("輸入要折價的份數", "")
            s01 = i03
            If frmNumKey.ShowInput(s01, s02, "") = False Then Exit Sub
            iQty = ValFS(s01)
            If iQty <= 0 Then
                s02 = _T("輸入份數需大於0", "")
                frmMsg.ShowMsg(s02, "", False)
                Exit Sub
            End If
            If iQty > i03 Then
                s02 = _T("輸入份數大於>原點數量", "")
                frmMsg.ShowMsg(s02, "", False)
                Exit Sub
            End If
        End If

        vSQL = "Select Code, Dscp"
        vSQL = vSQL & " From xxCODE"
        vSQL = vSQL & " WHERE CodeType = 'Discount' "
        ' The list is sorted descending only when the AP7/WS registry value chkCodeSortDesc is
        ' "Y"; otherwise no ORDER BY is sent.
        If GetSetting("AP7", "WS", "chkCodeSortDesc", "") = "Y" Then
            vSQL = vSQL & " Order By Code Desc "
        End If
        s08 = ""
        ' s08 receives the chosen discount code and s04 the text added to the discount row's name.
        ' Cancelling ends with nothing changed.
        If frmCombo.PickItem(vSQL, s08, s04, "", "") = False Then Exit Sub

        ' Code "S" means the user types a fixed amount off each portion. Any other code, with "%"
        ' removed, is the percentage of the unit price that is kept. Example: price 120 with code
        ' "80%" gives 120 × 80 / 100 = 96, rounded by RoundDiscount under mvDiscountRound, so the
        ' discount per portion is 120 − 96 = 24.
        If s08 = "S" Then
            If frmNumKey.ShowInput(s01, _T("輸入要折價的金額(每份)", ""), "") = False Then Exit Sub
            lDiscountUnit = ValFS(s01)
        Else
            s08 = Replace(s08, "%", "")
            iTypeNo = Val(s08)
            lDiscountPrice = (i05 * iTypeNo) / 100
            lDiscountPrice = RoundDiscount(lDiscountPrice, mvDiscountRound)
            lDiscountUnit = i05 - lDiscountPrice
        End If

        ' "ND" is added only when column 2 does not already contain it, so repeated tagging never
        ' stacks prefixes. The same value goes to ORDERI.PriceCap for this RNo and to the grid,
        ' which keeps the two matching.
        s09 = aTypeNoCap
        If InStr(aTypeNoCap, "ND") <= 0 Then
            s09 = "ND" & aTypeNoCap
        End If
        vSQL = "UPDATE ORDERI SET PriceCap = " & QuotStr(s09, False)
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " Where RNo = " & piRNo
        goFC.Execute(vSQL, 0)

        fgTmp(lRow, 2) = s09

        ' The discount is its own row: its price is the negative per-portion discount and its
        ' amount is price × portions. For example, 24 off on 2 portions gives −24 × 2 = −48.
        aItem = New OrderItem
        aItem.ItemName = s03 & "-" & s04
        aItem.TypeNo = lTypeNo
        aItem.KPType = "DO"
        aItem.ItemType = "NS"
        aItem.Price = lDiscountUnit * -1
        aItem.Qty = iQty
        aItem.Amt = aItem.Price * aItem.Qty
        aItem.PriceType = "D"
        aItem.PriceCap = "ND"
        AddFgTmp(aItem, 0)

        ' Totals are recalculated last, so they include the new discount row.
        Call CalcTotal()
ExitProc:
        On Error Resume Next
        Exit Sub
' A runtime error is reported through ErrorProc, tagged with the POS id and the method name, and
' control then leaves through ExitProc.
ErrProc:
        Call ErrorProc(gPOSID & "_SendItemDO")
        Resume ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Handles the item discount button for the selected grid row, for both saved and unsaved
    ''' items.
    ''' </summary>
    Private Sub cmdItemDO_Click(sender As System.Object, e As System.EventArgs) Handles cmdItemDO.Click
        On Error GoTo ErrProc
        Dim iRow As Integer
        Dim s01, s02, s03, s04, s05, s06, s08 As String
        Dim i01, i02, i03, i04, i05 As Decimal
        Dim iQty As Object
        Dim iTypeNo As Integer
        Dim lTypeNoCap, lTypeNo, lPriceCap As String

        Dim aItem As OrderItem

        s01 = ""
        s02 = ""
        ' Row 0 is the header, so there must be at least one data row and a selected row of 1 or
        ' more.
        If fgTmp.Rows > 1 Then
            iRow = fgTmp.Row
            If iRow < 1 Then GoTo ExitProc

            ' Nothing happens when CheckLockItem returns True for the row.
            If CheckLockItem(iRow) = True Then GoTo ExitProc

            ' The password prompt appears only when a discount password is configured, and a
            ' mismatch aborts.
            If mvDiscountPassword <> "" Then
                If frmANumKey.ShowInput(s02, "") = False Then GoTo ExitProc
                If s02 <> mvDiscountPassword Then
                    s01 = _T("折扣密碼錯誤", "") & "(DiscountPassword)"
                    frmMsg.ShowMsg(s01, "", False)
                    GoTo ExitProc
                End If
            End If

            lblMsg.Text = ""
            Dim iRNo As Integer
            iRNo = Convert.ToInt32(ValFS(fgTmp(iRow, FGTMP_RNo)))
            ' The form is disabled and the button hidden while the discount dialogs run. ExitProc
            ' restores both on every exit, errors included, so any new early exit must use GoTo
            ' ExitProc, not Exit Sub.
            Me.Enabled = False
            cmdItemDO.Visible = False
            If pnlCheck.Visible = True Then
                pnlCheck.Visible = False
                pnlMenu.Visible = True
            End If

            ' Rows with a record number go to SendItemDO, which also updates ORDERI. Rows without
            ' one are discounted in the grid only, below.
            If iRNo > 0 Then
                SendItemDO(iRow, iRNo)
            Else

                lTypeNo = fgTmp(iRow, 8)
                lPriceCap = fgTmp(iRow, 7)
                ' Same no-discount rule as in SendItemDO, with one more case below: an item name
                ' ending in "*ND".
                If Val(lTypeNo) >= 100 Or lPriceCap = "ND" Then
                    If mvDiscountNDItem = "Y" Then
                        'Bypass
                    Else
                        s01 = _T("本品項已設定不能折扣", "")
                        frmMsg.ShowMsg(s01, "", False)
                        GoTo ExitProc
                    End If
                End If
                s03 = fgTmp(iRow, 1)
                If RightFS(s03, 3) <> "*ND" Then
                Else
                    If mvDiscountNDItem = "Y" Then
                        'Bypass
                    Else
                        s01 = _T("本品項已設定不能折扣", "")
                        frmMsg.ShowMsg(s01, "", False)
                        GoTo ExitProc
                    End If
                End If
                i03 = Val(fgTmp(iRow, 3))
                i05 = Val(fgTmp(iRow, 5))
                i04 = Val(fgTmp(iRow, 4))
                s08 = fgTmp(iRow, 6)
                lTypeNoCap = fgTmp(iRow, 2)
                ' A zero or negative price leaves without any message here, unlike in SendItemDO.
                If i05 <= 0 Then GoTo ExitProc

                ' An item already marked with "D" is not discounted again; the message asks for
                ' the original price to be restored first.
                If Mid(s08, 1, 1) = "D" Then
                    s01 = _T("本品項已折扣過,請先恢復原價再折價", "")
                    frmMsg.ShowMsg(s01, "", False)
                Else
                    'OrderItem
                    If i03 = 1 Then
                        iQty = i03
                    Else
                        s01 = _T("輸入要折價的份數", "")
                        s02 = i03
                        If frmNumKey.ShowInput(s02, s01, "") = False Then GoTo ExitProc
                        iQty = ValFS(s02)
                        If iQty <= 0 Then
                            s01 = _T("輸入份數需大於0", "")
                            frmMsg.ShowMsg(s01, "", False)
                            GoTo ExitProc
                        End If
                        If iQty > i03 Then
                            s01 = _T("輸入份數大於>原點數量", "")
                            frmMsg.ShowMsg(s01, "", False)
                            GoTo ExitProc
                        End If
                    End If

                    vSQL = "Select Code, Dscp"
                    vSQL = vSQL & " From xxCODE"
                    vSQL = vSQL & " WHERE CodeType = 'Discount' "
                    ' Unlike SendItemDO, the codes here are always listed in descending order,
                    ' whatever the registry value says.
                    vSQL = vSQL & " Order By Code Desc"
                    s04 = ""
                    If frmCombo.PickItem(vSQL, s04, s06, "", "") = False Then GoTo ExitProc

                    ' Same amount calculation as in SendItemDO: "S" takes a typed amount per
                    ' portion, other codes are the percentage kept.
                    If s04 = "S" Then
                        If frmNumKey.ShowInput(s02, _T("輸入要折價的金額(每份)", ""), "") = False Then GoTo ExitProc
                        i02 = ValFS(s02)
                    Else
                        s04 = Replace(s04, "%", "")
                        iTypeNo = Val(s04)
                        i01 = (i05 * iTypeNo) / 100
                        i01 = RoundDiscount(i01, mvDiscountRound)
                        i02 = i05 - i01
                    End If

                    s05 = lTypeNoCap
                    If InStr(lTypeNoCap, "ND") <= 0 Then
                        s05 = "ND" & lTypeNoCap
                    End If

                    ' Only the grid cell changes on this path; nothing is written to the database.
                    fgTmp(iRow, 2) = s05

                    aItem = New OrderItem
                    aItem.ItemName = s03 & "-" & s06
                    aItem.TypeNo = lTypeNo
                    aItem.KPType = "DO"
                    aItem.ItemType = "NS"
                    aItem.Price = i02 * -1
                    aItem.Qty = iQty
                    aItem.Amt = aItem.Price * aItem.Qty
                    aItem.PriceType = "D"
                    aItem.PriceCap = "ND"
                    AddFgTmp(aItem, 0)

                    Call CalcTotal()
                End If

            End If

        End If
' Runs on every exit path, including after errors, and undoes the disabling done before the
' discount dialogs.
ExitProc:
        On Error Resume Next
        Me.Enabled = True
        cmdItemDO.Visible = True
        fgTmp.Focus()
        Exit Sub
ErrProc:
        Call ErrorProc(gPOSID & "_cmdItemDO_Click")
        Resume ExitProc
        Resume Next
    End Sub

    Private Sub btnTotalDO_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Inserts a separator row "------" with price 0, quantity 1 and KPType "K" after the selected
    ''' row, or at the end.
    ''' </summary>
    Private Sub cmdLine_Click(sender As Object, e As EventArgs) Handles cmdLine.Click
        On Error GoTo ErrProc
        Dim iRow As Integer
        Dim s01 As String
        Dim aItem As OrderItem

        aItem = New OrderItem
        aItem.ItemName = "------"
        aItem.TypeNo = 0
        aItem.Remark = ""
        aItem.ItemCode = ""
        aItem.CtrlFlag = ""
        aItem.KPType = "K"
        aItem.ItemType = ""
        aItem.Price1 = 0
        aItem.Price2 = 0
        aItem.Price3 = 0
        aItem.Price1Cap = ""
        aItem.Price2Cap = ""
        aItem.Price3Cap = ""
        aItem.DelMark = ""
        aItem.Price = aItem.Price1
        aItem.PriceCap = aItem.Price1Cap
        aItem.PriceType = "1"
        aItem.Qty = 1
        aItem.AvailQty = 0
        aItem.Amt = aItem.Price
        aItem.RowData = ""
        aItem.ItemNote = ""

        iRow = fgTmp.Row
        ' Rows up to Tag are fixed, so the selection must be at least Tag. With Tag 3, selecting
        ' row 2 shows the message, while row 3 is allowed.
        If iRow >= 1 AndAlso ValFS(fgTmp.Tag) > iRow Then
            s01 = _T("點單區所選位置無法劃線, 請調整位置", "")
            frmMsg.ShowMsg(s01, "", False)
            Exit Sub
        End If

        ' When the last row or no row is selected, the line is added through AddFgTmp(aItem, 0),
        ' the last row is selected and its column 1 is centred.
        If iRow = fgTmp.Rows - 1 Or iRow < 1 Then
            AddFgTmp(aItem, 0)
            fgTmp.Row = fgTmp.Rows - 1
            fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, 1) = AlignmentSettings.flexAlignCenterCenter
        Else
            ' Otherwise the line goes in below the selection, and every row from there down is
            ' renumbered as index − Tag. With Tag 2, a line at row 5 shows 3. The new line is then
            ' selected and centred.
            AddFgTmp(aItem, iRow + 1)
            fgTmp.Row = fgTmp.Rows - 1
            For i As Integer = iRow + 1 To fgTmp.Rows - 1
                fgTmp(i, 0) = i - ValFS(fgTmp.Tag)
            Next
            fgTmp.Row = iRow + 1
            fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, 1) = AlignmentSettings.flexAlignCenterCenter
        End If

ExitProc:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call ErrorProc(gPOSID & "_cmdLine_Click")
        Resume ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the row above: the text of all columns, plus column 1's
    ''' alignment and fore colour and the RowData.
    ''' </summary>
    Private Sub cmdItemUp_Click(sender As Object, e As EventArgs) Handles cmdItemUp.Click
        On Error GoTo ErrProc
        Dim iRow As Integer
        Dim s01, s02, s11, s12 As Object

        If fgTmp.Row < 1 Then
            Exit Sub
        End If
        iRow = fgTmp.Row

        ' The row above must lie past the fixed range. With Tag 2, row 3 cannot move up (2 ≥ 2),
        ' but row 4 can.
        If ValFS(fgTmp.Tag) >= iRow - 1 Then Exit Sub

        ' Only column 1's alignment and fore colour are kept and swapped; other cell formatting
        ' stays where it is.
        s01 = fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, 1)
        s02 = fgTmp.Cell(CellPropertySettings.flexcpForeColor, fgTmp.Row, 1)
        s12 = fgTmp.RowData(fgTmp.Row)

        s11 = fgTmp.Cell(CellPropertySettings.flexcpText, iRow, 0, iRow, fgTmp.Cols - 1)
        fgTmp.Cell(CellPropertySettings.flexcpText, iRow, 0, iRow, fgTmp.Cols - 1) = fgTmp.Cell(CellPropertySettings.flexcpText, iRow - 1, 0, iRow - 1, fgTmp.Cols - 1)
        fgTmp.Cell(CellPropertySettings.flexcpAlignment, iRow, 1) = fgTmp.Cell(CellPropertySettings.flexcpAlignment, iRow - 1, 1)
        fgTmp.Cell(CellPropertySettings.flexcpForeColor, iRow, 1) = fgTmp.Cell(CellPropertySettings.flexcpForeColor, iRow - 1, 1)
        fgTmp.RowData(iRow) = fgTmp.RowData(iRow - 1)

        fgTmp.Cell(CellPropertySettings.flexcpText, iRow - 1, 0, iRow - 1, fgTmp.Cols - 1) = s11
        fgTmp.Cell(CellPropertySettings.flexcpForeColor, iRow - 1, 1) = s02
        fgTmp.Cell(CellPropertySettings.flexcpAlignment, iRow - 1, 1) = s01
        fgTmp.RowData(iRow - 1) = s12

        ' The selection follows the moved row. Column 0 is renumbered from there, because the text
        ' swap also swapped the old numbers.
        fgTmp.Row = iRow - 1
        For iRow = fgTmp.Row To fgTmp.Rows - 1
            fgTmp(iRow, 0) = iRow - ValFS(fgTmp.Tag)
        Next

ExitProc:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call ErrorProc(gPOSID & "_cmdItemUp_Click")
        Resume ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the row below, moving the same text, column 1 styles and RowData
    ''' as cmdItemUp_Click.
    ''' </summary>
    Private Sub cmdItemDown_Click(sender As Object, e As EventArgs) Handles cmdItemDown.Click
        On Error GoTo ErrProc
        Dim iRow As Integer
        Dim s01, s02, s11, s12 As Object

        If fgTmp.Row < 1 Then
            Exit Sub
        End If
        iRow = fgTmp.Row

        ' The last row cannot move down, and rows inside the fixed range (index ≤ Tag) cannot move
        ' at all.
        If iRow >= fgTmp.Rows - 1 Then Exit Sub
        If ValFS(fgTmp.Tag) >= iRow Then Exit Sub

        s01 = fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, 1)
        s02 = fgTmp.Cell(CellPropertySettings.flexcpForeColor, fgTmp.Row, 1)
        s12 = fgTmp.RowData(fgTmp.Row)

        s11 = fgTmp.Cell(CellPropertySettings.flexcpText, iRow, 0, iRow, fgTmp.Cols - 1)
        fgTmp.Cell(CellPropertySettings.flexcpText, iRow, 0, iRow, fgTmp.Cols - 1) = fgTmp.Cell(CellPropertySettings.flexcpText, iRow + 1, 0, iRow + 1, fgTmp.Cols - 1)
        fgTmp.Cell(CellPropertySettings.flexcpAlignment, iRow, 1) = fgTmp.Cell(CellPropertySettings.flexcpAlignment, iRow + 1, 1)
        fgTmp.Cell(CellPropertySettings.flexcpForeColor, iRow, 1) = fgTmp.Cell(CellPropertySettings.flexcpForeColor, iRow + 1, 1)
        fgTmp.RowData(iRow) = fgTmp.RowData(iRow + 1)

        fgTmp.Cell(CellPropertySettings.flexcpText, iRow + 1, 0, iRow + 1, fgTmp.Cols - 1) = s11
        fgTmp.Cell(CellPropertySettings.flexcpForeColor, iRow + 1, 1) = s02
        fgTmp.Cell(CellPropertySettings.flexcpAlignment, iRow + 1, 1) = s01
        fgTmp.RowData(iRow + 1) = s12

        ' Renumbering starts at the row's original position, so both swapped rows get new column 0
        ' values.
        fgTmp.Row = iRow + 1
        For iRow = fgTmp.Row - 1 To fgTmp.Rows - 1
            fgTmp(iRow, 0) = iRow - ValFS(fgTmp.Tag)
        Next
ExitProc:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call ErrorProc(gPOSID & "_cmdItemDown_Click")
        Resume ExitProc
        Resume Next
    End Sub

End Class
