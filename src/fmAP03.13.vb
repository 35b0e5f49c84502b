' Fills a point-of-sale order form's button panels from the database and re-prices the selected
' order line. SetPriceType reads the current fgTmp grid row, works out a new unit price for price
' level 1, 2 or 3 or a keyed-in price, writes the price and line amount back, and calls CalcTotal.
' DispMENUTYPE, DispMenuItem (or DispItemByNo), DispMenuNote and DispANNote page records into the
' mTypeButtonList, mItemButtonList and mNoteButtonList buttons. When there are more records than
' buttons, the last button becomes a next-page key whose Tag feeds the next call. Every method
' catches errors through ErrorProc, tagged with gPOSID and its own name.
Imports C1.Win.C1FlexGrid
Imports ADODB

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches the selected grid row to price level psPriceType ("1", "2" or "3"), or asks for a
    ''' price when the row has none. The grid columns it uses are 2 (caption or order type), 3
    ''' (quantity), 4 (line amount), 5 (unit price), 6 (current price type) and 16 (level-1 price).
    ''' A row index below 1 changes nothing.
    ''' </summary>
    Private Sub SetPriceType(ByVal psPriceType As String)
        'value   'menu price
        'price2  'price 2
        'price3  'price 3
        'price
        Dim vsPrice As String
        Dim vdItemQty As Decimal
        Dim vdItemPrice As Decimal
        Dim vdChangePrice As Decimal
        Dim vdChangRowdta As Decimal
        Dim vsPriceType As String
        Dim vsOrderType As String
        Dim vdAddedPrice As Decimal

        On Error GoTo errProc

        With fgTmp
            Dim vRow As Integer

            vRow = .Row
            If vRow < 1 Then GoTo ExitProc
            vdItemQty = .Item(vRow, 3)
            vdItemPrice = ValFS(.Item(vRow, 5))
            vsPriceType = .Item(vRow, 6)
            vsOrderType = .Item(vRow, 2)
            vdAddedPrice = 0

            ' Rows with price type "N", or whose order type is the 時價 caption, take a price typed
            ' on frmNumKey. Cancelling the input leaves the row unchanged.
            If vsPriceType = "N" Or vsOrderType = _T("時價", "") Then
                If frmNumKey.ShowInput(vsPrice, _T("請輸入價格", "") & "..", "") = False Then
                    GoTo ExitProc
                End If

                ' Keeps the row's sign, so a line with a negative price stays negative whatever is
                ' keyed in.
                If vdItemPrice < 0 Then
                    vdItemPrice = ValFS(vsPrice) * -1
                Else
                    vdItemPrice = ValFS(vsPrice)
                End If
            Else
                ' vdAddedPrice is how far the current price sits above the base price of the row's
                ' present level. For example, level 1 with base 50 and price 65 gives 15. Any
                ' other type leaves it at 0.
                Select Case vsPriceType
                    Case "1"
                        vdChangRowdta = ValFS(.Item(vRow, 16))
                        vdAddedPrice = vdItemPrice - vdChangRowdta
                    Case "2"
                        vdChangRowdta = ValFS(.Item(vRow, FGTMP_Price2))
                        vdAddedPrice = vdItemPrice - vdChangRowdta
                    Case "3"
                        vdChangRowdta = ValFS(.Item(vRow, FGTMP_Price3))
                        vdAddedPrice = vdItemPrice - vdChangRowdta
                End Select
                ' On "[換]" rows the new price is the gap between the level buttons' Tag prices
                ' plus the row's RowData value, clamped at 0. For example, cmdPrice2.Tag 80,
                ' cmdPrice1.Tag 60 and RowData 10 give 30.
                If vsOrderType = _T("[換]", "") Then
                    vdChangePrice = ValFS(.RowData(vRow))
                    Select Case psPriceType
                        Case "2"
                            vdItemPrice = ValFS(cmdPrice2.Tag) - ValFS(cmdPrice1.Tag) + vdChangePrice
                            If vdItemPrice < 0 Then vdItemPrice = 0
                        Case "3"
                            vdItemPrice = ValFS(cmdPrice3.Tag) - ValFS(cmdPrice1.Tag) + vdChangePrice
                            If vdItemPrice < 0 Then vdItemPrice = 0
                        Case Else
                            If frmNumKey.ShowInput(vsPrice, "", "") = False Then
                                vdItemPrice = 0
                            End If
                            vdItemPrice = ValFS(vsPrice)
                    End Select
                Else
                    ' Other rows take the base price of the new level plus the carried extra.
                    ' Continuing the example, Price2 of 70 plus 15 gives 85. The caption and type
                    ' columns are also updated. An unknown psPriceType leaves the price as read.
                    Select Case psPriceType
                        Case "1"
                            vdItemPrice = .Item(vRow, 16) + vdAddedPrice
                            .Item(vRow, 2) = .Item(vRow, FGTMP_Price1Cap)
                            .Item(vRow, 6) = psPriceType
                        Case "2"
                            vdItemPrice = .Item(vRow, CInt(FGTMP_Price2)) + vdAddedPrice
                            .Item(vRow, 2) = .Item(vRow, FGTMP_Price2Cap)
                            .Item(vRow, 6) = psPriceType
                        Case "3"
                            vdItemPrice = .Item(vRow, CInt(FGTMP_Price3)) + vdAddedPrice
                            .Item(vRow, 2) = .Item(vRow, FGTMP_Price3Cap)
                            .Item(vRow, 6) = psPriceType
                    End Select
                End If
            End If

            ' Rewrites the unit price and the quantity × price amount, then recomputes the totals.
            ' For example, quantity 2 at 85 gives 170.
            .Item(vRow, 5) = vdItemPrice
            .Item(vRow, 4) = vdItemQty * vdItemPrice
            CalcTotal()
        End With

