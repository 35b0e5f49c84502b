' Replaces an unsent, non-returned order line in the fgTmp order grid with a menu item that is
' looked up in MENUITEM joined to MENUTYPE by type number and item name. The selected row's
' columns supply the old quantity, unit price, item type, type number, kitchen type and price
' allowance. The old item type decides whether the swap is allowed and how the new price is set.
' The new line is built as an OrderItem and handed to AddFgTmp, either replacing the old row or
' sitting beside a reduced one. The price buttons are then refreshed and CalcTotal is called.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    '---- fgTmp col index

    Private Sub AddOrderChange(ByVal piTypeNo As Integer, ByVal psItemName As String)
        '2009-4-24 改成只讀自己自定譜的資料 (不能用 ItemExtr)
        ' 只換同類或規定的類
        Dim oRS As FitsRS
        Dim sTmp As String, sRmk2 As String
        Dim bFirst As Boolean
        Dim fncQty As Decimal, fncSumQty As Object, fncPrice As Decimal, fncPrice2 As Decimal, fncPrice3 As Decimal
        Dim fncNewPrice As Decimal, fncOldPrice As Decimal, fncOffPrice As Decimal
        Dim js As Integer, ji As Integer
        Dim sPriceCap As String, sPCode As String, sPrice2Cap As String, sPrice3Cap As String
        Dim sItemType As String, sKPtype As String, sPriceCap2 As String, sItemPriceType As String
        Dim aItem As OrderItem
        Dim iOldRow As Integer
        Dim intTypeNo As Object
        Dim vNoChangeItemType As Object
        ' Any runtime error jumps to Err_Renamed, which reports it through bmBase.ErrorProc tagged
        ' with the POS id and then leaves quietly.
        On Error GoTo Err_Renamed
        With fgTmp
            ' A row index below 1, or a grid with no rows past the first, means there is no order
            ' line to replace, so the user is told to pick one on the left.
            If .Row < 1 Then
                sTmp = bmBase._T("要先在左邊[點單區]選取被換的菜式", "")
                frmMsg.ShowMsg(sTmp, "", False)
                Exit Sub
            End If
            If fgTmp.Rows <= 1 Then
                sTmp = bmBase._T("要先在左邊[點單區]選取被換的菜式", "")
                frmMsg.ShowMsg(sTmp, "", False)
                Exit Sub
            End If

            ' A positive value in the FGTMP_RNo column marks a line already sent, and sent lines
            ' cannot be swapped.
            js = CInt(bmBase.ValFS(CStr(fgTmp.Item(.Row, FGTMP_RNo))))
            If js > 0 Then
                sTmp = bmBase._T("已送單品項無法換菜", "")
                frmMsg.ShowMsg(sTmp, "", False)
                Exit Sub
            End If
        End With

        aItem = New OrderItem

        '// Get Menu Item Price
        vSQL = "SELECT t.TypeName, t.Price1Cap,t.Price2Cap,t.Price3Cap"
        vSQL = vSQL & " , t.Discount, i.*"
        vSQL = vSQL & " FROM MENUITEM i LEFT JOIN MENUTYPE t "
        vSQL = vSQL & "   ON i.TypeNo = t.TypeNo"
        ' The lookup needs both the type number and the exact item name, with the name quoted by
        ' QuotStr. A name missing from that type gives an empty recordset.
        vSQL = vSQL & " WHERE i.TypeNo = " & bmBase.ValFS(CStr(piTypeNo))
        vSQL = vSQL & "   AND i.ItemName = " & bmBase.QuotStr(psItemName, False)
        With FitsDB.goFC
            oRS = .Execute(vSQL, 0)
        End With

        ' Item not Existed
        If oRS.EOF Then
            sTmp = bmBase._T("查詢錯誤:", "") & psItemName
            frmMsg.ShowMsg(sTmp, "", False)
            Exit Sub
        End If

        ' Now Change the Column
        bFirst = True
        ' The original row index is kept because later steps remove or insert rows and must put
        ' the new line back at this position.
        iOldRow = fgTmp.Row
        fncPrice = bmBase.ValFS("" & oRS("Price1"))
        fncPrice2 = bmBase.ValFS("" & oRS("Price2"))
        fncPrice3 = bmBase.ValFS("" & oRS("Price3"))
        sPriceCap = "" & oRS("Price1Cap")
        ' The second and third price captions are set to empty here and never reassigned, which
        ' decides the button visibility at the end.
        sPrice2Cap = ""
        sPrice3Cap = ""
        sItemType = "" & oRS("ItemType")
        sKPtype = "" & oRS("KPtype")
        sPCode = "" & oRS("OpenCode")
        Dim vItemCode As Object
        vItemCode = "" & oRS("ItemCode")

        aItem.ItemName = oRS("ItemName")
        aItem.Remark = oRS("Remark")
        aItem.ItemCode = oRS("ItemCode")
        aItem.CtrlFlag = oRS("CtrlFlag")
        aItem.KPType = oRS("KPtype")
        aItem.ItemType = oRS("ItemType")
        aItem.Price1 = oRS("Price1")
        aItem.Price2 = oRS("Price2")
        aItem.Price3 = oRS("Price3")
        aItem.Price1Cap = sPriceCap
        aItem.Price2Cap = sPrice2Cap
        aItem.Price3Cap = sPrice3Cap

        Dim oV2, oV3, oKT As Object
        Dim vRemark As Object
        ' From the selected row: column 7 holds the old item type, 8 its type number, 5 its unit
        ' price, 6 its name, 3 its quantity and 9 its kitchen type.
        oV2 = fgTmp.Item(fgTmp.Row, 7)
        oV3 = fgTmp.Item(fgTmp.Row, 8)
        fncOldPrice = bmBase.ValFS(CStr(fgTmp.Item(fgTmp.Row, 5)))
        Dim vOldItemName As Object
        vOldItemName = fgTmp.Item(fgTmp.Row, 6)
        fncSumQty = bmBase.ValFS(CStr(fgTmp.Item(fgTmp.Row, 3)))
        oKT = fgTmp.Item(fgTmp.Row, 9)

        sRmk2 = CStr(fgTmp.Item(fgTmp.Row, FGTMP_MenuRemark))   'Remark 2007-01-14

        ' A quantity below 1 marks a returned line, which cannot be swapped.
        If CDec(fncSumQty) < 1 Then
            sTmp = bmBase._T("不能更換退單項目", "")
            frmMsg.ShowMsg(sTmp, "", False)
            Exit Sub
        End If
        vRemark = "" & oRS("Remark")
        fncNewPrice = fncPrice
        ' The new line's PriceType carries the replaced item's name, so the grid still shows what
        ' was swapped out.
        sItemPriceType = vOldItemName
        sPriceCap2 = bmBK3.getPriceCap(piTypeNo, "1")
        sKPtype = UCase(sKPtype)

        ' A kitchen type starting with "-" means the item is suspended. Only a message is shown
        ' and the grid is left unchanged.
        If Mid(sKPtype, 1, 1) = "-" Then
            sTmp = bmBase._T("本菜式已暫停出菜...", "")
            frmMsg.ShowMsg(sTmp, "", False)
        Else
            Dim vOldQty As Object

            vOldQty = fncSumQty

            ' With more than one unit, the user picks how many to swap. A single unit is always
            ' swapped whole.
            If CDec(fncSumQty) > 1 Then
                ' ********** Ask Number
                sTmp = bmBase._T("請輸入要換數量..", "")
                If frmNumKey.ShowInput(vOldQty, sTmp, "") = False Then Exit Sub
                ' Blank input means swap the whole quantity.
                If vOldQty = "" Then vOldQty = fncSumQty
                vOldQty = bmBase.ValFS(CStr(vOldQty))
                If CDec(vOldQty) > CDec(fncSumQty) Then
                    sTmp = bmBase._T("換菜數量不能超過原點數量!", "")
                    frmMsg.ShowMsg(sTmp, FGTMP_ItemNote, False)
                    Exit Sub
                ElseIf CDec(vOldQty) <= 0 Then
                    sTmp = bmBase._T("換菜數量不能<=0", "")
                    frmMsg.ShowMsg(sTmp, FGTMP_ItemNote, False)
                    Exit Sub
                ElseIf CDec(vOldQty) < CDec(fncSumQty) Then
                    'Old WIth 0
                    fgTmp.Item(fgTmp.Row, 3) = CDec(fncSumQty) - CDec(vOldQty)
                    fgTmp.Item(fgTmp.Row, 4) = fncOldPrice * (CDec(fncSumQty) - CDec(vOldQty))
                    ' In a partial swap, e.g. 3 ordered and 1 swapped, the old row drops to qty 2
                    ' with amount 2 × old price. bFirst becomes False so that row is kept and the
                    ' new line is added next to it.
                    bFirst = False
                End If
            End If

            '************************ New *************************
            '// New Price and Price Type
            With fgTmp
                '2012-07-06
                intTypeNo = piTypeNo

                ' Only set-meal types S2, SX and S3 can be swapped. The new line is captioned
                ' "[換]" and takes the old type number. If the chosen item is not itself a set
                ' type, it inherits the old type and is priced 0.
                Select Case oV2
                    Case "S2", "SX"
                        sPriceCap2 = bmBase._T("[換]", "")
                        intTypeNo = oV3
                        Select Case sItemType
                            Case "S2", "S3", "SX"
                            Case Else
                                sItemType = oV2
                                fncNewPrice = 0
                        End Select
                    Case "S3"
                        sPriceCap2 = bmBase._T("[換]", "")
                        intTypeNo = oV3
                        Select Case sItemType
                            Case "S2", "SX", "S3"
                            Case Else
                                sItemType = oV2
                                fncNewPrice = 0
                        End Select
                    ' A1/T1 lines can be swapped only under the RENRAZO customer setting, and only
                    ' for an item of the same type.
                    Case "A1", "T1"
                        '2012-10-01
                        If gvCustApp = "RENRAZO" Then
                            If sItemType <> oV2 Then
                                sTmp = bmBase._T("類別不同, 無法換菜", "")
                                frmMsg.ShowMsg(sTmp, 5, False)
                                Exit Sub
                            End If
                        Else
                            sTmp = bmBase._T("並非附餐項目, 無法換菜", "")
                            frmMsg.ShowMsg(sTmp, 5, False)
                            Exit Sub
                        End If
                    Case Else
                        sTmp = bmBase._T("並非附餐項目, 無法換菜", "")
                        frmMsg.ShowMsg(sTmp, 5, False)
                        Exit Sub
                End Select

                fncQty = 0
                ' The old row's FGTMP_Price2 value is the allowance deducted from the new item's
                ' price. The C_ITEMPRICEOFF marker counts as no allowance.
                fncOffPrice = bmBase.ValFS(CStr(.Item(.Row, FGTMP_Price2)))

                '檢查有冇超出OffPrice金額
                If CDbl(fncOffPrice) = C_ITEMPRICEOFF Then
                    fncOffPrice = 0
                End If
                ' With an allowance, price 30 and allowance 20 give a new price of 10. Price 15
                ' and allowance 20 give 0. The result replaces any 0 set above.
                If fncOffPrice > 0 Then
                    If fncPrice >= fncOffPrice Then
                        fncNewPrice = fncPrice - fncOffPrice
                        fncQty = fncNewPrice     '2007-3-21
                    ElseIf fncPrice - fncOffPrice <= 0 Then
                        fncNewPrice = 0
                    Else
                        fncNewPrice = fncNewPrice - fncOffPrice
                    End If
                Else    '收附加費
                    ' Without an allowance, a menu remark like "=25" sets it. Price 40 gives 15. A
                    ' price not above 25 leaves the earlier new price unchanged.
                    If Mid(sRmk2, 1, 1) = "=" Then
                        fncOffPrice = bmBase.ValFS(Mid(sRmk2, 2))
                        If fncPrice > fncOffPrice Then
                            fncNewPrice = fncPrice - fncOffPrice
                            fncQty = fncNewPrice
                        End If
                    End If
                End If

                ' The old line's kitchen type is kept when it is AK or KA, or always under the GPL
                ' customer setting.
                If oKT = "AK" Or oKT = "KA" Then
                    sKPtype = oKT
                ElseIf gvCustApp = "GPL" Then
                    sKPtype = oKT
                End If

                Dim sNCITM As String = "NoChangeItemType"
                ' When the NoChangeItemType parameter is "Y", the line uses intTypeNo. That is the
                ' old type number for set types but the passed type for A1/T1. Otherwise the old
                ' row's type number is always used.
                If GetParamValue(sNCITM, vNoChangeItemType, Nothing) Then
                    vNoChangeItemType = UCase(vNoChangeItemType)
                Else
                    vNoChangeItemType = ""
                End If
                If vNoChangeItemType = "Y" Then
                    aItem.TypeNo = intTypeNo
                Else
                    aItem.TypeNo = oV3
                End If
                aItem.PriceCap = sPriceCap2
                aItem.Qty = CDec(vOldQty)
                aItem.Price = fncNewPrice
                aItem.Price2 = fncOffPrice
                aItem.Amt = CDec(vOldQty) * fncNewPrice
                aItem.PriceType = sItemPriceType
                aItem.ItemType = sItemType
                aItem.KPType = sKPtype
                ' In a full swap the old row is removed first. If the grid selection is still at
                ' that index, the new line is placed there; otherwise it is appended and the last
                ' row is selected.
                If bFirst Then
                    fgTmp.RemoveItem(iOldRow)
                    If fgTmp.Row = iOldRow Then
                        '2010-07-09
                        AddFgTmp(aItem, iOldRow)
                        fgTmp.Row = iOldRow
                    Else
                        '_Note: Traffic Num
                        AddFgTmp(aItem, 0)
                        fgTmp.Row = fgTmp.Rows - 1
                    End If
                Else
                    AddFgTmp(aItem, iOldRow)
                    ' After inserting at the old position, column 0 of each following row is reset
                    ' to its row index so the line numbers stay in sequence.
                    For ji = iOldRow + 1 To fgTmp.Rows - 1
                        fgTmp.Item(ji, 0) = ji
                    Next
                    fgTmp.Row = iOldRow
                End If

                ' Past row 6 the grid scrolls so the new line is at the top.
                If fgTmp.Row > 6 Then fgTmp.TopRow = fgTmp.Row

                '2012-02-02
                Select Case sItemType
                    ' Set-type lines are right-aligned in column 1. A1/T1 lines are also drawn in
                    ' red.
                    Case "S2", "S3", "SX"
                        fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, 1) = AlignmentSettings.flexAlignRightCenter
                    Case "A1", "T1"
                        fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, 1) = AlignmentSettings.flexAlignRightCenter
                        fgTmp.Cell(CellPropertySettings.flexcpForeColor, fgTmp.Row, 1) = Color.Red
                End Select

                cmdPrice3.Tag = fncPrice3
                If sPriceCap = "" Then
                    sPriceCap = bmBase._T("價格", "")
                End If
                cmdPrice1.Text = sPriceCap & vbCrLf & CStr(fncPrice)
                cmdPrice1.Tag = fncPrice

                ' Since both extra captions are empty, cmdPrice2 and cmdPrice3 end up hidden with
                ' Tag 0. Only cmdPrice1 shows the caption (default "價格") and the base price.
                If sPrice2Cap = "" Or CDbl(fncPrice2) = C_ITEMPRICEOFF Then
                    cmdPrice2.Visible = False
                    cmdPrice2.Tag = 0
                Else
                    cmdPrice2.Visible = True
                    cmdPrice2.Text = sPrice2Cap & vbCrLf & CStr(fncPrice2)
                    cmdPrice2.Tag = fncPrice2
                End If

                If sPrice3Cap = "" Or CDbl(fncPrice3) = C_ITEMPRICEOFF Then
                    cmdPrice3.Visible = False
                    cmdPrice3.Tag = 0
                Else
                    cmdPrice3.Visible = True
                    cmdPrice3.Text = sPrice3Cap & vbCrLf & CStr(fncPrice3)
                    cmdPrice3.Tag = fncPrice3
                End If
                ' Totals are recomputed last so they include the changed and added rows.
                CalcTotal()

            End With
        End If
Exit_Renamed:
        On Error Resume Next
        Exit Sub
Err_Renamed:
        ' The error is logged under the POS id plus "_AddOrderChange", then control returns
        ' through Exit_Renamed.
        bmBase.ErrorProc(bmBK3.gPOSID & "_AddOrderChange")
        GoTo Exit_Renamed
        Resume Next
    End Sub

End Class
