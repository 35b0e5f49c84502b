''' <summary>
''' Base of the record classes: one row of table msTable, its columns read and written by
''' name (get_Item/set_Item). AddNew inserts the row and reads back the RNo the database gave
''' it; Update writes it back by RNo; Save does whichever fits.
''' </summary>
Public Class FitsData
    Inherits FitsItems

    Protected msTable As String
    Protected moCnt As FitsConnection

    Public Sub New(ByVal psTable As String)
        msTable = psTable
    End Sub

    Public Sub New(ByVal psTable As String, ByVal pCnt As FitsConnection)
        msTable = psTable
        moCnt = pCnt
    End Sub

    ''' <summary>Takes the current row of pRS.</summary>
    Public Sub New(ByVal psTable As String, ByVal pRS As FitsRS)
        msTable = psTable
        For i As Integer = 0 To pRS.FieldCount - 1
            Item(pRS.FieldName(i)) = pRS(i)
        Next
    End Sub

    Public Shadows Function get_Item(ByVal psName As String) As Object
        Return Item(psName)
    End Function

    Public Shadows Sub set_Item(ByVal psName As String, ByVal pvValue As Object)
        Item(psName) = pvValue
    End Sub

    ''' <summary>The row's record number, 0 before AddNew; text, even empty, is taken as its number.</summary>
    Public Property RNo() As Object
        Set(ByVal value As Object)
            set_Item("RNo", CInt(Val(value & "")))
        End Set
        Get
            Return CInt(Val(get_Item("RNo") & ""))
        End Get
    End Property

    Public Property Remark() As String
        Set(ByVal value As String)
            set_Item("Remark", value)
        End Set
        Get
            Return get_Item("Remark")
        End Get
    End Property

    Public Property UserID() As String
        Set(ByVal value As String)
            set_Item("UserID", value)
        End Set
        Get
            Return get_Item("UserID")
        End Get
    End Property

    ''' <summary>
    ''' Inserts the columns that are set and that the table has, FileDate stamped now when the
    ''' table has it and it is not set, and takes the new RNo. False when the insert fails.
    ''' </summary>
    Public Function AddNew(ByVal pCnt As FitsConnection) As Boolean
        On Error GoTo ErrorHandler
        AddNew = False
        Dim loCols As Dictionary(Of String, Type) = pCnt.Columns(msTable)
        If loCols.ContainsKey("FileDate") AndAlso IsEmptyItem("FileDate") Then set_Item("FileDate", Now)
        Dim loNames As New List(Of String)
        Dim loValues As New List(Of Object)
        For Each lsName As String In moNames
            If Not loCols.ContainsKey(lsName) Or UCase(lsName) = "RNO" Then Continue For
            ' An empty number or date is left to the column's default.
            If IsEmptyItem(lsName) AndAlso loCols(lsName) IsNot GetType(String) Then Continue For
            loNames.Add(lsName)
            loValues.Add(get_Item(lsName))
        Next
        vSQL = "INSERT INTO " & msTable & " (" & String.Join(", ", loNames) & ")" _
            & " VALUES (" & String.Join(", ", Enumerable.Repeat("?", loNames.Count)) & ") RETURNING RNo"
        Dim loRS As FitsRS = pCnt.ExecuteP(vSQL, loValues.ToArray)
        RNo = loRS("RNo")
        AddNew = True
        Exit Function
ErrorHandler:
        ErrorProc(msTable & ".AddNew")
    End Function

    ''' <summary>Writes every set column back to the row RNo, UpdDate stamped now.</summary>
    Public Function Update(ByVal pCnt As FitsConnection) As Boolean
        On Error GoTo ErrorHandler
        Update = False
        Dim loCols As Dictionary(Of String, Type) = pCnt.Columns(msTable)
        If loCols.ContainsKey("UpdDate") Then set_Item("UpdDate", Now)
        Dim loSets As New List(Of String)
        Dim loValues As New List(Of Object)
        For Each lsName As String In moNames
            If Not loCols.ContainsKey(lsName) Or UCase(lsName) = "RNO" Then Continue For
            loSets.Add(lsName & " = ?")
            loValues.Add(pCnt.DBValue(msTable, lsName, get_Item(lsName)))
        Next
        loValues.Add(RNo)
        vSQL = "UPDATE " & msTable & " SET " & String.Join(", ", loSets) & " WHERE RNo = ? RETURNING RNo"
        Dim loRS As FitsRS = pCnt.ExecuteP(vSQL, loValues.ToArray)
        Update = Not loRS.EOF
        Exit Function
ErrorHandler:
        ErrorProc(msTable & ".Update")
    End Function

    Private Function IsEmptyItem(ByVal psName As String) As Boolean
        Dim v As Object = get_Item(psName)
        Return TypeOf v Is String AndAlso CStr(v) = ""
    End Function

    ''' <summary>AddNew for a row without RNo, otherwise Update.</summary>
    Public Function Save(ByVal pCnt As FitsConnection) As Boolean
        If RNo = 0 Then Return AddNew(pCnt)
        Return Update(pCnt)
    End Function

    ''' <summary>
    ''' Writes the items named by pGrid's column names into row pnRow (-1: the grid's last row,
    ''' the one AddRow just added). Columns without a name are left as they are.
    ''' </summary>
    Public Sub FillToGrid(ByVal pGrid As FitsGrid, ByVal pnRow As Integer)
        If pnRow < 0 Then pnRow = pGrid.LastRow
        For lnCol As Integer = 0 To pGrid.LastCol
            If pGrid.ColumnName(lnCol) <> "" Then pGrid.Item(pnRow, lnCol) = get_Item(pGrid.ColumnName(lnCol))
        Next
    End Sub
End Class
