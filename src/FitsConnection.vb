Imports System.IO
Imports System.Text

''' <summary>
''' One open database with the program's helpers on it: statements (Execute, SQL), the
''' parameter table xxPARAM (Param, GetParamValue, SetParamValue), the code table xxCODE
''' (GetCode, GetCodeDscp, CodeDscp), document numbers (GetNextXXNo), SQL date text (QuotDate,
''' GetDateString), transactions, and text-file loads (LoadText).
''' A failing statement raises its error to the caller, whose On Error handler logs it.
''' </summary>
Public Class FitsConnection
    Private moCnt As ADODB.Connection
    Private msCntStr As String = ""
    Private mbTrans As Boolean

    ''' <summary>The statement that Execute runs when it is handed an empty one.</summary>
    Public SQL As String = ""

    Public Sub New(ByVal pCnt As ADODB.Connection, ByVal psCntStr As String)
        moCnt = pCnt
        msCntStr = psCntStr
    End Sub

    ''' <summary>Opens a connection of its own on psCntStr; when it does not open, the error is logged and IsOpen is False.</summary>
    Public Sub New(ByVal psCntStr As String)
        msCntStr = psCntStr
        moCnt = New ADODB.Connection
        Try
            moCnt.Open(psCntStr)
        Catch ex As Exception
            WriteErr(ex, "FitsConnection.New")
        End Try
    End Sub

    Public ReadOnly Property Dscp() As DBType
        Get
            Dim s As String = UCase(msCntStr)
            If InStr(s, "POSTGRESQL") > 0 Then Return DBType.Postgres
            If InStr(s, "JET") > 0 Or InStr(s, ".MDB") > 0 Then Return DBType.Access
            If InStr(s, "SQLITE") > 0 Then Return DBType.SQLite
            Return DBType.MSSQL
        End Get
    End Property

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return moCnt IsNot Nothing AndAlso moCnt.State = ADODB.ObjectStateEnum.adStateOpen
        End Get
    End Property

    Public Sub Close()
        If moCnt IsNot Nothing Then moCnt.Close()
    End Sub

    Public Function Execute(Optional ByVal psSQL As String = "", Optional ByRef pnRecAffected As Integer = 0) As FitsRS
        If psSQL = "" Then psSQL = SQL
        Dim n As Object = 0
        Try
            Execute = New FitsRS(moCnt.Execute(psSQL, n))
        Catch ex As Exception
            Throw New Exception(ex.Message & " [" & psSQL & "]", ex)
        End Try
        pnRecAffected = CInt(n)
    End Function

    Public Function ExecuteSet(ByVal psSQL As String) As FitsRS
        Return Execute(psSQL)
    End Function

    ''' <summary>Runs psSQL with its ? marks bound in order to paValues.</summary>
    Public Function ExecuteP(ByVal psSQL As String, ByVal ParamArray paValues() As Object) As FitsRS
        Dim loCmd As New ADODB.Command
        loCmd.ActiveConnection = moCnt
        loCmd.CommandText = psSQL
        Try
            Return New FitsRS(loCmd.Execute(Nothing, paValues))
        Catch ex As Exception
            Throw New Exception(ex.Message & " [" & psSQL & "]", ex)
        End Try
    End Function

    Public Sub BeginTrans()
        moCnt.BeginTrans()
        mbTrans = True
    End Sub

    Public Sub CommitTrans()
        mbTrans = False
        moCnt.CommitTrans()
    End Sub

    Public Sub RollbackTrans()
        mbTrans = False
        moCnt.RollbackTrans()
    End Sub

    ''' <summary>The xxPARAM value of psParamID, or psDefault when the row is missing.</summary>
    Public Property Param(ByVal psParamID As String, Optional ByVal psDefault As String = "") As String
        Get
            Dim s As String = ""
            If GetParamValue(psParamID, s) Then Return s
            Return psDefault
        End Get
        Set(ByVal value As String)
            SetParamValue(psParamID, value)
        End Set
    End Property

    Public Function GetParamValue(ByVal psParamID As String, ByRef psValue As String) As Boolean
        Dim loRS As FitsRS = ExecuteP("SELECT ParamValue FROM xxPARAM WHERE ParamID = ?", psParamID)
        If loRS.EOF Then Return False
        psValue = CStr(loRS("ParamValue"))
        Return True
    End Function

    Public Function SetParamValue(ByVal psParamID As String, ByVal psValue As String) As Boolean
        Dim loRS As FitsRS = ExecuteP("UPDATE xxPARAM SET ParamValue = ?, UpdDate = ? WHERE ParamID = ? RETURNING RNo", psValue, Now, psParamID)
        If loRS.EOF Then
            ExecuteP("INSERT INTO xxPARAM (ParamID, ParamValue, FileDate) VALUES (?, ?, ?)", psParamID, psValue, Now)
        End If
        Return True
    End Function

    ''' <summary>Reads the xxCODE row (psCodeType, psCode); False when there is none.</summary>
    Public Function GetCode(ByVal psCodeType As String, ByVal psCode As String, ByRef psDscp As String, _
                            Optional ByRef psDscpE As String = "", Optional ByRef psProgCode As String = "") As Boolean
        Dim loRS As FitsRS = ExecuteP("SELECT Dscp, DscpE, ProgCode FROM xxCODE WHERE CodeType = ? AND Code = ?", psCodeType, psCode)
        If loRS.EOF Then Return False
        psDscp = CStr(loRS("Dscp"))
        psDscpE = CStr(loRS("DscpE"))
        psProgCode = CStr(loRS("ProgCode"))
        Return True
    End Function

    Public Function GetCodeDscp(ByVal psCodeType As String, ByVal psCode As String, ByRef psDscp As String) As Boolean
        Return GetCode(psCodeType, psCode, psDscp)
    End Function

    ''' <summary>The description of code psCode, or "" when there is none.</summary>
    Public Function CodeDscp(ByVal psCodeType As String, ByVal psCode As String) As String
        Dim s As String = ""
        If GetCodeDscp(psCodeType, psCode, s) Then Return s
        Return ""
    End Function

    ''' <summary>
    ''' Takes the next number of the series psNoType within psNoKey (a date key such as
    ''' yyyyMMdd): 1 for a new key, then one more on every call. psNo is psNoKey followed by
    ''' the number in four digits.
    ''' </summary>
    Public Function GetNextXXNo(ByVal psNoType As String, ByVal psNoKey As String, ByRef pnNo As Integer, ByRef psNo As String) As Boolean
        On Error GoTo ErrorHandler
        GetNextXXNo = False
        Dim loRS As FitsRS = ExecuteP("INSERT INTO xxNO (NoType, NoKey, LastNo) VALUES (?, ?, 1)" _
            & " ON CONFLICT (NoType, NoKey) DO UPDATE SET LastNo = xxNO.LastNo + 1 RETURNING LastNo", psNoType, psNoKey)
        pnNo = CInt(loRS("LastNo"))
        psNo = psNoKey & Format(pnNo, "0000")
        GetNextXXNo = True
        Exit Function
