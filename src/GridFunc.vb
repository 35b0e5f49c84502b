Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Grid helpers that work on a C1FlexGridClassic directly: a header from a FlexGrid format
''' string, rows from a query or recordset (field i into column i), and one row reloaded from a
''' query.
''' </summary>
Public Module GridFunc

    ''' <summary>
    ''' Sets the columns and header texts from psHeader ("&lt;Left|^Centre|&gt;Right|Plain"), as
    ''' FitsGrid.FormatString does. The rows stay as they are.
    ''' </summary>
    Public Sub FGSetHeader(ByVal pGrid As C1FlexGridClassic, ByVal psHeader As String)
        Dim loFG As New FitsGrid(pGrid)
        loFG.FormatString = psHeader
    End Sub

    ''' <summary>Replaces the rows below the fixed ones with the result of psSQL on the business database.</summary>
    Public Sub FGLoad(ByVal pGrid As C1FlexGridClassic, ByVal psSQL As String)
        Dim loRs As FitsRS

        loRs = goFC.Execute(psSQL, 0)
        FGLoad(pGrid, loRs)
        loRs.Close()
    End Sub

    ''' <summary>Replaces the rows below the fixed ones with the records of pRS, field i in column i.</summary>
    Public Sub FGLoad(ByVal pGrid As C1FlexGridClassic, ByVal pRS As FitsRS)
        Dim loFG As New FitsGrid(pGrid)

        pGrid.Rows = pGrid.FixedRows
        loFG.LoadRecordSet(pRS, False)
    End Sub

    ''' <summary>
    ''' Writes the first record of psSQL (business database) into the grid's current row, field i
    ''' in column i; the row is left as it was when the query finds nothing. pnRecAffected is
    ''' handed to Execute.
    ''' </summary>
    Public Sub FGLoadRow(ByVal pGrid As C1FlexGridClassic, ByVal psSQL As String, Optional ByRef pnRecAffected As Integer = 0)
        Dim loRs As FitsRS
        Dim loFG As New FitsGrid(pGrid)

        loRs = goFC.Execute(psSQL, pnRecAffected)
        If Not loRs.EOF Then loFG.LoadRowByRecordSet(loRs, pGrid.Row, False)
        loRs.Close()
    End Sub
End Module
