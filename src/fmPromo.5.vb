' Computes promotional discounts for the order held in a grid. It first deletes rows whose item
' type is PD from both the grid and the OrderI table. It then expands each qualifying order line
' into one PromoItem per unit and matches each unit against the rule rows in mfgCheck. Each
' promotion that fires writes a discount line through writeDO and tags the units it consumed with
' "X". A second pass applies TD rules against the order subtotal and TA rules against each unit
' still untagged. NotUseItemList is rebuilt on each call, and pbPromoAdded reports whether any
' discount was written.
Partial Public Class fmPromo
    Inherits System.Windows.Forms.Form

    '(結・準)以上ですべてのフリーメニューの商品に適用される値引き(TA/TD)とバイ　ワン　ゲット　ワン(TB)は計算処理されていません。
    'また一部未処理のプロモーションがあります。
    '2006/02/21 以上解決

#Region "Calc Promo2"
    '注文した商品を、標準化された伝票にする
    Function CalcPromo2(ByRef pGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef pbPromoAdded As Boolean, Optional ByVal psCustNo As String = "") As Boolean

        ' Any runtime error jumps to ProcError, which reports it under the name fmPromo_CalcPromo2
        ' and leaves through Exit_P, returning lb as it stood at that moment.
        On Error GoTo ProcError

        Dim lb As Boolean = False
        ' Reset before the first early exit, so every path that leaves without a discount reports
        ' False to the caller.
        pbPromoAdded = False

        Dim fg As New FitsGrid(pGrid)

        Dim llTAValue As Decimal
        Dim llReduced As Decimal
        Dim llSubTotal As Decimal
        Dim lsSql As String
        Dim aPromo As PROMOL2

        Dim lItem As DiscountItem
        Dim aDOItem As List(Of DiscountItem)

        Dim lbSplit As Boolean
        Dim lsCtrlGroup As String
        Dim lbFirst As Boolean
        Dim ii As Integer
        Dim kk As Integer
        Dim llNewRow As Integer
        Dim aPromoItem As PromoItem
        Dim llValue As Decimal

        Dim aPromoList As New List(Of PromoItem)
        Dim aOneItem As List(Of PromoItem)
        Dim lbPromoAdd As Boolean
        Dim aOPromo As PromoItem
        Dim lsTmp2 As String

        Dim lbIsZeroAdded As Boolean

        Dim lsTheEnd As String
        Dim lsTheTop As String
        Dim lsNowTime As String
        Dim llLoopCount As Integer
        Dim llTmp As Integer
        Dim kk2 As Integer
        Dim liRowIdx As Integer
        Dim llSum As Decimal
        Dim bk As Integer
        Dim lValue As Decimal

        Dim liTmpI As Integer
        Dim lItem2 As DiscountItem

        Dim index As Integer
        Dim lItem1 As DiscountItem

        Dim sDefine As String
        Dim sFirstItem As String


        Dim li As Integer
        Dim lbFoundI As Boolean
        Dim sFirst As String

        Dim row As Integer
        Dim item As String
        Dim i As Integer

        Dim lcTmp As Decimal

        ' In the normal path NotUseItemList ends up holding each screened line, with the units
        ' consumed by promotions taken out of its quantity.
        NotUseItemList.Clear()

        ' A grid with only its header row has no order lines, so the function returns its default
        ' False and does nothing else.
        If fg.Rows = 1 Then
            Exit Function
        End If

        ' Walks from the bottom up so RemoveRow does not shift rows still to be visited. Each PD
        ' row is deleted from OrderI by the number in FGTMP_RNo and then from the grid, so the
        ' calculation below starts from an order without those rows.
        For item_row As Integer = fg.Rows - 1 To 1 Step -1
            row = Val(fg(item_row, FGTMP_RNo))
            item = fg(item_row, 7)
            If item = "PD" Then
                bmADODB.vSQL = "Delete From OrderI Where RNo = " & row
                FitsDB.goFC.Execute(bmADODB.vSQL, 0)

                fg.RemoveRow(item_row)
            End If
        Next

        'プロモーションを見る

        If mfgCheck.Rows = 1 Then
            ' With no rule rows in mfgCheck there is nothing to match. Every line is copied into
            ' NotUseItemList unchanged and the function returns False.
            For i = 1 To fg.Rows - 1
                Dim aItem As New DiscountItem

                aItem.ItemName = fg(i, 1)
                aItem.TypeNo = CInt(fg(i, 8))
                aItem.Qty = ValFS(fg(i, 3))
                aItem.Price = ValFS(fg(i, 5))
                aItem.Amt = ValFS(fg(i, 4))
                aItem.ItemType = fg(i, 7)
                aItem.ItemNote = fg(i, 10)

                NotUseItemList.Add(aItem)
            Next
            Exit Function
        End If

        If gsTableService = "Y" Then
            miListNo = 1
        Else
            miListNo = 90 'フリーメニュー以外のアルコールを判定する
        End If

        Dim gItemName As String
        Dim gAmt As Decimal
        Dim gQty As Integer
        Dim gTypeNo As String
        Dim gPrice As Decimal
        Dim gFlag As String
        Dim gItemType As String
        Dim gItemNote As String

        ' Each line is screened first. An adjustment line (amount 0 but non-zero price), a line
        ' flagged D, or a line whose definition in column 2 starts with ND is kept out of both
        ' NotUseItemList and promotion matching.
        For i = 1 To fg.Rows - 1
            gItemName = fg(i, 1)
            gAmt = ValFS(fg(i, 4))
            gQty = CInt(ValFS(fg(i, 3)))
            gPrice = ValFS(fg(i, 5))
            gFlag = fg(i, 6)
            sDefine = fg(i, 2)
            gItemNote = fg(i, 15)
            gItemType = fg(i, 7)
            gTypeNo = fg(i, 8)

            '説明　プロモーション対象外
            '①調整の行に対する処理
            '（合計が０）　かつ（単価が０以外）の時対象外
            '②セット売りのItem=[S2]は対象外
            '③セット売りのItem=[SX]は対象外
            '④値引(MinusGrp)は対象外

            '行単位で計算をする
            '①調整行は対象外 (Dには設定されていない、D以外)
            'もし、定義に　ND*が設定されていたら　除外するイベントなので対象外

            If gAmt = 0 And Not gPrice = 0 Then
            ElseIf gFlag = "D" Then
            ElseIf bmBase.LeftFS(sDefine, 2) = "ND" Then
            Else

                ' Every screened line enters NotUseItemList, including set lines and
                ' negative-price lines that cannot join a promotion, so those stay listed at their
                ' full quantity.
                Dim bItem As New DiscountItem
                bItem.ItemName = fg(i, 1)
                bItem.TypeNo = CInt(fg(i, 8))
                bItem.Qty = ValFS(fg(i, 3))
                bItem.Price = ValFS(fg(i, 5))
                bItem.Amt = ValFS(fg(i, 4))
                bItem.ItemType = fg(i, 7)
                bItem.ItemNote = fg(i, 10)

                NotUseItemList.Add(bItem)

                If (gItemType = "S2") Or (gItemType = "SX") Then
                ElseIf gPrice < 0 Then
                Else
                    ' Only items known to mItemDict become candidates. A line with Qty 3 yields
                    ' three units, and each carries the index of its NotUseItemList entry as
                    ' RefIdx so consumed units can be subtracted from that line later.
                    If mItemDict.ContainsKey(gItemName) Then
                        For j As Integer = 1 To gQty
                            Dim aItem As New PromoItem(gTypeNo, gItemName, gPrice, gItemNote, NotUseItemList.Count - 1)
                            aPromoList.Add(aItem)
                        Next
                    End If

                End If


            End If
        Next

        If aPromoList.Count <> 0 Then

            'プロモーションを計算する

            aPromoList.Sort()
            ' Units are handled in the list's sorted order, so earlier units get first claim on
            ' partners.
            For i = 0 To aPromoList.Count - 1

                aPromoItem = aPromoList(i)

                llValue = 0

                aOneItem = New List(Of PromoItem)

                ' A unit tagged X was already consumed, as a partner of an earlier unit or by a
                ' group rule, and is skipped.
                If aPromoItem.Tag = "X" Then
                Else

                    ' ii is the rule-row cursor and llValue is the running price total for the
                    ' rule being tried, seeded with this unit's own price.
                    ii = 0
                    llValue = aPromoItem.Price


                    ' Each pass finds the next mfgCheck row whose CheckItem equals this unit's
                    ' name, starting one row after the previous hit. A negative result ends the
                    ' search and leaves the unit without a per-item promotion.
                    Do While (ii >= 0 And ii < mfgCheck.Rows)
                        ii += 1
                        ii = mfgCheck.FindRow(aPromoItem.ItemName, ii, "CheckItem")
                        If ii < 0 Then
                            Exit Do
                        End If
                        aPromo = New PROMOL2

                        aPromo.MatchItem = mfgCheck.Item(ii, "MatchItem")
                        aPromo.MatchGroup = mfgCheck.Item(ii, "MatchGroup")
                        aPromo.MatchQty = Val(mfgCheck.Item(ii, "MatchQty"))
                        aPromo.PromoType = mfgCheck.Item(ii, "PromoType")
                        aPromo.PriceCode = CDec(mfgCheck.Item(ii, "PriceCode"))
                        aPromo.CheckGroup = CStr(fgCheck(ii, "checkgroup"))
                        aPromo.MatchItem = mfgCheck.Item(ii, "MatchItem")
                        aPromo.MatchGroup = mfgCheck.Item(ii, "MatchGroup")
                        aPromo.AvailTime = mfgCheck.Item(ii, "AvailTime")
                        aPromo.PromoName = mfgCheck.Item(ii, "PromoName")
                        aPromo.Remark = mfgCheck.Item(ii, "Remark")

                        ' Rules whose Remark starts with v (either case) need a customer number
                        ' and are skipped when psCustNo is empty.
                        If (LeftFS(aPromo.Remark.ToLower, 1) = "v") And psCustNo = "" Then
                            Continue Do
                        End If
                        ' MatchQty is the number of partner units needed besides this one, with 0
                        ' treated as 1.
                        If aPromo.MatchQty = 0 Then
                            aPromo.MatchQty = 1
                        End If

                        '2006/12/22
                        If aPromo.PromoType = PromoType_TA Or aPromo.PromoType = PromoType_TD Then Continue Do
                        'ランチいくつか安くなります(KK型)
                        If aPromo.PromoType = PromoType_KK Then
                            ' TA and TD rules are skipped here because they are handled after this
                            ' pass. For KK, PriceCode is the number of free units (0 becomes 1)
                            ' and MatchQty grows by PriceCode - 1, so MatchQty 2 with PriceCode 2
                            ' needs three partners.
                            If aPromo.PriceCode = 0 Then
                                aPromo.PriceCode = 1
                            End If
                            aPromo.MatchQty += (aPromo.PriceCode - 1)
                        End If

                        ' For II and JJ the current unit counts toward MatchQty, so one fewer
                        ' partner is needed: MatchQty 2 needs one partner.
                        If aPromo.PromoType = PromoType_II Or aPromo.PromoType = PromoType_JJ Then
                            aPromo.MatchQty -= 1
                        End If
                        ' An AvailTime longer than 8 characters is read as a window. The first
                        ' four characters are the start and the last four the end, compared with
                        ' the current time as HHmm strings, so 1100-1400 admits 1100 through 1400
                        ' inclusive.
                        If aPromo.AvailTime.Length > 8 Then
                            Dim lsTimeTo As String
                            lsTimeTo = LeftFS(aPromo.AvailTime, 4)
                            Dim lsTimeFrom As String
                            lsTimeFrom = RightFS(aPromo.AvailTime, 4)
                            lsNowTime = FormatFS(Now, "HHmm")
                            If lsNowTime < lsTimeTo Then Continue Do
                            If lsNowTime > lsTimeFrom Then Continue Do
                        End If
                        If aPromo.PromoType = PromoType_SD Then
                            'すべて商品から商品金額割り引き
                            Dim llReduce As Decimal = 0
                            ' SD discounts this unit alone. PriceCode is read three ways: a
                            ' negative value is an amount off (-50 takes 50), 1 or more is the new
                            ' price (price 500 with code 380 takes 120), and below 1 is a
                            ' multiplier rounded half up (500 at 0.8 gives Int(400.5) = 400,
                            ' taking 100).
                            If aPromo.PriceCode < 0 Then
                                llReduce = aPromo.PriceCode * -1
                            ElseIf aPromo.PriceCode >= 1 Then
                                llReduce = aPromoItem.Price - aPromo.PriceCode
                            Else
                                llReduce = aPromoItem.Price - Int(aPromoItem.Price * aPromo.PriceCode + 0.5)
                            End If
                            ' One discount row of quantity 1 is written and the unit is tagged X
                            ' so no later rule uses it. Exit Do then moves on to the next unit.
                            writeDO(fg, aPromo.PromoName, llReduce, 1, False)
                            pbPromoAdded = True
                            aPromoItem.Tag = "X"
                            Exit Do
                        End If

                        If aPromo.PromoType = PromoType_TP Then
                            'すべての商品の中から商品金額割り引き
                            Dim llReduce As Decimal = 0

                            If aPromo.MatchItem = "TOTAL" Then
                                For kk2 = 1 To fg.Rows - 1
                                Next
                            Else
                                ' TP gathers every untagged unit, this one included, whose TypeNo
                                ' equals MatchGroup numerically, and sums their reductions into
                                ' one row. The outer loop reassigns aPromoItem from aPromoList(i)
                                ' on its next pass.
                                For Each aPromoItem In aPromoList
                                    If aPromoItem.Tag <> "X" AndAlso ValFS(aPromo.MatchGroup) = ValFS(aPromoItem.TypeNo) Then
                                        If aPromo.PriceCode < 0 Then
                                            llReduce += aPromo.PriceCode * -1
                                        ElseIf aPromo.PriceCode >= 1 Then
                                            llReduce += aPromoItem.Price - aPromo.PriceCode
                                        Else
                                            llReduce += aPromoItem.Price - _
                                            Int(aPromoItem.Price * aPromo.PriceCode + 0.5)
                                        End If
                                        aPromoItem.Tag = "X"
                                    End If
                                Next
                            End If
                            ' When no unit matched, no row is written, but the TP rule still ends
                            ' the rule search for this unit.
                            If llReduce <> 0 Then
                                writeDO(fg, aPromo.PromoName, llReduce, 1, False)
                                pbPromoAdded = True
                                Exit Do
                            End If


                            Exit Do
                        End If
                        'TP割り引きここまで


                        If aPromo.PromoType = PromoType_ABPlus Then  '2003 1 20
                            ' For ABPlus, llValue starts at 0 instead of this unit's price and
                            ' later takes only the first partner's price.
                            llValue = 0
                        End If

                        ' JJ and ABPlus scan the units from the front, while every other type
                        ' scans from the back and so tends to take later units in sorted order as
                        ' partners.
                        Dim bAscendore As Boolean = False
                        '更に割引の行を追加するかい？(ABとABプラスは行は同じ) 2003/1/15
                        If (aPromo.PromoType = PromoType_JJ Or _
                        aPromo.PromoType = PromoType_ABPlus) Then
                            bAscendore = False    'ABランチとABプラスプロモーションは最後から呼ぶ
                        Else
                            bAscendore = True
                        End If

                        aOneItem.Clear()
                        'ASCとDESCで動きを変えている
                        For jji As Integer = 0 To aPromoList.Count - 1
                            ' Backward scans insert at the front and forward scans append, so
                            ' aOneItem always holds partners in list order. KK relies on that
                            ' order when it sums the first partners.
                            Dim ji As Integer = 0
                            If bAscendore = False Then
                                ji = jji
                            Else
                                ji = aPromoList.Count - jji - 1
                            End If

                            aOPromo = aPromoList(ji)    'これはすべての注文の商品を取得する

                            If aOPromo.Tag = "X" Then    '計算済みだったら続行
                                Continue For
                            End If
                            ' A unit matches when its name equals MatchItem or its CtrlFlag equals
                            ' MatchGroup, with empty rule fields ignored. The current unit is
                            ' never its own partner.
                            If ji <> i Then    'kをカレントIndexと比較して同じでない場合

                                'ABプロモーションとABプラスプロモーションが続けてあっても 2003 01/20
                                'ABプラスプロモーションは割引き商品が１つしか追加されないので２つ目のAB＋で計算する
                                If ((aOPromo.ItemName = aPromo.MatchItem) And aPromo.MatchItem <> "") _
                                OrElse ((aOPromo.CtrlFlag = aPromo.MatchGroup) _
                                And aPromo.MatchGroup <> "") Then

                                    If bAscendore = True Then
                                        aOneItem.Insert(0, aOPromo)
                                    Else
                                        aOneItem.Add(aOPromo)
                                    End If

                                    ' Other types add every partner's price, so AB and JJ price
                                    ' the whole set, this unit included.
                                    If aPromo.PromoType = PromoType_ABPlus Then
                                        If llValue = 0 Then
                                            llValue = aOPromo.Price
                                        End If
                                    Else
                                        llValue += aOPromo.Price
                                    End If

                                End If

                                'プロモーションが適用された場合
                                If CDec(aOneItem.Count) = aPromo.MatchQty Then

                                    ' The rule fires once exactly MatchQty partners are gathered,
                                    ' using the same PriceCode reading as SD. The blank type and
                                    ' II reduce this unit's price. AB, ABPlus and JJ reduce
                                    ' llValue instead, so AB with PriceCode 800 on units of 500
                                    ' and 450 takes 950 - 800 = 150.
                                    Dim LReduce As Decimal = 0
                                    Select Case aPromo.PromoType
                                        Case ""
                                            If aPromo.PriceCode < 0 Then
                                                LReduce = aPromo.PriceCode * -1
                                            ElseIf aPromo.PriceCode >= 1 Then
                                                LReduce = aPromoItem.Price - aPromo.PriceCode
                                            Else
                                                LReduce = aPromoItem.Price - _
                                                Int(aPromoItem.Price * aPromo.PriceCode + 0.5)
                                            End If
                                        ' For AB and ABPlus a PriceCode of 0 takes the whole
                                        ' llValue, making the set free.
                                        Case PromoType_ABPlus
                                            If aPromo.PriceCode < 0 Then
                                                LReduce = Val(aPromo.PriceCode) * -1
                                            ElseIf aPromo.PriceCode >= 1 Or aPromo.PriceCode = 0 Then
                                                LReduce = llValue - aPromo.PriceCode
                                            Else
                                                LReduce = llValue - _
                                                Int(llValue * aPromo.PriceCode + 0.5)
                                            End If
                                        Case PromoType_AB
                                            If aPromo.PriceCode < 0 Then
                                                LReduce = Val(aPromo.PriceCode) * -1
                                            ElseIf aPromo.PriceCode >= 1 Or aPromo.PriceCode = 0 Then
                                                LReduce = llValue - aPromo.PriceCode
                                            Else
                                                LReduce = llValue - _
                                                Int(llValue * aPromo.PriceCode + 0.5)
                                            End If
                                        Case PromoType_II
                                            If aPromo.PriceCode < 0 Then
                                                LReduce = aPromo.PriceCode * -1
                                            ElseIf aPromo.PriceCode >= 1 Then
                                                LReduce = aPromoItem.Price - aPromo.PriceCode
                                            Else
                                                LReduce = aPromoItem.Price - _
                                                Int(aPromoItem.Price * aPromo.PriceCode + 0.5)
                                            End If
                                        Case PromoType_JJ
                                            If aPromo.PriceCode < 0 Then   'プライスコードが－の時値引単価表示
                                                LReduce = aPromo.PriceCode * -1
                                            ElseIf aPromo.PriceCode >= 1 Then
                                                LReduce = llValue - aPromo.PriceCode
                                            Else
                                                LReduce = llValue - _
                                                Int(llValue * aPromo.PriceCode + 0.5)
                                            End If
                                        ' KK frees this unit plus the first PriceCode - 1
                                        ' partners. With this unit at 600, partners at 500, 400
                                        ' and 300, and PriceCode 2, the reduction is 600 + 500 =
                                        ' 1100.
                                        Case PromoType_KK
                                            LReduce += aPromoItem.Price
                                            For jjj As Integer = 1 To aPromo.PriceCode - 1
                                                LReduce += aOneItem(jjj - 1).Price
                                            Next
                                    End Select
                                    ' The set is written as one row of quantity 1. This unit and
                                    ' all its partners are tagged X, and NextProc leaves both
                                    ' loops for the next unit.
                                    writeDO(fg, aPromo.PromoName, LReduce, 1, False)
                                    pbPromoAdded = True
                                    aPromoItem.Tag = "X"
                                    For Each aOPromo In aOneItem
                                        aOPromo.Tag = "X"
                                    Next
                                    aOneItem.Clear()

                                    GoTo NextProc
                                End If
                            End If
                        Next
                        ' No set completed under this rule, so the total and partner list are
                        ' reset before the next matching rule row. Tags are only set when a rule
                        ' fires, so a failed rule consumes nothing.
                        llValue = aPromoItem.Price
                        aOneItem.Clear()
                    Loop
                End If