ExitProc:
        ' ExitProc is reached both normally and from errProc, so focus always returns to the grid.
        On Error Resume Next

        fgTmp.Focus()

        Exit Sub

errProc:
        Call ErrorProc(gPOSID & "_SetPriceType")
        GoTo ExitProc
        Resume Next
    End Sub

    'Menu Type main
    Private Sub DispMENUTYPE(ByVal psTypeNo As String)
        Dim vRow As Integer
        Dim vRS As FitsRS
        Dim vTypeCount As Integer
        Dim vRemark As String
        Dim vButton As Button
        Dim vBackColor As String
        Dim vButtonCount As Integer
        Dim vRowNo As Integer
        Dim vTmp As String
        Dim viRow As Integer

        On Error GoTo errProc

        ' vButtonCount is the page size. When more types exist than buttons, the last button is
        ' taken for the next-page key.
        vButtonCount = mTypeButtonList.Count

        vTmp = ""
        ' A MenuID parameter, trimmed and upper-cased, restricts types to those whose Remark is
        ' empty or contains it.
        If Not FitsDB.goFC.GetParamValue("MenuID", vTmp) Then
            vTmp = ""
        Else
            vTmp = UCase(Trim(vTmp))
        End If

        Dim vAreaName As String
        vAreaName = ""
        ' In per-area display mode with an area selected, the area's name becomes a second Remark
        ' filter applied the same way.
        If mvDispMENUByArea = "Y" And msAreaNo <> "" Then
            vSQL = "Select AreaName From tblarea "
            vSQL = vSQL & " Where AreaNo = " & msAreaNo

            Dim rsArea As FitsRS
            rsArea = FitsDB.goFC.Execute(vSQL, 0)
            If rsArea.EOF = False Then
                vAreaName = rsArea("AreaName") & ""
            End If
        End If


        'Add condition for no Type of Menu
        vSQL = "SELECT Count(TypeName) as CountType FROM MENUTYPE"
        vSQL = vSQL & " WHERE TypeNo < 900 "
        vSQL = vSQL & " and TypeName <> " & QuotStr(_T("支付", ""), False)
        vSQL = vSQL & " and TypeName <> " & QuotStr(_T("支付類", ""), False)
        vSQL = vSQL & " and TypeName <> " & QuotStr(_T("付款", ""), False)
        vSQL = vSQL & " and TypeName <> " & QuotStr(_T("付款類", ""), False)
        vSQL = vSQL & " and ( remark <> 'X' or remark is null ) "

        If vTmp <> "" Then
            vSQL = vSQL & " and ( remark = '' or remark like " & QuotStr("%" & vTmp & "%", False) & " ) "
        End If

        If vAreaName <> "" Then
            vSQL = vSQL & " and ( remark = '' or remark like " & QuotStr("%" & vAreaName & "%", False) & " ) "
        End If

        vRS = FitsDB.goFC.Execute(vSQL, 0)

        If vRS.EOF = True Then
            Exit Sub
        End If

        ' With both filters set, a type must match both. An empty Remark passes either filter.
        vTypeCount = vRS("CountType")

        vSQL = "SELECT TypeNo, TypeName, Remark FROM MENUTYPE"
        vSQL = vSQL & " WHERE TypeNo < 900 "
        vSQL = vSQL & " and TypeName <> " & QuotStr(_T("支付", ""), False)
        vSQL = vSQL & " and TypeName <> " & QuotStr(_T("支付類", ""), False)
        vSQL = vSQL & " and TypeName <> " & QuotStr(_T("付款", ""), False)
        vSQL = vSQL & " and TypeName <> " & QuotStr(_T("付款類", ""), False)

        vSQL = vSQL & " and ( remark <> 'X' or remark is null ) "

        If vTmp <> "" Then
            vSQL = vSQL & " and ( remark = '' or remark like " & QuotStr("%" & vTmp & "%", False) & " ) "
        End If

        If vAreaName <> "" Then
            vSQL = vSQL & " and ( remark = '' or remark like " & QuotStr("%" & vAreaName & "%", False) & " ) "
        End If

        If psTypeNo <> "" Then
            vSQL = vSQL & " and TypeNo >= " & psTypeNo
        End If
        vSQL = vSQL & " ORDER By TypeNo"
        vRS = FitsDB.goFC.Execute(vSQL, 0)

        ' Each record fills the next button in order. The loop also stops once vTypeCount buttons
        ' are used.
        vRowNo = -1
        While vRS.EOF = False
            vRowNo = vRowNo + 1
            If vRowNo >= vTypeCount Then
                Exit While
            End If

            vButton = mTypeButtonList(vRowNo)
            vButton.Visible = True
            ' When the last button is reached and the total exceeds the page size, that button's
            ' Tag takes this record's TypeNo. That record then opens the next page.
            If vRowNo = vButtonCount - 1 Then
                If vTypeCount > vButtonCount Then
                    vButton.Tag = vRS("TypeNo")
                    vButton.Text = _T("下一頁", "")

                    Exit While
                End If
            End If
            vButton.Tag = vRS("TypeNo")
            vButton.Text = vRS("TypeName")

            vRemark = vRS("Remark")
            ' A Remark starting with "&H" is a colour. In the form colour=>text, only the part
            ' before "=>" is used. Anything else gives yellow.
            If LeftFS(vRemark, 2) = "&H" Then
                'Label right-han part colour
                If InStr(vRemark, "=>") > 0 Then
                    vBackColor = Mid(vRemark, 1, InStr(vRemark, "=>") - 1)
                Else
                    'Label both part colour with same colour
                    vBackColor = vRemark
                End If

                vButton.BackColor = TranlateColor(vBackColor, Color.Yellow, True)
            Else
                vButton.BackColor = Color.Yellow
            End If
            vRS.MoveNext()
        End While

        ' Clears the buttons after the last filled one. When paging from a start TypeNo, the final
        ' button stays as a next-page key with an empty Tag.
        For viRow = vRowNo + 1 To mTypeButtonList.Count - 1
            vButton = mTypeButtonList(viRow)
            If psTypeNo <> "" Then
                If viRow = mTypeButtonList.Count - 1 Then
                    vButton.Tag = ""
                    vButton.Text = "下一頁"
                Else
                    vButton.Text = ""
                    vButton.Visible = False
                End If
            Else
                vButton.Text = ""
                vButton.Visible = False
            End If
        Next

