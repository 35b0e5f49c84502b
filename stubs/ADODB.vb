' Stand-in for Microsoft ActiveX Data Objects (ADODB), a Windows COM library that is not
' available here. Connection, Command and Recordset hand on to Npgsql for PostgreSQL and take
' the ODBC-style string the program keeps in its ini:
'   DRIVER={PostgreSQL Unicode};SERVER=…;PORT=…;DATABASE=…;UID=…;PWD=…
' A provider that cannot be served here (SQLOLEDB, Jet, SQLite ODBC…) fails to open with an
' error, as ADO does on a machine without that provider.
Imports System.Data
Imports Npgsql

Namespace ADODB

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Class Connection
        Public Property ConnectionString As String = ""
        Public Property ConnectionTimeout As Integer = 15
        Public Property CommandTimeout As Integer = 30

        Friend moCnt As NpgsqlConnection
        Friend moTrans As NpgsqlTransaction

        Public ReadOnly Property State As ObjectStateEnum
            Get
                If moCnt IsNot Nothing AndAlso moCnt.State = ConnectionState.Open Then Return ObjectStateEnum.adStateOpen
                Return ObjectStateEnum.adStateClosed
            End Get
        End Property

        Public Sub Open(Optional ByVal psConnectionString As String = "")
            If psConnectionString <> "" Then ConnectionString = psConnectionString
            Dim loB As New NpgsqlConnectionStringBuilder()
            Dim lsDriver As String = ""
            For Each lsPart As String In ConnectionString.Split(";"c)
                Dim i As Integer = lsPart.IndexOf("="c)
                If i <= 0 Then Continue For
                Dim lsKey As String = lsPart.Substring(0, i).Trim().ToUpperInvariant()
                Dim lsVal As String = lsPart.Substring(i + 1).Trim()
                Select Case lsKey
                    Case "DRIVER", "PROVIDER" : lsDriver = lsVal.ToUpperInvariant()
                    Case "SERVER" : loB.Host = lsVal
                    Case "PORT" : loB.Port = CInt(lsVal)
                    Case "DATABASE" : loB.Database = lsVal
                    Case "UID" : loB.Username = lsVal
                    Case "PWD" : loB.Password = lsVal
                End Select
            Next
            If Not lsDriver.Contains("POSTGRESQL") Then
                Throw New InvalidOperationException("Provider cannot be found. It may not be properly installed. (" & lsDriver & ")")
            End If
            ' A ConnectionTimeout of 0, which ADO takes as waiting without limit, is raised to one
            ' second here.
            loB.Timeout = Math.Max(1, ConnectionTimeout)
            loB.CommandTimeout = CommandTimeout
            loB.Pooling = False
            moCnt = New NpgsqlConnection(loB.ConnectionString)
            moCnt.Open()
        End Sub

        ''' <summary>
        ''' pnOptions is ignored in this stub, while ADO reads it to decide how the command text is
        ''' taken and whether rows are returned.
        ''' </summary>
        Public Function Execute(ByVal psCommandText As String, Optional ByRef pnRecordsAffected As Object = Nothing, Optional ByVal pnOptions As Integer = -1) As Recordset
            Dim lnCount As Integer
            Dim loRS As Recordset = RunSQL(psCommandText, Nothing, lnCount)
            pnRecordsAffected = lnCount
            Return loRS
        End Function

        ' Runs one statement; ? marks are bound in order to paValues. Rows are read at once, so
        ' the connection is free again for nested statements while the caller walks them.
        Friend Function RunSQL(ByVal psSQL As String, ByVal paValues() As Object, ByRef pnCount As Integer) As Recordset
            If State <> ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Using loCmd As New NpgsqlCommand()
                loCmd.Connection = moCnt
                loCmd.Transaction = moTrans
                loCmd.CommandTimeout = CommandTimeout
                If paValues IsNot Nothing Then
                    Dim n As Integer = 0
                    Dim loSB As New System.Text.StringBuilder()
                    For Each c As Char In psSQL
                        If c = "?"c Then
                            n += 1
                            loSB.Append("@p" & n)
                        Else
                            loSB.Append(c)
                        End If
                    Next
                    psSQL = loSB.ToString()
                    For i As Integer = 0 To paValues.Length - 1
                        Dim loP As New NpgsqlParameter("p" & (i + 1), If(paValues(i), DBNull.Value))
                        ' Text goes untyped, so the server reads it as the column's own type,
                        ' as ADO's providers convert a string to a number or date column.
                        If TypeOf paValues(i) Is String Then loP.NpgsqlDbType = NpgsqlTypes.NpgsqlDbType.Unknown
                        loCmd.Parameters.Add(loP)
                    Next
                End If
                loCmd.CommandText = psSQL
                Using loRd As NpgsqlDataReader = loCmd.ExecuteReader()
                    Dim loRS As New Recordset()
                    Do
                        If loRd.FieldCount > 0 AndAlso loRS.moNames.Count = 0 Then
                            For i As Integer = 0 To loRd.FieldCount - 1
                                loRS.moNames.Add(loRd.GetName(i))
                                loRS.moTypes.Add(loRd.GetFieldType(i))
                            Next
                            While loRd.Read()
                                Dim laRow(loRd.FieldCount - 1) As Object
                                loRd.GetValues(laRow)
                                loRS.moRows.Add(laRow)
                            End While
                        End If
                    Loop While loRd.NextResult()
                    pnCount = loRd.RecordsAffected
                    Return loRS
                End Using
            End Using
        End Function

        ''' <summary>
        ''' This stub's BeginTrans returns nothing, while ADO's returns the nesting level of the new
        ''' transaction.
        ''' </summary>
        Public Sub BeginTrans()
            moTrans = moCnt.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            If moTrans IsNot Nothing Then moTrans.Commit()
            moTrans = Nothing
        End Sub

        Public Sub RollbackTrans()
            If moTrans IsNot Nothing Then moTrans.Rollback()
            moTrans = Nothing
        End Sub

        Public Sub Close()
            If moCnt IsNot Nothing Then moCnt.Close()
            moCnt = Nothing
            moTrans = Nothing
        End Sub
    End Class

    ''' <summary>A statement with ? marks whose values are handed to Execute in order.</summary>
    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String = ""

        Public Function Execute(Optional ByRef pnRecordsAffected As Object = Nothing, Optional ByVal paParameters() As Object = Nothing) As Recordset
            Dim lnCount As Integer
            Dim loRS As Recordset = ActiveConnection.RunSQL(CommandText, If(paParameters, New Object() {}), lnCount)
            pnRecordsAffected = lnCount
            Return loRS
        End Function
    End Class

    Public Class Field
        Public ReadOnly Property Name As String
        Public ReadOnly Property Type As Type
        Private ReadOnly moRS As Recordset
        Private ReadOnly mnIndex As Integer

        Friend Sub New(ByVal pRS As Recordset, ByVal pnIndex As Integer)
            moRS = pRS
            mnIndex = pnIndex
            Name = pRS.moNames(pnIndex)
            Type = pRS.moTypes(pnIndex)
        End Sub

        ''' <summary>
        ''' Value is read-only in this stub, while an ADO Field lets the caller assign Value to
        ''' change the current row.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                If moRS.EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
                Return moRS.moRows(moRS.mnPos)(mnIndex)
            End Get
        End Property
    End Class

    Public Class Fields
        Private ReadOnly moRS As Recordset

        Friend Sub New(ByVal pRS As Recordset)
            moRS = pRS
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return moRS.moNames.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal pIndex As Object) As Field
            Get
                If TypeOf pIndex Is String Then
                    For i As Integer = 0 To moRS.moNames.Count - 1
                        If String.Equals(moRS.moNames(i), CStr(pIndex), StringComparison.OrdinalIgnoreCase) Then Return New Field(moRS, i)
                    Next
                    Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & CStr(pIndex))
                End If
                Return New Field(moRS, CInt(pIndex))
            End Get
        End Property
    End Class

    Public Class Recordset
        Friend moNames As New List(Of String)
        Friend moTypes As New List(Of Type)
        Friend moRows As New List(Of Object())
        Friend mnPos As Integer = 0
        Private mbOpen As Boolean = True

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return mnPos >= moRows.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return moRows.Count
            End Get
        End Property

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(mbOpen, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public Sub MoveNext()
            If mnPos < moRows.Count Then mnPos += 1
        End Sub

        Public Sub MoveFirst()
            mnPos = 0
        End Sub

        ''' <summary>
        ''' Close only clears the open flag here, so Fields, EOF and MoveNext keep working
        ''' afterwards, while ADO raises an error on any such use of a closed Recordset.
        ''' </summary>
        Public Sub Close()
            mbOpen = False
        End Sub
    End Class

End Namespace
