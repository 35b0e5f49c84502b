Imports System.IO
Imports System.Text

''' <summary>
''' The rows of one query. Fields are read by name, ignoring case (rs("SumAmt"), rs!SumAmt,
''' rs.Item("SumAmt")) or by number; a NULL reads as "", and an amount without the trailing
''' zeros of its column's scale (180.0000 reads as 180), as the program prints amounts.
''' </summary>
Public Class FitsRS
    Private moRS As ADODB.Recordset

    Public Sub New(ByVal pRS As ADODB.Recordset)
        moRS = pRS
    End Sub

    Public ReadOnly Property EOF() As Boolean
        Get
            Return moRS.EOF
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal pvField As Object) As Object
        Get
            Dim v As Object = moRS.Fields(pvField).Value
            If IsDBNull(v) Then Return ""
            If TypeOf v Is Decimal Then Return CDec(v) / 1.0000000000000000000000000000D
            Return v
        End Get
    End Property

    Public ReadOnly Property FieldCount() As Integer
        Get
            Return moRS.Fields.Count
        End Get
    End Property

    Public ReadOnly Property FieldName(ByVal pnIndex As Integer) As String
        Get
            Return moRS.Fields(pnIndex).Name
        End Get
    End Property

    Public ReadOnly Property FieldType(ByVal pnIndex As Integer) As Type
        Get
            Return moRS.Fields(pnIndex).Type
        End Get
    End Property

    Public Sub MoveNext()
        moRS.MoveNext()
    End Sub

    Public Sub Close()
        moRS.Close()
    End Sub

    ''' <summary>
    ''' Writes the rows from the current one on, psDelimiter between fields, each field inside
    ''' psQuote, with the field names as the first line when pbHeader. LoadText reads it back.
    ''' </summary>
    Public Function WriteToFile(ByVal psFile As String, ByVal pEncoding As Encoding, ByVal psQuote As String, _
                                ByVal pbAppend As Boolean, ByVal pbHeader As Boolean, ByVal psDelimiter As String) As Boolean
        On Error GoTo ErrorHandler
        WriteToFile = False
        Using loW As New StreamWriter(psFile, pbAppend, If(pEncoding, Encoding.UTF8))
            Dim laText(FieldCount - 1) As String
            If pbHeader Then
                For i As Integer = 0 To FieldCount - 1
                    laText(i) = psQuote & FieldName(i) & psQuote
                Next
                loW.WriteLine(String.Join(psDelimiter, laText))
            End If
            Do While Not EOF
                For i As Integer = 0 To FieldCount - 1
                    Dim v As Object = Item(i)
                    If TypeOf v Is Date Then v = Format(v, "yyyy/MM/dd HH:mm:ss")
                    laText(i) = psQuote & CStr(v) & psQuote
                Next
                loW.WriteLine(String.Join(psDelimiter, laText))
                MoveNext()
            Loop
        End Using
        WriteToFile = True
        Exit Function
ErrorHandler:
        ErrorProc("FitsRS.WriteToFile:" & psFile)
    End Function

    Public Function WriteToCSV(ByVal psFile As String, ByVal psQuote As String, ByVal pbAppend As Boolean) As Boolean
        Return WriteToFile(psFile, Encoding.UTF8, psQuote, pbAppend, True, ",")
    End Function
End Class