ExitProc:
        On Error Resume Next

        Exit Sub

errProc:
        Call ErrorProc(gPOSID & "_DispMENUTYPE")
        GoTo ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Places items by their number rather than their order. Item n on page p lands in slot n −
    ''' (p−1)·size, so gaps in ItemNo leave hidden buttons.
    ''' </summary>
    Private Sub DispItemByNo(ByVal psTypeNo As String, ByVal psColor As String, ByVal piPage As Integer)
        Dim vRS As FitsRS
        Dim vTypeCount As Integer
        Dim viRowNo As Integer
        Dim vRowNo As Integer
        Dim vButtonCount As Integer
        Dim vStartNo As Integer
        Dim vEndNo As Integer
        Dim vItemNo As Integer
        Dim viRow As Integer
        Dim vsImgFile As String
        Dim vbDispItem As Boolean
        Dim vsKPTyp As String

        On Error GoTo errProc

        vTypeCount = mItemButtonList.Count

        ' For example, 20 buttons and page 2 give items 21 to 40.
        vStartNo = (piPage - 1) * vTypeCount + 1
        vEndNo = piPage * vTypeCount

        vSQL = "SELECT RNo, ItemNo, ItemName, Remark,ItemCode, ImgFile, KPType FROM MENUITEM"
        vSQL = vSQL & " WHERE TypeNo = " & psTypeNo

        vSQL = vSQL & "   AND ItemNo < 900  "
        vSQL = vSQL & "   AND ItemNo >= " & vStartNo
        ' The query reads up to one page beyond vEndNo. An item past the page leaves the recordset
        ' short of EOF, and that turns on the next-page button below.
        vSQL = vSQL & "   AND ItemNo <= " & vEndNo + vTypeCount

        vSQL = vSQL & " ORDER BY ItemNo"

        vRS = FitsDB.goFC.Execute(vSQL, 0)

        cmdNextPage.Visible = False
        cmdPrevPage.Visible = False
        ' Every slot is hidden and tagged -1 first. Only slots that receive an item are shown
        ' again.
        For viRowNo = 0 To vTypeCount - 1
            mItemButtonList(viRowNo).Tag = -1
            mItemButtonList(viRowNo).Visible = False
        Next

        vRowNo = 0
        While vRS.EOF = False
            vItemNo = CInt(Val(vRS("ItemNo")))

            vsKPTyp = vRS("KPType") & ""
            vsImgFile = vRS("ImgFile") & ""

            If vItemNo > vEndNo Then
                Exit While
            End If

            vRowNo = vItemNo - vStartNo

            vbDispItem = False

            ' In picture mode the image path comes from ItemCode. When JPG mode is on, vsImgFile
            ' holds that path, so the "&H" colour branch below cannot match.
            If msShowItemJPG = "Y" Then
                vsImgFile = "C:\APItemImg\itemJPG\" & vRS("ItemCode") & ".jpg"
                If FileExists(vsImgFile) = True Then
                    mItemButtonList(vRowNo).TextAlign = ContentAlignment.BottomCenter
                    mItemButtonList(vRowNo).BackgroundImageLayout = ImageLayout.Stretch
                    ' The old image is released before loading, because Image.FromFile keeps its
                    ' file open until the image is disposed.
                    ReleaseItemImage(mItemButtonList(vRowNo))
                    mItemButtonList(vRowNo).BackgroundImage = System.Drawing.Image.FromFile(vsImgFile)
                    vbDispItem = True
                Else
                    ReleaseItemImage(mItemButtonList(vRowNo))
                End If
            End If

            ' Buttons without a picture are coloured in this order: KPType starting "-" gives red,
            ' an "&H" ImgFile value gives that colour, an "&H" type colour psColor comes next, and
            ' Ivory is the fallback.
            If vbDispItem = False Then
                If Mid(vsKPTyp, 1, 1) = "-" Then
                    mItemButtonList(vRowNo).BackColor = Color.Red
                ElseIf Mid(vsImgFile, 1, 2) = "&H" Then
                    mItemButtonList(vRowNo).BackColor = TranlateColor(vsImgFile, Color.AliceBlue, True)
                ElseIf psColor <> "" And Mid(psColor, 1, 2) = "&H" Then
                    mItemButtonList(vRowNo).BackColor = TranlateColor(psColor, Color.Ivory, True)
                Else
                    mItemButtonList(vRowNo).BackColor = Color.Ivory
                End If
            End If

            mItemButtonList(vRowNo).Text = vRS("ItemName")

            mItemButtonList(vRowNo).Visible = True
            vRS.MoveNext()
        End While

        If vRS.EOF Then
            cmdNextPage.Visible = False
        Else
            cmdNextPage.Visible = True
        End If

