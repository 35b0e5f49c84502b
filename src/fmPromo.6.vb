' Works out promotion discounts for an order grid and backs the text boxes of the promotion-rule
' editor. CalcPromo is the public entry point. It hands the grid to an installation-specific
' calculator or to CalcPromo2. CheckOrder matches order rows against the rule grid mfgCheck and
' tracks consumed quantities in the grid's last two columns, so the caller must append those
' columns before the call and remove them after. Each completed match goes to writeDO, which
' appends a negative-priced "PD" row and sets mbPromoFlag. A final TA pass adds a discount based
' on the order total.
Imports ADODB
Partial Public Class fmPromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Item ids listed here are left out when the fgDOItem subtotals are added to the TA order
    ''' total. They are compared against column 0 of fgDOItem, which holds group names or item
    ''' codes.
    ''' </summary>
    Public NotUseItemList As New List(Of VELROREN.DiscountItem)

    Private mItemDict As New Dictionary(Of String, String)


#Region "Calc Promo"
    ''' <summary>
    ''' Unit prices, with one entry per unit of quantity. CheckOrder's KK case sums and removes
    ''' entries from index 0, so once sorted the cheapest units are taken first. If fewer entries
    ''' remain than the PriceCode count, Item(0) raises an error and CheckOrder ends through its
    ''' error handler.
    ''' </summary>
    Private mlsPrice As New List(Of Decimal)

    ''' <summary>
    ''' Grid column indexes for the order row number and for a per-row counter that rises each time
    ''' the row takes part in a promotion.
    ''' </summary>
    Private Const FGTMP_RNo As Integer = 23
    Private Const FGTMP_PromoFlag As Integer = 24

    ''' <summary>
    ''' These are the codes that Validating accepts. CheckOrder's Select prices only AB, KK, II, JJ
    ''' and a blank type. TA is handled in a separate pass that matches the literal "TA". Any other
    ''' type is skipped by Case Else.
    ''' </summary>
    Private Const PromoType_TA As String = "TA"
    Private Const PromoType_II As String = "II"
    Private Const PromoType_KK As String = "KK"
    Private Const PromoType_GG As String = "GG"
    Private Const PromoType_TD As String = "TD"
    Private Const PromoType_AB As String = "AB"
    Private Const PromoType_JJ As String = "JJ"
    Private Const PromoType_SD As String = "SD"
    Private Const PromoType_ABPlus As String = "AB+"
    Private Const PromoType_TP As String = "TP"

    ''' <summary>
    ''' If an error is raised, ErrorProc logs it under "fmPromo_CalcPromo". The function then
    ''' returns whatever CalcPromo held at that moment, which is False unless a calculator has
    ''' already returned.
    ''' </summary>
    Public Function CalcPromo(ByRef pGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic _
                        , ByRef pbPromoAdded As Boolean _
                        , Optional ByVal psCustNo As String = "") As Boolean
        'Calc Promo
        'Return True if New Promo
        'pbPromoAdded Return True if Exist Promo

        On Error GoTo Err_Renamed

        ' Set before any call, so the error path returns False by default.
        CalcPromo = False
        ' IXLATO installations use their own calculator. All others go to CalcPromo2 and return its
        ' result.
        If bmBK3.gvCustApp = "IXLATO" Then

            CalcPromo = mIXLATO_PromoItem.CalcPromo(pGrid, pbPromoAdded, psCustNo)

        Else

            bmBase.WriteLog("使用CalcPromoType2")
            ' Records in the FitsDB parameter store that the second calculator handled this call,
            ' before delegating to it.
            FitsDB.goFC.SetParamValue("CalcPromoType2", "Y")
            CalcPromo = CalcPromo2(pGrid, pbPromoAdded, psCustNo)
            Exit Function

            Dim dblCheckPrice As Decimal
            Dim dblCheckQty As Decimal

            Dim iQty As Integer
            Dim dGroupPrice As Decimal

            mbPromoFlag = False
            Dim lFG As New FitsGrid(pGrid)

            If lFG.Rows = 1 Then Exit Function
            '無訂單不檢查
            If fgCheck.Rows <= 1 Then Exit Function
            '無促銷設定不檢查

            mlsPrice.Clear()

            mbFromCheck = False
            If bmBK3.gsTableService = "Y" Then
                miListNo = 1
            Else
                miListNo = 90
            End If

            lFG.Cols = lFG.Cols + 2

            Dim lbHasPD As Boolean = False
            For pvRow As Integer = lFG.Rows - 1 To 1 Step -1
                Dim lsItem As String = lFG.Item(pvRow, 2)
                Dim liRNo As Integer = bmBase.ValFS(lFG.Item(pvRow, FGTMP_RNo))
                Dim sCtrlFlag As String = lFG.Item(pvRow, 7)
                Dim lsNo As String = lFG.Item(pvRow, 11)

                dblCheckPrice = bmBase.ValFS(lFG.Item(pvRow, 5))
                dblCheckQty = bmBase.ValFS(lFG.Item(pvRow, 4))
                If sCtrlFlag = "PD" Then
                    lbHasPD = True
                Else
                    dblCheckPrice = bmBase.ValFS(lFG.Item(pvRow, 5))
                    If dblCheckPrice >= 0 Then
                        dGroupPrice = bmBase.ValFS(lFG.Item(pvRow, 3))
                        If dblCheckQty = 0 Then dGroupPrice = 0
                        For iQty = 1 To dGroupPrice
                            mlsPrice.Add(dblCheckPrice)
                        Next
                    End If
                End If

                lFG.Item(pvRow, FGTMP_PromoFlag) = "" '清除 Promo Flag
            Next

            mlsPrice.Sort()

            Dim iRow_1 As Integer
            Dim bNoExecPd As Boolean = False
            Dim bHasDelPD As Boolean = False

            If lbHasPD Then
                For pvRow As Integer = lFG.Rows - 1 To 1 Step -1
                    Dim liRNo As Integer = Val(lFG.Item(pvRow, FGTMP_RNo))
                    Dim sCtrlFlag As String = lFG.Item(pvRow, 7)
                    If sCtrlFlag = "PD" Then
                        vSQL = "Delete From OrderI Where RNo = " & liRNo
                        FitsDB.goFC.Execute(vSQL, 0)
                        lFG.RemoveRow(pvRow)
                        bHasDelPD = True
                    End If
                Next
            End If

            If mvGroupField = "CtrlFlag" Then
                mvGroupCol = 15
            Else
                mvGroupCol = 12
            End If

            iRow_1 = lFG.Row
            If bmBK3.gsTableService = "Y" Then
            End If
            CheckOrder(lFG, bNoExecPd)

            lFG.Cols -= 2

            Dim iSouNo As Integer
            If bmBK3.gsTableService = "Y" Then
            Else
                iSouNo = 1
                For pvRow As Integer = 1 To lFG.Rows - 1
                    lFG.Item(pvRow, 0) = iSouNo
                    iSouNo += 1
                Next
            End If

            lFG.Row = iRow_1
            pbPromoAdded = mbPromoFlag
            If mbPromoFlag Or bHasDelPD Then
                CalcPromo = True
            End If

        End If
Exit_Renamed:

        ' Resume Next on the exit path keeps any cleanup error from re-entering the handler.
        On Error Resume Next
        Exit Function

Err_Renamed:
        ErrorProc("fmPromo_CalcPromo")
        Resume Exit_Renamed
        Resume Next

    End Function

    ''' <summary>
    ''' When pbNoWritePD is True, sets are still matched and counted and promo flags are still
    ''' raised, but writeDO is never called. On an error the routine stops, and whatever rows it has
    ''' already written stay in the grid.
    ''' </summary>
    Private Sub CheckOrder(ByRef pFG As FitsGrid, ByVal pbNoWritePD As Boolean)
        On Error GoTo Err_Renamed
        Dim bError As Boolean
        Dim sMsg As String
        Dim dblCheckPrice As Decimal
        Dim dblItemPrice As Decimal

        Dim dQty As Decimal
        Dim dblDOPrice As Decimal
        ' vNumCol counts units consumed by the rule being tried. iSynCol keeps the last committed
        ' copy of those counts. After each rule attempt, vNumCol is restored from iSynCol, which
        ' rolls back a partial match that never completed a set.
        Dim vNumCol As Integer = pFG.Cols - 2
        Dim iSynCol As Integer = pFG.Cols - 1
        Dim sProNo As String
        Dim dOrgQty As Decimal = 0

        Dim sItem As String
        Dim sItem2 As String
        Dim sItemGroup As String
        Dim sGroupName As String
        Dim dCheckQty As Decimal
        Dim sGroupName2 As String
        Dim dGroupPrice As Decimal

        Dim iQty As Decimal
        Dim iQty1 As Integer
        Dim iQty_1 As Integer
        Dim iRow As Integer
        Dim dblSale As Decimal
        Dim dblOQty As Decimal
        Dim dblOPrice As Decimal
        Dim iRow_PrgItem As Integer

        Dim iSynQty As Decimal
        Dim dwQty As Decimal

        Dim lsIncGroup As String

        Dim sPromoType As String
        Dim sPriceCode As String
        Dim sPromoName As String
        Dim sPrice As Decimal

        Dim pvRow As Integer
        Dim pvRow_1 As Integer
        Dim iTmp As Integer

        ' Step marker appended to the error tag, so ErrorProc shows whether the failure came
        ' during the fgDOItem tally ("00.") or after it.
        sProNo = "00." '(Err Module)


        ' First pass: tallies negative-priced rows, such as earlier discount rows, by group. The
        ' key in column 0 is the mvGroupCol value, or column 12 when that is blank. Column 1 sums
        ' the column 3 quantities. Example: two rows priced -10 in group G1, with quantities 1 and
        ' 2, give one fgDOItem row "G1" with a value of 3. FindRow returns a negative number when
        ' the key is absent, and AddItem then creates the row.
        With fgDOItem
            .Rows = 0
            .Cols = 2
            For iRow = 1 To pFG.Rows - 1

                sGroupName = pFG.Item(iRow, 12)
                dblCheckPrice = bmBase.ValFS(pFG.Item(iRow, 5))
                sGroupName2 = pFG.Item(iRow, mvGroupCol)
                dOrgQty = bmBase.ValFS(pFG.Item(iRow, 3))

                If dblCheckPrice < 0 Then
                    If sGroupName2 <> "" Then
                        lsIncGroup = sGroupName2
                    Else
                        lsIncGroup = sGroupName
                    End If

                    iRow_PrgItem = fgDOItem.FindRow(lsIncGroup, 0, 0)
                    If iRow_PrgItem < 0 Then
                        fgDOItem.AddItem(lsIncGroup)
                        iRow_PrgItem = fgDOItem.Rows - 1
                    End If
                    fgDOItem.Item(iRow_PrgItem, 1) = bmBase.ValFS(fgDOItem.Item(iRow_PrgItem, 1)) + dOrgQty
                End If
            Next
        End With

        sProNo = "01. End With"
        iRow = 0
        ' Second pass: a row can start a match only if its quantity is positive, it is not marked
        ' "D", its column 2 code does not begin with "ND", its price is positive, and its column 4
        ' value is non-zero. Negative discount rows therefore never start a match.
        For pvRow = 1 To pFG.Rows - 1
            sItem2 = pFG.Item(pvRow, 1)
            dblCheckPrice = Val(pFG.Item(pvRow, 5))
            dwQty = Val(pFG.Item(pvRow, 3))
            dblOQty = bmBase.ValFS(pFG.Item(pvRow, 4))

            If dwQty > 0 Then
                sGroupName2 = pFG.Item(pvRow, 6)
                If sGroupName2 = "D" Then GoTo ContinueForLoop

                sGroupName2 = pFG.Item(pvRow, 2)
                If LeftFS(sGroupName2, 2) = "ND" Then GoTo ContinueForLoop

                If dblCheckPrice <= 0 Then GoTo ContinueForLoop
                If dblCheckPrice > 0 And dblOQty = 0 Then GoTo ContinueForLoop

