Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' The table map (fmTblInfo) as the POS uses it: the states it draws from the open orders, the
''' lock a POS takes on a table (CheckTblStatus / ClearTblStatus); and the business date change
''' (fmAP201) as the menu's 設定營業日 opens it.
''' </summary>
Public Class TableMapTests
    ' The map's colours (VB6 &HBBGGRR): free, occupied, billed, open at a POS.
    Private Shared ReadOnly Free As Color = Color.FromArgb(&HC0, &HFF, &HFF)
    Private Shared ReadOnly Occupied As Color = Color.FromArgb(&HFF, &HC0, &H80)
    Private Shared ReadOnly Billed As Color = Color.FromArgb(&HFF, &HC0, &HC0)
    Private Shared ReadOnly AtPOS As Color = Color.FromArgb(&HFF, &HFF, 0)

    Public Sub New()
        TestDB.Open()
    End Sub

    ' The default instances the POS and the menu call.
    Private ReadOnly Property TblInfo As fmTblInfo
        Get
            Return TestDB.DefaultForm("fmTblInfo")
        End Get
    End Property

    Private ReadOnly Property AP201 As fmAP201
        Get
            Return TestDB.DefaultForm("fmAP201")
        End Get
    End Property

    ''' <summary>Adds test table psName (area 1) with the given open order state; removed by DropTables.</summary>
    Private Sub AddTable(ByVal psName As String, ByVal piNo As Integer, Optional ByVal psCheckNo As String = Nothing, Optional ByVal psBillTime As String = "")
        Dim loTbl As New TBLINFO With {.AreaNo = 1, .TblNo = piNo, .TblName = psName}
        Assert.True(loTbl.AddNew(goFC))
        If psCheckNo Is Nothing Then Return
        Dim loH As New ORDERH With {.OrderPID = psName & "-1", .OrderDate = gOPDate, .AreaNo = 1, .TblNo = piNo, .TblName = psName,
                                    .TblSeq = 1, .CustTotal = 3, .OrderAmt = 250, .CheckNo = psCheckNo, .BillTime = psBillTime}
        Assert.True(loH.AddNew(goFC))
    End Sub

    Private Sub DropTables(ByVal psPrefix As String)
        goFC.ExecuteP("delete from orderh where tblname like ?", psPrefix & "%")
        goFC.ExecuteP("delete from tblinfo where tblname like ?", psPrefix & "%")
    End Sub

    ''' <summary>Shows the map as the POS asks for a table (ShowTbl), reads its buttons, and leaves it.</summary>
    Private Function ReadMap() As Dictionary(Of String, Button)
        Dim loButtons As Dictionary(Of String, Button) = Nothing
        Dim lsArea As String = "", lsNo As String = "", lsName As String = ""
        Dim lbPicked As Boolean = True
        Drive(Sub() lbPicked = TblInfo.ShowTbl(lsArea, lsNo, lsName),
              Function(f)
                  If f.Name <> "fmTblInfo" Then Return False
                  loButtons = TableButtons(f)
                  Press(f, "cmdExit")
                  Return True
              End Function)
        Assert.False(lbPicked)
        Return loButtons
    End Function

    Private Function Status(ByVal psTable As String) As String
        Return goFC.ExecuteP("select status from tblinfo where tblname = ?", psTable)(0)
    End Function

    <Fact>
    Public Sub Map_DrawsFreeOccupiedAndBilledTables_FromOpenOrders()
        Try
            AddTable("M61", 61)
            AddTable("M62", 62, "")
            AddTable("M63", 63, "T63", "")
            AddTable("M64", 64, "T64", "12:00")
            Dim loMap = ReadMap()

            Assert.Equal(Free.ToArgb(), loMap("M61").BackColor.ToArgb())
            Assert.Equal("M61", loMap("M61").Text)
            ' An order not yet billed: occupied, with its time, guests and amount.
            Assert.Equal(Occupied.ToArgb(), loMap("M62").BackColor.ToArgb())
            Assert.Matches("^M62\r\n\d\d:\d\d 3人\r\n250$", loMap("M62").Text)
            ' Its bill printed but not paid.
            Assert.Equal(Billed.ToArgb(), loMap("M63").BackColor.ToArgb())
            Assert.Contains("已印單 250", loMap("M63").Text)
            ' Paid: the table is free again.
            Assert.Equal(Free.ToArgb(), loMap("M64").BackColor.ToArgb())
            Assert.Equal("M64", loMap("M64").Text)
        Finally
            DropTables("M6")
        End Try
    End Sub

    <Fact>
    Public Sub TblStatus_LocksTheTableForOnePOS_AndClearFreesIt()
        Try
            AddTable("M65", 65)
            ' This POS opens the table to order: locked for it, and the map shows it so.
            Assert.True(TblInfo.CheckTblStatus("M65", "O"))
            Assert.Equal("O:" & gPOSID, Status("M65"))
            Dim loBtn = ReadMap()("M65")
            Assert.Equal(AtPOS.ToArgb(), loBtn.BackColor.ToArgb())
            Assert.EndsWith("點單中", loBtn.Text)
            ' The same POS goes on to check out without a question.
            Assert.Equal(0, Drive(Sub() Assert.True(TblInfo.CheckTblStatus("M65", "C"))).Count)
            Assert.Equal("C:" & gPOSID, Status("M65"))

            ' Another POS holds it: asked; no leaves its lock, yes takes it over.
            goFC.ExecuteP("update tblinfo set status = 'C:POS9' where tblname = 'M65'")
            Dim lbOK As Boolean = True
            Dim loShown = Drive(Sub() lbOK = TblInfo.CheckTblStatus("M65", "O"), Function(f) f.Name = "frmSure" AndAlso PressIt(f, "cmdCancel"))
            Assert.False(lbOK)
            Assert.Equal({"M65 POS9結帳中" & vbCrLf & "是否仍要開啟?"}, loShown)
            Assert.Equal("C:POS9", Status("M65"))
            Drive(Sub() lbOK = TblInfo.CheckTblStatus("M65", "O"))
            Assert.True(lbOK)
            Assert.Equal("O:" & gPOSID, Status("M65"))

            ' Cleared once the order is sent, held or paid.
            TblInfo.ClearTblStatus("M65")
            Assert.Equal("", Status("M65"))

            ' A table the map doesn't have.
            loShown = Drive(Sub() lbOK = TblInfo.CheckTblStatus("M6X", "O"))
            Assert.False(lbOK)
            Assert.Equal({"桌號錯誤:M6X"}, loShown)
        Finally
            DropTables("M6")
        End Try
    End Sub

    <Fact>
    Public Sub CancelBill_FromTheMapsQuery_ReopensThePaidTableForPayment()
        Dim lsService As String = gsTableService, lsGrpID As String = gGrpID
        Dim loBefore As Button = Nothing, loAfter As Button = Nothing
        Try
            AddTable("M66", 66, "T66", "12:00")
            goFC.ExecuteP("insert into ocheck (checkno, checkdate, billtime, orderamt, checkamt, cashamt, posid, userid) values (?, ?, ?, ?, ?, ?, ?, ?)",
                          "T66", gOPDate, "12:00", 250, 250, 250, gPOSID, "ADMIN")
            gsTableService = "Y" : gGrpID = "ADMIN"
            TblInfo.Dispose() ' a new map, as the menu's 點餐收銀 opens it
            TblInfo.SetTableService()
            ' The map as the main screen: 交易查詢, the paid bill, 取消帳單(重新收款), yes; then leave.
            Dim loShown = Drive(Sub() TblInfo.ShowDialog(),
                                Function(f)
                                    Select Case f.Name
                                        Case "fmTblInfo"
                                            loBefore = TableButtons(f)("M66")
                                            Press(f, "cmdQuery")
                                            loAfter = TableButtons(f)("M66")
                                            Press(f, "cmdExit")
                                        Case "fmOPQuery"
                                            Dim fg1 = DirectCast(Ctl(f, "fg1"), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                                            fg1.Row = Enumerable.Range(1, fg1.Rows - 1).First(Function(r) CStr(fg1(r, 3)) = "T66")
                                            Press(f, "cmdCancelCheck")
                                        Case Else
                                            Return False
                                    End Select
                                    Return True
                                End Function)
            Assert.Contains("帳單號碼:T66確定要將帳單取消嗎?(該桌次可重新收款)", loShown)
            Assert.Contains("帳單已取消:T66", loShown)
            ' The bill is cancelled, its order open again, and the map shows the table occupied.
            Dim rs = goFC.ExecuteP("select delmark, checkamt from ocheck where checkno = 'T66'")
            Assert.Equal("X", rs(0))
            Assert.Equal(0D, CDec(rs(1)))
            Assert.Equal("", goFC.ExecuteP("select checkno from orderh where tblname = 'M66'")(0))
            Assert.Equal(1, Count("select seqcount from tblinfo where tblname = 'M66'"))
            Assert.Equal(Free.ToArgb(), loBefore.BackColor.ToArgb())
            Assert.Equal(Occupied.ToArgb(), loAfter.BackColor.ToArgb())
            Assert.EndsWith(vbCrLf & "250", loAfter.Text)
        Finally
            gsTableService = lsService : gGrpID = lsGrpID
            TblInfo.Dispose()
            goFC.ExecuteP("delete from ocheck where checkno = 'T66'")
            DropTables("M6")
        End Try
    End Sub

    Private Function PressIt(ByVal f As Form, ByVal psName As String) As Boolean
        Press(f, psName)
        Return True
    End Function

    <Fact>
    Public Sub BusinessDate_SetThroughAP201_AsTheMenuOpensIt()
        Dim lsParam As String = goFC.Param("OPDATE")
        Dim lsOPDate As String = gOPDate, lsNoByDate As String = gvNoByDate
        Dim loNew As New Date(2031, 1, 2)
        Try
            ' Asked to confirm; no leaves the date as it was.
            Dim liShown As Integer = 0
            Dim loShown = Drive(Sub() AP201.ShowForm(),
                                Function(f)
                                    Select Case f.Name
                                        Case "fmAP201"
                                            liShown += 1
                                            DirectCast(Ctl(f, "dtpOPDate"), DateTimePicker).Value = loNew
                                            Press(f, If(liShown = 1, "cmdOK", "cmdExit"))
                                        Case "frmSure"
                                            Press(f, "cmdCancel")
                                        Case Else
                                            Return False
                                    End Select
                                    Return True
                                End Function)
            Assert.Contains("系統營業日: " & lsParam & vbCrLf & "確定要改為: 2031/01/02 ?", loShown)
            Assert.Equal(lsParam, goFC.Param("OPDATE"))
            Assert.Equal(lsOPDate, gOPDate)

            ' Yes: the parameter, the program's business date and its numbering key follow.
            loShown = Drive(Sub() AP201.ShowForm(),
                            Function(f)
                                If f.Name <> "fmAP201" Then Return False
                                DirectCast(Ctl(f, "dtpOPDate"), DateTimePicker).Value = loNew
                                Press(f, "cmdOK")
                                Return True
                            End Function)
            Assert.Contains("系統營業日已改為:2031/01/02", loShown)
            Assert.Equal("2031/01/02", goFC.Param("OPDATE"))
            Assert.Equal("2031/01/02", gOPDate)
            Assert.Equal("20310102", gvNoByDate)
        Finally
            goFC.SetParamValue("OPDATE", lsParam)
            gOPDate = lsOPDate
            gvNoByDate = lsNoByDate
        End Try
    End Sub
End Class