ExitProc:
        On Error Resume Next

        Exit Sub

errProc:
        Call ErrorProc(gPOSID & "_DispItemByNo")
        GoTo ExitProc
        Resume Next
    End Sub

    'Dispaly Item of the menu
    Private Sub DispMenuItem(ByVal psTypeNo As String, ByVal psColor As String, ByVal piPage As Integer)
        Dim vRS As FitsRS
        Dim vTypeCount As Integer
        Dim vRowNo As Integer
        Dim vButtonCount As Integer
        Dim vImgFile As String
        Dim vKPTyp As String
        Dim vsImgFile As String
        Dim vbDispItem As Boolean

        Dim voButton As Button
        Dim vButtonAryList As List(Of Button)

        On Error GoTo errProc

        If mvDispItemByNo = "Y" Then
            DispItemByNo(psTypeNo, psColor, piPage)
            Exit Sub
        End If

        vTypeCount = mItemButtonList.Count

        vSQL = "SELECT RNo, ItemNo, ItemName, ImgFile, KPType, Remark, ItemCode FROM MENUITEM"
        vSQL = vSQL & " WHERE TypeNo = " & psTypeNo

        vSQL = vSQL & "   AND ItemNo < 900  "

        vSQL = vSQL & " ORDER BY ItemNo"
        vRS = FitsDB.goFC.Execute(vSQL, 0)

        ' Skips (piPage−1)·size records. For example, page 3 with 12 buttons moves the cursor 24
        ' times before the check stops it.
        vRowNo = -1
        If piPage > 1 Then
            While vRS.EOF = False
                vRowNo = vRowNo + 1
                If vRowNo >= (piPage - 1) * vTypeCount Then
                    Exit While
                End If
                vRS.MoveNext()
            End While
        End If

        vRowNo = 0
        ' Fills buttons until the records or the buttons run out. Image and colour rules match
        ' DispItemByNo.
        While vRS.EOF = False
            mItemButtonList(vRowNo).Text = vRS("ItemName")
            vImgFile = vRS("ImgFile")
            vKPTyp = vRS("KPType")
            mItemButtonList(vRowNo).Visible = True

            vbDispItem = False
            If msShowItemJPG = "Y" Then
                vImgFile = "C:\APItemImg\itemJPG\" & vRS("ItemCode") & ".jpg"
                If FileExists(vImgFile) = True Then
                    mItemButtonList(vRowNo).TextAlign = ContentAlignment.BottomCenter
                    mItemButtonList(vRowNo).BackgroundImageLayout = ImageLayout.Stretch
                    ReleaseItemImage(mItemButtonList(vRowNo))
                    mItemButtonList(vRowNo).BackgroundImage = System.Drawing.Image.FromFile(vImgFile)
                    vbDispItem = True
                Else
                    ReleaseItemImage(mItemButtonList(vRowNo))
                End If
            End If
            If vbDispItem = False Then
                If Mid(vKPTyp, 1, 1) = "-" Then
                    mItemButtonList(vRowNo).BackColor = Color.Red
                ElseIf Mid(vImgFile, 1, 2) = "&H" Then
                    mItemButtonList(vRowNo).BackColor = TranlateColor(vImgFile, Color.AliceBlue, True)
                ElseIf psColor <> "" And Mid(psColor, 1, 2) = "&H" Then
                    mItemButtonList(vRowNo).BackColor = TranlateColor(psColor, Color.Ivory, True)
                Else
                    mItemButtonList(vRowNo).BackColor = Color.Ivory
                End If
            End If
            vRowNo = vRowNo + 1
            vRS.MoveNext()
            If vRowNo >= vTypeCount Then
                Exit While
            End If
        End While
        ' Hides the buttons left over on a short last page.
        While vRowNo < vTypeCount
            mItemButtonList(vRowNo).Visible = False
            vRowNo = vRowNo + 1
        End While


        ' After a full page the cursor already sits on the next record. So not-EOF means another
        ' page exists.
        If vRS.EOF Then
            cmdNextPage.Visible = False
        Else
            cmdNextPage.Visible = True
        End If