' Looks for the next rule whose CheckItem equals this row's item code, starting after the last
' rule tried. When a rule completes no set, control jumps back here to try the next rule. When no
' rule is left, FindRow returns a value below 1 and the row is finished.
TryAgain:       iRow = mfgCheck.FindRow(sItem2, iRow + 1, "CheckItem")
                If iRow >= 1 Then
                    sItem = mfgCheck.Item(iRow, "MatchItem")
                    sGroupName = mfgCheck.Item(iRow, "MatchGroup")

                    dCheckQty = Val(mfgCheck.Item(iRow, "MatchQty"))

                    sPromoType = mfgCheck.Item(iRow, "PromoType")
                    sPriceCode = mfgCheck.Item(iRow, "PriceCode")
                    sGroupName2 = fgCheck.Item(iRow, "checkgroup")

                    ' A blank PriceCode is logged and treated as "0", so the price formulas below
                    ' still get a number.
                    If sPriceCode = "" Then
                        sMsg = _T("PriceCode設定錯誤", "")
                        WriteLog(sMsg)
                        sPriceCode = "0"
                    End If

                    ' A MatchQty of 0 is treated as 1, so each set needs at least one matched
                    ' unit.
                    If dCheckQty = 0 Then dCheckQty = 1
                    sPromoName = mfgCheck.Item(iRow, "PromoName")

                    bError = False

                    iSynQty = 0
                    dblSale = 0
                    iQty1 = 0
                    dblOPrice = 0
                    ' Runs once per unit of the check row's quantity, so a row with quantity 3 can
                    ' close up to three sets. The inner scan matches rows by item code when
                    ' MatchItem is set. Otherwise it matches rows whose group column contains
                    ' MatchGroup as a substring, so a MatchGroup of "A" also matches the group
                    ' "AB".
                    For iQty = 1 To dwQty
                        For pvRow_1 = 1 To pFG.Rows - 1
                            If sItem = "" Then
                                'sGroupName 是否含在促銷的群組內
                                sItemGroup = pFG.Item(pvRow_1, mvGroupCol)
                                If InStr(1, sItemGroup, sGroupName) < 1 Then GoTo ContinueNextTime
                            Else
                                'sItem促銷項目是否有出現在群組內
                                If pFG.Item(pvRow_1, 1) <> sItem Then GoTo ContinueNextTime
                            End If

                            dblItemPrice = Val(pFG.Item(pvRow_1, 5))
                            If dblItemPrice > 0 And Val(pFG.Item(pvRow_1, 4)) = 0 Then GoTo ContinueNextTime  '保留欄位

                            '已參與促銷的項目不再促銷
                            If pFG.Item(pvRow_1, 6) = "D" Then GoTo ContinueNextTime

                            iQty1 = Val(pFG.Item(pvRow_1, vNumCol))

                            ' Available units are the row quantity minus the units already
                            ' consumed. Example with MatchQty 3: row A has quantity 2 at price 50
                            ' and row B has quantity 5 at price 30. A gives 2, which is below 3,
                            ' so iSynQty becomes 2 and dblSale becomes 100. B gives 2+5, which is
                            ' at least 3, so only 1 unit is taken, dblSale becomes 130 and the set
                            ' is complete.
                            dQty = Val(pFG.Item(pvRow_1, 3)) - iQty1
                            If dQty = 0 Then
                                GoTo ContinueNextTime
                            Else
                                If dQty + iSynQty >= dCheckQty Then
                                    pFG.Item(pvRow_1, vNumCol) = iQty1 + (dCheckQty - iSynQty) '可促銷數量
                                    dblSale += ((dCheckQty - iSynQty) * dblItemPrice) '促銷金額
                                    iSynQty = 0
                                Else
                                    iSynQty += dQty
                                    dblSale += (dQty * dblItemPrice) '促銷金額
                                    pFG.Item(pvRow_1, vNumCol) = iQty1 + dQty
                                    GoTo ContinueNextTime
                                End If
                            End If

                            sPrice = 0.01

                            ' For AB, the check row's price is added to the set total. A negative
                            ' PriceCode is a fixed discount. A PriceCode of 0 or at least 1 is the
                            ' set price, and the discount is the total minus it. A fraction is a
                            ' rate. Example: a total of 200 with PriceCode 150 gives 50. With
                            ' PriceCode 0.8 it gives 200 - Int(160.5), which is 40.
                            Select Case sPromoType
                                Case PromoType_AB
                                    dblSale = dblSale + dblCheckPrice
                                    If Val(sPriceCode) < 0 Then
                                        sPrice = Val(sPriceCode) * -1
                                    ElseIf Val(sPriceCode) >= 1 Or Val(sPriceCode) = 0 Then
                                        sPrice = dblSale - Val(sPriceCode)
                                    Else
                                        sPrice = dblSale - Int((dblSale * Val(sPriceCode)) + 0.5)
                                    End If
                                ' The discount is the sum of the PriceCode cheapest unit prices,
                                ' with a default count of 1. Example: PriceCode 2 with mlsPrice
                                ' [20, 30, 50] gives 50 and leaves [50].
                                Case PromoType_KK                     '買N送一
                                    dblOPrice = Val(sPriceCode)
                                    If dblOPrice = 0 Then dblOPrice = 1
                                    sPrice = 0
                                    For iQty_1 = 1 To dblOPrice
                                        sPrice = sPrice + mlsPrice.Item(0)
                                        mlsPrice.RemoveAt(0)
                                    Next iQty_1

                                ' Based on the check row's own price. A PriceCode of 0 falls into
                                ' the rate branch: Int(0 + 0.5) is 0, so the whole check price is
                                ' discounted. Example: price 80 with PriceCode 0.6 gives 80 -
                                ' Int(48.5), which is 32.
                                Case PromoType_II                     'II 第二件以上價格
                                    If Val(sPriceCode) < 0 Then
                                        sPrice = Val(sPriceCode) * -1
                                    ElseIf Val(sPriceCode) >= 1 Then
                                        sPrice = dblCheckPrice - Val(sPriceCode)
                                    Else
                                        sPrice = dblCheckPrice - Int((dblCheckPrice * Val(sPriceCode)) + 0.5)
                                    End If

                                ' Same formulas as II, but applied to the accumulated set total
                                ' dblSale. A PriceCode of 0 discounts the whole total.
                                Case PromoType_JJ     'JJ 滿N件全部促銷
                                    If Val(sPriceCode) < 0 Then
                                        sPrice = Val(sPriceCode) * -1
                                    ElseIf Val(sPriceCode) >= 1 Then
                                        sPrice = dblSale - Val(sPriceCode)
                                    Else
                                        sPrice = dblSale - Int(dblSale * Val(sPriceCode) + 0.5)
                                    End If

                                ' Like II, except that a PriceCode of 0 goes through the "at least
                                ' 1" branch and also discounts the full check price.
                                Case ""
                                    If Val(sPriceCode) < 0 Then
                                        sPrice = Val(sPriceCode) * -1
                                    ElseIf Val(sPriceCode) >= 1 Or Val(sPriceCode) = 0 Then
                                        sPrice = dblCheckPrice - Val(sPriceCode)
                                    Else
                                        sPrice = dblCheckPrice - Int((dblCheckPrice * Val(sPriceCode)) + 0.5)
                                    End If

                                ' The consumption recorded for this set has not been committed
                                ' yet, so the restore after the unit loop discards it.
                                Case Else
                                    '暫不支援的計算公式
                                    GoTo ContinueNextTime
                            End Select

                            ' Commits the consumed counts, so the restore after the loop keeps
                            ' them.
                            For iTmp = 1 To pFG.Rows - 1
                                pFG.Item(iTmp, iSynCol) = pFG.Item(iTmp, vNumCol)
                            Next iTmp

                            ' Uses the rule's check group as the fgDOItem key when one is set, and
                            ' otherwise the item code.
                            If sGroupName2 = "" Then
                                lsIncGroup = sItem2
                            Else
                                lsIncGroup = sGroupName2
                            End If

                            iRow_PrgItem = fgDOItem.FindRow(lsIncGroup, 0, 0)

                            ' If discount rows already exist for this key, one of them absorbs
                            ' this set. The count drops by one and no new row is written, but the
                            ' set still counts as done.
                            If iRow_PrgItem >= 0 Then
                                dGroupPrice = bmBase.ValFS(fgDOItem.Item(iRow_PrgItem, 1))
                                If dGroupPrice > 0 Then             '已滿足促銷設定的數量
                                    fgDOItem.Item(iRow_PrgItem, 1) = dGroupPrice - 1
                                    bError = True
                                    Exit For
                                End If
                            End If

                            If Not pbNoWritePD Then
                                Call writeDO(pFG, sPromoName, sPrice, 1, False)
                            End If

                            pFG.Item(pvRow_1, FGTMP_PromoFlag) = bmBase.ValFS(pFG.Item(pvRow_1, FGTMP_PromoFlag)) + 1 '設定Promo Flag --> 下一組促銷不以此項目再計算
                            WriteLog("Item2:" & pFG.Item(pvRow_1, 1))

                            pFG.Item(pvRow, FGTMP_PromoFlag) = bmBase.ValFS(pFG.Item(pvRow, FGTMP_PromoFlag)) + 1 '設定Promo Flag --> 下一組促銷不以此項目再計算
                            WriteLog("Item:" & pFG.Item(pvRow, 1))

                            ' A True bError here means a set was completed. Exit For ends the scan
                            ' for this unit, and the next unit then looks for another set.
                            bError = True
                            Exit For
