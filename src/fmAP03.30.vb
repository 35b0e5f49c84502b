' Handles actions on the order grid fgTmp for the current table's order: the automatic order
' discount, leaving the form, replacing a deferred "S2" item with a chosen item, the price-type
' buttons, and discounting one item row. Values are read from grid cells and label Tags, written
' to ORDERI through goFC SQL statements or ORDERI.AddNew, then copied back into the grid, and
' CalcTotal refreshes the totals. The routines share msTblName, miTblSeq, msAreaNo,
' mvDiscountRound and the grid's fixed column positions. Each routine traps runtime errors, logs
' them through ErrorProc with the POS id and routine name, and then exits.
Option Strict Off
Option Explicit On

Imports ADODB
Imports C1.Win.C1FlexGrid

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form
    '取代入單客人的AP03的畫面 ->  以HIQ為出發點 with AP03
    Private Sub CalcAutoDiscount(ByVal piDiscRate As Integer)
        ' Builds the discount base from lblOrderAmt.Tag and passes it to
        ' fmDiscountType.CalcDiscount03. After the call, ldbValue becomes the discount amount
        ' stored in lblDiscount.Tag, and lsDiscNo becomes the discount number stored in
        ' cmdDiscount.Tag.
        On Error GoTo ErrorHandler
        Dim lvOut As String = ""
        Dim lsMsg As String = ""
        Dim lcOrderAmt As Decimal
        Dim ldbValue As Decimal
        Dim lvDisc As Decimal
        Dim lsDiscNo As String
        Dim liLogType As Integer

        ' Example: order 1000 and service 100 give a base of 1100, unless msDiscountNoService is
        ' "Y", which keeps the base at 1000.
        lcOrderAmt = CDec(lblOrderAmt.Tag)
        If msDiscountNoService = "Y" Then
            '服務費不能折扣
        Else
            lcOrderAmt = lcOrderAmt + lblService.Tag
        End If
        lsDiscNo = ""
        ldbValue = 0
        lvDisc = lblService.Tag
        ' When CalcDiscount03 returns False, the earlier Tag and label values stay as they were.
        If fmDiscountType.CalcDiscount03(msAreaNo, msTblName, miTblSeq, lcOrderAmt, lvDisc, ldbValue, lsDiscNo, fgTmp, piDiscRate) = False Then Exit Sub
        cmdDiscount.Tag = lsDiscNo
        lblDiscount.Tag = ldbValue
        ' A zero discount leaves the label blank instead of showing a formatted 0.
        If ldbValue = 0 Then
            lblDiscount.Text = ""
        Else
            lblDiscount.Text = Format(ldbValue, gAmtFmt)
        End If

ExitProc:
        On Error Resume Next
        Exit Sub
