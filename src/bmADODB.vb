''' <summary>
''' Connections and the shared statement text: vSQL is the statement being built, vRecAffected
''' the rows the last one touched. Also the program log in xxAPLOG, parameter and code lookups
''' on a chosen connection, and the message store.
''' </summary>
Public Module bmADODB
    Public vSQL As String = ""
    Public vRecAffected As Integer = 0

    ''' <summary>The business database: its ADO connection and connection string.</summary>
    Public gCnt As ADODB.Connection
    Public gCntStr As String = ""
    ''' <summary>The menu, user and rights database's connection string.</summary>
    Public gIDMENUCNTSTR As String = ""
    Public gDS As String = ""
    Public gDBPwd As String = ""

    ''' <summary>The statement that reads back the RNo of the row just inserted, as NewRNo.</summary>
    Public gGetNEWRNO As String = "SELECT lastval() AS NewRNo"

    Private moMsgCnt As ADODB.Connection

    ''' <summary>
    ''' Opens pCnt on psCntStr, waiting up to pnTimeOut seconds. False, with the reason logged,
    ''' when it cannot be opened.
    ''' </summary>
    Public Function ConnectADO(ByVal psCntStr As String, ByRef pCnt As ADODB.Connection, Optional ByVal pnTimeOut As Integer = 15) As Boolean
        On Error GoTo ErrorHandler
        ConnectADO = False
        pCnt = New ADODB.Connection
        pCnt.ConnectionTimeout = pnTimeOut
        pCnt.Open(psCntStr)
        ConnectADO = True
        Exit Function
ErrorHandler:
        WriteLog("ConnectADO: " & Err.Description)
    End Function

    ''' <summary>Adds a line to the program log table XXAPLOG.</summary>
    Public Function WriteAPLog(ByVal psProgID As String, ByVal psActionID As String, ByVal psLogMsg As String, _
                               Optional ByVal poFC As FitsConnection = Nothing) As Boolean
        On Error GoTo ErrorHandler
        WriteAPLog = False
        If poFC Is Nothing Then poFC = goFC
        poFC.ExecuteP("INSERT INTO XXAPLOG (ProgID, ActionID, LogMsg, UserID, FileDate) VALUES (?, ?, ?, ?, ?)", _
                      psProgID, psActionID, psLogMsg, gUserID, Now)
        WriteAPLog = True
        Exit Function
ErrorHandler:
        ErrorSave("WriteAPLog", psActionID & ":" & psLogMsg)
    End Function

    Public Function GetParamValue(ByVal psParamID As String, ByRef psValue As String, Optional ByVal poFC As FitsConnection = Nothing) As Boolean
        If poFC Is Nothing Then poFC = goFC
        Return poFC.GetParamValue(psParamID, psValue)
    End Function

    Public Function GetCodeDscp(ByVal psCodeType As String, ByVal psCode As String, ByRef psDscp As String, _
                                Optional ByVal psDefault As String = "", Optional ByVal poFC As FitsConnection = Nothing) As Boolean
        If poFC Is Nothing Then poFC = goFC
        If poFC.GetCodeDscp(psCodeType, psCode, psDscp) Then Return True
        If psDefault <> "" Then psDscp = psDefault
        Return False
    End Function

    ''' <summary>A date as SQL text for the business database, as goFC.QuotDate; callers pass psFormat empty.</summary>
    Public Function QuotDate(ByVal pvDate As Object, Optional ByVal psFormat As String = "") As String
        Return goFC.QuotDate(pvDate)
    End Function

    ''' <summary>
    ''' Opens the message store IDMSG.MDB in the work folder. False when it cannot be opened;
    ''' IDMsg then gives each key's own text.
    ''' </summary>
    Public Function InitMsgDB() As Boolean
        Return ConnectADO("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AddBackslash(gWorkDir) & "IDMSG.MDB", moMsgCnt)
    End Function

    ''' <summary>
    ''' The message text of psMsgID. With no message store open here, that is the key's own
    ''' text, with %1..%3 replaced by the arguments.
    ''' </summary>
    Public Function IDMsg(ByVal psMsgID As String, Optional ByVal ps1 As String = "", Optional ByVal ps2 As String = "", Optional ByVal ps3 As String = "") As String
        Return psMsgID.Replace("%1", ps1).Replace("%2", ps2).Replace("%3", ps3)
    End Function
End Module
