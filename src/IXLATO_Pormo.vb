' Calculates promotional discounts for an order or purchase-order grid and writes each one back as
' a negative-price row. The constructor loads order-total promos (codes BK, DP, CM, OG, OP) as
' BulkPromo and item-group promos (G1–G3 as ItemPromo, G4–G5 as ItemPromoPrice) from xxCode rows
' whose CodeType is PromoSetting, keeping only those with tiers for the current store kind. Each
' setting's Remark holds tiers separated by '#', each written as limit@discount@kind. CalcPromo
' deletes earlier promo rows, feeds eligible rows to the item rules by CtrlFlag, then chooses
' between the bulk discount alone and item discounts plus bulk on the remainder.
Option Strict Off
Option Explicit On

Public Class IXLATO_Pormo

#Region "Inner class"
    ''' <summary>
    ''' Snapshot of one order row kept by ItemPromoPrice; ordering and equality use Price only, so
    ''' sorting a list of these puts the cheapest unit price first, and two rows with the same price
    ''' compare equal regardless of name or quantity.
    ''' </summary>
    Private Class OrderItem
        Implements IComparable(Of OrderItem)
        Implements IEquatable(Of OrderItem)

        Public Property ItemName As String
        Public Property Price As Decimal
        Public Property Qty As Decimal
        Public Property Amt As Decimal
        Public Sub New(psItemName As String, piQty As Decimal, pdPrice As Decimal, pdAmt As Decimal)
            ItemName = psItemName
            Price = pdPrice
            Amt = pdAmt
            Qty = piQty
        End Sub

        Public Function CompareTo(other As OrderItem) As Integer Implements IComparable(Of OrderItem).CompareTo
            Return Price.CompareTo(other.Price)
        End Function

        Public Overloads Function Equals(other As OrderItem) As Boolean Implements IEquatable(Of OrderItem).Equals
            Return Price.Equals(other.Price)
        End Function
    End Class

    ''' <summary>
    ''' One tier of a promo: Limit is the threshold a total must reach, and Discount is an integer
    ''' whose meaning depends on the rule using it (percentage payable in BulkPromo and ItemPromo,
    ''' free-unit count in ItemPromoPrice).
    ''' </summary>
    Public Class PromoCondition
        Dim miLimit As Decimal = 0.0
        Public ReadOnly Property Limit As Decimal
            Get
                Return miLimit
            End Get
        End Property

        Dim miDiscount As Integer = 0
        Public ReadOnly Property Discount As Integer
            Get
                Return miDiscount
            End Get
        End Property

        ''' <summary>
        ''' Both values arrive as text; Discount is an Integer, so the parsed value is converted
        ''' implicitly under Option Strict Off and any fraction is rounded away.
        ''' </summary>
        Public Sub New(psLimit As String, psDiscount As String)
            miLimit = ValFS(psLimit)
            miDiscount = ValFS(psDiscount)
        End Sub
    End Class

    ''' <summary>
    ''' Order-total discount loaded from the PromoSetting row whose Code is the promo ID. IsEmpty
    ''' marks a promo the caller must not register; PromoID and PromoName are filled only when at
    ''' least one tier survives the store-kind filter.
    ''' </summary>
    Public Class BulkPromo
        Dim msPromoID As String = ""
        Public ReadOnly Property PromoID As String
            Get
                Return msPromoID
            End Get
        End Property

        Dim msPromoName As String = ""
        Public ReadOnly Property PromoName As String
            Get
                Return msPromoName
            End Get
        End Property

        ''' <summary>
        ''' True when the stored ProgCode begins with '@'; CalcPromo then weighs this promo against
        ''' the item promos instead of applying it alone.
        ''' </summary>
        Dim mbIsMerge As Boolean = False
        Public ReadOnly Property IsMerge As Boolean
            Get
                Return mbIsMerge
            End Get
        End Property


        Dim mbIsEmpty As Boolean = False
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return mbIsEmpty
            End Get
        End Property

        ''' <summary>
        ''' Tiers in reverse Remark order; CalcDiscount takes the first tier reached, so writing
        ''' tiers with ascending limits in Remark makes the highest qualifying tier win.
        ''' </summary>
        Dim mContentList As New List(Of IXLATO_Pormo.PromoCondition)

        Public Sub New(psPromoID As String, psStoreKind As String)
            On Error GoTo EP

            mbIsEmpty = False

            goFC.SQL = "Select * from xxCode " _
                      & " where CodeType = 'PromoSetting'" _
                      & "   and Code = " & QuotStr(psPromoID)

            Dim loRs As FitsRS = goFC.Execute("")

            Dim lsRemark As String
            Dim lsProgCode As String
            Dim larDtl As String()
            Dim lar1 As String()
            Dim lsTmp As String
            Dim lsDiscount As String
            Dim lsLimit As String
            Dim lsKind As String


            ' No row or an empty Remark leaves the promo empty, and its name and ID stay blank.
            If loRs.EOF Then
                mbIsEmpty = True
            Else
                lsRemark = loRs.Item("Remark")

                If lsRemark = "" Then
                    mbIsEmpty = True
                Else
                    mbIsMerge = False

                    lsProgCode = loRs.Item("ProgCode")

                    If lsProgCode <> "" Then
                        ' A leading '@' marks the promo as mergeable and is removed before
                        ' ProgCode is used as the list of store kinds.
                        If LeftFS(lsProgCode, 1) = "@" Then
                            mbIsMerge = True
                            lsProgCode = Mid(lsProgCode, 2)
                        End If
                    End If

                    ' A non-empty ProgCode lists the allowed store kinds and is matched by
                    ' substring; a store kind absent from it disables the whole promo, while an
                    ' empty ProgCode allows every store.
                    If lsProgCode <> "" Then
                        If lsProgCode.Contains(psStoreKind) = False Then
                            mbIsEmpty = True
                        End If
                    End If

                    If mbIsEmpty = False Then

                        larDtl = Split(lsRemark, "#")

                        ' Each '#' segment needs at least three '@'-separated parts (limit,
                        ' discount, kind); with fewer, the index error jumps to EP and the
                        ' remaining segments are not read.
                        For liIdx As Integer = larDtl.Length - 1 To 0 Step -1
                            lsTmp = larDtl(liIdx)
                            lar1 = Split(lsTmp, "@")

                            ' Limits are stored in thousands: a Remark of '1@95@#3@90@' yields the
                            ' tiers 3000→90 then 1000→95 after the reverse walk. The product is
                            ' held in a String and parsed again by PromoCondition.
                            lsLimit = ValFS(lar1(0)) * 1000D
                            lsDiscount = lar1(1)
                            lsKind = lar1(2)

                            ' An empty kind applies to every store; otherwise the tier is kept
                            ' only for the matching store kind.
                            If lsKind = "" Or lsKind = psStoreKind Then
                                mContentList.Add(New IXLATO_Pormo.PromoCondition(lsLimit, lsDiscount))
                            End If
                        Next

                        ' A promo whose tiers were all filtered out is empty, so the caller drops
                        ' it.
                        If mContentList.Count = 0 Then
                            mbIsEmpty = True
                        Else
                            msPromoName = loRs.Item("Dscp")
                            msPromoID = psPromoID
                        End If
                    End If
                End If
            End If

EndProc:
            On Error Resume Next
            Exit Sub

EP:
            Call ErrorProc("BulkPromo_New")
            GoTo EndProc
        End Sub


        ''' <summary>
        ''' Picks the first tier whose Limit piTotalAmt reaches, then discounts piCalcAmt by it; the
        ''' two amounts differ only in CalcPromo's merged case, where the tier is chosen by one
        ''' total and applied to another. Returns 0 when no tier is reached or the tier's Discount
        ''' is 0.
        ''' </summary>
        Public Function CalcDiscount(piTotalAmt As Decimal, piCalcAmt As Decimal) As Decimal
            On Error GoTo EP
            Dim ldAmt As Decimal
            Dim liDiscount As Integer = 0

            For i As Integer = 0 To mContentList.Count - 1
                If piTotalAmt >= mContentList(i).Limit Then
                    liDiscount = mContentList(i).Discount
                    Exit For
                End If
            Next
            If liDiscount = 0 Then
                Return 0D
            End If

            ' Discount is the percentage kept: the payable amount is rounded half up and the
            ' remainder is returned. For 1234 at 90, Int(1110.6 + 0.5) = 1111 is payable, so 123
            ' is returned.
            ldAmt = piCalcAmt - Int(piCalcAmt * liDiscount / 100 + 0.5D) 'ROUND_UP
            Return ldAmt
EndProc:
            On Error Resume Next
            Exit Function
EP:
            Call ErrorProc("BulkPromo_CalcDiscount")
            GoTo EndProc
        End Function

    End Class

    ''' <summary>
    ''' Item-group promo that sums the amount and quantity of rows tagged with its ID, then applies
    ''' a quantity-tier percentage and, while its dated extension row is in force, an amount-tier
    ''' percentage on top.
    ''' </summary>
    Public Class ItemPromo
        Implements IXLATO_Pormo.IPromoRule
        ''' <summary>
        ''' Never changed, so CalcPromo always handles these rules in its merged comparison.
        ''' </summary>
        Private mbIsMerge As Boolean = True

        Dim mContentList As New List(Of IXLATO_Pormo.PromoCondition)
        ''' <summary>
        ''' Amount tiers from the '&lt;ID&gt;E' setting, loaded only before its end date;
        ''' mContentList holds the quantity tiers.
        ''' </summary>
        Dim mContentList2 As New List(Of IXLATO_Pormo.PromoCondition)

        Dim miTotalAmt As Decimal = 0D
        Dim miTotalQty As Integer = 0

        ''' <summary>
        ''' Only rows whose group ID equals this promo's ID count; totals keep growing until Clear
        ''' is called.
        ''' </summary>
        Public Sub AddItem(psGroupID As String, psItemName As String, piQty As Integer, piPrice As Decimal, piAmt As Decimal) Implements IPromoRule.AddItem
            If psGroupID = msPromoID Then
                miTotalAmt += piAmt
                miTotalQty += piQty
            End If
        End Sub
        Public Function CalcDiscount() As Decimal Implements IPromoRule.CalcDiscount
            On Error GoTo EP

            Dim ldAmt As Decimal
            Dim liDiscount As Integer = 0

            For i As Integer = 0 To mContentList.Count - 1
                ' Quantity tiers compare the raw unit count against an unscaled Limit.
                If miTotalQty >= mContentList(i).Limit Then
                    liDiscount = mContentList(i).Discount
                    Exit For
                End If
            Next

            ldAmt = 0D
            ' ldAmt is the amount payable after the quantity tier; with no tier it stays the full
            ' total so the amount tier can still apply.
            If liDiscount = 0 Then
                ldAmt = miTotalAmt
            Else
                ldAmt = Int(miTotalAmt * liDiscount / 100 + 0.5D)
            End If

            liDiscount = 0
            For i As Integer = 0 To mContentList2.Count - 1
                ' Amount tiers need the total strictly above the limit, unlike the >= used for
                ' quantity tiers, and they discount the already reduced ldAmt.
                If miTotalAmt > mContentList2(i).Limit Then
                    liDiscount = mContentList2(i).Discount
                    Exit For
                End If
            Next

            If liDiscount > 0 Then
                ldAmt = Int(ldAmt * liDiscount / 100 + 0.5D)
            End If

            ' Example: total 1000, qty 3, quantity tier 2→80 gives 800 payable; amount tier 500→90
            ' then gives Int(720 + 0.5) = 720, so 280 is returned.
            Return (miTotalAmt - ldAmt)

EndProc:
            On Error Resume Next
            Exit Function
EP:
            Call ErrorProc("ItemPromoEarly_CalcDiscount")
            GoTo EndProc
        End Function

        ''' <summary>
        ''' Must run before each round of AddItem calls, since CalcPromo reuses the same rule
        ''' objects across calls.
        ''' </summary>
        Public Sub Clear() Implements IPromoRule.Clear
            miTotalAmt = 0D
            miTotalQty = 0
        End Sub

        Dim msPromoID As String = ""
        Public ReadOnly Property PromoID As String Implements IPromoRule.PromoID
            Get
                Return msPromoID
            End Get
        End Property

        Dim msPromoName As String = ""
        Public ReadOnly Property PromoName As String Implements IPromoRule.PromoName
            Get
                Return msPromoName
            End Get
        End Property

        Public ReadOnly Property TotalAmt As Decimal Implements IPromoRule.TotalAmt
            Get
                Return miTotalAmt
            End Get
        End Property

        Public ReadOnly Property TotalQty As Integer Implements IPromoRule.TotalQty
            Get
                Return miTotalQty
            End Get
        End Property


        Dim mbIsEmpty As Boolean = False
        Public ReadOnly Property IsEmpty As Boolean Implements IPromoRule.IsEmpty
            Get
                Return mbIsEmpty
            End Get
        End Property

        ''' <summary>
        ''' Loads the base setting as quantity tiers and the '&lt;ID&gt;E' setting as dated amount
        ''' tiers; the promo is empty only when neither yields a tier.
        ''' </summary>
        Public Sub New(psPromoID As String, psStoreKind As String)
            On Error GoTo EP
            Dim lsContent As String
            Dim lsEndDate As String
            Dim lsToday As String
            Dim lsPromoName As String = ""

            mbIsEmpty = False
            ' Unlike BulkPromo, the ID is set even for an empty promo.
            msPromoID = psPromoID
            lsContent = GetPromoSetting(psPromoID, psStoreKind, lsPromoName)

            If lsPromoName <> "" Then
                msPromoName = lsPromoName
            End If

            If lsContent <> "" Then
                SplitContent(mContentList, lsContent, "QTY", psStoreKind)
            End If

            ' lsPromoName is passed ByRef and not reset, so if the 'E' row is missing it keeps the
            ' base row's name; the base name wins whenever it is non-empty.
            lsContent = GetPromoSetting(psPromoID & "E", psStoreKind, lsPromoName)
            If msPromoName = "" Then
                msPromoName = lsPromoName
            End If

            If lsContent <> "" Then
                ' Dates are compared as yyMMdd strings, so the amount tiers load only while today
                ' is strictly before the end date held in the content's first six characters.
                lsToday = Format(Now, "yyMMdd")
                lsEndDate = LeftFS(lsContent, 6)

                If lsToday < lsEndDate Then
                    ' Skips the six date characters and one separator; the rest is parsed like any
                    ' Remark.
                    lsContent = Mid(lsContent, 8)
                    SplitContent(mContentList2, lsContent, "AMT", psStoreKind)
                End If
            End If

            If mContentList.Count = 0 And mContentList2.Count = 0 Then
                mbIsEmpty = True
            End If

EndProc:
            On Error Resume Next
            Exit Sub

EP:
            Call ErrorProc("ItemPromoEarly_New")
            GoTo EndProc
        End Sub

        ''' <summary>
        ''' Returns the Remark of the PromoSetting row for the given code, or an empty string when
        ''' there is no row or its non-empty ProgCode does not contain the store kind. The row's
        ''' name is passed back through psPromoName even when the store kind does not match.
        ''' </summary>
        Private Function GetPromoSetting(psPromoID As String, psStoreKind As String,
                                          ByRef psPromoName As String) As String
            On Error GoTo EP

            Dim lsProgCode As String
            GetPromoSetting = ""


            goFC.SQL = "Select * from xxCode " _
                      & " where CodeType = 'PromoSetting'" _
                      & "   and Code = " & QuotStr(psPromoID)

            Dim loRs As FitsRS = goFC.Execute("")

            If loRs.EOF = True Then Exit Function

            lsProgCode = loRs.Item("ProgCode")
            psPromoName = loRs.Item("Dscp")

            If lsProgCode <> "" Then
                If lsProgCode.Contains(psStoreKind) = False Then
                    Exit Function
                End If
            End If

            Return loRs.Item("Remark")

EndProc:
            On Error Resume Next
            Exit Function
EP:
            Call ErrorProc("ItemPromoEarly_GetPromoSetting")
            GoTo EndProc
        End Function

        ''' <summary>
        ''' Parses '#'-separated limit@discount@kind tiers into pList in reverse order, keeping
        ''' tiers whose kind is empty or equals the store kind; psLimitType 'AMT' scales limits by
        ''' 1000, anything else leaves them as written.
        ''' </summary>
        Private Sub SplitContent(ByRef pList As List(Of IXLATO_Pormo.PromoCondition),
                                 psContent As String,
                                 psLimitType As String,
                                 psStoreKind As String)

            On Error GoTo EP
            If psContent = "" Then Exit Sub

            Dim larDtl As String()
            Dim lar1() As String
            Dim lsLimit As String
            Dim lsDiscount As String
            Dim lsKind As String
            Dim lsTmp As String

            larDtl = Split(psContent, "#")

            For i As Integer = larDtl.Length - 1 To 0 Step -1
                lsTmp = larDtl(i)
                lar1 = Split(lsTmp, "@")
                lsLimit = lar1(0)
                lsDiscount = lar1(1)
                lsKind = lar1(2)

                If psLimitType = "AMT" Then
                    lsLimit = ValFS(lsLimit) * 1000D
                End If

                If lsKind = "" Or lsKind = psStoreKind Then
                    pList.Add(New PromoCondition(lsLimit, lsDiscount))
                End If
            Next

EndProc:
            On Error Resume Next
            Exit Sub
EP:
            Call ErrorProc("ItemPromoEarly_SplitContent")
            GoTo EndProc
        End Sub

        Public ReadOnly Property IsMerge As Boolean Implements IPromoRule.IsMerge
            Get
                Return mbIsMerge
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Buy-some-get-some promo: each tier means Limit paid units plus Discount free units, and the
    ''' free units are priced from the cheapest rows. Rows are kept individually because the
    ''' discount depends on which prices make up the quantity.
    ''' </summary>
    Public Class ItemPromoPrice
        Implements IPromoRule

        Dim mContentList As New List(Of PromoCondition)
        Dim mItemList As New List(Of OrderItem)

        Dim miTotalQty As Integer = 0

        Dim msPromoID As String = ""
        Public ReadOnly Property PromoID As String Implements IPromoRule.PromoID
            Get
                Return msPromoID
            End Get
        End Property

        Dim msPromoName As String = ""
        Public ReadOnly Property PromoName As String Implements IPromoRule.PromoName
            Get
                Return msPromoName
            End Get
        End Property

        ''' <summary>
        ''' Reports 0, so a rule of this type adds nothing to the merged base amount in CalcPromo.
        ''' </summary>
        Public ReadOnly Property TotalAmt As Decimal Implements IPromoRule.TotalAmt
            Get
                Return 0D
            End Get
        End Property

        Public ReadOnly Property TotalQty As Integer Implements IPromoRule.TotalQty
            Get
                Return miTotalQty
            End Get
        End Property

        Dim mbIsEmpty As Boolean = False
        Public ReadOnly Property IsEmpty As Boolean Implements IPromoRule.IsEmpty
            Get
                Return mbIsEmpty
            End Get
        End Property

        ''' <summary>
        ''' Starts True but the constructor sets it False once a non-empty Remark is found, so an
        ''' instance with tiers is handled in CalcPromo's non-merged pass.
        ''' </summary>
        Private mbIsMerge As Boolean = True

        Public Sub New(psPromoID As String, psStoreKind As String)
            On Error GoTo EP

            Dim lsRemark As String
            Dim larDtl As String()
            Dim lsTmp As String
            Dim lar1 As String()
            Dim lsLimit As String
            Dim lsDiscount As String
            Dim lsKind As String

            mbIsEmpty = False

            goFC.SQL = "Select * from xxCode " _
                      & " where CodeType = 'PromoSetting'" _
                      & "   and Code = " & QuotStr(psPromoID)

            Dim loRs As FitsRS = goFC.Execute("")

            If loRs.EOF Then
                mbIsEmpty = True
            Else
                lsRemark = loRs.Item("Remark")

                If lsRemark = "" Then
                    mbIsEmpty = True
                Else
                    mbIsMerge = False

                    larDtl = Split(lsRemark, "#")

                    For i As Integer = larDtl.Length - 1 To 0 Step -1
                        lsTmp = larDtl(i)
                        lar1 = Split(lsTmp, "@")
                        ' Limits here are plain unit counts, not scaled by 1000.
                        lsLimit = ValFS(lar1(0))
                        lsDiscount = lar1(1)
                        lsKind = lar1(2)

                        If lsKind = "" Or lsKind = psStoreKind Then
                            mContentList.Add(New IXLATO_Pormo.PromoCondition(lsLimit, lsDiscount))
                        End If
                    Next

                    If mContentList.Count = 0 Then
                        mbIsEmpty = True
                    Else
                        msPromoName = loRs.Item("Dscp")
                        msPromoID = psPromoID
                    End If
                End If

            End If

EndProc:
            On Error Resume Next
            Exit Sub
EP:
            Call ErrorProc("ItemPromoPrice_New")
            GoTo EndProc
        End Sub

        ''' <summary>
        ''' Keeps each row for pricing and adds its quantity to the total; rows for other groups are
        ''' ignored.
        ''' </summary>
        Public Sub AddItem(psGroupID As String, psItemName As String, piQty As Integer, piPrice As Decimal, piAmt As Decimal) Implements IPromoRule.AddItem
            If psGroupID = msPromoID Then
                mItemList.Add(New OrderItem(psItemName, piQty, piPrice, piAmt))
                miTotalQty += piQty
            End If
        End Sub

        ''' <summary>
        ''' Returns the value of the free units: finds the first tier whose full set (Limit +
        ''' Discount) fits in the total quantity, grants Discount free units per complete set, and
        ''' sums the prices of that many units taken from the cheapest rows.
        ''' </summary>
        Public Function CalcDiscount() As Decimal Implements IPromoRule.CalcDiscount
            On Error GoTo EP

            CalcDiscount = 0D
            If mItemList.Count = 0 Then Exit Function
            ' Ascending price through OrderItem.CompareTo, so the free units are the cheapest
            ' ones.
            mItemList.Sort()

            Dim liQty As Integer = 0
            Dim liDiscount As Integer = 0

            For i As Integer = 0 To mContentList.Count - 1
                If miTotalQty >= mContentList(i).Limit + mContentList(i).Discount Then
                    liQty = mContentList(i).Limit + mContentList(i).Discount
                    liDiscount = mContentList(i).Discount
                    Exit For
                End If
            Next
            If liQty = 0 Then Return 0D

            ' Example: a tier of 2 paid + 1 free and 7 units in total gives Int(7 / 3) × 1 = 2
            ' free units; with rows of 2 at 30 and 5 at 50, the first row covers both, so 60 is
            ' returned.
            liQty = Int(miTotalQty / liQty) * liDiscount
            If liQty = 0 Then Return 0D

            Dim ldAmt1 As Decimal = 0D

            ' Consumes rows in price order until the free-unit count is used up; a partial row
            ' contributes only the remaining units.
            For i As Integer = 0 To mItemList.Count - 1
                With mItemList(i)

                    If liQty <= .Qty Then
                        ldAmt1 += liQty * .Price
                        Exit For
                    Else
                        ldAmt1 += (.Qty * .Price)
                        liQty -= .Qty
                    End If

                End With
            Next

            CalcDiscount = ldAmt1

