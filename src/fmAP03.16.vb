' Saves the items keyed into the fgTmp grid as pre-order records, as a PO_H header plus one PO_I
' line per grid row through goFC, and also drives menu paging and flavour-note buttons on the
' form. HoldToPO either refreshes an existing HP order found by number or draws a new HP number
' from the ship date, while CallToPO draws a BO sequence number and writes a type P order from
' rows not yet sent. Both insert lines inside a transaction, roll back through their Chk_Exit
' label on a failed insert or runtime error, and only after commit store any deposit in settings,
' print and clear the grid. The page buttons share state through Tags: cmdPrevPage.Tag holds the
' menu number and cmdNextPage.Tag the current page.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.IO.Ports
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only after the lines are committed, the slip is printed and the work grid is
    ''' cleared; every early exit or failure leaves it False.
    ''' </summary>
    Private Function HoldToPO(ByVal psShipDate As String, ByVal psOrderNo As String) As Boolean
        ' Any runtime error is logged by ErrorProc and then goes to Chk_Exit, which rolls back if
        ' a transaction is open.
        On Error GoTo ErrHand

        Dim s As String
        Dim bxBegitTrans As Boolean
        Dim objPO_H As PO_H
        Dim objPO_I As PO_I
        Dim i As Integer
        Dim rs As FitsRS
        Dim lnAreaNo As Long
        Dim lsAreaNo As String
        Dim vData_PCP As String
        Dim lsSyntax As String

        HoldToPO = False

        ' Row 0 of fgTmp is the header row, so Rows <= 1 means no items have been entered.
        If fgTmp.Rows <= 1 Then
            s = _T("請先點單...", "")
            frmMsg.ShowMsg(s, "", False)
            Exit Function
        End If

        objPO_H = New PO_H

        ' Existing order: the header row is kept and only its Amt is refreshed, and its old lines
        ' are deleted so the grid rows fully replace them.
        If psOrderNo <> "" Then
            '由HP-orderno單,轉到餐廳!
            bmADODB.vSQL = "Select * From PO_H Where orderno = " & QuotStr(psOrderNo, False)
            rs = goFC.Execute(bmADODB.vSQL, 0)
            ' An unknown order number exits before any transaction is opened.
            If rs.EOF Then
                s = _T("沒找到預點單", "") & ":" & psOrderNo
                frmMsg.ShowMsg(s, "", False)
                Exit Function
            End If
            objPO_H.OrderNo = rs("OrderNo")
            objPO_H.OrderType = rs("OrderType")
            objPO_H.OrderDate = rs("OrderDate")
            objPO_H.AreaCode = rs("AreaCode")
            objPO_H.ShipDate = rs("ShipDate")
            objPO_H.ShipTime = rs("ShipTime")

            objPO_H.Amt = ValFS(lblOrderAmt.Tag)

            ' Opened here so the header update and line delete roll back together with the line
            ' inserts below if any insert fails.
            goFC.BeginTrans()
            bxBegitTrans = True

            bmADODB.vSQL = "Update PO_H Set Amt = " & objPO_H.Amt
            bmADODB.vSQL = bmADODB.vSQL & " Where orderno = " & QuotStr(psOrderNo, False)
            goFC.Execute(bmADODB.vSQL, 0)

            bmADODB.vSQL = "Delete From PO_I Where OrderNo = " & QuotStr(psOrderNo, False)
            goFC.Execute(bmADODB.vSQL, 0)
        Else

            ' Returns False when the entry form is cancelled, in which case nothing has been
            ' written.
            If fmToPO.ShowSave(psShipDate, "", lblVipNo.Text, True) = False Then Exit Function


            vData_PCP = FormatFS(psShipDate, "yyyyMMdd")
            'v2.0.0
            If goFC.GetNextXXNo("HP", vData_PCP, lnAreaNo, lsAreaNo) = False Then
                s = _T("取號錯誤", "")
                frmMsg.ShowMsg(s, "", False)
                Exit Function
            End If
            Dim lsOrderNo As String
            'v2.0.0
            lsOrderNo = "HP" & Mid(vData_PCP, 3, 6) & "-" & FormatFS(lnAreaNo, "000")
            With fmToPO
                objPO_H.OrderNo = lsOrderNo
                objPO_H.OrderType = "HP"
                objPO_H.AreaCode = lnAreaNo
                objPO_H.ShipCustName = _T("預點", "") & objPO_H.AreaCode & _T("號", "")
                objPO_H.INVCustName = objPO_H.ShipCustName
                objPO_H.OrderDate = bmBK3.gOPDate  '**
                objPO_H.ShipDate = .txtShipDate.Text
                objPO_H.ShipTime = .txtShipTime.Text
                objPO_H.ShipTerm = .txtShipTerm.Text
                objPO_H.VIPNo = .txtVIPNo.Text
                objPO_H.CustName = .txtCustName.Text
                objPO_H.TEL1 = .txtTEL1.Text
                objPO_H.TEL2 = .txtTEL2.Text
                objPO_H.ShipTEL1 = .txtTEL1.Text
                objPO_H.ShipTEL2 = .txtTEL2.Text
                objPO_H.PayedAmt = ValFS(.txtPayedAmt.Text)
                objPO_H.Amt = ValFS(lblOrderAmt.Tag) '*
                objPO_H.SourceID = gStoreID '*
                objPO_H.ShipAddr = .txtShipAddr.Text
                objPO_H.UserID = gUserID '**
                objPO_H.Remark = .txtRemark.Text
                objPO_H.StoreID = bmBK3.gStoreID

            End With

            If objPO_H.AddNew(goFC) = False Then Exit Function
        End If

        ' For a new order the transaction covers only the line inserts. For an existing order it
        ' also covers the header update and the line delete.
        If bxBegitTrans = False Then goFC.BeginTrans()
        bxBegitTrans = True

        ' One PO_I object is reused for every row, so each field must be reassigned on every pass
        ' or the previous row's value is inserted. Grid columns: 0 list no, 1 name, 2 price cap, 3
        ' qty, 4 amount, 5 price, 6 price type, 7 item type, 8 type no, 9 KP type.
        objPO_I = New PO_I
        With objPO_I
            'v2.0.4
            For i = 1 To fgTmp.Rows - 1
                lnAreaNo = Val(ValFS(fgTmp.Item(i, FGTMP_RNo))) 'v2.0.2 '取流水號
                .OrderNo = objPO_H.OrderNo
                .OrderType = objPO_H.OrderType
                .OrderDate = objPO_H.OrderDate
                .AreaCode = objPO_H.AreaCode
                .ShipDate = objPO_H.ShipDate
                .ShipTime = objPO_H.ShipTime
                .ListNo = Val(ValFS(fgTmp.Item(i, 0))) 'v2.0.0
                .SourceID = gPOSID
                .ListNo = fgTmp.Item(i, 0)
                .TypeNo = fgTmp.Item(i, 8)
                .ItemName = fgTmp.Item(i, 1)
                .Price = ValFS(fgTmp.Item(i, 5))
                .PriceType = fgTmp.Item(i, 6)
                .PriceCap = fgTmp.Item(i, 2)
                .Qty = Val(ValFS(fgTmp.Item(i, 3)))
                .Amt = ValFS(fgTmp.Item(i, 4))

                .KPType = fgTmp.Item(i, 9)
                .ItemType = fgTmp.Item(i, 7)
                .ItemCode = fgTmp.Item(i, Fgtmp_ItemCode)
                .Remark = fgTmp.Item(i, FGTMP_ItemNote) 'v2.0.2

                .POSID = gPOSID
                .UserID = gUserID '**
                .StoreID = bmBK3.gStoreID

                ' A failed insert jumps to Chk_Exit, which rolls back all lines written so far and
                ' returns False.
                If .AddNew(goFC) = False Then GoTo Chk_Exit
                'v2.1.0
            Next
        End With

        goFC.CommitTrans()
        ' Cleared so a later error cannot try to roll back work that is already committed.
        bxBegitTrans = False

        '記錄訂金
        If objPO_H.PayedAmt > 0 Then
            ' Only the latest deposit is kept: each save overwrites the AP601/LASTPO order number,
            ' date key and paid amount.
            SaveSetting("AP601", "LASTPO", "ORDERNO", objPO_H.OrderNo)
            SaveSetting("AP601", "LASTPO", "ORDERDATE", bmBK3.gvNoByDate)
            SaveSetting("AP601", "LASTPO", "PAID", objPO_H.PayedAmt)
        End If

        ' The bill printer chosen in settings is passed to the pre-order slip print.
        lsSyntax = GetSetting("AP7", "KP", "BillPrinter")
        frmTM88.Print_PH(lsSyntax, objPO_H.OrderNo)

        ' The grid is cleared only after a successful commit, so a failed save leaves the entry
        ' intact for retry.
        Call ClearWorkData()
        fgTmp.Focus()
        HoldToPO = True


        Exit Function