NextProc:
            Next
            Dim bItem1 As DiscountItem
            ' Each consumed unit takes one from the Qty of the DiscountItem at its RefIdx and
            ' recomputes Amt as Price * Qty. A line of 3 at 400 with two units consumed ends at
            ' Qty 1 and Amt 400.
            For Each aOPromo In aPromoList
                If aOPromo.Tag = "X" Then
                    lItem = NotUseItemList(aOPromo.RefIdx)
                    lItem.Qty -= 1
                    lItem.Amt = lItem.Price * lItem.Qty
                End If
            Next

            ' Lines whose units were all consumed drop out; walking backward keeps RemoveAt from
            ' shifting indexes still to be visited.
            For i = NotUseItemList.Count - 1 To 0 Step -1
                lItem = NotUseItemList(i)
                If lItem.Qty <= 0 Then
                    NotUseItemList.RemoveAt(i)
                End If
            Next
        End If

        ' The second pass runs only if some rule row has type TA or TD; otherwise the function
        ' returns True here.
        ii = mfgCheck.FindRow(PromoType_TA, 1, "PromoType")
        If ii < 0 Then
            ii = mfgCheck.FindRow(PromoType_TD, 1, "PromoType")
            If ii < 0 Then
                lb = True
                GoTo Exit_P
            End If
        End If
        ' A fresh record is reused by both loops below, and each loop overwrites the fields it
        ' reads.
        aPromo = New PROMOL2

        '次は、フリーメニューの値引等の処理
        'フリーメニュー全品対象の値引きを計算する
        llTAValue = 0

        ' llSubTotal sums column 4 of every row the grid holds at this point, each rounded by
        ' FormatFS to a whole number.
        For i = 1 To fg.Rows - 1
            llSubTotal += ValFS(FormatFS(fg(i, 4), "#0"))
        Next
        llReduced = 0
        ' llReduced is the list price of all units consumed in the first pass and is used only by
        ' TOTAL2 rules.
        For Each aPromoItem In aPromoList
            If aPromoItem.Tag = "X" Then
                llReduced += aPromoItem.Price
            End If
        Next

        'フリーメニュー全品で置き換わる処理をする 2003/01/27  例:すべて中生でお値段ごくじょうになります（定額型）
        llTAValue = 0
        For i = 1 To mfgCheck.Rows - 1
            aPromo.PromoType = mfgCheck.Item(i, "PromoType") 'ふりーめにゅーすべて
            aPromo.CheckItem = mfgCheck.Item(i, "CheckItem")
            aPromo.AvailTime = mfgCheck.Item(i, "AvailTime")
            aPromo.PriceCode = CDec(mfgCheck.Item(i, "PriceCode"))
            aPromo.PromoName = mfgCheck.Item(i, "PromoName")
            aPromo.MatchQty = Val(mfgCheck.Item(i, "MatchQty"))
            ' Only TD rules are applied in this loop, with MatchQty acting as the minimum
            ' subtotal.
            If (aPromo.PromoType = PromoType_TD) Then
                If aPromo.AvailTime.Length > 8 Then
                    Dim llTimeFrom As String
                    Dim llTimeTo As String
                    llTimeFrom = LeftFS(aPromo.AvailTime, 4)
                    llTimeTo = RightFS(aPromo.AvailTime, 4)
                    lsNowTime = FormatFS(Now, "HHmm")
                    If lsNowTime < llTimeFrom Then Continue For
                    If lsNowTime > llTimeTo Then Continue For
                End If

                ' The first TD rule inside its window whose threshold is met ends the loop, even
                ' when its PriceCode is 1 or more and nothing is written.
                If aPromo.MatchQty <= llSubTotal Then
                    If aPromo.PriceCode < 0 Then  '定額の場合
                        llTAValue = aPromo.PriceCode * -1
                        ' A negative PriceCode is an amount granted once per full MatchQty of
                        ' subtotal. Subtotal 7500, MatchQty 3000 and PriceCode -500 write 500 with
                        ' quantity 7500 \ 3000 = 2.
                        writeDO(fg, aPromo.PromoName, llTAValue, If(CLng(aPromo.MatchQty) > 0, CInt(CLng(llSubTotal) \ CLng(aPromo.MatchQty)), 1), True)
                        pbPromoAdded = True
                        Exit For
                    ElseIf aPromo.PriceCode < 1 Then  '割引率の場合
                        ' A PriceCode below 1 is the share still paid, so subtotal 10000 at 0.9
                        ' gives Int(1000) = 1000 off. TOTAL2 first removes llReduced from the
                        ' base, and that lowered llSubTotal carries into the TA loop.
                        If aPromo.CheckItem = "TOTAL2" Then llSubTotal = llSubTotal - llReduced
                        llTAValue = llSubTotal * (1 - aPromo.PriceCode)
                        llTAValue = Int(llTAValue)
                        writeDO(fg, aPromo.PromoName, llTAValue, 1, True)
                        pbPromoAdded = True
                        Exit For
                    End If
                    Exit For
                End If
            End If
        Next
        For Each aPromoItem In aPromoList
            If aPromoItem.Tag <> "X" Then
                ' TA looks only at the first rule row whose CheckItem is this unit's name, so if
                ' that row is not TA the unit gets nothing here. Units are not tagged by this
                ' loop, so each unit of a line can get its own row.
                ii = mfgCheck.FindRow(aPromoItem.ItemName, 1, "CheckItem")
                If ii >= 0 Then
                    aPromo.PromoType = mfgCheck.Item(ii, "PromoType")
                    If aPromo.PromoType = PromoType_TA Then
                        aPromo.MatchItem = mfgCheck.Item(ii, "MatchItem")
                        aPromo.MatchGroup = mfgCheck.Item(ii, "MatchGroup")
                        aPromo.MatchQty = Val(mfgCheck.Item(ii, "MatchQty"))
                        aPromo.PromoType = mfgCheck.Item(ii, "PromoType")
                        aPromo.PriceCode = CDec(mfgCheck.Item(ii, "PriceCode"))
                        aPromo.CheckGroup = CStr(fgCheck(ii, "checkgroup"))
                        aPromo.MatchItem = mfgCheck.Item(ii, "MatchItem")
                        aPromo.MatchGroup = mfgCheck.Item(ii, "MatchGroup")
                        aPromo.AvailTime = mfgCheck.Item(ii, "AvailTime")
                        aPromo.PromoName = mfgCheck.Item(ii, "PromoName")
                        If aPromo.AvailTime.Length > 8 Then
                            Dim llTimeFrom As String
                            Dim llTimeTo As String
                            llTimeFrom = LeftFS(aPromo.AvailTime, 4)
                            llTimeTo = RightFS(aPromo.AvailTime, 4)
                            lsNowTime = FormatFS(Now, "HHmm")
                            If lsNowTime < llTimeFrom Then Continue For
                            If lsNowTime > llTimeTo Then Continue For
                        End If
                        ' The rest of the subtotal, without this unit, must still reach MatchQty:
                        ' subtotal 3000, price 500 and MatchQty 2000 qualify because 2500 is not
                        ' below 2000.
                        If (llSubTotal - aPromoItem.Price) < aPromo.MatchQty Then Continue For
                        ' Here a non-negative PriceCode is the new unit price, so 0 makes the unit
                        ' free, and a negative one is an amount off.
                        If aPromo.PriceCode >= 0 Then
                            llTAValue = aPromoItem.Price - aPromo.PriceCode
                        Else
                            llTAValue = aPromo.PriceCode * -1
                        End If
                        writeDO(fg, aPromo.PromoName, llTAValue, 1, True)
                        pbPromoAdded = True
                        ' Each TA discount lowers the subtotal, so later units face a smaller
                        ' subtotal in the threshold check.
                        llSubTotal = llSubTotal - llTAValue

                    End If
                End If
            End If
        Next

        ' Without table service, column 0 is renumbered 1, 2, 3 and so on down the grid, keeping
        ' the numbers consecutive after the PD rows were removed.
        If gsTableService = "Y" Then
        Else
            '2004/04/15 項目を追加
            liTmpI = 1
            For i = 1 To fg.Rows - 1
                fg(i, 0) = liTmpI
                liTmpI += 1
            Next
        End If
        ' Reaching this line means both passes ran, so the function returns True.
        lb = True

Exit_P:
        On Error Resume Next
        Return (lb)

ProcError:
        ErrorProc("fmPromo_CalcPromo2")
        GoTo Exit_P
        Resume Next
    End Function
#End Region

End Class
