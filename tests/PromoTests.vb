Imports System.Windows.Forms

''' <summary>Promotions (fmPromo, param CalcPromo) applied by the POS's checkout.</summary>
Public Class PromoTests
    Public Sub New()
        TestDB.Open()
    End Sub

    ''' <summary>
    ''' 快速收款 of psItems on table A1 with psCash received, CalcPromo on and the rules paRules
    ''' (name, type, check item, match item, match qty, price code) valid today; pCheck gets the
    ''' dialogs' texts and the new check number. The rules, the param and the check are removed
    ''' afterwards.
    ''' </summary>
    Private Sub CashSaleWithRules(ByVal paRules As String()(), ByVal psItems As String(), ByVal psCash As String, ByVal pCheck As Action(Of List(Of String), String))
        Dim lsOldType2 As String = ""
        Dim lbHadType2 As Boolean = goFC.GetParamValue("CalcPromoType2", lsOldType2)
        Dim loPOS As Form = Nothing
        Dim lsCheckNo As String = ""
        Try
            goFC.SetParamValue("CalcPromo", "Y")
            Dim lsSQL As String = "insert into promol2 (promoname, promotype, checkitem, matchitem, matchqty, pricecode, pdateb, pdatee) values (?, ?, ?, ?, ?, ?, ?, ?)"
            For Each laRule As String() In paRules
                goFC.ExecuteP(lsSQL, laRule(0), laRule(1), laRule(2), laRule(3), laRule(4), laRule(5), gOPDate, gOPDate)
            Next
            Dim liLastNo As Integer = LastNo("CK", gvNoByDate)
            loPOS = OpenPOS("A1")
            For Each lsItem As String In psItems
                RingUp(loPOS, lsItem)
            Next

            Dim loShown = Drive(Sub() DirectCast(Ctl(loPOS, "cmdCashCheck"), Button).PerformClick(),
                                Function(f) KeyIn(f, psCash) OrElse PickTable(f, "A1"))
            Assert.True(LastNo("CK", gvNoByDate) > liLastNo)
            lsCheckNo = Mid(gvNoByDate, 3) & Format(LastNo("CK", gvNoByDate), "0000")
            pCheck(loShown, lsCheckNo)
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
            goFC.ExecuteP("delete from promol2 where promoname like 'T%'")
            goFC.ExecuteP("delete from xxparam where paramid = 'CalcPromo'")
            If Not lbHadType2 Then goFC.ExecuteP("delete from xxparam where paramid = 'CalcPromoType2'")
            DeleteCheck(lsCheckNo)
        End Try
    End Sub

    <Fact>
    Public Sub CashSale_WithTwoRules_AddsTheirDiscountLines_AndChargesTheDiscountedAmount()
        ' 牛肉麵 with 炒飯 for 250 (300 - 50); then 10% off a bill of 100 or more (250 - 25).
        CashSaleWithRules({({"T套餐", "AB", "牛肉麵", "炒飯", "1", "250"}), ({"T九折", "TD", "TOTAL", "", "100", "0.9"})}, {"牛肉麵", "炒飯"}, "300",
            Sub(loShown, lsCheckNo)
                Assert.Contains("原消費額: 300" & vbCrLf & "促銷折價: -75" & vbCrLf & "優惠金額: 225", loShown)
                Assert.Contains(loShown, Function(s) s.Contains("現收:300") And s.Contains("找零:75"))

                Assert.Equal(225D, CDec(goFC.ExecuteP("select checkamt from ocheck where checkno = ?", lsCheckNo)(0)))
                Dim rs = goFC.ExecuteP("select itemname, amt from orderi where refcheckno = ? and amt < 0 order by itemname", lsCheckNo)
                Assert.Equal("T九折", rs(0))
                Assert.Equal(-25D, CDec(rs(1)))
                rs.MoveNext()
                Assert.Equal("T套餐", rs(0))
                Assert.Equal(-50D, CDec(rs(1)))
            End Sub)
    End Sub

    <Fact>
    Public Sub CashSale_BuyTwoAtARate_AndAFixedDiscountWithNoStep_TakeTheRightAmounts()
        ' Two 炒飯 at 80% of their sum (240 - 192); then 30 off the bill, once, as MatchQty is 0.
        CashSaleWithRules({({"T兩件八折", "JJ", "炒飯", "炒飯", "2", "0.8"}), ({"T折30", "TD", "TOTAL", "", "0", "-30"})}, {"炒飯", "炒飯"}, "300",
            Sub(loShown, lsCheckNo)
                Assert.Equal(162D, CDec(goFC.ExecuteP("select checkamt from ocheck where checkno = ?", lsCheckNo)(0)))
                Dim rs = goFC.ExecuteP("select itemname, amt from orderi where refcheckno = ? and amt < 0 order by itemname", lsCheckNo)
                Assert.Equal("T兩件八折", rs(0))
                Assert.Equal(-48D, CDec(rs(1)))
                rs.MoveNext()
                Assert.Equal("T折30", rs(0))
                Assert.Equal(-30D, CDec(rs(1)))
            End Sub)
    End Sub
End Class
