''' <summary>
''' The rows RMDB.Execute read from the head office. Fields are read by name, ignoring case, or by
''' number; a NULL reads as "". All values are text.
''' </summary>
Public Class RMRST
    Private maNames() As String = {}
    Private moRows As New List(Of Object())
    Private mnRow As Integer = 0

    ' The COLS line: laPart(0) is the tag.
    Friend Sub SetNames(ByVal laPart() As String)
        ReDim maNames(laPart.Length - 2)
        For i As Integer = 1 To laPart.Length - 1
            maNames(i - 1) = CStr(RMDB.UnescapeField(laPart(i)))
        Next
    End Sub

    ' A ROW line: laPart(0) is the tag.
    Friend Sub AddRow(ByVal laPart() As String)
        Dim laRow(maNames.Length - 1) As Object
        For i As Integer = 0 To laRow.Length - 1
            If i + 1 < laPart.Length Then laRow(i) = RMDB.UnescapeField(laPart(i + 1)) Else laRow(i) = DBNull.Value
        Next
        moRows.Add(laRow)
    End Sub

    Friend ReadOnly Property RecordCount() As Integer
        Get
            Return moRows.Count
        End Get
    End Property

    Public ReadOnly Property EOF() As Boolean
        Get
            Return mnRow >= moRows.Count
        End Get
    End Property

    Public Sub MoveNext()
        If mnRow < moRows.Count Then mnRow += 1
    End Sub

    Public ReadOnly Property FieldCount() As Integer
        Get
            Return maNames.Length
        End Get
    End Property

    Public ReadOnly Property FieldName(ByVal pnIndex As Integer) As String
        Get
            Return maNames(pnIndex)
        End Get
    End Property

    ''' <summary>The field pvField (a name or a number) of the current row.</summary>
    Default Public ReadOnly Property Item(ByVal pvField As Object) As Object
        Get
            Dim n As Integer = -1
            Dim v As Object
            If TypeOf pvField Is String Then
                For i As Integer = 0 To maNames.Length - 1
                    If String.Compare(maNames(i), CStr(pvField), True) = 0 Then n = i : Exit For
                Next
                If n < 0 Then Throw New ArgumentException("RMRST: " & CStr(pvField))
            Else
                n = CInt(pvField)
            End If
            v = moRows(mnRow)(n)
            If IsDBNull(v) Then Return ""
            Return v
        End Get
    End Property
End Class
