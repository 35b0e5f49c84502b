''' <summary>
''' The record-class rules that fmSplitOrder rests on when it splits an open table's order: rows
''' read back from the database are copied and written again as new rows.
''' </summary>
Public Class OrderSplitTests
    Public Sub New()
        TestDB.Open()
    End Sub

    ''' <summary>
    ''' As fmSplitOrder: the open order and its line are read with "opdate is null"; one unit is
    ''' split off with CopyItem into a new order written from the read header, and the rest of the
    ''' line is written again with AddNew_KA. Every write is a new row with its own RNo, keeps the
    ''' line's values and original FileDate, and stays open (OPDate NULL).
    ''' </summary>
    <Fact>
    Public Sub SplitLine_CopiesAsNewOpenRows()
        Dim lsPID As String = "TS" & Format(Now, "HHmmssfff")
        Const lsSeated As String = "2026/01/02 12:34:56"
        Try
            Dim loH As New ORDERH()
            loH.OrderPID = lsPID & "-1"
            loH.TblName = lsPID
            loH.OrderAmt = 360D
            loH.FileDate = lsSeated
            Assert.True(loH.AddNew(goFC))
            Dim loI As New ORDERI()
            loI.OrderPID = loH.OrderPID
            loI.ListNo = 1
            loI.ItemName = "牛肉麵"
            loI.Price = 120D
            loI.Qty = 3D
            loI.Amt = 360D
            loI.OrderTime = "12:34:56"
            loI.FileDate = lsSeated
            Assert.True(loI.AddNew(goFC))

            Dim loReadH As New ORDERH(goFC.ExecuteP("select * from orderh where opdate is null and orderpid = ?", loH.OrderPID))
            Dim loReadI As New ORDERI(goFC.ExecuteP("select * from orderi where opdate is null and orderpid = ?", loH.OrderPID))
            Assert.Equal(loI.RNo, loReadI.RNo)

            Dim loNewI As New ORDERI()
            loReadI.CopyItem(loNewI)
            loNewI.DelMark = ""
            loReadI.Qty -= 1
            loNewI.Qty = 1
            loNewI.Amt = loNewI.Qty * loNewI.Price
            loReadI.Amt = loReadI.Qty * loReadI.Price
            Assert.Equal(0, loNewI.RNo)

            loReadH.OrderPID = lsPID & "-2"
            Assert.True(loReadH.AddNew(goFC))
            Assert.NotEqual(loH.RNo, loReadH.RNo)
            loNewI.OrderPID = loReadH.OrderPID
            Assert.True(loNewI.AddNew_KA(goFC))
            Assert.True(loReadI.AddNew_KA(goFC))
            Assert.NotEqual(loI.RNo, loReadI.RNo)
            Assert.NotEqual(loI.RNo, loNewI.RNo)

            Dim loRs As FitsRS = goFC.ExecuteP("select orderpid, itemname, price, qty, amt, ordertime, filedate from orderi where opdate is null and rno in (?, ?) order by orderpid", loReadI.RNo, loNewI.RNo)
            For Each loExpect In {New With {.PID = lsPID & "-1", .Qty = 2D}, New With {.PID = lsPID & "-2", .Qty = 1D}}
                Assert.False(loRs.EOF)
                Assert.Equal(loExpect.PID, CStr(loRs("OrderPID")))
                Assert.Equal("牛肉麵", CStr(loRs("ItemName")))
                Assert.Equal(loExpect.Qty, CDec(loRs("Qty")))
                Assert.Equal(loExpect.Qty * 120D, CDec(loRs("Amt")))
                Assert.Equal("12:34:56", CStr(loRs("OrderTime")))
                Assert.Equal(CDate(lsSeated), CDate(loRs("FileDate")))
                loRs.MoveNext()
            Next
            Assert.True(loRs.EOF)
            loRs = goFC.ExecuteP("select filedate from orderh where opdate is null and orderpid = ?", lsPID & "-2")
            Assert.Equal(CDate(lsSeated), CDate(loRs("FileDate")))
            Assert.Equal("", New ORDERH(goFC.ExecuteP("select * from orderh where rno = ?", loReadH.RNo)).OPDate)
        Finally
            goFC.ExecuteP("delete from orderi where orderpid like ?", lsPID & "-%")
            goFC.ExecuteP("delete from orderh where orderpid like ?", lsPID & "-%")
        End Try
    End Sub
End Class
