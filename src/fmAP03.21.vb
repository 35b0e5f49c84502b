' Partial form code that fills the fgTmp grid with order items, works out cash change at payment
' and issues new check numbers. AddFgTmp turns one OrderItem into a tab-separated row, inserts or
' appends it, then styles it by ItemType and RNo; it relies on fgTmp.Tag holding a row offset that
' must not exceed the grid's data rows. CalcCashChange prompts for the amount received, then opens
' the cash drawer and updates the customer display chosen by gvCDType. getNextCheckNo draws
' sequence numbers until one is absent from OCHECK. Each routine routes runtime errors to
' ErrorProc, tagged with gPOSID and the routine name.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Imports ADODB

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

	'for fgTmp

#Region "fgTemp"
    ''' <summary>
    ''' Appends the item, or inserts it at piRow when piRow is above zero; the new row's first cell
    ''' holds its list number.
    ''' </summary>
    Private Sub AddFgTmp(ByVal puOrderItem As OrderItem, _
    Optional ByVal piRow As Integer = 0)
        On Error GoTo ErrorHandler
        Dim ldQty, ldPrice, ldAmt As Decimal, M1 As Integer
        Dim ls As String, s As String

        ' fgTmp.Tag is read as the number of rows ahead of the item rows; if it exceeds Rows - 1
        ' the grid is out of step, so a message is shown and nothing is added.
        M1 = bmBase.ValFS(CStr(fgTmp.Tag))
        If M1 > 0 Then
            If M1 > fgTmp.Rows - 1 Then
                ls = bmBase._T("計數錯誤, 請重新進入系統", "")
                frmMsg.ShowMsg(ls, "", False)
                Exit Sub
            End If
        End If

        ' Adding any item hides cmdSplitOrder.
        If cmdSplitOrder.Visible = True Then cmdSplitOrder.Visible = False

        ' Items with RNo above zero keep their stored ListNo; others are numbered from the row
        ' they will occupy minus M1. Example: Tag 1 and Rows 4 give 4 - 1 = 3, since the appended
        ' row lands at index 4.
        If puOrderItem.RNo > 0 Then
            s = puOrderItem.ListNo
        Else
            If piRow > 0 Then
                s = piRow - M1
            Else
                s = fgTmp.Rows - M1
            End If
        End If


        ' When DelMark is positive it is subtracted from Qty. Because Not binds before And, a
        ' nonzero Price with a zero Amt keeps the stored Amt and the unclamped quantity; otherwise
        ' the quantity is floored at zero and Amt is recomputed, e.g. Qty 5, DelMark 2 and Price
        ' 30 give 3 and 90.
        If bmBase.ValFS(puOrderItem.DelMark) > 0 Then
            ldQty = bmBase.ValFS(puOrderItem.Qty) - bmBase.ValFS(puOrderItem.DelMark)
            ldPrice = puOrderItem.Price
            ldAmt = puOrderItem.Amt
            If Not ldPrice = 0 And ldAmt = 0 Then
            Else
                If ldQty < 0 Then ldQty = 0
                ldAmt = ldQty * bmBase.ValFS(puOrderItem.Price)
            End If
        Else
            ldQty = puOrderItem.Qty
            ldAmt = puOrderItem.Amt
        End If
        ' Fields are joined with tabs in column order, so AddItem splits them into columns 0 to
        ' 23: column 3 is quantity, 4 amount, 5 unit price, 10 ItemNote and 23 RNo. Reordering
        ' these lines shifts every column read elsewhere, including FGTMP_ItemNote and the reads
        ' below.
        s = s & Chr(9) & puOrderItem.ItemName
        s = s & Chr(9) & puOrderItem.PriceCap
        s = s & Chr(9) & CStr(ldQty)
        s = s & Chr(9) & CStr(ldAmt)
        s = s & Chr(9) & CStr(puOrderItem.Price)   '放入真實的項目金額
        s = s & Chr(9) & puOrderItem.PriceType
        s = s & Chr(9) & puOrderItem.ItemType
        s = s & Chr(9) & CStr(puOrderItem.TypeNo)
        s = s & Chr(9) & puOrderItem.KPType
        s = s & Chr(9) & puOrderItem.ItemNote
        s = s & Chr(9) & puOrderItem.DelMark
        s = s & Chr(9) & puOrderItem.Remark
        s = s & Chr(9) & CStr(puOrderItem.AvailQty)
        s = s & Chr(9) & puOrderItem.ItemCode
        s = s & Chr(9) & puOrderItem.CtrlFlag
        s = s & Chr(9) & CStr(puOrderItem.Price1)
        s = s & Chr(9) & CStr(puOrderItem.Price2)
        s = s & Chr(9) & CStr(puOrderItem.Price3)
        s = s & Chr(9) & puOrderItem.Price1Cap
        s = s & Chr(9) & puOrderItem.Price2Cap
        s = s & Chr(9) & puOrderItem.Price3Cap
        s = s & Chr(9) & puOrderItem.ServType   '服務費服務費變更為項目層級
        s = s & Chr(9) & CStr(puOrderItem.RNo)

        ' Only appended rows get colours, alignment and LK row data; a row inserted at piRow is
        ' left unstyled.
        If piRow > 0 Then
            fgTmp.AddItem(s, piRow)
        Else
            fgTmp.AddItem(s)
            '放入真實為項目顏色
            If puOrderItem.RNo > 0 Then
                ' Rows with RNo above zero are shaded light grey: for S2/SX and A1/AN/T1/TN only
                ' columns 0 to 5 plus the note column, with the name cell blue or red and
                ' right-aligned; any other type greys the whole row.
                Select Case puOrderItem.ItemType
                    Case "S2", "SX"
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 0) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 1) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 2) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 3) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 4) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 5) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, FGTMP_ItemNote) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpForeColor, fgTmp.Rows - 1, 1) = Color.Blue
                        fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Rows - 1, 1) = TextAlignEnum.RightCenter
                    Case "A1", "AN", "T1", "TN"
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 0) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 1) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 2) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 3) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 4) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 5) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, FGTMP_ItemNote) = Color.LightGray
                        fgTmp.Cell(CellPropertySettings.flexcpForeColor, fgTmp.Rows - 1, 1) = Color.Red
                        fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Rows - 1, 1) = TextAlignEnum.RightCenter
                    Case Else
                        fgTmp.Cell(CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 0, fgTmp.Rows - 1, fgTmp.Cols - 1) = Color.LightGray
                End Select
            Else
                ' Rows without RNo keep the default background and only get the name colour and
                ' alignment for the same item types.
                Select Case puOrderItem.ItemType
                    Case "S2", "SX"
                        fgTmp.Cell(CellPropertySettings.flexcpForeColor, fgTmp.Rows - 1, 1) = Color.Blue
                        fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Rows - 1, 1) = TextAlignEnum.RightCenter
                    Case "A1", "AN", "T1", "TN"
                        fgTmp.Cell(CellPropertySettings.flexcpForeColor, fgTmp.Rows - 1, 1) = Color.Red
                        fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Rows - 1, 1) = TextAlignEnum.RightCenter
                End Select
            End If
            If puOrderItem.RowData = "LK" Then
                fgTmp.RowData(fgTmp.Rows - 1) = "LK"
            End If
        End If

        ' This is the new row: piRow when inserted, otherwise the last row.
        If piRow > 0 Then
            M1 = piRow
        Else
            M1 = fgTmp.Rows - 1
        End If

        ' For RPSC the new row is read back from the grid, so the values shown are the cell
        ' strings parsed again, and the unit price cell is shaded.
        Select Case gvCustApp
            Case "RPSC"
                s = fgTmp.Item(M1, 1) '項目
                ldQty = bmBase.ValFS(fgTmp.Item(M1, 3)) '數量 ---商品才會有
                ldPrice = bmBase.ValFS(fgTmp.Item(M1, 5)) '單價
                lblMsg.Text = "品名:" & s & ", 數量:" & ldQty & ", 單價:" & ldPrice
                fgTmp.Cell(CellPropertySettings.flexcpBackColor, M1, 5, M1, 5) = Color.FromArgb(224, 224, 224)

        End Select