EndProc:
            On Error Resume Next
            Exit Function
EP:
            Call ErrorProc("ItemPromoPrice_CalcDiscount")
            GoTo EndProc
        End Function

        ''' <summary>
        ''' Must run before each round of AddItem calls; otherwise rows from an earlier calculation
        ''' stay in the list.
        ''' </summary>
        Public Sub Clear() Implements IPromoRule.Clear
            mItemList.Clear()
            miTotalQty = 0
        End Sub

        Public ReadOnly Property IsMerge As Boolean Implements IPromoRule.IsMerge
            Get
                Return mbIsMerge
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Common surface for item-group rules: CalcPromo clears them, feeds rows with AddItem, then
    ''' reads CalcDiscount, using IsMerge to decide which pass a rule belongs to and TotalAmt to
    ''' size the merged bulk base.
    ''' </summary>
    Public Interface IPromoRule
        ReadOnly Property PromoID As String
        ReadOnly Property PromoName As String

        Sub AddItem(psGroupID As String, psItemName As String, piQty As Integer, piPrice As Decimal, piAmt As Decimal)
        Function CalcDiscount() As Decimal
        Sub Clear()
        ReadOnly Property TotalAmt As Decimal
        ReadOnly Property TotalQty As Integer
        ReadOnly Property IsEmpty As Boolean
        ReadOnly Property IsMerge As Boolean
    End Interface

#End Region

    ''' <summary>
    ''' Selects the purchase-order grid layout and row format instead of the order layout, in both
    ''' writeDO and CalcPromo.
    ''' </summary>
    Dim mbCallByPO As Boolean = False

    ''' <summary>
    ''' Bulk promos keyed by code; CalcPromo picks one by customer number, defaulting to BK.
    ''' </summary>
    Dim bulkPromoList As New Dictionary(Of String, BulkPromo)

    ''' <summary>
    ''' Item rules keyed by group ID; the key is matched against each row's CtrlFlag.
    ''' </summary>
    Dim itemPromoList As New Dictionary(Of String, IPromoRule)

    ''' <summary>
    ''' Written into each generated row's item-number column.
    ''' </summary>
    Dim mvTypeNo As String = "101"
    ''' <summary>
    ''' Set by writeDO and read by CalcPromo to tell whether any promo row was written in the
    ''' current run.
    ''' </summary>
    Dim mbPromoFlag As Boolean
    ''' <summary>
    ''' Running number for generated rows; CalcPromo resets it and writeDO increments it before each
    ''' row.
    ''' </summary>
    Dim miListNo As Integer = 0


    ''' <summary>
    ''' Loads every known promo code for the StoreKind parameter and registers only the non-empty
    ''' ones, so CalcPromo sees only promos with tiers for this store.
    ''' </summary>
    Public Sub New(Optional pbCallByPO As Boolean = False)
        Dim lsStoreKind As String
        On Error GoTo EP

        mbCallByPO = pbCallByPO

        Dim loBulkPromo As IXLATO_Pormo.BulkPromo
        Dim li1 As IXLATO_Pormo.IPromoRule

        lsStoreKind = goFC.Param("StoreKind")

        loBulkPromo = New IXLATO_Pormo.BulkPromo("BK", lsStoreKind)
        If (loBulkPromo.IsEmpty = False) Then _
            bulkPromoList.Add("BK", loBulkPromo)

        loBulkPromo = New IXLATO_Pormo.BulkPromo("DP", lsStoreKind)
        If (loBulkPromo.IsEmpty = False) Then _
            bulkPromoList.Add("DP", loBulkPromo)

        loBulkPromo = New IXLATO_Pormo.BulkPromo("CM", lsStoreKind)
        If (loBulkPromo.IsEmpty = False) Then _
            bulkPromoList.Add("CM", loBulkPromo)

        loBulkPromo = New IXLATO_Pormo.BulkPromo("OG", lsStoreKind)
        If (loBulkPromo.IsEmpty = False) Then _
            bulkPromoList.Add("OG", loBulkPromo)

        loBulkPromo = New IXLATO_Pormo.BulkPromo("OP", lsStoreKind)
        If (loBulkPromo.IsEmpty = False) Then _
            bulkPromoList.Add("OP", loBulkPromo)

        ' The G rules are stored behind IPromoRule whether they are ItemPromo or ItemPromoPrice
        ' instances.
        li1 = New IXLATO_Pormo.ItemPromo("G3", lsStoreKind)
        If (li1.IsEmpty = False) Then
            itemPromoList.Add("G3", li1)
        End If

        li1 = New IXLATO_Pormo.ItemPromo("G1", lsStoreKind)
        If (li1.IsEmpty = False) Then
            itemPromoList.Add("G1", li1)
        End If

        li1 = New IXLATO_Pormo.ItemPromo("G2", lsStoreKind)
        If (li1.IsEmpty = False) Then
            itemPromoList.Add("G2", li1)
        End If

        li1 = New IXLATO_Pormo.ItemPromoPrice("G4", lsStoreKind)
        If (li1.IsEmpty = False) Then
            itemPromoList.Add("G4", li1)
        End If

        li1 = New IXLATO_Pormo.ItemPromoPrice("G5", lsStoreKind)
        If (li1.IsEmpty = False) Then
            itemPromoList.Add("G5", li1)
        End If