' Errors are ignored here so a failing rollback cannot re-enter the error handler.
Chk_Exit:
        On Error Resume Next

        If bxBegitTrans = True Then
            goFC.RollbackTrans()
        End If

        Exit Function

ErrHand:
        Call ErrorProc(gPOSID & "_HoldToPO") : GoTo Chk_Exit
        Resume Next
    End Function


    ''' <summary>
    ''' Asks for a date, then for order details through fmToPO, and saves a type P order. The number
    ''' is built from bmBK3.gvNoByDate rather than the picked date, with an optional POHead prefix.
    ''' </summary>
    Private Sub CallToPO()
        On Error GoTo ErrHand
        Dim i As Integer
        Dim s As String
        Dim bxBegitTrans As Boolean
        Dim objPO_H As PO_H
        Dim objPO_I As PO_I
        Dim lnAreaNo As Long
        Dim lsAreaNo As String
        Dim lsPOHead As String

        If fgTmp.Rows <= 1 Then
            s = _T("請先點單...", "")
            frmMsg.ShowMsg(s, "", False)
            Exit Sub
        End If

        If frmDate.PickDate("", "") = False Then Exit Sub

        s = frmDate.DatePicked
        If fmToPO.ShowSave(s, msTblName, lblVipNo.Text, False) = False Then Exit Sub

        ' A missing POHead parameter means the order number gets no prefix.
        If goFC.GetParamValue("POHead", lsPOHead) = False Then lsPOHead = ""

        If goFC.GetNextXXNo("BO", bmBK3.gvNoByDate, lnAreaNo, lsAreaNo) = False Then
            s = _T("取號錯誤", "")
            frmMsg.ShowMsg(s, "", False)
            Exit Sub
        End If

        Dim lsOrderNo As String
        ' Characters 3 to 8 of gvNoByDate plus the zero-padded sequence, so sequence 12 gives
        ' "...-012"; with POHead "AB" it becomes "AB-" followed by that.
        lsOrderNo = Mid(bmBK3.gvNoByDate, 3, 6) & "-" & FormatFS(lnAreaNo, "000")
        If lsPOHead <> "" Then
            lsOrderNo = lsPOHead & "-" & lsOrderNo
        End If

        objPO_H = New PO_H
        With fmToPO
            objPO_H.OrderNo = lsOrderNo
            objPO_H.OrderType = "P"
            objPO_H.OrderDate = bmBK3.gOPDate  '**
            objPO_H.ShipDate = .txtShipDate.Text
            objPO_H.ShipTime = .txtShipTime.Text
            objPO_H.ShipTerm = .txtShipTerm.Text
            objPO_H.VIPNo = .txtVIPNo.Text
            objPO_H.CustName = .txtCustName.Text
            objPO_H.TEL1 = .txtTEL1.Text
            objPO_H.TEL2 = .txtTEL2.Text
            objPO_H.PayedAmt = ValFS(.txtPayedAmt.Text)
            objPO_H.Amt = ValFS(lblOrderAmt.Tag) '*
            objPO_H.SourceID = gStoreID '*
            objPO_H.ShipAddr = .txtShipAddr.Text
            objPO_H.UserID = gUserID '**
            objPO_H.Remark = .txtRemark.Text
            objPO_H.StoreID = bmBK3.gStoreID
        End With

        ' Unlike a new order in HoldToPO, here the header insert is inside the transaction, so a
        ' failed line insert also removes the header.
        goFC.BeginTrans()
        bxBegitTrans = True

        If objPO_H.AddNew(goFC) = False Then GoTo Chk_exit

        objPO_I = New PO_I
        With objPO_I
            For i = 1 To fgTmp.Rows - 1
                ' Rows with a nonzero FGTMP_RNo value are skipped, so only items without that
                ' value become order lines. AreaCode is left empty for P orders.
                lnAreaNo = Val(ValFS(fgTmp.Item(i, FGTMP_RNo))) 'v2.0.2 '是已經送過的菜----------->改取流水號
                If lnAreaNo = 0 Then
                    .ListNo = Val(ValFS(fgTmp.Item(i, 0))) 'v2.0.0
                    .SourceID = gPOSID
                    .OrderType = objPO_H.OrderType
                    .OrderNo = objPO_H.OrderNo
                    .OrderDate = objPO_H.OrderDate
                    .AreaCode = ""
                    .ShipDate = objPO_H.ShipDate
                    .ShipTime = objPO_H.ShipTime
                    .ListNo = fgTmp.Item(i, 0)
                    .TypeNo = fgTmp.Item(i, 8)
                    .ItemName = fgTmp.Item(i, 1)
                    .Price = ValFS(fgTmp.Item(i, 5))
                    .PriceType = fgTmp.Item(i, 6)
                    .PriceCap = fgTmp.Item(i, 2)
                    .Qty = Val(ValFS(fgTmp.Item(i, 3)))
                    .Amt = ValFS(fgTmp.Item(i, 4))
                    .KPType = fgTmp.Item(i, 9)
                    .ItemType = fgTmp.Item(i, 7)
                    .ItemCode = fgTmp.Item(i, Fgtmp_ItemCode)
                    .Remark = fgTmp.Item(i, FGTMP_ItemNote) 'v2.0.2
                    .POSID = gPOSID
                    .UserID = gUserID '**
                    .StoreID = bmBK3.gStoreID

                    If .AddNew(goFC) = False Then GoTo Chk_exit
                End If
            Next
        End With

        goFC.CommitTrans()
        bxBegitTrans = False

        '記錄訂金
        If objPO_H.PayedAmt > 0 Then
            SaveSetting("AP601", "LASTPO", "ORDERNO", objPO_H.OrderNo)
            SaveSetting("AP601", "LASTPO", "ORDERDATE", bmBK3.gvNoByDate)
            SaveSetting("AP601", "LASTPO", "PAID", objPO_H.PayedAmt)
        End If

        ' The print result does not affect the save, since the order is already committed.
        If frmTM88.Print_PO(objPO_H.OrderNo, _T("預訂單", ""), "") = False Then

        End If

        ' The export folder comes from settings, defaults to the DAT folder beside the
        ' application, and falls back to gvBakPath; if none exists no order file is generated.
        Dim lsSendDir As String
        lsSendDir = GetSetting("AP7", "AP601", "txtSendDir")
        If lsSendDir = "" Then lsSendDir = App.Path & "\..\DAT"
        If DirExists(lsSendDir) = False Then lsSendDir = gvBakPath
        If DirExists(lsSendDir) = True Then
            GenPOFile(lsSendDir, objPO_H.OrderNo)
        End If

        Call ClearWorkData()
        ' With table service on, the form closes back to the caller instead of staying open for
        ' more entry.
        If gsTableService = "Y" Then
            Me.Hide()
        Else
            fgTmp.Focus()
        End If

        Exit Sub