' Any runtime error is logged through ErrorProc and the routine exits; a row already added stays
' in the grid.
exitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(gPOSID & "_AddFgTmp")
        Resume exitHandler
    End Sub

    ''' <summary>
    ''' Returns True only after the drawer is kicked and the display is updated; cancelling the
    ''' prompt or entering too little returns False with no drawer action.
    ''' </summary>
    Private Function CalcCashChange(ByVal pdCashAmt As Decimal, _
    ByRef psChangeMsg As String) As Boolean
        On Error GoTo ErrorHandler
        Dim ldCashAmt, ldChange As Decimal
        Dim ls, errmsg As String
        Dim CDMsg1, CDMsg2, CDMsg3 As String

        errmsg = ""
        CalcCashChange = False
        ls = ""
        ldCashAmt = 0
        ldChange = 0
        ' A negative amount is treated as change already owed: its absolute value is shown and no
        ' prompt appears, leaving ldCashAmt and ldChange at zero for the display below.
        If pdCashAmt < 0 Then
            psChangeMsg = bmBase._T("找零", "") & ":" & Math.Abs(pdCashAmt)
            Call bmBase.DisplblMsg(lblMsg, psChangeMsg, 1)
        Else
            If Not frmNumKey.ShowInput(ls, bmBase._T("請輸入收款額", ""), "") Then Exit Function
            ' An empty entry means exact cash, giving zero change.
            If ls = "" Then
                ldCashAmt = pdCashAmt
            Else
                ldCashAmt = bmBase.ValFS(ls)
            End If
            ldChange = ldCashAmt - pdCashAmt
            ' Math.Round on Decimal uses banker's rounding to one decimal: 100 received for 87.35
            ' gives 12.65, which is shown as 12.6.
            ldChange = CDec(Math.Round(ldChange, 1))
            If ldChange < 0 Then
                errmsg = bmBase._T("現收金額", "") & ":" & ls & ", " & bmBase._T("少於現金應收額", "")
                frmMsg.ShowMsg(errmsg, "", False)
                Exit Function
            End If
            psChangeMsg = bmBase._T("現收", "") + ":" + CStr(ldCashAmt) + ", " + bmBase._T("找零", "") + ":" + CStr(ldChange)
            Call bmBase.DisplblMsg(lblMsg, psChangeMsg, 1)
        End If
        Call KickCashDrawer()

        CDMsg1 = ""
        CDMsg2 = ""
        CDMsg3 = ""

        CDMsg1 = bmADODB.IDMsg("Pay", "", "", "") & ":" & CStr(ldCashAmt)
        CDMsg2 = bmADODB.IDMsg("Change", "", "", "") & ":" & CStr(ldChange)
        CDMsg3 = " ..." & bmADODB.IDMsg("Thank_U", "", "", "") & "..."
        ' gvCDType picks the target: the two screen forms receive the paid, change and thanks
        ' lines, LED8N gets only the change figure and its label, and any other type goes to
        ' DispCD on gvCDPort.
        Select Case gvCDType
            Case "SCREEN"
                fmCustDisp.ShowMsg(CDMsg1, CDMsg2, CDMsg3)
            Case "SCREENFS"
                fmCustDispFS.ShowMsg(CDMsg1, CDMsg2, CDMsg3)
            Case "LED8N" '有問題維在的處理
                CDMsg1 = CStr(ldChange)
                CDMsg2 = bmBase._T("找零", "")
                bmBase.DispCD(gvCDType, gvCDPort, CDMsg1, CDMsg2, CDMsg3)
            Case Else
                bmBase.DispCD(gvCDType, gvCDPort, CDMsg1, CDMsg2, CDMsg3)
        End Select

        CalcCashChange = True
exitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorProc(gPOSID & "_CalcCashChange")
        Resume exitHandler
    End Function


    ''' <summary>
    ''' Sets psCheckNo and piSeqNo and returns True only when an unused number is found; on a
    ''' numbering failure it logs, shows a message and returns False.
    ''' </summary>
    Public Function getNextCheckNo(ByRef psCheckNo As String, _
    ByRef piSeqNo As Integer) As Boolean
        On Error GoTo ErrorHandler
        getNextCheckNo = False
        Dim M3 As Integer
        Dim lRs As FitsRS
        Dim M6 As String = ""
        Dim ls1, ls2, ls3 As String
        Dim li2 As Integer = 0
        ' A numeric CheckNoBase parameter is added to each drawn sequence, e.g. base 100 and draw
        ' 7 give 107.
        ls2 = FitsDB.goFC.Param("CheckNoBase", "")
        If ls2 <> "" Then li2 = bmBase.ValFS(ls2)

again:
        If Not FitsDB.goFC.GetNextXXNo("CK", gvNoByDate, M3, ls2) Then
            ls1 = bmBase._T("取號錯誤", "")
            Call WriteLog(ls1 & ":" & "CK=>" & gvNoByDate)
            frmMsg.ShowMsg(ls1, "", False)
        Else
            If li2 > 0 Then
                M3 = M3 + li2
            End If

            ' The check number is gvNoByDate from its third character onward, then M6, then the
            ' sequence padded to four digits, so 107 becomes 0107; values above 9999 widen the
            ' field.
            ls3 = Mid(gvNoByDate, 3) & M6 & Format(M3, "0000")
            vSQL = "Select CheckNo From OCHECK"
            vSQL = vSQL & " WHERE CheckNo = " & QuotStr(ls3, False)
            lRs = FitsDB.goFC.Execute(vSQL, 0)
            ' If the number already exists in OCHECK, control returns to again to draw another;
            ' the loop has no count and ends only when GetNextXXNo yields an unused number or
            ' fails.
            If Not lRs.EOF Then
                GoTo again
            Else
                psCheckNo = ls3
                piSeqNo = M3
                getNextCheckNo = True
            End If
        End If
exitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorProc(gPOSID & "_getNextCheckNo")
        Resume exitHandler
    End Function

    ''' <summary>
    ''' The result is set to True before exitHandler, so callers get True whenever no error is
    ''' raised.
    ''' </summary>
    Private Function HasCheckChanged(ByVal psCheckNo) As Boolean
        On Error GoTo ErrorHandler
        HasCheckChanged = False
        HasCheckChanged = True
exitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorProc(gPOSID & "_HasCheckChanged")
        Resume exitHandler
    End Function


#End Region

End Class