ContinueNextTime:
                        Next pvRow_1
                    Next iQty

                    For pvRow_1 = 1 To pFG.Rows - 1
                        pFG.Item(pvRow_1, vNumCol) = pFG.Item(pvRow_1, iSynCol)
                    Next pvRow_1

                    If Not bError Then GoTo TryAgain
                    ' After a rule succeeds, the rule search restarts from the top for the next
                    ' order row.
                    iRow = 0
                End If 'iRow >= 1
            End If
ContinueForLoop:
        Next pvRow

        ' Only the first rule of type TA, searched from row 1, supplies the threshold (MatchQty),
        ' the PriceCode and the name used in this pass.
        iRow = mfgCheck.FindRow("TA", 1, "PromoType")

        Dim dblTotalSale As Decimal

        dblTotalSale = 0

        If iRow > 0 Then
            '先找出所有總價
            For pvRow = 1 To pFG.Rows - 1
                ' Column 4 is summed for each row whose item code is not the CheckItem of a
                ' TA rule.
                dblCheckPrice = bmBase.ValFS(pFG.Item(pvRow, 4))
                sItem = pFG.Item(pvRow, 1)

                pvRow_1 = mfgCheck.FindRow(sItem, 1, "CheckItem")
                If pvRow_1 > 0 Then
                    If mfgCheck.Item(pvRow_1, "PromoType") = "TA" Then GoTo ContinueTA
                End If
                dblTotalSale += dblCheckPrice