Chk_exit:
        On Error Resume Next

        If bxBegitTrans Then
            goFC.RollbackTrans()
        End If

        Exit Sub

ErrHand:
        Call ErrorProc(gPOSID & "_CallToPO") : GoTo Chk_exit
        Resume Next
    End Sub

    ''' <summary>
    ''' The page number lives in cmdNextPage.Tag; an empty Tag reads as 0, so the first click shows
    ''' page 1. The Previous button is shown after every forward step.
    ''' </summary>
    Private Sub cmdNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNextPage.Click
        On Error GoTo ErrHand

        Dim lsMenuNo As String
        Dim lnPage As Integer

        lsMenuNo = cmdPrevPage.Tag
        lnPage = Val(CStr(cmdNextPage.Tag))
        lnPage = lnPage + 1
        Call DispMenuItem(lsMenuNo, "", lnPage)
        cmdNextPage.Tag = lnPage
        cmdPrevPage.Visible = True

        Exit Sub

Chk_exit:
        On Error Resume Next

        Exit Sub

ErrHand:
        Call ErrorProc(gPOSID & "_cmdNextPage_Click") : GoTo Chk_exit
        Resume Next
    End Sub

    ''' <summary>
    ''' Example: Tag 3 shows page 2 with Previous still visible; Tag 2 shows page 1 and hides
    ''' Previous. Next is always re-shown.
    ''' </summary>
    Private Sub cmdPrevPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevPage.Click
        On Error GoTo ErrHand

        Dim lsMenuNo As String
        Dim lnPage As Integer

        lsMenuNo = cmdPrevPage.Tag
        lnPage = Val(CStr(cmdNextPage.Tag))
        lnPage = lnPage - 1
        Call DispMenuItem(lsMenuNo, "", lnPage)
        cmdNextPage.Tag = lnPage
        cmdNextPage.Visible = True
        If lnPage = 1 Then
            cmdPrevPage.Visible = False
        Else
            cmdPrevPage.Visible = True
        End If

        Exit Sub

