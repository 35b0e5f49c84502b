Imports System.IO
Imports System.Text

''' <summary>
''' The program's base helpers and globals: text and number formatting, files, the log and the
''' error log in the work folder.
''' </summary>
Public Module bmBase
    Public gWorkDir As String = ""
    Public gLOGFile As String = ""
    Public gERRFile As String = ""
    Public gCalendar As String = "yyyy/MM/dd"
    Public gAmtFmt As String = "#,##0"
    Public vMsg As String = ""
    Public gUserID As String = ""
    Public gGrpID As String = ""

    ''' <summary>Big5, the code page the receipts and fixed-width texts count in.</summary>
    Public ReadOnly gBig5 As Encoding = Encoding.GetEncoding(950)

    ''' <summary>The caption for psText.</summary>
    Public Function _T(ByVal psText As String, Optional ByVal psKey As String = "") As String
        Return psText
    End Function

    ''' <summary>psText as an SQL string literal, quotes doubled.</summary>
    Public Function QuotStr(ByVal psText As String, Optional ByVal pbUnicode As Boolean = False) As String
        Return If(pbUnicode, "N'", "'") & Replace(psText & "", "'", "''") & "'"
    End Function

    ''' <summary>The number in pvText, thousands separators and spaces ignored; 0 when none.</summary>
    Public Function ValFS(ByVal pvText As Object) As Double
        If pvText Is Nothing OrElse IsDBNull(pvText) Then Return 0
        If TypeOf pvText Is Boolean Then Return If(CBool(pvText), -1, 0)
        Return Val(Replace(Replace(CStr(pvText), ",", ""), " ", ""))
    End Function

    ''' <summary>
    ''' Formats a date or number. Date formats may be written in capitals as in VB6 (YYYY/MM/DD,
    ''' HH:mm:SS); YYY is the three-digit Republic of China year.
    ''' </summary>
    Public Function FormatFS(ByVal pvValue As Object, ByVal psFormat As String) As String
        If pvValue Is Nothing OrElse IsDBNull(pvValue) Then Return ""
        If TypeOf pvValue Is Date OrElse (TypeOf pvValue Is String AndAlso Not IsNumeric(pvValue) AndAlso IsDate(pvValue)) Then
            Dim d As Date = CDate(pvValue)
            Dim s As String = psFormat.Replace("YYYY", "yyyy").Replace("DD", "dd").Replace("SS", "ss")
            If s.Contains("YYY") Then s = s.Replace("YYY", """" & Format(d.Year - 1911, "000") & """")
            s = s.Replace("YY", "yy")
            Return Format(d, s)
        End If
        Return Format(pvValue, psFormat)
    End Function

    ''' <summary>Converts a date, or text that reads as one, to a Date.</summary>
    Public Function CVDate(ByVal pvDate As Object) As Date
        If TypeOf pvDate Is Date Then Return pvDate
        Dim s As String = Trim(CStr(pvDate))
        If s Like "########" Then s = s.Substring(0, 4) & "/" & s.Substring(4, 2) & "/" & s.Substring(6, 2)
        Return CDate(s)
    End Function

    Public Function FileExists(ByVal psFile As String) As Boolean
        Return psFile <> "" AndAlso File.Exists(psFile)
    End Function

    Public Function DirExists(ByVal psDir As String) As Boolean
        Return psDir <> "" AndAlso Directory.Exists(psDir)
    End Function

    ''' <summary>psPath ending in one psSep ("\" by default).</summary>
    Public Function AddBackslash(ByVal psPath As String, Optional ByVal psSep As String = "\") As String
        If Right(psPath, 1) = psSep Then Return psPath
        Return psPath & psSep
    End Function

    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>Adds a time-stamped line to the day's log in the work folder.</summary>
    Public Sub WriteLog(ByVal psMsg As String)
        Try
            If gLOGFile = "" Then gLOGFile = AddBackslash(If(gWorkDir = "", Path.GetTempPath, gWorkDir)) & "AP7_" & Format(Now, "yyyyMMdd") & ".LOG"
            File.AppendAllText(gLOGFile, Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & psMsg & vbCrLf, Encoding.UTF8)
        Catch
        End Try
    End Sub

    ''' <summary>Writes the current error with psProc to the error log and the log.</summary>
    Public Sub ErrorSave(ByVal psProc As String, Optional ByVal psMsg As String = "")
        Dim s As String = psProc & " Error(" & Err.Number & "): " & Err.Description & " " & psMsg
        Try
            If gERRFile = "" Then gERRFile = AddBackslash(If(gWorkDir = "", Path.GetTempPath, gWorkDir)) & "AP7_" & Format(Now, "yyyyMMdd") & ".ERR"
            File.AppendAllText(gERRFile, Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & s & vbCrLf, Encoding.UTF8)
        Catch
        End Try
        WriteLog(s)
    End Sub

    ''' <summary>Logs the current error of psProc and shows it.</summary>
    Public Sub ErrorProc(ByVal psProc As String)
        Dim s As String = _T("程式錯誤", "") & ":" & psProc & vbCrLf & Err.Description
        ErrorSave(psProc)
        frmMsg.ShowMsg(s, "", False)
    End Sub

End Module