ContinueTA:
            Next
            '計算滿額時所有項目小記
            For pvRow = 0 To fgDOItem.Rows - 1
                Dim lsItemid As String = fgDOItem.Item(pvRow, 0)
                Dim itemExisting As Boolean = False
                '滿額折扣,未含折扣之商品不納入總金額內計算
                If lsItemid <> vbNullString AndAlso lsItemid <> "" Then
                    For Each DSFobj As DiscountItem In NotUseItemList
                        If DSFobj.ItemId = lsItemid Then
                            itemExisting = True
                            Exit For
                        End If
                    Next

                    If Not itemExisting Then
                        dblTotalSale += fgDOItem.Item(pvRow, 1)
                    End If
                End If
            Next

            ' sPriceCode holds the numeric PriceCode as text, and the comparisons below convert it
            ' back. If the total is below MatchQty, no TA discount is written.
            dCheckQty = bmBase.ValFS(mfgCheck.Item(iRow, "MatchQty"))
            sPriceCode = bmBase.ValFS(mfgCheck.Item(iRow, "PriceCode"))
            sPromoName = mfgCheck.Item(iRow, "PromoName")
            '整單金額未達滿額標準, 直接不執行促銷計算
            If dCheckQty > dblTotalSale Then Exit Sub

            ' Applies when a TA rule has CheckItem "TOTAL". A negative PriceCode writes one row
            ' whose quantity is total \ MatchQty, at the absolute price. Example: a total of 2300,
            ' MatchQty 1000 and PriceCode -100 give 2 units of 100. A PriceCode from 0 up to below
            ' 1 gives one row of Int(total × (1 − PriceCode)). For example, 0.9 gives 230, and 0
            ' gives the whole total. A PriceCode of 1 or more falls through to the loop below.
            iRow = mfgCheck.FindRow("TOTAL", 1, "CheckItem")
            If iRow > 0 Then
                If mfgCheck.Item(iRow, "PromoType") = "TA" Then
                    If sPriceCode < 0 Then
                        dblDOPrice = sPriceCode * -1
                        '因為滿N件促銷分開,要依數量計算應該打幾次SP/TA
                        If Not pbNoWritePD Then
                            Call writeDO(pFG, sPromoName, dblDOPrice, (dblTotalSale \ dCheckQty), False)
                        End If
                        Exit Sub

                    ElseIf sPriceCode < 1 Then
                        dblDOPrice = (dblTotalSale * (1 - sPriceCode))
                        dblDOPrice = Int(dblDOPrice)
                        If Not pbNoWritePD Then
                            Call writeDO(pFG, sPromoName, dblDOPrice, 1, False)
                        End If
                        Exit Sub
                    End If
                End If
            End If

            ' Only the first order row whose item is a TA CheckItem gets a discount. The discount
            ' is the row price minus PriceCode, or the absolute PriceCode when it is negative.
            For pvRow = 1 To pFG.Rows - 1
                dblCheckPrice = bmBase.ValFS(pFG.Item(pvRow, 5))
                dOrgQty = bmBase.ValFS(pFG.Item(pvRow, 3))
                sItem = pFG.Item(pvRow, 1)

                pvRow_1 = mfgCheck.FindRow(sItem, 1, "CheckItem")
                If pvRow_1 > 0 Then
                    If mfgCheck.Item(pvRow_1, "PromoType") = "TA" Then
                        If sPriceCode >= 0 Then
                            dblDOPrice = dblCheckPrice - sPriceCode
                        Else
                            dblDOPrice = sPriceCode * -1
                        End If

                        If Not pbNoWritePD Then
                            Call writeDO(pFG, sPromoName, dblDOPrice, 1, False)
                        End If
                        Exit For '滿足一組滿額

                    End If
                End If
            Next pvRow
        End If 'if TA