Chk_exit:
        On Error Resume Next

        Exit Sub

ErrHand:
        Call ErrorProc(gPOSID & "_cmdPrevPage_Click") : GoTo Chk_exit
        Resume Next
    End Sub


    ''' <summary>
    ''' The clicked button's Text decides the action: the next-page button pages the notes, "Q=n"
    ''' sets the quantity, and any other text toggles that note on the selected row. A nonzero Tag
    ''' is a per-unit surcharge.
    ''' </summary>
    Private Sub cmdMenuNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenuNote.Click
        On Error GoTo lnPrevChk_Error

        Dim cmdK As Button

        Dim lnRow As Integer
        Dim s As String
        Dim val1
        Dim vNext
        Dim val2, val3
        Dim s1, s2, s3, s4, s5, s6

        cmdK = TryCast(sender, Button)

        Dim ls用餐時間 As String

        If cmdK.Text = _T("下一頁", "") Then
            ls用餐時間 = cmdPrevPage.Tag
            Call DispMenuNote(ls用餐時間, cmdK.Tag)

            GoTo Chk_Exit
        End If

        lnRow = fgTmp.Row
        ' Nothing happens without a selected data row.
        If lnRow < 1 Then GoTo Chk_Exit

        ' Rows refused by CheckSendItem are left unchanged.
        If CheckSendItem(lnRow) = False Then GoTo Chk_Exit

        s2 = fgTmp.Item(fgTmp.Row, 7)
        s3 = Val(fgTmp.Item(fgTmp.Row, 8))

        s4 = fgTmp.Item(fgTmp.Row, FGTMP_ItemNote)

        val2 = Val(fgTmp.Item(fgTmp.Row, 5))
        val3 = fgTmp.Item(fgTmp.Row, 1)
        ' s5 is quantity, s1 line amount and s6 unit price, all read before any change so the
        ' arithmetic below uses the old values.
        s5 = Val(fgTmp.Item(fgTmp.Row, 3))
        s1 = Val(fgTmp.Item(fgTmp.Row, 4))

        s6 = Val(fgTmp.Item(fgTmp.Row, 5))
        val1 = cmdK.Text
        vNext = ValFS(cmdK.Tag)


        ' Example: "Q=3" at unit price 50 sets quantity 3 and amount 150. A zero or non-numeric
        ' value falls through and is treated as a note text.
        If LeftFS(CStr(val1), 2) = "Q=" Then
            val1 = Mid(CStr(val1), 3)
            If Val(val1) > 0 Then
                fgTmp.Item(fgTmp.Row, 3) = Val(val1)
                fgTmp.Item(fgTmp.Row, 4) = (Val(val1) * s6)
                Call CalcTotal()
                GoTo Chk_Exit
            End If
        End If

        ' Text already in the note is removed, with its leading dot first, and the surcharge is
        ' reversed: quantity 2, price 100, amount 200 and surcharge 10 become price 90 and amount
        ' 180.
        If InStr(1, CStr(s4), val1) > 0 Then
            s4 = Replace(CStr(s4), "." & val1, "")
            s4 = Replace(CStr(s4), val1, "")

            If vNext <> 0 Then
                s1 = s1 - (s5 * vNext)
                fgTmp.Item(fgTmp.Row, 5) = s6 - vNext
                fgTmp.Item(fgTmp.Row, 4) = s1
                s = _T("口味備註", "") & ":" & s4
                Call CalcTotal()
            End If
        Else
            ' Adding the note applies the surcharge the same way: the same row becomes price 110
            ' and amount 220.
            If vNext <> 0 Then
                s1 = s1 + (s5 * vNext)
                fgTmp.Item(fgTmp.Row, 5) = s6 + vNext
                fgTmp.Item(fgTmp.Row, 4) = s1
                s = _T("口味備註", "") & ":" & s4 & " " & _T("加價", "") & ":" & s5 * vNext
                Call CalcTotal()
            End If

            ' A "-" is put in front of the note, other texts are joined with dots, and the result
            ' is cut to 30 characters.
            If val1 = "-" Then
                s4 = val1 & s4
            ElseIf s4 = "" Then
                s4 = val1
            Else
                s4 = s4 & "." & val1
            End If
            s4 = Mid(CStr(s4), 1, 30)
        End If

        fgTmp.Item(fgTmp.Row, FGTMP_ItemNote) = s4

        If gvCDType = "SCREEN" Then
        End If

        If s4 <> "" Then
            s = _T("口味備註", "") & ":" & s4
            DisplblMsg(lblMsg, s, 0)
        End If

' Every path ends here so focus returns to the grid.
Chk_Exit:
        On Error Resume Next
        fgTmp.Focus()


        Exit Sub

lnPrevChk_Error:
        Call ErrorProc(gPOSID & "_cmdMenuNote_Click")
        GoTo Chk_Exit
        Resume Next
    End Sub
End Class