EndProc:
        On Error Resume Next
        Exit Sub

EP:
        Call ErrorProc("IXLATO_Pormo_New")
        GoTo EndProc
    End Sub

    ''' <summary>
    ''' Appends one promo row to the grid with the price negated, so the row amount is negative and
    ''' the row is skipped by the price filter in later CalcPromo runs. Returns True once the row is
    ''' added; on an error ErrorProc runs and False is returned.
    ''' </summary>
    Private Function writeDO(ByRef pFG As FitsGrid, pvItemName As String, pvPrice As Decimal, pvQty As Integer) As Boolean
        On Error GoTo EP
        Dim lvItem As String
        Dim lbYN As Boolean

        lbYN = False

        pFG.Row = pFG.Rows - 1
        pvPrice *= -1
        miListNo += 1

        ' Purchase-order layout: the empty leading fields place the list number at column 9, the
        ' item number at 10, name at 12, price at 13, quantity at 16, amount at 17 and 'PD' at 22,
        ' the column CalcPromo checks when removing earlier promo rows.
        If mbCallByPO Then
            lvItem = ""
            lvItem = lvItem & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            lvItem = lvItem & vbTab & miListNo
            lvItem = lvItem & vbTab & mvTypeNo
            lvItem = lvItem & vbTab
            lvItem = lvItem & vbTab & pvItemName
            lvItem = lvItem & vbTab & pvPrice
            lvItem = lvItem & vbTab & "1"
            lvItem = lvItem & vbTab & "S"
            lvItem = lvItem & vbTab & pvQty
            lvItem = lvItem & vbTab & pvQty * pvPrice
            lvItem = lvItem & vbTab & "DO" 'OpenFrom
            lvItem = lvItem & vbTab & "NS"
            lvItem = lvItem & vbTab
            lvItem = lvItem & vbTab
            lvItem = lvItem & vbTab & "PD"
            lvItem = lvItem & vbTab & gPOSID
            lvItem = lvItem & vbTab & gUserID
            lvItem = lvItem & vbTab & gUserID
            lvItem = lvItem & vbTab & gStoreID
            lvItem = lvItem & vbTab
            lvItem = lvItem & vbTab
        Else
            ' Order layout: list number at column 0, name at 1, quantity at 3, amount at 4, price
            ' at 5, item number at 8 and 'PD' at 10, the column CalcPromo checks when removing
            ' earlier promo rows.
            lvItem = miListNo
            lvItem = lvItem & vbTab & pvItemName
            lvItem = lvItem & vbTab & "S"
            lvItem = lvItem & vbTab & pvQty
            lvItem = lvItem & vbTab & pvQty * pvPrice
            lvItem = lvItem & vbTab & pvPrice
            lvItem = lvItem & vbTab & "1"
            lvItem = lvItem & vbTab & "NS"
            lvItem = lvItem & vbTab & mvTypeNo
            lvItem = lvItem & vbTab & "DO" 'OpenFrom
            lvItem = lvItem & vbTab & "PD" 'GroupRNo
            lvItem = lvItem & vbTab
            lvItem = lvItem & vbTab & "PD" 'CtrlFlag
            lvItem = lvItem & vbTab
            lvItem = lvItem & vbTab
            lvItem = lvItem & vbTab
            lvItem = lvItem & vbTab & pvPrice
            lvItem = lvItem & vbTab & "0.01"
            lvItem = lvItem & vbTab & "0.01"
            lvItem = lvItem & vbTab & "S"
            lvItem = lvItem & vbTab
            lvItem = lvItem & vbTab
        End If


        pFG.AddRow(lvItem)
        pFG.Row = pFG.Rows - 1


        mbPromoFlag = True
        lbYN = True

EndProc:
        On Error Resume Next
        Return lbYN

EP:
        Call ErrorProc("fmPromo_writeDO")
        GoTo EndProc
    End Function

    ''' <summary>
    ''' Recalculates all promos for the grid and returns True when rows were deleted or added;
    ''' pbPromoAdded reports only whether new promo rows were written.
    ''' </summary>
    Public Function CalcPromo(ByRef pGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic,
                              ByRef pbPromoAdded As Boolean,
                              Optional psCustNo As String = "") As Boolean
        On Error GoTo EP

        Dim lbYN As Boolean
        Dim loBulkPromo As IXLATO_Pormo.BulkPromo
        Dim loFG As FitsGrid = New FitsGrid(pGrid)
        Dim miAmtCol As Integer
        Dim miRNoCol, miItemNameCol, miOpenFromCol, miQtyCol As Integer
        Dim miPriceCol, miDiscountTypeCol, miItemNoCol, miTypeNoCol, miRecSignCol As Integer

        Dim lsCtrlFlag As String = ""
        Dim ldAmt As Decimal
        Dim ldPrice As Decimal
        Dim liQty As Integer
        Dim lsItemName As String
        Dim lsOpenFrom As String
        Dim lsDiscountType As String
        Dim lsRecSign As String

        Dim lsCaseCode As String
        Dim lsTable As String


        Dim lvDiffAmt As Decimal
        Dim lvDiffPrice As Decimal

        Dim liBulkAmt As Decimal
        Dim liItemPromoAmt As Decimal
        Dim liGIFT3Amt As Decimal
        Dim liPROMOAmt As Decimal
        Dim ldMergeBulkAmt As Decimal

        ' Column indexes differ between the purchase-order and order grids; lsTable names the
        ' table whose records match the grid rows.
        If mbCallByPO Then
            lsTable = "PO_I"

            miRNoCol = 0
            miItemNoCol = 10
            miItemNameCol = 12
            miPriceCol = 13
            miDiscountTypeCol = 14
            miRecSignCol = 15
            miQtyCol = 16
            miAmtCol = 17
            miOpenFromCol = 19
            miTypeNoCol = 22

        Else
            lsTable = "OrderI"

            miItemNameCol = 1
            miRecSignCol = 2
            miQtyCol = 3
            miAmtCol = 4
            miPriceCol = 5
            miDiscountTypeCol = 6
            miOpenFromCol = 7
            miItemNoCol = 8
            miRNoCol = 23
            miTypeNoCol = 10
        End If

        ' With no promos loaded or only the header row, the function returns False and
        ' pbPromoAdded is left unchanged.
        If bulkPromoList.Count = 0 And itemPromoList.Count = 0 Then Exit Function
        If loFG.Rows = 1 Then Exit Function

        mbPromoFlag = False

        lbYN = False

        ' A grid holding either of the two named order rows jumps to Skip before old promo rows
        ' are deleted, so it keeps its current rows and pbPromoAdded becomes False.
        For r1 As Integer = 1 To loFG.Rows - 1
            lsItemName = loFG.Item(r1, miItemNameCol)
            If lsItemName = "訂單訂金" Or lsItemName = "訂單提貨" Then
                GoTo Skip
            End If
        Next

        Dim lRNo As Integer
        Dim lstmp As String

        ' Walks bottom-up so RemoveRow does not shift rows not yet visited; each row marked 'PD'
        ' in the type column is deleted from the grid and from lsTable by its RNo, so a
        ' recalculation replaces earlier promo rows rather than adding to them.
        For r1 As Integer = loFG.Rows - 1 To 1 Step -1
            lRNo = Val(loFG.Item(r1, miRNoCol))

            lstmp = loFG.Item(r1, miTypeNoCol)

            If lstmp = "PD" Then
                vSQL = "Delete From " & lsTable & " Where RNo = " & lRNo
                goFC.Execute(vSQL)

                loFG.RemoveRow(r1)
                lbYN = True
            End If
        Next

        ' Generated rows are numbered from 91, or from 2 for table-service orders, since writeDO
        ' increments before use.
        miListNo = 90
        If mbCallByPO = False Then
            If gsTableService = "Y" Then
                miListNo = 1
            Else
                miListNo = 90
            End If
        End If

        ' Item rules keep totals between calls, so they are reset before rows are fed in.
        For Each loPromo As IPromoRule In itemPromoList.Values
            loPromo.Clear()
        Next

        lvDiffAmt = 0D

        For r1 As Integer = 1 To loFG.Rows - 1
            lsItemName = loFG.Item(r1, miItemNameCol)

            ldAmt = ValFS(loFG.Item(r1, miAmtCol))
            liQty = ValFS(loFG.Item(r1, miQtyCol))
            ldPrice = ValFS(loFG.Item(r1, miPriceCol))

            lsDiscountType = loFG.Item(r1, miDiscountTypeCol)
            lsRecSign = loFG.Item(r1, miRecSignCol)

            lsCtrlFlag = ""
            lsOpenFrom = loFG.Item(r1, miOpenFromCol)

            lsCaseCode = loFG.Item(r1, miItemNoCol)

            ' Purchase-order grids carry no CtrlFlag column, so it is looked up in menuitem by
            ' type number and name for each row, including rows the filters below skip.
            If mbCallByPO Then
                goFC.SQL = "select CtrlFlag from menuitem " _
                        & " where typeno = " & Val(lsCaseCode) _
                        & "   and itemname = " & QuotStr(lsItemName)

                Dim loRs As FitsRS = goFC.Execute("")

                If loRs.EOF = False Then
                    lsCtrlFlag = loRs.Item("ctrlflag")
                End If
            Else
                lsCtrlFlag = loFG.Item(r1, 15)
            End If

            ' Rows skipped: zero amount at a non-zero price, S2 or SX origin, discount type D, a
            ' RecSign starting with ND, and negative prices such as promo rows.
            If ldAmt = 0 And ldPrice <> 0 Then Continue For
            If lsOpenFrom = "S2" Or lsOpenFrom = "SX" Then Continue For
            If lsDiscountType = "D" Then Continue For
            If LeftFS(lsRecSign, 2) = "ND" Then Continue For
            If ldPrice < 0 Then Continue For


            ' lvDiffAmt is the eligible total used to select and size the bulk promo.
            lvDiffAmt += ldAmt

            ' A row feeds the item rule whose key equals its CtrlFlag; the flag is also passed as
            ' the group ID that the rule checks against its own PromoID.
            If itemPromoList.ContainsKey(lsCtrlFlag) Then
                itemPromoList.Item(lsCtrlFlag).AddItem(lsCtrlFlag, lsItemName, liQty, ldPrice, ldAmt)
            End If
        Next

        liBulkAmt = 0D
        liGIFT3Amt = 0D

        ' The customer number selects the bulk promo; a code with no loaded promo means no bulk
        ' discount.
        If psCustNo = "" Then psCustNo = "BK"

        If bulkPromoList.ContainsKey(psCustNo) Then
            loBulkPromo = bulkPromoList.Item(psCustNo)
        Else
            loBulkPromo = Nothing
        End If

        If loBulkPromo IsNot Nothing Then
            ' Bulk discount on the whole eligible total; a non-merge bulk promo that yields
            ' anything is written alone and no item promo is applied.
            liBulkAmt = loBulkPromo.CalcDiscount(lvDiffAmt, lvDiffAmt)
            If loBulkPromo.IsMerge = False Then
                If liBulkAmt > 0D Then
                    writeDO(loFG, loBulkPromo.PromoName, liBulkAmt, 1)
                    mbPromoFlag = True
                    GoTo Skip
                End If
            End If
        End If

        ' Non-merge item rules are applied outright; if any writes a row, the merged comparison is
        ' skipped.
        For Each li As IPromoRule In itemPromoList.Values
            If (li.IsMerge = True) Then Continue For

            liItemPromoAmt = li.CalcDiscount()
            If liItemPromoAmt > 0D Then
                writeDO(loFG, li.PromoName, liItemPromoAmt, 1)
                mbPromoFlag = True
            End If

        Next

        If mbPromoFlag Then GoTo Skip

        lvDiffPrice = 0

        ' Merged pass: liGIFT3Amt sums the merge rules' discounts, and lvDiffPrice sums the totals
        ' of the groups that actually received one.
        For Each li As IPromoRule In itemPromoList.Values
            If (li.IsMerge = False) Then Continue For

            liPROMOAmt = li.CalcDiscount()
            liGIFT3Amt += liPROMOAmt
            If liPROMOAmt > 0D Then
                lvDiffPrice += li.TotalAmt
            End If
        Next

        If loBulkPromo IsNot Nothing Then
            ' The bulk tier is chosen by the total after item discounts but applied only to
            ' amounts outside discounted groups. Example: total 5000 with a G1 group of 1000
            ' discounted by 200 picks the tier for 4800 and discounts 4000.
            ldMergeBulkAmt = loBulkPromo.CalcDiscount(lvDiffAmt - liGIFT3Amt, lvDiffAmt - lvDiffPrice)
            liGIFT3Amt += ldMergeBulkAmt
        End If

        ' Bulk alone wins ties. With a bulk tier 3000→90 and the example above, bulk alone gives
        ' 500 while 200 plus 400 gives 600, so the item and merged bulk rows are written.
        If liBulkAmt >= liGIFT3Amt Then
            If loBulkPromo IsNot Nothing Then
                If liBulkAmt > 0D Then
                    writeDO(loFG, loBulkPromo.PromoName, liBulkAmt, 1)
                    mbPromoFlag = True
                End If
            End If

        Else
            ' Each rule recomputes from the same accumulated totals, so the values match the
            ' merged pass; non-merge rules that reach this point produced nothing earlier.
            For Each li As IPromoRule In itemPromoList.Values
                liPROMOAmt = li.CalcDiscount()
                If liPROMOAmt > 0D Then
                    writeDO(loFG, li.PromoName, liPROMOAmt, 1)
                    mbPromoFlag = True
                End If
            Next

            If loBulkPromo IsNot Nothing Then
                ' This is the bulk share already added to liGIFT3Amt.
                liPROMOAmt = ldMergeBulkAmt

                If liPROMOAmt > 0D Then
                    writeDO(loFG, loBulkPromo.PromoName, liPROMOAmt, 1)
                    mbPromoFlag = True
                End If
            End If

        End If

Skip:
        ' pbPromoAdded reflects only newly written rows, while the return value also counts
        ' deletions, so True can come from removed promo rows alone.
        pbPromoAdded = mbPromoFlag
        If mbPromoFlag = True Or lbYN = True Then
            CalcPromo = True
        End If


EndProc:
        On Error Resume Next
        Exit Function
EP:
        Call ErrorProc("IXLATO_Pormo_CalcPromo")
        GoTo EndProc
    End Function

End Class