Exit_Renamed:
        On Error Resume Next
        Exit Sub

Err_Renamed:
        ' The step marker is appended so the log shows which phase failed.
        ErrorProc("fmPromo_CheckOrder" & sProNo)
        Resume Exit_Renamed
        Resume Next
    End Sub

    ''' <summary>
    ''' Appends one tab-separated discount row at the bottom of pFG, using the next miListNo as its
    ''' list number. The amount is quantity × price, with the price negated, so a discount of 40
    ''' becomes a row priced -40. CheckOrder's first pass counts such rows and its second pass never
    ''' starts a match from them. The order of the appended fields fixes which column each value
    ''' lands in, so inserting a field shifts "PD" and every field after it. Returns True after the
    ''' row is added, and False if an error occurs.
    ''' </summary>
    Private Function writeDO(ByRef pFG As FitsGrid _
                            , pvItemName As String _
                            , pvPrice As Decimal _
                    , pvQty As Integer _
                    , Optional ByVal pbTotalPromo As Boolean = False _
                    ) As Boolean
        On Error GoTo Err_Renamed
        Dim sStr As String
        writeDO = False

        pFG.Row = pFG.Rows - 1
        ' Negated here, so every caller passes the discount as a positive number.
        pvPrice = pvPrice * -1

        sStr = miListNo  '1.Item
        miListNo += 1

        sStr = sStr & vbTab & pvItemName

        sStr = sStr & vbTab & "S" '3.C1
        sStr = sStr & vbTab & pvQty '4.Qty(原價 vs Qty)
        sStr = sStr & vbTab & (pvQty * pvPrice)  '5. Amt(原價 vs Price)
        sStr = sStr & vbTab & pvPrice 'Price
        sStr = sStr & vbTab & "1" '8.Free1
        sStr = sStr & vbTab & "PD" '9.CtrlFlag
        sStr = sStr & vbTab & mvTypeNo '10.TypeNo
        sStr = sStr & vbTab & "DO" '11.NO

        sStr = sStr & vbTab '6.Discount
        sStr = sStr & vbTab '2.Item_GG
        sStr = sStr & vbTab '7.C2
        sStr = sStr & vbTab 'ItemNo
        sStr = sStr & vbTab 'RefNo(Qty vs Price)
        sStr = sStr & vbTab
        sStr = sStr & vbTab & pvPrice ' Price
        sStr = sStr & vbTab & "0.01"   'Group
        sStr = sStr & vbTab & "0.01"
        sStr = sStr & vbTab & "S"      'Eat
        sStr = sStr & vbTab '2.ItemOrg_GG
        sStr = sStr & vbTab 'ItemRName_GG
        pFG.AddRow(sStr)
        pFG.Row = pFG.Rows - 1

        ' Marks that at least one discount row was added.
        mbPromoFlag = True
        writeDO = True
