Imports System.IO
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' Drives the program's own screens as a user does: a timer answers each dialog the code opens
''' (table map, keypad, messages), one dialog at a time, from the message loop.
''' </summary>
Public Module PosDrive
    ''' <summary>
    ''' Runs pAction while a timer answers each program dialog that opens: pAnswer gets the dialog
    ''' first and returns True when it answered it; any other dialog gets its cmdOK (or is hidden).
    ''' Returns the texts the dialogs showed (lblMsg, the keypad's title, else the form's name).
    ''' </summary>
    Public Function Drive(ByVal pAction As Action, Optional ByVal pAnswer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim loTexts As New List(Of String)
        Dim loBusy As New HashSet(Of Form)
        Dim loSeen As New HashSet(Of Form)
        Dim loTimer As New Timer With {.Interval = 100}
        AddHandler loTimer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not f.Visible OrElse Not f.Modal OrElse loBusy.Contains(f) Then Continue For
                    ' Answered from a later tick than the one that first saw it, after the idle on which
                    ' bmBase.EndModalOnHide takes the dialog, so that hiding it ends it as Windows does.
                    If loSeen.Add(f) Then Continue For
                    loBusy.Add(f)
                    loTexts.Add(DialogText(f))
                    ' Answered from the message loop, so a dialog the answer opens is answered too.
                    f.BeginInvoke(Sub()
                                      Try
                                          If pAnswer Is Nothing OrElse Not pAnswer(f) Then Press(f, "cmdOK")
                                      Finally
                                          loBusy.Remove(f)
                                      End Try
                                  End Sub)
                Next
            End Sub
        loTimer.Start()
        Try
            pAction()
        Finally
            loTimer.Stop()
            loTimer.Dispose()
        End Try
        Return loTexts
    End Function

    Private Function DialogText(ByVal f As Form) As String
        Dim lbl = f.Controls.Find("lblMsg", True).FirstOrDefault()
        If f.Name = "frmNumKey" Then lbl = f.Controls.Find("lblTitle", True).FirstOrDefault()
        If lbl Is Nothing OrElse lbl.Text = "" Then Return f.Name
        Return lbl.Text
    End Function

    ''' <summary>Clicks the control psName of form f (hides f when it has no such button).</summary>
    Public Sub Press(ByVal f As Control, ByVal psName As String)
        Dim btn = f.Controls.Find(psName, True).FirstOrDefault()
        If TypeOf btn Is Button Then
            DirectCast(btn, Button).PerformClick()
        ElseIf TypeOf f Is Form Then
            DirectCast(f, Form).Hide()
        End If
    End Sub

    ''' <summary>Raises the Click of a label, or of a button on a form that is not shown (PerformClick needs it visible).</summary>
    Public Sub ClickHidden(ByVal poControl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(poControl, {EventArgs.Empty})
    End Sub

    ''' <summary>Types psValue on the keypad (frmNumKey) with its own keys and presses OK.</summary>
    Public Function KeyIn(ByVal f As Form, ByVal psValue As String) As Boolean
        If f.Name <> "frmNumKey" Then Return False
        Dim loKeys As Control = f.Controls.Find("pnlKeys", True).First()
        For Each c As Char In psValue
            loKeys.Controls.Cast(Of Button).First(Function(b) CStr(b.Tag) = c).PerformClick()
        Next
        Press(f, "cmdOK")
        Return True
    End Function

    ''' <summary>The table map's buttons of the area it shows, by table name.</summary>
    Public Function TableButtons(ByVal f As Form) As Dictionary(Of String, Button)
        Dim loTab = DirectCast(f.Controls.Find("tabArea", True).First(), C1.Win.C1Command.C1DockingTab)
        Return loTab.SelectedTab.Controls.OfType(Of Button).ToDictionary(Function(b) DirectCast(b.Tag, TBLINFO).TblName)
    End Function

    ''' <summary>Picks table psTable on the table map (fmTblInfo); leaves the map when it has no such table.</summary>
    Public Function PickTable(ByVal f As Form, ByVal psTable As String) As Boolean
        If f.Name <> "fmTblInfo" Then Return False
        Dim btn As Button = Nothing
        If TableButtons(f).TryGetValue(psTable, btn) Then btn.PerformClick() Else Press(f, "cmdExit")
        Return True
    End Function

    ''' <summary>
    ''' Opens the POS as the menu's 點餐收銀 does (its default instance; it asks for a table on the
    ''' table map, where psTable is picked) and shows it.
    ''' </summary>
    Public Function OpenPOS(ByVal psTable As String) As Form
        Dim loPOS As Form = Nothing
        Drive(Sub() loPOS = TestDB.DefaultForm("fmAP03"), Function(f) PickTable(f, psTable))
        loPOS.Show()
        Application.DoEvents()
        Return loPOS
    End Function

    ''' <summary>Clicks the menu item button the POS built for psItem.</summary>
    Public Sub RingUp(ByVal poPOS As Form, ByVal psItem As String)
        Dim loPanel As Control = poPOS.Controls.Find("pnlMenuItem", True).First()
        loPanel.Controls.OfType(Of Button).First(Function(b) b.Visible And b.Text = psItem).PerformClick()
        Application.DoEvents()
    End Sub

    Public Function Ctl(ByVal poForm As Form, ByVal psName As String) As Control
        Return poForm.Controls.Find(psName, True).First()
    End Function

    Public Function Count(ByVal psSQL As String, ByVal ParamArray paValues() As Object) As Integer
        Return CInt(goFC.ExecuteP(psSQL, paValues)(0))
    End Function

    ''' <summary>The last number the xxNO counter gave for (type, key), 0 when none yet.</summary>
    Public Function LastNo(ByVal psType As String, ByVal psKey As String) As Integer
        Dim rs = goFC.ExecuteP("select lastno from xxno where notype = ? and nokey = ?", psType, psKey)
        If rs.EOF Then Return 0
        Return CInt(rs(0))
    End Function