ExitProc:
        On Error Resume Next

        Exit Sub

errProc:
        Call ErrorProc(gPOSID & "_DispMenuItem")
        GoTo ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows notes filed under TypeNo 1001 whose Remark equals the item name. Paging works the same
    ''' way as DispMenuNote.
    ''' </summary>
    Private Sub DispANNote(ByVal psItemName As String, ByVal psListNo As String)
        Dim vRS As FitsRS
        Dim viItemCount As Integer
        Dim vButtonCount As Integer
        Dim vRowNo As Integer

        On Error GoTo errProc

        vButtonCount = mNoteButtonList.Count
        If vButtonCount <= 0 Then Exit Sub

        vSQL = "SELECT Count(*) as RecCount FROM MENUNote"
        vSQL = vSQL & " Where TypeNo = 1001 "
        vSQL = vSQL & "   And Remark = " & QuotStr(psItemName, False)
        vRS = FitsDB.goFC.Execute(vSQL, 0)
        ' The count ignores psListNo, so later pages still reserve the last button while the full
        ' set exceeds the button count.
        viItemCount = CInt(vRS("RecCount"))

        ' Remark is selected as an empty literal, so each note button's Tag ends up empty.
        vSQL = "SELECT ItemNote, '' as Remark, ListNo "
        vSQL = vSQL & " From MENUNOTE"
        vSQL = vSQL & " Where TypeNo = 1001 "
        vSQL = vSQL & "   And Remark = " & QuotStr(psItemName, False)
        If psListNo = "" Then
        Else
            vSQL = vSQL & " And ListNo >= " & psListNo
        End If
        vSQL = vSQL & " ORDER BY ListNo"
        vRS = FitsDB.goFC.Execute(vSQL, 0)

        vRowNo = 0
        ' With more notes than buttons, size−1 notes are shown per page. For example, 10 buttons
        ' and 25 notes show 9 notes, and the 10th button carries the 10th note's ListNo.
        If viItemCount > vButtonCount Then
            While vRS.EOF = False
                mNoteButtonList(vRowNo).Text = vRS("ItemNote")
                mNoteButtonList(vRowNo).Tag = vRS("Remark")
                mNoteButtonList(vRowNo).Visible = True

                vRowNo = vRowNo + 1
                ' The last button becomes next-page. Its Tag is the ListNo of the next note, or
                ' empty when none remain, which the next call passes as psListNo.
                If vRowNo >= vButtonCount - 1 Then
                    vRS.MoveNext()
                    mNoteButtonList(vRowNo).Text = "下頁"
                    If vRS.EOF Then mNoteButtonList(vRowNo).Tag = "" Else mNoteButtonList(vRowNo).Tag = vRS("ListNo")
                    mNoteButtonList(vRowNo).Visible = True
                    Exit While
                End If
                vRS.MoveNext()
            End While

            ' Hides each unused button before the last slot. Unless only one slot is left to hide,
            ' it also gives the last slot the next-page caption with an empty Tag.
            While vRowNo < vButtonCount - 1
                mNoteButtonList(vRowNo).Visible = False
                vRowNo = vRowNo + 1
                If vRowNo < vButtonCount - 1 Then
                    mNoteButtonList(vButtonCount - 1).Text = "下頁"
                    mNoteButtonList(vButtonCount - 1).Tag = ""
                End If
            End While
        Else
            ' When everything fits, notes fill the buttons in ListNo order and the rest are
            ' hidden.
            While vRS.EOF = False
                mNoteButtonList(vRowNo).Text = vRS("ItemNote")
                mNoteButtonList(vRowNo).Tag = vRS("Remark")
                mNoteButtonList(vRowNo).Visible = True

                vRowNo = vRowNo + 1
                If vRowNo >= vButtonCount Then
                    Exit While
                End If
                vRS.MoveNext()
            End While

            While vRowNo < vButtonCount
                mNoteButtonList(vRowNo).Visible = False
                vRowNo = vRowNo + 1
            End While
        End If
        ' Marks the note panel as showing item-specific notes. DispMenuNote clears this mark.
        pnlMenuNote.Tag = "AN"