Exit_Renamed:
        On Error Resume Next
        Exit Function

Err_Renamed:
        ErrorProc("fmPromo_writeDO")
        Resume Exit_Renamed
        Resume Next

    End Function
#End Region


    ''' <summary>
    ''' Selects all the text whenever one of the listed rule fields gains focus, so typing replaces
    ''' the old value.
    ''' </summary>
    Private Sub txtPromoName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPromoName.Enter, txtMatchGroup.Enter, txtMatchItem.Enter, txtPDateE.Enter, txtCheckItem.Enter, txtCheckGroup.Enter, txtPromoType.Enter, txtPriceCode.Enter, txtMatchQty.Enter, txtStoreID.Enter, txtRemark.Enter, txtUserID.Enter, txtPDateB.Enter
        Dim vTextBox As System.Windows.Forms.TextBox = TryCast(sender, System.Windows.Forms.TextBox)
        vTextBox.SelectAll()
    End Sub

    Private Sub txtPromoName_KeyDown(ByVal sender As Object, ByVal e As Windows.Forms.KeyEventArgs) Handles txtPromoName.KeyDown, txtMatchGroup.KeyDown, txtMatchItem.KeyDown, txtPDateE.KeyDown, txtCheckItem.KeyDown, txtCheckGroup.KeyDown, txtPromoType.KeyDown, txtPriceCode.KeyDown, txtMatchQty.KeyDown, txtStoreID.KeyDown, txtRemark.KeyDown, txtUserID.KeyDown, txtPDateB.KeyDown
        ' Forwards each key code to KeyMove. The same handler serves every rule field.
        KeyMove(e.KeyCode)
    End Sub

    Private Sub txtPromoName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPromoName.KeyPress, txtMatchGroup.KeyPress, txtMatchItem.KeyPress, txtPDateE.KeyPress, txtCheckItem.KeyPress, txtCheckGroup.KeyPress, txtPromoType.KeyPress, txtPriceCode.KeyPress, txtMatchQty.KeyPress, txtStoreID.KeyPress, txtRemark.KeyPress, txtUserID.KeyPress, txtPDateB.KeyPress
        ' Replaces Enter with a null character, so no carriage return is typed into the box.
        If e.KeyChar = Chr(Keys.Enter) Then e.KeyChar = Chr(0)
    End Sub

    ''' <summary>
    ''' Skips blank and read-only boxes. For the type box, Visual Basic cases do not fall through,
    ''' so only "AB+" collapses splitter panel 1. The other nine listed codes are accepted without
    ''' any action. An unknown code shows a message, selects the text and cancels, which keeps focus
    ''' in the box.
    ''' </summary>
    Private Sub txtPromoName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPromoName.Validating, txtMatchGroup.Validating, txtMatchItem.Validating, txtPDateE.Validating, txtCheckItem.Validating, txtCheckGroup.Validating, txtPromoType.Validating, txtPriceCode.Validating, txtMatchQty.Validating, txtStoreID.Validating, txtRemark.Validating, txtUserID.Validating, txtAvailTime.Validating, txtPDateB.Validating

        On Error GoTo Err_Renamed

        Dim vTextBox As System.Windows.Forms.TextBox = TryCast(sender, System.Windows.Forms.TextBox)
        If Trim(vTextBox.Text) = "" Then Exit Sub

        If vTextBox.ReadOnly Then Exit Sub

        If vTextBox Is txtAvailTime Then

        End If
        If vTextBox Is txtPromoType Then
            Select Case Trim(txtPromoType.Text)
                Case PromoType_TA
                Case PromoType_II
                Case PromoType_KK
                Case PromoType_TP
                Case PromoType_GG
                Case PromoType_TD
                Case PromoType_AB
                Case PromoType_JJ
                Case PromoType_SD
                Case PromoType_ABPlus
                    C1Splitter.Panels(1).Collapsed = True
                    C1Splitter.Refresh()
                Case Else
                    lblMsg.Text = _T("促銷類型錯誤", "")
                    vTextBox.SelectAll()
                    e.Cancel = True
            End Select
        End If