End Module

''' <summary>The core sale on the POS (fmAP03) through its own buttons and save path.</summary>
Public Class PosSaleTests
    Private Const BillDevice As String = "LPT8"

    Public Sub New()
        TestDB.Open()
    End Sub

    <Fact>
    Public Sub CashSale_SavesOrderAndCheck_NumberedFromXXNo_AndPrintsTheBill()
        Dim lsOldPrinter As String = GetSetting("AP7", "KP", "BillPrinter", "")
        Dim lsOldDev As String = GetSetting("AP7", "DEVFILE", BillDevice, "")
        Dim lsBill As String = Path.Combine(Path.GetTempPath(), "velroren-bill-" & Format(Now, "HHmmssfff") & ".prn")
        Dim loPOS As Form = Nothing
        Dim lsCheckNo As String = ""
        SaveSetting("AP7", "KP", "BillPrinter", BillDevice)
        SaveSetting("AP7", "DEVFILE", BillDevice, lsBill)
        Try
            Dim liLastNo As Integer = LastNo("CK", gvNoByDate)
            loPOS = OpenPOS("A2")
            Assert.Equal("A2", Ctl(loPOS, "cmdTbl").Text)
            RingUp(loPOS, "炒飯")

            ' 快速收款: the keypad asks for the cash received, 200 for a 120 bill.
            Dim loShown = Drive(Sub() DirectCast(Ctl(loPOS, "cmdCashCheck"), Button).PerformClick(),
                                Function(f) KeyIn(f, "200") OrElse PickTable(f, "A2"))
            Assert.Contains("請輸入收款額", loShown)
            Assert.Contains(loShown, Function(s) s.Contains("現收:200") And s.Contains("找零:80"))

            ' The check number is the CK counter of the business date, moved on by this sale.
            Dim liNo As Integer = LastNo("CK", gvNoByDate)
            Assert.True(liNo > liLastNo)
            lsCheckNo = Mid(gvNoByDate, 3) & Format(liNo, "0000")
            Assert.Equal(1, Count("select count(*) from ocheck where checkno = ?", lsCheckNo))
            Assert.Equal(1, Count("select count(*) from orderh where checkno = ?", lsCheckNo))
            Dim rs = goFC.ExecuteP("select * from ocheck where checkno = ?", lsCheckNo)
            Assert.Equal(120D, CDec(rs("CheckAmt")))
            Assert.Equal(120D, CDec(rs("CashAmt")))
            Assert.NotEqual("", rs("BillTime"))
            rs = goFC.ExecuteP("select * from orderh where checkno = ?", lsCheckNo)
            Assert.Equal("A2", rs("TblName"))
            Assert.Equal(120D, CDec(rs("OrderAmt")))
            rs = goFC.ExecuteP("select * from orderi where refcheckno = ?", lsCheckNo)
            Assert.Equal("炒飯", rs("ItemName"))
            Assert.Equal(1D, CDec(rs("Qty")))
            Assert.Equal(120D, CDec(rs("Amt")))
            rs.MoveNext()
            Assert.True(rs.EOF)

            ' The bill went to the file the bill printer's device points at, with the order's line.
            Dim lsText As String = File.ReadAllText(lsBill, Encoding.GetEncoding(950))
            Assert.Contains(lsCheckNo, lsText)
            Assert.Matches("炒飯 x1 +120", lsText)

            ' The screen is cleared for the next sale.
            Assert.Equal(1, DirectCast(Ctl(loPOS, "fgTmp"), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).Rows)
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
            DeleteCheck(lsCheckNo)
            RestoreSetting("KP", "BillPrinter", lsOldPrinter)
            RestoreSetting("DEVFILE", BillDevice, lsOldDev)
            File.Delete(lsBill)
        End Try
    End Sub

    <Fact>
    Public Sub CashSale_Refused_WhenTheOrderIsEmpty_OrCashShort()
        Dim loPOS As Form = Nothing
        Try
            Dim liLastNo As Integer = LastNo("CK", gvNoByDate)
            Dim lsChecks As String = Mid(gvNoByDate, 3) & "%"
            Dim liChecks As Integer = Count("select count(*) from ocheck where checkno like ?", lsChecks)
            Dim liOrders As Integer = Count("select count(*) from orderh where tblname = 'A3'")
            loPOS = OpenPOS("A3")
            Dim cmdCashCheck As Button = Ctl(loPOS, "cmdCashCheck")

            ' Nothing rung up.
            Dim loShown = Drive(Sub() cmdCashCheck.PerformClick())
            Assert.Equal({"請先點菜..."}, loShown)

            ' 快速收款 with 100 received on a 120 bill.
            RingUp(loPOS, "炒飯")
            loShown = Drive(Sub() cmdCashCheck.PerformClick(), Function(f) KeyIn(f, "100") OrElse PickTable(f, "A3"))
            Assert.Contains("現收金額:100, 少於現金應收額", loShown)

            ' 結帳, 現金 100, 收款: the payments don't meet the bill.
            DirectCast(Ctl(loPOS, "cmdShowCheck"), Button).PerformClick()
            Assert.True(Ctl(loPOS, "pnlCheck").Visible)
            Drive(Sub() DirectCast(Ctl(loPOS, "cmdCashAmt"), Button).PerformClick(), Function(f) KeyIn(f, "100"))
            Assert.Equal("100", Ctl(loPOS, "lblCashAmt").Text)
            loShown = Drive(Sub() DirectCast(Ctl(loPOS, "cmdCheck"), Button).PerformClick())
            Assert.Contains("請檢查金額設定後重試", loShown)

            ' Nothing saved, no number taken, and the order is still on screen.
            Assert.Equal(liChecks, Count("select count(*) from ocheck where checkno like ?", lsChecks))
            Assert.Equal(liOrders, Count("select count(*) from orderh where tblname = 'A3'"))
            Assert.Equal(liLastNo, LastNo("CK", gvNoByDate))
            Assert.Equal(2, DirectCast(Ctl(loPOS, "fgTmp"), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).Rows)
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Checkout_AmountDueKeyedHigher_IsChargedWithTheRaiseAsOverpayment()
        Dim loPOS As Form = Nothing
        Dim lsCheckNo As String = ""
        Try
            loPOS = OpenPOS("A3")
            RingUp(loPOS, "炒飯")
            DirectCast(Ctl(loPOS, "cmdShowCheck"), Button).PerformClick()
            ' 應收金額 raised from 120 to 150: the 30 is kept as 溢收 and the cash follows.
            Drive(Sub() DirectCast(Ctl(loPOS, "cmdCheckAmt"), Button).PerformClick(), Function(f) KeyIn(f, "150"))
            Assert.Equal("150", Ctl(loPOS, "lblCheckAmt").Text)
            Assert.Equal(30D, CDec(Ctl(loPOS, "lblTax").Tag))

            Drive(Sub() DirectCast(Ctl(loPOS, "cmdCheck"), Button).PerformClick(), Function(f) PickTable(f, "A3"))
            lsCheckNo = Mid(gvNoByDate, 3) & Format(LastNo("CK", gvNoByDate), "0000")
            Dim rs = goFC.ExecuteP("select checkamt, tax, cashamt from ocheck where checkno = ?", lsCheckNo)
            Assert.Equal(150D, CDec(rs("CheckAmt")))
            Assert.Equal(30D, CDec(rs("Tax")))
            Assert.Equal(150D, CDec(rs("CashAmt")))
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
            DeleteCheck(lsCheckNo)
        End Try
    End Sub

    <Fact>
    Public Sub FreeItem_SetThenUndone_CountsTheItemInTheTotalAgain()
        Dim loPOS As Form = Nothing
        Try
            loPOS = OpenPOS("A3")
            RingUp(loPOS, "炒飯")
            DirectCast(Ctl(loPOS, "fgTmp"), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).Row = 1
            ' 招待 with the first reason offered, then 招待 again on the same line takes it back.
            Drive(Sub() ClickHidden(Ctl(loPOS, "cmdFree")))
            Assert.Equal(0D, CDec(Ctl(loPOS, "lblOrderAmt").Tag))
            Drive(Sub() ClickHidden(Ctl(loPOS, "cmdFree")))
            Assert.Equal(120D, CDec(Ctl(loPOS, "lblOrderAmt").Tag))
        Finally
            If loPOS IsNot Nothing Then loPOS.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Payment_CashTypeVoucherThenCard_LeavesTheRestAsCash()
        Dim loPOS As Form = Nothing
        goFC.ExecuteP("update xxcode set remark = 'CASH' where codetype = 'PayType' and code = '2'")
        Try
            loPOS = OpenPOS("A3")
            RingUp(loPOS, "炒飯")
            DirectCast(Ctl(loPOS, "cmdShowCheck"), Button).PerformClick()
            ' 禮券 (pay type 2, a cash type) 30 leaves 90 cash; 信用卡 (pay type 1) 50 then leaves 40.
            Drive(Sub() DirectCast(Ctl(loPOS, "cmdPayAmt2"), Button).PerformClick(), Function(f) KeyIn(f, "30"))
            Assert.Equal(90D, CDec(Ctl(loPOS, "lblCashAmt").Tag))
            Drive(Sub() DirectCast(Ctl(loPOS, "cmdPayAmt1"), Button).PerformClick(), Function(f) KeyIn(f, "50"))
            Assert.Equal(40D, CDec(Ctl(loPOS, "lblCashAmt").Tag))
        Finally
            goFC.ExecuteP("update xxcode set remark = '' where codetype = 'PayType' and code = '2'")
            If loPOS IsNot Nothing Then loPOS.Close()
        End Try
    End Sub

    Private Sub RestoreSetting(ByVal psSection As String, ByVal psKey As String, ByVal psOld As String)
        If psOld <> "" Then
            SaveSetting("AP7", psSection, psKey, psOld)
        Else
            DeleteSetting("AP7", psSection, psKey)
        End If
    End Sub
End Class