' Any runtime error is logged with the routine name and control jumps to ExitProc, so the routine
' ends without raising the error further.
ErrorHandler:
        ErrorProc(gPOSID & "_CalcAutoDiscount")
        GoTo ExitProc
        Resume Next
    End Sub
    Private Sub lblProgID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo ErrorHandler
        Dim lsMsg As String = ""
        Dim lvTblName As String = ""

        ' When gsStartPOS is "Y", the form is kept: the menu is shown, registry parameters are
        ' reloaded, and the form and grid get focus back. Otherwise the form is hidden, closed and
        ' disposed.
        If gsStartPOS = "Y" Then
            fmAPMenu.ShowForm()
            initParamReg()
            Me.BringToFront()
            fgTmp.Focus()
        Else
            Me.Hide()
            Me.Close()
            Me.Dispose()
        End If

ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(gPOSID & "_lblProgID_Click")
        GoTo ExitProc
        Resume Next
    End Sub
    Private Sub fgTmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgTmp.Click
        On Error GoTo ErrorHandler
        Dim lsMsg As String = ""
        Dim lsMsg1 As String = ""
        Dim lsItemName As String
        Dim lsItemNo As String
        Dim lsItemType As String
        Dim lcQty As Decimal
        Dim liRow As Integer
        Dim lsRemark As String
        Dim iRNo As Integer
        Dim loRS As FitsRS
        Dim lsMemo As String
        Dim lsItemCode As String
        Dim lsRefKPType As String
        Dim lsRefKPType1 As String
        Dim lsTime As String


        liRow = fgTmp.Row
        ' Row 0 or no selection does nothing.
        If liRow < 1 Then Exit Sub

        ' The row's RNo is the ORDERI key used by the UPDATE below.
        iRNo = CInt(ValFS(fgTmp.Item(liRow, FGTMP_RNo)))
        If iRNo > 0 Then
        End If
        lsItemType = fgTmp.Item(liRow, 8)
        lsItemName = fgTmp.Item(liRow, 1)
        lsItemNo = fgTmp.Item(liRow, 7)
        lcQty = ValFS(fgTmp.Item(liRow, 3))


        ' Only rows whose column 7 holds "S2" and whose name starts with the deferred-serving text
        ' go on; all other clicks return here.
        If lsItemNo <> "S2" Then Exit Sub
        If lcQty = 0 Then
            '要輸入份數
        End If
        '判斷是否要稍後再上的S2
        If LeftFS(lsItemName, 2) <> _T("稍後", "") Then Exit Sub

        lblMsg.Text = "RNo:" & CInt(iRNo)

        Dim loItem As ORDERI
        Dim lsRNo As String
        Dim lsItemNote As String = fgTmp.Item(liRow, FGTMP_ItemNote)
        ' The note cell is split on "::". Example: "A::B" gives remark "A" and memo "B", and a
        ' note without "::" leaves the memo unset.
        Dim lsItemNote1() As String = Split(lsItemNote, "::")
        Dim lsRemark1 As String = lsItemNote1(0)
        If lsItemNote1.Length > 1 Then
            lsMemo = lsItemNote1(1)
        End If
        '要重新選取單點品項, 更改原單
        If fmPickS2.PickS2Item(lsRemark1, lsItemType, lsMemo, lsItemName, lsRefKPType1, lsItemCode) = False Then Exit Sub

        '顯示品項備註
        vSQL = "SELECT ItemNote, Remark, ListNo "
        vSQL = vSQL & " From MENUNOTE"
        vSQL = vSQL & " Where TypeNo = " & Val(lsItemType)
        vSQL = vSQL & " ORDER BY ListNo"

        ' If MENUNOTE has any notes for this item type, fmItemNote is shown. The value of
        ' lsRefKPType after that call (empty when no notes exist) is written as Remark both in the
        ' update and in the new row.
        loRS = goFC.Execute(vSQL, 0)
        lsRefKPType = ""
        If Not loRS.EOF Then
            fmItemNote.ShowForm(lsItemType, lsRefKPType, lsRemark, "")
        End If
        '新增一個品項在點單項
        loItem = New ORDERI

        lsTime = FormatFS(Now, "HH:mm:ss")
        lblMsg.Text = lsItemName & "." & lsRefKPType

        ' Rewrites the existing ORDERI row with the picked name, code and kitchen type. The RNo is
        ' compared as a quoted string.
        vSQL = "UPDATE ORDERI SET ItemName = " & QuotStr(lsItemName, False)
        vSQL = vSQL & " , Remark = " & QuotStr(lsRefKPType, False)
        vSQL = vSQL & " , ItemCode = " & QuotStr(lsItemCode, False)
        vSQL = vSQL & " , RefKPType = " & QuotStr(lsRefKPType1, False)
        vSQL = vSQL & " , OrderUserID = " & QuotStr(gUserID, False)
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " WHERE RNo = " & QuotStr(CStr(iRNo), False)

        goFC.Execute(vSQL, vRecAffected)
        loItem.OrderPID = cmdTbl.Text
        loItem.TblName = msTblName
        loItem.TblSeq = miTblSeq
        loItem.OrderDate = gOPDate
        loItem.OrderTime = lsTime
        ' Adds a zero-price marker row (TypeNo 999, type S3, qty 1) whose name is the picked item
        ' prefixed with ">>".
        loItem.TypeNo = "999"
        loItem.ListNo = 1
        loItem.ItemName = ">>" & lsItemName
        loItem.ItemCode = lsItemCode
        loItem.RefKPType = lsRefKPType1     '顯示Kitchen用
        loItem.Price = 0
        loItem.Qty = 1
        loItem.Amt = 0
        loItem.PriceType = "1"
        loItem.PriceCap = ""

        loItem.ItemType = "S3"
        ' Example: area "01" and kitchen type "2" give KPort "P012" when mvKPbyArea is "Y",
        ' otherwise "P2".
        If mvKPbyArea = "Y" Then
            loItem.KPort = "P" & msAreaNo & lsRefKPType1
        Else
            loItem.KPort = "P" & lsRefKPType1
        End If
        loItem.POSID = gPOSID
        loItem.OrderUserID = gUserID
        loItem.Remark = lsRefKPType
        loItem.DelMark = ""
        loItem.StoreID = ""
        ' If AddNew fails, the UPDATE above has already been run and the grid row is left
        ' unchanged.
        If Not loItem.AddNew(goFC) Then
            lsMsg = _T("新增點單明細失敗.", "")
            DisplblMsg(lblMsg, lsMsg, 0)
            Exit Sub
        End If

        '修改點項
        fgTmp.Item(liRow, 1) = lsItemName
        ' Brings the grid row in line with the updated ORDERI row: name, note and kitchen type in
        ' column 9.
        fgTmp.Item(liRow, FGTMP_ItemNote) = lsRefKPType
        fgTmp.Item(liRow, 9) = lsRefKPType1

ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(gPOSID & "_fgTmp_Click")
        GoTo ExitProc
        Resume Next
    End Sub
    Private Sub cmdPrice1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrice1.Click
        ' The row number goes through a String and is converted back for CheckLockItem. The lock
        ' check applies only when gvCustApp is "DRADAVEX", and only on this button.
        Dim lsRow As String = fgTmp.Row
        If gvCustApp = "DRADAVEX" Then
            If CheckLockItem(lsRow) Then
                Exit Sub
            End If
        End If
        SetPriceType("1")
    End Sub
    Private Sub cmdPrice2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrice2.Click
        SetPriceType("2")
    End Sub
    Private Sub cmdPrice3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrice3.Click
        SetPriceType("3")
    End Sub
    Private Function CheckLockItem(ByVal piRow As Integer) As Boolean
        On Error GoTo ErrorHandler
        Dim lsMsg As String = ""
        Dim lsRowSt As String
        Dim lsMsg1 As String = ""
        Dim lsFlag As String
        ' Returns True and shows a message only when the row's RowData is "LK". Rows below 1
        ' return False.
        CheckLockItem = False

        If piRow >= 1 Then
            lsFlag = fgTmp.RowData(piRow)
            If lsFlag = "LK" Then
                lsMsg = _T("本品項不能調整", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                CheckLockItem = True
            End If
        End If
ExitProc:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorProc(gPOSID & "_CheckLockItem")
        GoTo ExitProc
        Resume Next
    End Function

    Private Function CheckSendItem(ByVal piRow As Integer) As Boolean
        On Error GoTo ErrorHandler
        Dim lsMsg As String = ""
        Dim lsMsg1 As String = ""
        Dim lcRNo As Integer

        ' Returns True only when a row is selected and its RNo is 0 or less, meaning it is not yet
        ' saved as a sent item. Otherwise it shows why the row can't be changed.
        lblMsg.Text = ""

        If piRow >= 1 Then lcRNo = CInt(ValFS(fgTmp.Item(piRow, FGTMP_RNo)))
        CheckSendItem = False
        If piRow < 1 Then
            lsMsg = _T("請選品項", "")
            frmMsg.ShowMsg(lsMsg, "", False)
        ElseIf lcRNo > 0 Then
            lsMsg = _T("已送單品項無法調整", "")
            frmMsg.ShowMsg(lsMsg, "", False)
        Else
            CheckSendItem = True
        End If

ExitProc:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorProc(gPOSID & "_CheckSendItem")
        GoTo ExitProc
        Resume Next
    End Function
    Function RoundDiscount(ByVal pdAmt As Decimal, ByVal psRoundType As String) As Decimal
        On Error GoTo ErrorHandler
        ' Set first so an error returns the amount unrounded.
        RoundDiscount = pdAmt
        Dim lcBase As Decimal

        lcBase = pdAmt
        ' Example with "#,##0": mode "1" turns 12.7 into 12, mode "2" turns 12.2 into 13, and any
        ' other mode rounds half up, so 12.5 becomes 13.
        If gAmtFmt = "#,##0" Then
            Select Case mvDiscountRound
                Case "1"
                    lcBase = Int(lcBase)
                Case "2"
                    If Int(lcBase) < lcBase Then
                        lcBase = Int(lcBase) + 1
                    End If
                Case Else
                    lcBase = Int(lcBase + 0.5)
            End Select
        ElseIf UCase(gAmtFmt) = "GENERAL NUMBER" Then
            ' Example with General Number: "1" truncates 12.37 to 12.3, "R" gives 12, and any
            ' other mode gives Int((12.37+0.05)*10)/10 = 12.4.
            Select Case mvDiscountRound
                Case "1" : lcBase = Int(lcBase * 10) / 10
                Case "R" : lcBase = Int(lcBase + 0.5)
                Case Else : lcBase = Int((lcBase + 0.05) * 10) / 10
            End Select
        Else
            ' For any other format, the amount is rounded by formatting it with gAmtFmt and
            ' parsing it back.
            lcBase = ValFS(FormatFS(lcBase, gAmtFmt))
        End If

        RoundDiscount = lcBase

ExitProc:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorProc(gPOSID & "_RoundDiscount")
        GoTo ExitProc
        Resume Next
    End Function
    Private Sub SendItemDiscount(ByVal piRow As Integer, ByVal piRNo As Integer)
        On Error GoTo ErrorHandler
        Dim liRow As Integer = piRow
        Dim lsMsg As String
        Dim lsItemName As String
        Dim lsItemNo As String
        Dim lsItemType As String
        Dim lcPrice, lcPrice1 As Decimal
        Dim lcQty, lcQty1 As Decimal
        Dim lcAmt As Decimal
        Dim ldQty As Decimal
        Dim lsMsg1 As String
        Dim leDiscountType As Integer
        Dim lsTblName, lsTblSeq As String
        Dim lsPriceCap As String
        Dim lsPriceType As String
        Dim lsDiscType As String
        Dim lsPriceType1 As String
        Dim lsDiscDesc As String
        Dim loItem As ORDERI
        Dim lsOPID As String
        Dim lsRefKPType As String

        lsItemType = fgTmp.Item(liRow, 8)
        lsItemName = fgTmp.Item(liRow, 1)
        lcQty = Val(fgTmp.Item(liRow, 3))
        lcPrice = Val(fgTmp.Item(liRow, 5))
        lsPriceType = fgTmp.Item(liRow, 6)
        lsPriceCap = fgTmp.Item(liRow, 2)
        ' A nonzero value in the DelMark column forces the split path below, even when every
        ' portion is discounted.
        Dim lcDelQty As Decimal = ValFS(fgTmp.Item(liRow, FGTMP_DelMark))

        If lcPrice <= 0 Then
            lsMsg = _T("單價為負, 無法折扣", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        If lcQty <= 0 Then
            lsMsg = _T("數量為負, 無法折扣", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If
        ' A PriceType starting with "D" or a PriceCap containing "ND" marks an item as already
        ' discounted. This routine writes both marks, so a row can be discounted only once.
        If Mid(lsPriceType, 1, 1) = "D" Then
            lsMsg = _T("本品項已折扣過.", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If
        If InStr(1, lsPriceCap, "ND") <> 0 Then
            lsMsg = _T("本品項已折價過.", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        lsDiscType = fgTmp.Item(liRow, 7)
        ' Item types of 100 and above, or a column 7 of "ND", are never discountable.
        If Val(lsItemType) >= 100 Or lsDiscType = "ND" Then
            lsMsg = _T("本品項已設定不能折扣", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        ' With several portions, the user picks how many to discount, from 1 up to the ordered
        ' quantity. Example: qty 3, input 2 gives ldQty 2.
        If lcQty > 1 Then
            lsMsg = _T("輸入要折扣的份數", "")
            lsMsg1 = CStr(lcQty)
            If frmNumKey.ShowInput(lsMsg1, lsMsg, "") = False Then
                Exit Sub
            End If

            ldQty = ValFS(lsMsg1)
            If ldQty <= 0 Then
                lsMsg = _T("輸入份數需大於0", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                Exit Sub
            End If

            If ldQty > lcQty Then
                lsMsg = _T("輸入份數大於>原點數量", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                Exit Sub
            End If
        Else
            ldQty = lcQty
        End If

        vSQL = "Select Code, Dscp"
        vSQL = vSQL & " From xxCODE"
        vSQL = vSQL & " WHERE CodeType = 'Discount' "
        ' The "chkCodeSortDesc" registry setting under AP7/WS decides whether discount codes are
        ' listed in descending order.
        Dim lsSort As String = GetSetting("AP7", "WS", "chkCodeSortDesc", "")
        If lsSort = "Y" Then
            vSQL = vSQL & " Order By Code Desc "
        End If

        lsDiscType = ""
        If frmCombo.PickItem(vSQL, lsDiscType, "", "", "") = False Then
            Exit Sub
        End If

        ' Code "S" asks for a fixed new price. Any other code, with "%" removed, is a percent of
        ' the price. Example: price 200 with "80%" gives 160.
        If lsDiscType = "S" Then
            If frmNumKey.ShowInput(lsMsg1, _T("輸入要設定的單價", ""), "") = False Then
                Exit Sub
            End If
            lcPrice1 = ValFS(lsMsg1)
        Else
            lsDiscType = Replace(lsDiscType, "%", "")
            leDiscountType = Val(lsDiscType)

            lcPrice1 = (lcPrice * leDiscountType) / 100
        End If
        lcPrice1 = RoundDiscount(lcPrice1, mvDiscountRound)

        ' PriceCap gets the code plus "%" appended, for example "" becomes "80%" (an "S" code
        ' gives "S%"), and the "D" type blocks another discount.
        lsPriceType = "D"
        lsPriceCap = lsPriceCap & lsDiscType & "%"
        '將現有的單項減掉輸入的單項
        If lcDelQty = 0 And ldQty = lcQty Then

            lcAmt = lcPrice1 * lcQty
            vSQL = "UPDATE ORDERI SET Price = " & CStr(lcPrice1)
            vSQL = vSQL & " , Amt = " & CStr(lcAmt)
            vSQL = vSQL & " , PriceType = " & QuotStr(lsPriceType, False)
            vSQL = vSQL & " , PriceCap = " & QuotStr(lsPriceCap, False)
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " Where RNo = " & piRNo
            goFC.Execute(vSQL, 0)
            fgTmp.Item(liRow, 5) = lcPrice1
            fgTmp.Item(liRow, 6) = lsPriceType
            fgTmp.Item(liRow, 2) = lsPriceCap
            fgTmp.Item(liRow, 4) = lcAmt
            CalcTotal()
            Exit Sub
        End If

        '新增一個新項
        loItem = New ORDERI
        ' Split path: the discounted portions become a new ORDERI row, keyed to this table and
        ' sequence, with KPort set to the supplementary-order text.
        lsOPID = msTblName & "-" & miTblSeq
        'Get CheckNum
        loItem.RefCheckNo = cmdCheck.Tag
        loItem.OrderPID = lsOPID
        loItem.TblName = msTblName
        loItem.OrderDate = gOPDate
        loItem.TblSeq = miTblSeq
        loItem.POSID = gPOSID
        loItem.OrderUserID = gUserID
        loItem.StoreID = gStoreID
        loItem.OrderTime = Now.ToString("HH:mm:ss")
        loItem.ListNo = 1
        loItem.TypeNo = Val(fgTmp.Item(liRow, 8))
        loItem.ItemName = fgTmp.Item(liRow, 1)
        loItem.ItemCode = fgTmp.Item(liRow, Fgtmp_ItemCode)
        loItem.ItemType = fgTmp.Item(liRow, 7)
        loItem.Price = lcPrice1
        loItem.Qty = ldQty
        loItem.Amt = lcPrice1 * ldQty
        loItem.PriceType = lsPriceType
        loItem.PriceCap = lsPriceCap
        loItem.KPort = _T("補單", "")
        loItem.RefKPType = fgTmp.Item(liRow, 9)
        loItem.Remark = fgTmp.Item(liRow, FGTMP_ItemNote)
        loItem.DelMark = ""
        ' Areas numbered 90 and up, and table names starting with the takeout or delivery text,
        ' set ServType to takeout.
        If Val(msAreaNo) >= 90 Then
            loItem.ServType = _T("外帶", "")
        Else
            Select Case LeftFS(msTblName, 2)
                Case _T("外帶", ""), _T("外送", "")
                    loItem.ServType = _T("外帶", "")
            End Select
        End If
        If loItem.AddNew(goFC) = False Then
            lsMsg = _T("新增點單明細失敗", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        '修改原項數量
        vSQL = "Update OrderI set Amt = Amt - " & CStr(lcPrice * ldQty)
        ' The original row loses ldQty portions at the original price. Example: price 200, qty 3,
        ' two portions at 80%: the new row is 2 x 160 = 320 and the original drops by 400 to qty
        ' 1.
        vSQL = vSQL & " , Qty = Qty - " & CStr(ldQty)
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " Where RNo = " & piRNo
        goFC.Execute(vSQL, 0)

        fgTmp.Item(liRow, 4) = Val(fgTmp.Item(liRow, 4)) - lcPrice * ldQty
        fgTmp.Item(liRow, 3) = lcQty - ldQty

        '將新增資料加入fgTmp
        Dim loItem1 As OrderItem
        ' Copies the new record into an OrderItem for AddFgTmp. StoreID goes into CtrlFlag,
        ' RefKPType into KPType, and RNo is read after AddNew.
        loItem1.ListNo = loItem.ListNo
        loItem1.ItemName = loItem.ItemName
        loItem1.TypeNo = loItem.TypeNo
        loItem1.Remark = loItem.Remark
        loItem1.ItemCode = loItem.ItemCode

        loItem1.CtrlFlag = loItem.StoreID
        loItem1.KPType = loItem.RefKPType
        loItem1.ItemType = loItem.ItemType
        loItem1.DelMark = loItem.DelMark

        loItem1.Price = loItem.Price
        loItem1.PriceCap = loItem.PriceCap
        loItem1.PriceType = loItem.PriceType
        loItem1.Qty = loItem.Qty
        loItem1.Amt = loItem.Amt
        loItem1.ServType = loItem.ServType
        loItem1.RNo = loItem.RNo
        AddFgTmp(loItem1, 0)
        ' Totals are recomputed only after both grid rows hold their new values.
        CalcTotal()

ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(gPOSID & "_SendItemDiscount")
        GoTo ExitProc
        Resume Next
    End Sub

End Class