Exit_Renamed:
        On Error Resume Next
        Exit Sub

Err_Renamed:
        ErrorProc("fmPromo_Validating")
        Resume Exit_Renamed
        Resume Next
    End Sub

    ''' <summary>
    ''' Double-clicking either date box opens the date picker. If a date is chosen it is written as
    ''' yyyy/MM/dd. Read-only boxes ignore the double-click.
    ''' </summary>
    Private Sub txtPDateB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPDateB.DoubleClick, txtPDateE.DoubleClick
        Dim TextBox As System.Windows.Forms.TextBox = TryCast(sender, System.Windows.Forms.TextBox)

        If TextBox.ReadOnly Then Exit Sub

        If frmDate.PickDate("", "") Then
            TextBox.Text = FormatFS(frmDate.DatePicked, "yyyy/MM/dd")
        End If
    End Sub

    ''' <summary>
    ''' Fills the picker grid with each type code and its label after the header row, then writes
    ''' the chosen code into the type box. If the pick is cancelled, the box is left unchanged.
    ''' </summary>
    Private Sub txtPromoType_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPromoType.DoubleClick
        On Error GoTo Err_Renamed
        If txtPromoType.ReadOnly Then
        Else
            Dim vfg As FitsGrid
            Dim frmCb As New frmCombo
            With frmCb
                vfg = New FitsGrid(.fgCode)
                With vfg
                    .Rows = 1
                    .AddRow("TA" & vbTab & "滿額加購")
                    .AddRow("TD" & vbTab & "滿額折扣")
                    .AddRow("II" & vbTab & "同商品第二件折扣")
                    .AddRow("AB" & vbTab & "組合特價")
                    .AddRow("AB+" & vbTab & "組合特價二")
                    .AddRow("KK" & vbTab & "買N送一")
                    .AddRow("JJ" & vbTab & "滿N件折扣")
                    .AddRow("SD" & vbTab & "單項促銷")
                    .AddRow("TP" & vbTab & "全類別促銷")
                    .AddRow("GG" & vbTab & "自訂群組")
                End With
                Dim vStr As String = ""

                Dim vPic As String
                vPic = ""
                If Not .PickList(vStr, vPic, "", "") Then Exit Sub
                txtPromoType.Text = vStr
            End With
        End If

