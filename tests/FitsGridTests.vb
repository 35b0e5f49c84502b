Imports C1.Win.C1FlexGrid.Classic

''' <summary>FitsGrid on a grid filled from PostgreSQL.</summary>
Public Class FitsGridTests
    Public Sub New()
        TestDB.Open()
    End Sub

    <Fact>
    Public Sub LoadRecordSet_ReadsBackByColumnName()
        Const lsSQL As String = "select rno, itemname, price1, typeno from menuitem order by rno"
        Dim loFG As New FitsGrid(New C1FlexGridClassic())
        loFG.FormatString = "<序號|<品名|>單價|類別"
        loFG.Rows = 1
        loFG.FixedCols = 0
        loFG.LoadRecordSet(goFC.Execute(lsSQL, 0), False)

        ' The field names became the column names, field i in column i, below the header row.
        Assert.Equal("品名", loFG.Item(0, 1))
        Assert.Equal("itemname", loFG.ColumnName(1))
        Dim loRs As FitsRS = goFC.Execute(lsSQL, 0)
        Dim lnRow As Integer = 0
        Do While Not loRs.EOF
            lnRow += 1
            Assert.Equal(CStr(loRs("RNo")), CStr(loFG.Item(lnRow, "RNO")))
            Assert.Equal(CStr(loRs("ItemName")), CStr(loFG.Item(lnRow, "ItemName")))
            Assert.Equal(CDec(loRs("Price1")), CDec(loFG.Item(lnRow, "price1")))
            Assert.Equal(CStr(loFG.Item(lnRow, 3)), CStr(loFG.Item(lnRow, "TypeNo")))
            loRs.MoveNext()
        Loop
        Assert.True(lnRow > 0)
        Assert.Equal(lnRow, loFG.LastRow)
        Assert.Equal(2, loFG.FindRow(CStr(loFG.Item(2, "rno")), 1, "RNo"))

        ' Names given through ColNames place a record's fields by name, whatever the field order.
        loFG.ColNames = "typeno|price1|rno|itemname"
        loFG.AddRow("")
        loFG.LoadRowByRecordSet(goFC.Execute("select * from menuitem where rno = " & loFG.Item(1, 0), 0), loFG.LastRow, True)
        Assert.Equal(CStr(loFG.Item(1, 1)), CStr(loFG.Item(loFG.LastRow, "itemname")))
        Assert.Equal(CStr(loFG.Item(1, 0)), CStr(loFG.Item(loFG.LastRow, "rno")))
    End Sub
End Class