ExitProc:
        On Error Resume Next

        Exit Sub

errProc:
        Call ErrorProc(gPOSID & "_DispANNote")
        GoTo ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows the notes of note type psTypeNo, starting at ListNo psListNo when one is given. Each
    ''' button's Tag holds the note's own Remark.
    ''' </summary>
    Private Sub DispMenuNote(ByVal psTypeNo As String, ByVal psListNo As String)
        Dim vRS As FitsRS
        Dim viItemCount As Integer
        Dim vButtonCount As Integer
        Dim vRowNo As Integer

        On Error GoTo errProc

        ' Clears the item-note mark set by DispANNote before the panel is refilled.
        pnlMenuNote.Tag = ""
        vButtonCount = mNoteButtonList.Count
        If vButtonCount <= 0 Then Exit Sub

        vSQL = "SELECT Count(*) as RecCount FROM MENUNote"
        vSQL = vSQL & " WHERE TypeNo = " & psTypeNo
        vRS = FitsDB.goFC.Execute(vSQL, 0)
        viItemCount = CInt(vRS("RecCount"))

        vSQL = "SELECT * FROM MENUNote"
        vSQL = vSQL & " WHERE TypeNo = " & psTypeNo
        If psListNo = "" Then
        Else
            vSQL = vSQL & " And ListNo >= " & psListNo
        End If
        vSQL = vSQL & " ORDER BY ListNo"
        vRS = FitsDB.goFC.Execute(vSQL, 0)

        vRowNo = 0
        ' Same paging as DispANNote: one slot is kept for 下一頁 when the total count exceeds the
        ' buttons.
        If viItemCount > vButtonCount Then
            While vRS.EOF = False
                mNoteButtonList(vRowNo).Text = vRS("ItemNote")
                mNoteButtonList(vRowNo).Tag = vRS("Remark")
                mNoteButtonList(vRowNo).Visible = True

                vRowNo = vRowNo + 1
                If vRowNo >= vButtonCount - 1 Then
                    vRS.MoveNext()
                    mNoteButtonList(vRowNo).Text = "下一頁"
                    If vRS.EOF Then mNoteButtonList(vRowNo).Tag = "" Else mNoteButtonList(vRowNo).Tag = vRS("ListNo")
                    mNoteButtonList(vRowNo).Visible = True
                    Exit While
                End If
                vRS.MoveNext()
            End While

            ' Hides the slots before the last. Unless only one slot is left to hide, the last slot
            ' also becomes a next-page key with an empty Tag.
            While vRowNo < vButtonCount - 1
                mNoteButtonList(vRowNo).Visible = False
                vRowNo = vRowNo + 1
                If vRowNo < vButtonCount - 1 Then
                    mNoteButtonList(vButtonCount - 1).Text = "下一頁"
                    mNoteButtonList(vButtonCount - 1).Tag = ""
                End If
            End While
        Else
            ' When everything fits, notes fill the buttons in order and any leftover buttons are
            ' hidden.
            While vRS.EOF = False
                mNoteButtonList(vRowNo).Text = vRS("ItemNote")
                mNoteButtonList(vRowNo).Tag = vRS("Remark")
                mNoteButtonList(vRowNo).Visible = True

                vRowNo = vRowNo + 1
                If vRowNo >= vButtonCount Then
                    Exit While
                End If
                vRS.MoveNext()
            End While

            While vRowNo < vButtonCount
                mNoteButtonList(vRowNo).Visible = False
                vRowNo = vRowNo + 1
            End While
        End If

ExitProc:
        On Error Resume Next

        Exit Sub

errProc:
        Call ErrorProc(gPOSID & "_DispMenuNote")
        GoTo ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Detaches the button's image before disposing it, so the button never points at a disposed
    ''' image. A button without an image is left as it is.
    ''' </summary>
    Private Sub ReleaseItemImage(ByVal poButton As Button)
        Dim voImage As System.Drawing.Image = poButton.BackgroundImage
        poButton.BackgroundImage = Nothing
        If voImage IsNot Nothing Then voImage.Dispose()
    End Sub
End Class