Exit_Renamed:
        On Error Resume Next
        Exit Sub

Err_Renamed:
        ErrorProc("fmPromo_txtPromoType_DblClick")
        Resume Exit_Renamed
        Resume Next

    End Sub

    Private Sub txtPDateB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPDateB.TextChanged

    End Sub


    ''' <summary>
    ''' initForm runs after InitializeComponent, so the controls it touches already exist.
    ''' </summary>
    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()

    End Sub
    ''' <summary>
    ''' After confirmation, drops PromoL2 and calls CheckTable_PromoL2. The rules stored in that
    ''' table are lost, as the confirmation text warns. DoEvents lets the UI process pending
    ''' messages between the two steps.
    ''' </summary>
    Private Sub cmdRebuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRebuild.Click
        On Error GoTo Err_Renamed
        Dim vStr As String = _T("將會清除現有促銷設定, 是否要重建資料庫?", "")
        If frmSure.ShowMsg(vStr, "", True) = True Then

            FitsDB.goFC.SQL = "drop table PromoL2 "
            FitsDB.goFC.Execute("", 0)
            DoEvents()
            CheckTable_PromoL2()

            vStr = _T("重建資料庫完成", "")
            frmMsg.ShowMsg(vStr, "", False)
        End If
Exit_Renamed:
        On Error Resume Next
        ' Runs on both the normal path and the error path, so the form is always re-enabled and
        ' the cursor reset.
        Me.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

Err_Renamed:
        ErrorProc("fmPromo_cmdRebuild_Click")
        Resume Exit_Renamed
        Resume Next
    End Sub

End Class