ErrorHandler:
        ErrorProc("GetNextXXNo:" & psNoType & "/" & psNoKey)
    End Function

    ''' <summary>A date as SQL text, 'yyyy/MM/dd', with its time when it has one; Null when it is empty.</summary>
    Public Function QuotDate(ByVal pvDate As Object) As String
        If IsDBNull(pvDate) OrElse CStr(pvDate) = "" Then Return "Null"
        Dim ldDate As Date = CVDate(pvDate)
        If ldDate.TimeOfDay.Ticks <> 0 Then Return "'" & Format(ldDate, "yyyy/MM/dd HH:mm:ss") & "'"
        Return "'" & Format(ldDate, "yyyy/MM/dd") & "'"
    End Function

    ''' <summary>The time now as SQL text.</summary>
    Public Function GetDateString() As String
        Return "'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'"
    End Function

    Public Function DelByRNo(ByVal psTable As String, ByVal pnRNo As Integer) As Boolean
        On Error GoTo ErrorHandler
        DelByRNo = False
        ExecuteP("DELETE FROM " & psTable & " WHERE RNo = ?", pnRNo)
        DelByRNo = True
        Exit Function
ErrorHandler:
        ErrorProc("DelByRNo:" & psTable & "/" & pnRNo)
    End Function

    ''' <summary>
    ''' Adds to psTable the lines of psFile that FitsRS.WriteToFile wrote: field names on the
    ''' first line, then one row a line, comma separated. pnTotal counts the rows read and
    ''' pnSkip those that could not be added.
    ''' </summary>
    Public Function LoadText(ByVal psFile As String, ByVal psTable As String, ByRef pnTotal As Integer, _
                             ByRef pnSkip As Integer, Optional ByVal pEncoding As Encoding = Nothing) As Boolean
        On Error GoTo ErrorHandler
        LoadText = False
        pnTotal = 0
        pnSkip = 0
        Dim laLines() As String = File.ReadAllLines(psFile, If(pEncoding, Encoding.UTF8))
        If laLines.Length = 0 Then Return True
        Dim laNames() As String = SplitCSV(laLines(0))
        Dim lsMarks As String = String.Join(", ", Enumerable.Repeat("?", laNames.Length))
        Dim lsSQL As String = "INSERT INTO " & psTable & " (" & String.Join(", ", laNames) & ") VALUES (" & lsMarks & ")"
        For i As Integer = 1 To laLines.Length - 1
            If Trim(laLines(i)) = "" Then Continue For
            pnTotal += 1
            Dim laValues() As Object = SplitCSV(laLines(i))
            ReDim Preserve laValues(laNames.Length - 1)
            For j As Integer = 0 To laNames.Length - 1
                laValues(j) = DBValue(psTable, laNames(j), laValues(j))
            Next
            If Not TryExecute(lsSQL, laValues) Then pnSkip += 1
        Next
        LoadText = True
        Exit Function
ErrorHandler:
        ErrorProc("LoadText:" & psFile)
    End Function

    ''' <summary>
    ''' Runs psSQL; False, with the error logged, when it fails. Within a transaction the row
    ''' runs under a savepoint, so a failed row leaves the transaction going, as outside one.
    ''' </summary>
    Private Function TryExecute(ByVal psSQL As String, ByVal paValues() As Object) As Boolean
        Try
            If mbTrans Then Execute("SAVEPOINT LoadRow")
            ExecuteP(psSQL, paValues)
            Return True
        Catch ex As Exception
            WriteLog("LoadText: " & ex.Message)
            If mbTrans Then Execute("ROLLBACK TO SAVEPOINT LoadRow")
            Return False
        End Try
    End Function

    Private Shared moColumns As New Dictionary(Of String, Dictionary(Of String, Type))(StringComparer.OrdinalIgnoreCase)

    ''' <summary>The columns of psTable with their types, names ignoring case.</summary>
    Public Function Columns(ByVal psTable As String) As Dictionary(Of String, Type)
        Dim lsKey As String = msCntStr & "|" & psTable
        If Not moColumns.ContainsKey(lsKey) Then
            Dim loRS As FitsRS = Execute("SELECT * FROM " & psTable & " WHERE 1 = 0")
            Dim loCols As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To loRS.FieldCount - 1
                loCols(loRS.FieldName(i)) = loRS.FieldType(i)
            Next
            moColumns(lsKey) = loCols
        End If
        Return moColumns(lsKey)
    End Function

    ''' <summary>
    ''' The value to store in a column: empty text stays for a text column, and becomes 0 for a
    ''' number column and Null for a date, where the database takes no empty text.
    ''' </summary>
    Public Function DBValue(ByVal psTable As String, ByVal psColumn As String, ByVal pvValue As Object) As Object
        If Not (TypeOf pvValue Is String AndAlso CStr(pvValue) = "") Then Return pvValue
        Dim loType As Type = Nothing
        If Not Columns(psTable).TryGetValue(psColumn, loType) OrElse loType Is GetType(String) Then Return pvValue
        If loType Is GetType(Date) OrElse loType Is GetType(TimeSpan) Then Return DBNull.Value
        Return 0
    End Function

    Private Shared Function SplitCSV(ByVal psLine As String) As String()
        Dim loList As New List(Of String)
        Dim loSB As New StringBuilder
        Dim lbQuote As Boolean = False
        For Each c As Char In psLine
            If c = """"c Then
                lbQuote = Not lbQuote
            ElseIf c = ","c And Not lbQuote Then
                loList.Add(loSB.ToString)
                loSB.Clear()
            Else
                loSB.Append(c)
            End If
        Next
        loList.Add(loSB.ToString)
        Return loList.ToArray
    End Function
End Class
