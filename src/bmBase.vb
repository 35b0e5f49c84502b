Imports System.IO
Imports System.IO.Ports
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' The program's base helpers and globals: text and number formatting, files and ini files, the
''' log and the error log in the work folder, form helpers, processes, the machine, passwords and
''' the device ports (serial ports, ESC/POS printers, the customer display).
''' </summary>
Public Module bmBase
    Public gWorkDir As String = ""
    Public gLOGFile As String = ""
    Public gERRFile As String = ""
    ''' <summary>Date format of the screens and reports; a .NET pattern, also passed to Format.</summary>
    Public gCalendar As String = "yyyy/MM/dd"
    Public gDateSep As String = "/"
    Public gAmtFmt As String = "#,##0"
    Public vMsg As String = ""
    Public gUserID As String = ""
    Public gGrpID As String = ""
    ''' <summary>The logged-in user's password in IDCryptB form.</summary>
    Public gUserPwd As String = ""
    Public gIDMENUTitle As String = ""
    ''' <summary>Full path of the program's ini file (DAT\AP7.ini).</summary>
    Public gINIFile As String = ""
    ''' <summary>Wildcard of LIKE in the business database.</summary>
    Public gWildCard As String = "%"
    ''' <summary>Database kind as text ("PG_SQL" for PostgreSQL).</summary>
    Public gDBDscp As String = ""
    ''' <summary>SQL expression for the current date and time.</summary>
    Public gGetDate As String = "CURRENT_TIMESTAMP"
    ''' <summary>Language ID; "" is the Taiwan version.</summary>
    Public LLID As String = ""
    ''' <summary>With True, _T reads captions from App.Path\Caption.txt.</summary>
    Public gbUseCaptionFile As Boolean = False
    Public gDEBUG As Boolean = False

    ''' <summary>Big5, the code page the receipts and fixed-width texts count in.</summary>
    Public ReadOnly gBig5 As Encoding = Encoding.GetEncoding(950)

    ''' <summary>Flow control of PortOpen; the values are those of System.IO.Ports.Handshake.</summary>
    Public Enum handshake
        NO_HANDSHAKE = 0
        RTSCTS_HANDSHAKE = 2
    End Enum

    Private moCaptions As Dictionary(Of String, String)

    ' Open devices by handle: a file the DEVFILE setting names, or a serial port.
    Private Class DevPort
        Public Name As String = ""
        Public FileName As String = ""
        Public Port As SerialPort
        Public Link As PtyLink
        Public TimeOut As Integer
    End Class
    Private moDevs As New Dictionary(Of Integer, DevPort)
    Private mnLastDev As Integer = 0

    ' A pseudo-terminal (as socat makes for a device's far end) taken as the serial port: it
    ' refuses the modem-line calls a SerialPort makes, so it is opened as a file, once for the run,
    ' and a reader thread keeps the bytes that come in until the far end goes.
    Private Class PtyLink
        Public Open As Boolean = True
        Public File As FileStream
        Public Bytes As New Concurrent.BlockingCollection(Of Byte)
    End Class
    Private moLinks As New Dictionary(Of String, PtyLink)

    Private Function OpenPtyLink(ByVal psPath As String) As PtyLink
        Dim loLink As PtyLink = Nothing
        SyncLock moLinks
            If moLinks.TryGetValue(psPath, loLink) AndAlso loLink.Open Then
                Dim b As Byte
                Do While loLink.Bytes.TryTake(b)
                Loop
                Return loLink
            End If
            loLink = New PtyLink
            loLink.File = New FileStream(psPath, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
            moLinks(psPath) = loLink
        End SyncLock
        Dim loThread As New Threading.Thread(Sub()
                                                 Dim n As Integer
                                                 Try
                                                     Do
                                                         n = loLink.File.ReadByte()
                                                         If n < 0 Then Exit Do
                                                         loLink.Bytes.Add(CByte(n))
                                                     Loop
                                                 Catch ex As Exception
                                                 End Try
                                                 loLink.Open = False
                                             End Sub)
        loThread.IsBackground = True
        loThread.Start()
        Return loLink
    End Function

#Region "text and numbers"

    ''' <summary>
    ''' The caption for psText. With gbUseCaptionFile set, it is looked up in App.Path\Caption.txt
    ''' (lines "text TAB caption"); text not listed stays as it is. "%%" in the caption is replaced
    ''' by pvParam when one is given, e.g. _T("第%%筆資料", "3/10") gives "第3/10筆資料".
    ''' </summary>
    Public Function _T(ByVal psText As String, Optional ByVal pvParam As Object = "") As String
        Dim lsText As String = CaptionOf(psText & "", gbUseCaptionFile)
        Dim lsParam As String = NzStr(pvParam)
        If lsParam <> "" Then lsText = Replace(lsText, "%%", lsParam)
        Return lsText
    End Function

    ' psText from the caption file when pbUseFile, else psText itself.
    Private Function CaptionOf(ByVal psText As String, ByVal pbUseFile As Boolean) As String
        Dim lsCaption As String = ""
        If Not pbUseFile OrElse psText = "" Then Return psText
        If moCaptions Is Nothing Then LoadCaptions()
        If moCaptions.TryGetValue(psText, lsCaption) Then Return lsCaption
        Return psText
    End Function

    Private Sub LoadCaptions()
        Dim loCaptions As New Dictionary(Of String, String)
        Dim lsFile As String = App.Path & "\Caption.txt"
        Dim lsLine As String
        Dim lnPos As Integer
        Try
            If FileExists(lsFile) Then
                For Each lsLine In Split(GetFileText(lsFile), vbLf)
                    lsLine = lsLine.TrimEnd(ChrW(13))
                    lnPos = InStr(lsLine, vbTab)
                    If lnPos > 1 Then loCaptions(Left(lsLine, lnPos - 1)) = Mid(lsLine, lnPos + 1)
                Next
            End If
        Catch ex As Exception
            WriteErr(ex, "LoadCaptions")
        End Try
        moCaptions = loCaptions
    End Sub

    ''' <summary>psText as an SQL string literal, quotes doubled.</summary>
    Public Function QuotStr(ByVal psText As String, Optional ByVal pbUnicode As Boolean = False) As String
        Return If(pbUnicode, "N'", "'") & Replace(psText & "", "'", "''") & "'"
    End Function

    ''' <summary>pvText in double quotes, inner double quotes doubled.</summary>
    Public Function QuotDStr(ByVal pvText As Object) As String
        Return """" & Replace(NzStr(pvText), """", """""") & """"
    End Function

    ''' <summary>psText in double quotes, inner double quotes doubled.</summary>
    Public Function QuotStrDQ(ByVal psText As String) As String
        Return QuotDStr(psText)
    End Function

    ''' <summary>The number in pvText, thousands separators and spaces ignored; 0 when none.</summary>
    Public Function ValFS(ByVal pvText As Object) As Double
        If pvText Is Nothing OrElse IsDBNull(pvText) Then Return 0
        If TypeOf pvText Is Boolean Then Return If(CBool(pvText), -1, 0)
        Return Val(Replace(Replace(CStr(pvText), ",", ""), " ", ""))
    End Function

    ''' <summary>
    ''' Formats a date or number. Date formats may be written in capitals as in VB6 (YYYY/MM/DD,
    ''' HH:mm:SS); YYY is the three-digit Republic of China year; hh is the hour of 24 as in VB6
    ''' unless the format has AM/PM. Text is taken as the date or number it reads as; empty text
    ''' gives "".
    ''' </summary>
    Public Function FormatFS(ByVal pvValue As Object, ByVal psFormat As String) As String
        If pvValue Is Nothing OrElse IsDBNull(pvValue) Then Return ""
        If TypeOf pvValue Is String Then
            Dim lsValue As String = Trim(pvValue)
            If lsValue = "" Then Return ""
            If psFormat Like "*[yYdDhHmMsS]*" AndAlso IsDate(lsValue) Then
                pvValue = CVDate(lsValue)
            ElseIf IsNumeric(lsValue) Then
                pvValue = CDbl(lsValue)
            ElseIf IsDate(lsValue) Then
                pvValue = CVDate(lsValue)
            Else
                Return CStr(pvValue)
            End If
        End If
        If TypeOf pvValue Is Date Then
            Dim d As Date = CDate(pvValue)
            Dim s As String = psFormat.Replace("YYYY", "yyyy").Replace("DD", "dd").Replace("SS", "ss")
            If s.Contains("YYY") Then s = s.Replace("YYY", """" & Format(d.Year - 1911, "000") & """")
            s = s.Replace("YY", "yy")
            If InStr(s, "tt") = 0 AndAlso InStr(s, "AM/PM", CompareMethod.Text) = 0 Then s = s.Replace("h", "H")
            Return Format(d, s)
        End If
        Return Format(pvValue, psFormat)
    End Function

    ''' <summary>Converts a date, or text that reads as one (also yyyyMMdd), to a Date.</summary>
    Public Function CVDate(ByVal pvDate As Object) As Date
        If TypeOf pvDate Is Date Then Return pvDate
        Dim s As String = Trim(CStr(pvDate))
        If s Like "########" Then s = s.Substring(0, 4) & "/" & s.Substring(4, 2) & "/" & s.Substring(6, 2)
        Return CDate(s)
    End Function

    ''' <summary>True when pvValue is a date or text that CVDate reads as one.</summary>
    Public Function IsDate(ByVal pvValue As Object) As Boolean
        If pvValue Is Nothing OrElse IsDBNull(pvValue) Then Return False
        If Information.IsDate(pvValue) Then Return True
        If TypeOf pvValue Is String AndAlso Trim(pvValue) Like "########" Then
            Return Information.IsDate(DateAddSep(Trim(pvValue)))
        End If
        Return False
    End Function

    ''' <summary>An eight-digit date yyyyMMdd written with gDateSep (20231225 → 2023/12/25); other text as it is.</summary>
    Public Function DateAddSep(ByVal psDate As String) As String
        Dim s As String = Trim(psDate & "")
        If s Like "########" Then
            Return Left(s, 4) & gDateSep & Mid(s, 5, 2) & gDateSep & Right(s, 2)
        End If
        Return s
    End Function

    ''' <summary>The first pnLen characters of pvText; "" for no text or a length below 1.</summary>
    Public Function LeftFS(ByVal pvText As Object, ByVal pnLen As Integer) As String
        Dim s As String = NzStr(pvText)
        If pnLen <= 0 Then Return ""
        If pnLen >= s.Length Then Return s
        Return s.Substring(0, pnLen)
    End Function

    ''' <summary>The last pnLen characters of pvText; "" for no text or a length below 1.</summary>
    Public Function RightFS(ByVal pvText As Object, ByVal pnLen As Integer) As String
        Dim s As String = NzStr(pvText)
        If pnLen <= 0 Then Return ""
        If pnLen >= s.Length Then Return s
        Return s.Substring(s.Length - pnLen)
    End Function

    ''' <summary>Width of pvText in Big5 bytes: 2 for a Chinese character, 1 for ASCII.</summary>
    Public Function LenB(ByVal pvText As Object) As Integer
        Return gBig5.GetByteCount(NzStr(pvText))
    End Function

    ''' <summary>pvText left-aligned in pnLen Big5 columns: padded with spaces, or cut at the right.</summary>
    Public Function FixLenLeft(ByVal pvText As Object, ByVal pnLen As Integer) As String
        If pnLen <= 0 Then Return ""
        Dim s As String = LeftB(NzStr(pvText), pnLen)
        Return s & Space(pnLen - LenB(s))
    End Function

    ''' <summary>pvText right-aligned in pnLen Big5 columns: padded with spaces, or cut at the left.</summary>
    Public Function FixLenRight(ByVal pvText As Object, ByVal pnLen As Integer) As String
        If pnLen <= 0 Then Return ""
        Dim s As String = RightB(NzStr(pvText), pnLen)
        Return Space(pnLen - LenB(s)) & s
    End Function

    ''' <summary>pvText right-aligned in pnLen columns, padded with zeros (5, 8 → 00000005).</summary>
    Public Function FixLenRightWith0(ByVal pvText As Object, ByVal pnLen As Integer) As String
        If pnLen <= 0 Then Return ""
        Dim s As String = RightB(NzStr(pvText), pnLen)
        Return New String("0"c, pnLen - LenB(s)) & s
    End Function

    ' The longest start of psText that fits in pnLen Big5 bytes.
    Private Function LeftB(ByVal psText As String, ByVal pnLen As Integer) As String
        Dim n As Integer = 0
        Dim i As Integer
        If pnLen <= 0 Then Return ""
        For i = 0 To psText.Length - 1
            n += gBig5.GetByteCount(psText.Substring(i, 1))
            If n > pnLen Then Return psText.Substring(0, i)
        Next
        Return psText
    End Function

    ' The longest end of psText that fits in pnLen Big5 bytes.
    Private Function RightB(ByVal psText As String, ByVal pnLen As Integer) As String
        Dim n As Integer = 0
        Dim i As Integer
        If pnLen <= 0 Then Return ""
        For i = psText.Length - 1 To 0 Step -1
            n += gBig5.GetByteCount(psText.Substring(i, 1))
            If n > pnLen Then Return psText.Substring(i + 1)
        Next
        Return psText
    End Function

    ''' <summary>Each character of psData as two hex digits, a line break after every pnPerLine.</summary>
    Public Function HexDump(ByVal psData As String, Optional ByVal pnPerLine As Integer = 16) As String
        Return HexDumpA(DevBytes(psData & ""), pnPerLine, " ")
    End Function

    ''' <summary>The bytes of pbData as two hex digits each, joined by psSep, a line break after every pnPerLine.</summary>
    Public Function HexDumpA(ByVal pbData() As Byte, Optional ByVal pnPerLine As Integer = 16, Optional ByVal psSep As String = " ") As String
        Dim sb As New StringBuilder
        Dim i As Integer
        If pbData Is Nothing Then Return ""
        For i = 0 To pbData.Length - 1
            If i > 0 Then
                If pnPerLine > 0 AndAlso i Mod pnPerLine = 0 Then sb.Append(vbCrLf) Else sb.Append(psSep)
            End If
            sb.Append(pbData(i).ToString("X2"))
        Next
        Return sb.ToString()
    End Function

    ' Nothing and DBNull as "".
    Private Function NzStr(ByVal pvValue As Object) As String
        If pvValue Is Nothing OrElse IsDBNull(pvValue) Then Return ""
        Return CStr(pvValue)
    End Function

#End Region

#Region "files and ini"

    ' Backslashes as the path separator of this system.
    Public Function FixPath(ByVal psPath As String) As String
        If Path.DirectorySeparatorChar = "\"c Then Return psPath & ""
        Return Replace(psPath & "", "\", Path.DirectorySeparatorChar)
    End Function

    Public Function FileExists(ByVal psFile As String) As Boolean
        Return psFile <> "" AndAlso File.Exists(FixPath(psFile))
    End Function

    Public Function DirExists(ByVal psDir As String) As Boolean
        Return psDir <> "" AndAlso Directory.Exists(FixPath(psDir))
    End Function

    ''' <summary>psPath ending in one psSep ("\" by default).</summary>
    Public Function AddBackslash(ByVal psPath As String, Optional ByVal psSep As String = "\") As String
        If Right(psPath, 1) = psSep Then Return psPath
        Return psPath & psSep
    End Function

    ''' <summary>Creates the folder psPath with every missing parent; True when it exists afterwards.</summary>
    Public Function MakeDirPath(ByVal psPath As String) As Boolean
        On Error GoTo ErrorHandler
        Directory.CreateDirectory(FixPath(psPath))
        Return DirExists(psPath)
ErrorHandler:
        ErrorSave("MakeDirPath", psPath)
        Return False
    End Function

    ' Position after the last folder separator of psPath (0 when none).
    Private Function LastSep(ByVal psPath As String) As Integer
        Return Math.Max(InStrRev(psPath, "\"), InStrRev(psPath, "/"))
    End Function

    ''' <summary>The file name of psPath without its folder.</summary>
    Public Function GetFileName(ByVal psPath As String) As String
        Return Mid(psPath & "", LastSep(psPath & "") + 1)
    End Function

    ''' <summary>The folder of psPath, without the closing backslash.</summary>
    Public Function GetPath(ByVal psPath As String) As String
        Dim n As Integer = LastSep(psPath & "")
        If n = 0 Then Return ""
        Return Left(psPath, n - 1)
    End Function

    ''' <summary>psPath without the extension of its file name; the folder stays.</summary>
    Public Function GetFileNameNoExt(ByVal psPath As String) As String
        Dim n As Integer = InStrRev(psPath & "", ".")
        If n <= LastSep(psPath & "") + 1 Then Return psPath & ""
        Return Left(psPath, n - 1)
    End Function

    ''' <summary>The extension of psPath without the dot ("" when none).</summary>
    Public Function GetFileExt(ByVal psPath As String) As String
        Dim n As Integer = InStrRev(psPath & "", ".")
        If n <= LastSep(psPath & "") + 1 Then Return ""
        Return Mid(psPath, n + 1)
    End Function

    ''' <summary>The whole text of psFile: UTF-8 when it reads as UTF-8, else Big5. "" when missing.</summary>
    Public Function GetFileText(ByVal psFile As String) As String
        On Error GoTo ErrorHandler
        If Not FileExists(psFile) Then Return ""
        Return DecodeText(File.ReadAllBytes(FixPath(psFile)), Nothing)
ErrorHandler:
        ErrorSave("GetFileText", psFile)
        Return ""
    End Function

    ' pbData as text (UTF-8 with or without BOM when valid, else Big5); poEnc gets the encoding used.
    Private Function DecodeText(ByVal pbData() As Byte, ByRef poEnc As Encoding) As String
        If pbData.Length >= 3 AndAlso pbData(0) = &HEF AndAlso pbData(1) = &HBB AndAlso pbData(2) = &HBF Then
            poEnc = New UTF8Encoding(True)
            Return Encoding.UTF8.GetString(pbData, 3, pbData.Length - 3)
        End If
        Try
            Dim s As String = New UTF8Encoding(False, True).GetString(pbData)
            poEnc = New UTF8Encoding(False)
            Return s
        Catch ex As DecoderFallbackException
            poEnc = gBig5
            Return gBig5.GetString(pbData)
        End Try
    End Function

    ''' <summary>
    ''' Adds psText as a line to psFile (created when missing), in poEncoding or UTF-8. False when
    ''' it cannot be written; the error goes to the error log.
    ''' </summary>
    Public Function WriteText(ByVal psText As String, ByVal psFile As String, Optional ByVal poEncoding As Encoding = Nothing) As Boolean
        On Error GoTo ErrorHandler
        If poEncoding Is Nothing Then poEncoding = New UTF8Encoding(False)
        File.AppendAllText(FixPath(psFile), psText & vbCrLf, poEncoding)
        Return True
ErrorHandler:
        ErrorSave("WriteText", psFile)
        Return False
    End Function

    ''' <summary>Empties psFile (a log) once it is larger than pnMaxKB kilobytes.</summary>
    Public Sub ClearFile(ByVal psFile As String, ByVal pnMaxKB As Integer)
        On Error GoTo ErrorHandler
        If Not FileExists(psFile) Then Exit Sub
        If New FileInfo(FixPath(psFile)).Length > CLng(pnMaxKB) * 1024 Then
            File.WriteAllText(FixPath(psFile), "")
            WriteLog("ClearFile:" & psFile)
        End If
        Exit Sub
ErrorHandler:
        ErrorSave("ClearFile", psFile)
    End Sub

    ''' <summary>
    ''' Opens psFile for the user to look at with the program the system gives text files, and
    ''' returns at once.
    ''' </summary>
    Public Sub OpenTxtFile(ByVal psFile As String)
        On Error GoTo ErrorHandler
        If Not FileExists(psFile) Then
            WriteLog("OpenTxtFile:" & _T("檔案找不到:", "") & psFile)
            Exit Sub
        End If
        Dim loInfo As New ProcessStartInfo(Path.GetFullPath(FixPath(psFile)))
        loInfo.UseShellExecute = True
        ' Off Windows no opener is registered for text files: the text viewer l3afpad shows it.
        If Path.DirectorySeparatorChar <> "\"c Then loInfo = New ProcessStartInfo("l3afpad", """" & loInfo.FileName & """") With {.UseShellExecute = False}
        Process.Start(loInfo)
        Exit Sub
ErrorHandler:
        ErrorSave("OpenTxtFile", psFile)
    End Sub

    ''' <summary>getIni(key): [PARAM] key of gINIFile.</summary>
    Public Function getIni(ByVal psKey As String) As String
        Return getIni(gINIFile, "PARAM", psKey)
    End Function

    ''' <summary>getIni(section, key): the key of gINIFile.</summary>
    Public Function getIni(ByVal psSection As String, ByVal psKey As String) As String
        Return getIni(gINIFile, psSection, psKey)
    End Function

    ''' <summary>
    ''' The value of psKey in [psSection] of the ini file psFile, as GetPrivateProfileString
    ''' reads it: names ignore case, the value is trimmed and loses enclosing quotes. "" when the
    ''' file, section or key is missing.
    ''' </summary>
    Public Function getIni(ByVal psFile As String, ByVal psSection As String, ByVal psKey As String) As String
        Dim laLines As List(Of String)
        Dim lnStart, lnEnd, i As Integer
        Dim lsValue As String
        laLines = ReadIni(psFile, Nothing)
        If Not FindIniSection(laLines, psSection, lnStart, lnEnd) Then Return ""
        i = FindIniKey(laLines, lnStart, lnEnd, psKey)
        If i < 0 Then Return ""
        lsValue = Trim(Mid(laLines(i), InStr(laLines(i), "=") + 1))
        If lsValue.Length >= 2 AndAlso (lsValue.StartsWith("""") AndAlso lsValue.EndsWith("""") OrElse lsValue.StartsWith("'") AndAlso lsValue.EndsWith("'")) Then
            lsValue = lsValue.Substring(1, lsValue.Length - 2)
        End If
        Return lsValue
    End Function

    ''' <summary>putIni(key, value): [PARAM] key of gINIFile.</summary>
    Public Function putIni(ByVal psKey As String, ByVal psValue As String) As Boolean
        Return putIni(gINIFile, "PARAM", psKey, psValue)
    End Function

    ''' <summary>
    ''' Writes psKey=psValue into [psSection] of psFile, replacing the key's line or adding it at
    ''' the end of the section (the section at the end of the file when missing). The file keeps
    ''' its encoding. False when it cannot be written.
    ''' </summary>
    Public Function putIni(ByVal psFile As String, ByVal psSection As String, ByVal psKey As String, ByVal psValue As String) As Boolean
        On Error GoTo ErrorHandler
        Dim laLines As List(Of String)
        Dim loEnc As Encoding = Nothing
        Dim lnStart, lnEnd, i As Integer
        Dim lsLine As String = psKey & "=" & psValue
        If psFile = "" Then Return False
        laLines = ReadIni(psFile, loEnc)
        If loEnc Is Nothing Then loEnc = New UTF8Encoding(False)
        If FindIniSection(laLines, psSection, lnStart, lnEnd) Then
            i = FindIniKey(laLines, lnStart, lnEnd, psKey)
            If i >= 0 Then
                laLines(i) = lsLine
            Else
                ' After the section's last line that is not blank.
                i = lnEnd
                Do While i > lnStart AndAlso Trim(laLines(i - 1)) = ""
                    i -= 1
                Loop
                laLines.Insert(i, lsLine)
            End If
        Else
            If laLines.Count > 0 AndAlso Trim(laLines(laLines.Count - 1)) <> "" Then laLines.Add("")
            laLines.Add("[" & psSection & "]")
            laLines.Add(lsLine)
        End If
        File.WriteAllText(FixPath(psFile), String.Join(vbCrLf, laLines.ToArray()) & vbCrLf, loEnc)
        Return True
ErrorHandler:
        ErrorSave("putIni", psFile & " [" & psSection & "] " & psKey)
        Return False
    End Function

    ' The lines of an ini file (empty when missing); poEnc gets its encoding (Nothing when missing).
    Private Function ReadIni(ByVal psFile As String, ByRef poEnc As Encoding) As List(Of String)
        Dim laLines As New List(Of String)
        Dim lsText As String
        If Not FileExists(psFile) Then Return laLines
        lsText = DecodeText(File.ReadAllBytes(FixPath(psFile)), poEnc)
        For Each s As String In Split(lsText, vbLf)
            laLines.Add(s.TrimEnd(ChrW(13)))
        Next
        If laLines.Count > 0 AndAlso laLines(laLines.Count - 1) = "" Then laLines.RemoveAt(laLines.Count - 1)
        Return laLines
    End Function

    ' Lines pnStart (after the header) to pnEnd (exclusive) are the body of [psSection].
    Private Function FindIniSection(ByVal paLines As List(Of String), ByVal psSection As String, ByRef pnStart As Integer, ByRef pnEnd As Integer) As Boolean
        Dim i As Integer
        Dim s As String
        pnStart = -1
        For i = 0 To paLines.Count - 1
            s = Trim(paLines(i))
            If s.StartsWith("[") AndAlso InStr(s, "]") > 0 Then
                If pnStart >= 0 Then
                    pnEnd = i
                    Return True
                End If
                If String.Compare(Trim(Mid(s, 2, InStr(s, "]") - 2)), Trim(psSection), True) = 0 Then pnStart = i + 1
            End If
        Next
        pnEnd = paLines.Count
        Return pnStart >= 0
    End Function

    ' Index of the line of psKey in the section body, -1 when none.
    Private Function FindIniKey(ByVal paLines As List(Of String), ByVal pnStart As Integer, ByVal pnEnd As Integer, ByVal psKey As String) As Integer
        Dim i, n As Integer
        For i = pnStart To pnEnd - 1
            n = InStr(paLines(i), "=")
            If n > 1 AndAlso String.Compare(Trim(Left(paLines(i), n - 1)), Trim(psKey), True) = 0 Then Return i
        Next
        Return -1
    End Function

#End Region

#Region "log"

    ' The day's file AP7_yyyyMMdd<ext> in the work folder (the temp folder before it is known).
    Private Function DayFile(ByVal psExt As String) As String
        Return AddBackslash(If(gWorkDir = "", Path.GetTempPath, gWorkDir)) & "AP7_" & Format(Now, "yyyyMMdd") & psExt
    End Function

    Private Sub AppendLog(ByVal psFile As String, ByVal psMsg As String)
        Try
            File.AppendAllText(FixPath(psFile), Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & psMsg & vbCrLf, New UTF8Encoding(False))
        Catch
        End Try
    End Sub

    ''' <summary>Adds a time-stamped line to the day's log in the work folder, or to psLogFile when given.</summary>
    Public Sub WriteLog(ByVal psMsg As String, Optional ByVal psLogFile As String = "")
        If psLogFile <> "" Then
            AppendLog(psLogFile, psMsg)
            Exit Sub
        End If
        If gLOGFile = "" AndAlso gWorkDir <> "" Then gLOGFile = DayFile(".LOG")
        AppendLog(If(gLOGFile = "", DayFile(".LOG"), gLOGFile), psMsg)
    End Sub

    ''' <summary>Writes the current error with psProc to the error log and the log.</summary>
    Public Sub ErrorSave(ByVal psProc As String, Optional ByVal psMsg As String = "")
        Dim s As String = psProc & " Error(" & Err.Number & "): " & Err.Description & " " & psMsg
        If gERRFile = "" AndAlso gWorkDir <> "" Then gERRFile = DayFile(".ERR")
        AppendLog(If(gERRFile = "", DayFile(".ERR"), gERRFile), s)
        WriteLog(s)
    End Sub

    ''' <summary>Writes poEx, caught in psWhere, to the error log and the log.</summary>
    Public Sub WriteErr(ByVal poEx As Exception, ByVal psWhere As String)
        If gERRFile = "" AndAlso gWorkDir <> "" Then gERRFile = DayFile(".ERR")
        AppendLog(If(gERRFile = "", DayFile(".ERR"), gERRFile), psWhere & " Error: " & poEx.ToString())
        WriteLog(psWhere & " Error: " & poEx.Message)
    End Sub

    ''' <summary>Logs the current error of psProc and shows it.</summary>
    Public Sub ErrorProc(ByVal psProc As String)
        Dim s As String = _T("程式錯誤", "") & ":" & psProc & vbCrLf & Err.Description
        ErrorSave(psProc)
        frmMsg.ShowMsg(s, "", False)
    End Sub

#End Region

#Region "forms and controls"

    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>Waits pnSeconds while the forms keep working.</summary>
    Public Sub Pause(ByVal pnSeconds As Double)
        Dim loWatch As Stopwatch = Stopwatch.StartNew()
        Do While loWatch.Elapsed.TotalSeconds < pnSeconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Places poForm in the middle of the primary screen.</summary>
    Public Sub CCenterForm(ByVal poForm As Form)
        Dim loArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        poForm.StartPosition = FormStartPosition.Manual
        poForm.Location = New Point(loArea.Left + Math.Max(0, (loArea.Width - poForm.Width) \ 2),
                                    loArea.Top + Math.Max(0, (loArea.Height - poForm.Height) \ 2))
    End Sub

    ''' <summary>
    ''' Grows the message dialog poForm with its text, up to the screen: poLabel takes the text's
    ''' height (at least piMinHeight), and the buttons under it and the window follow.
    ''' </summary>
    Public Sub FitMsgToText(ByVal poForm As Form, ByVal poLabel As Label, ByVal piMinHeight As Integer)
        Dim liBelow As Integer = poForm.ClientSize.Height - poLabel.Bottom
        Dim liMax As Integer = Screen.PrimaryScreen.WorkingArea.Height - (poForm.Height - poForm.ClientSize.Height) - poLabel.Top - liBelow
        Dim liText As Integer = TextRenderer.MeasureText(poLabel.Text, poLabel.Font, New Size(poLabel.ClientSize.Width, 0), TextFormatFlags.WordBreak).Height + 16
        Dim liGrow As Integer = Math.Min(Math.Max(piMinHeight, liText), liMax) - poLabel.Height
        For Each c As Control In poForm.Controls
            If c IsNot poLabel AndAlso c.Top >= poLabel.Bottom Then c.Top += liGrow
        Next
        poLabel.Height += liGrow
        poForm.ClientSize = New Size(poForm.ClientSize.Width, poForm.ClientSize.Height + liGrow)
    End Sub

    ''' <summary>
    ''' Keeps poForm on the primary screen; the customer display forms take the second one.
    ''' </summary>
    Public Sub SetDispPM(ByVal poForm As Form)
        Dim loArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        Dim lnState As FormWindowState = poForm.WindowState
        If loArea.Contains(poForm.Bounds.Location) Then Exit Sub
        If lnState <> FormWindowState.Normal Then poForm.WindowState = FormWindowState.Normal
        poForm.StartPosition = FormStartPosition.Manual
        poForm.Location = loArea.Location
        poForm.WindowState = lnState
    End Sub

    ''' <summary>Makes every text box in poContainer read-only.</summary>
    Public Sub LockForm(ByVal poContainer As Control)
        SetReadOnly(poContainer, True)
    End Sub

    ''' <summary>Makes every text box in poContainer editable.</summary>
    Public Sub UnlockForm(ByVal poContainer As Control)
        SetReadOnly(poContainer, False)
    End Sub

    Private Sub SetReadOnly(ByVal poContainer As Control, ByVal pbReadOnly As Boolean)
        For Each loCtl As Control In poContainer.Controls
            If TypeOf loCtl Is TextBoxBase Then
                CType(loCtl, TextBoxBase).ReadOnly = pbReadOnly
            ElseIf loCtl.HasChildren Then
                SetReadOnly(loCtl, pbReadOnly)
            End If
        Next
    End Sub

    ''' <summary>Empties every text box in poContainer.</summary>
    Public Sub ClearForm(ByVal poContainer As Control)
        For Each loCtl As Control In poContainer.Controls
            If TypeOf loCtl Is TextBoxBase Then
                loCtl.Text = ""
            ElseIf loCtl.HasChildren Then
                ClearForm(loCtl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows psMsg in the message label at once, while the code goes on; type 1 (a message the
    ''' cashier must notice, such as the change) also beeps.
    ''' </summary>
    Public Sub DisplblMsg(ByVal poLabel As Control, ByVal psMsg As String, Optional ByVal pnType As Integer = 0)
        poLabel.Text = psMsg
        poLabel.Refresh()
        If pnType = 1 Then Beep()
    End Sub

    ''' <summary>
    ''' Sets the captions of poForm and its labels, buttons, check boxes, frames and tab pages from
    ''' Caption.txt when pbUseCaptionFile is True (see _T).
    ''' </summary>
    Public Sub initCaption(ByVal poForm As Control, Optional ByVal pbUseCaptionFile As Boolean = False)
        If Not pbUseCaptionFile Then Exit Sub
        poForm.Text = CaptionOf(poForm.Text, True)
        SetCaptions(poForm)
    End Sub

    Private Sub SetCaptions(ByVal poContainer As Control)
        For Each loCtl As Control In poContainer.Controls
            If TypeOf loCtl Is Label OrElse TypeOf loCtl Is ButtonBase OrElse TypeOf loCtl Is GroupBox OrElse TypeOf loCtl Is TabPage Then
                loCtl.Text = CaptionOf(loCtl.Text, True)
            End If
            If loCtl.HasChildren Then SetCaptions(loCtl)
        Next
    End Sub

    ''' <summary>
    ''' Moves the focus as the Enter and arrow keys ask: Enter and Down to the next field, Up to the
    ''' previous one.
    ''' </summary>
    Public Sub KeyMove(ByVal pnKeyCode As Keys)
        Dim loForm As Form = Form.ActiveForm
        If loForm Is Nothing Then Exit Sub
        Select Case pnKeyCode
            Case Keys.Enter, Keys.Down
                loForm.SelectNextControl(loForm.ActiveControl, True, True, True, True)
            Case Keys.Up
                loForm.SelectNextControl(loForm.ActiveControl, False, True, True, True)
        End Select
    End Sub

    ''' <summary>
    ''' The colour of a VB6 colour number (text "&amp;HBBGGRR", "&amp;H00BBGGRR&amp;" or decimal); pDefault when
    ''' the text is empty or not a number. With pbVB6 False the number is read as RGB.
    ''' </summary>
    Public Function TranlateColor(ByVal pvColor As Object, ByVal pDefault As Color, Optional ByVal pbVB6 As Boolean = True) As Color
        Dim s As String = Trim(NzStr(pvColor))
        Dim n As Long
        If s = "" Then Return pDefault
        If s.StartsWith("&H", StringComparison.OrdinalIgnoreCase) Then
            s = s.Substring(2).TrimEnd("&"c)
            If Not Long.TryParse(s, Globalization.NumberStyles.HexNumber, Nothing, n) Then Return pDefault
        ElseIf Not Long.TryParse(s, n) Then
            Return pDefault
        End If
        If pbVB6 Then
            Return Color.FromArgb(CInt(n And &HFF), CInt((n >> 8) And &HFF), CInt((n >> 16) And &HFF))
        End If
        Return Color.FromArgb(CInt((n >> 16) And &HFF), CInt((n >> 8) And &HFF), CInt(n And &HFF))
    End Function

    ''' <summary>Same as TranlateColor with a VB6 colour number.</summary>
    Public Function TransLateColor(ByVal pvColor As Object, ByVal pDefault As Color) As Color
        Return TranlateColor(pvColor, pDefault, True)
    End Function

    ''' <summary>poColor as a VB6 colour number in text: "&amp;H" and BBGGRR in hex.</summary>
    Public Function Color2VB6Str(ByVal poColor As Color) As String
        Return "&H" & Hex(CLng(poColor.B) * 65536 + CLng(poColor.G) * 256 + poColor.R)
    End Function

    ''' <summary>The picture in psFile, read without keeping the file open; its RawFormat is the file's.</summary>
    Public Function LoadImageFromFile(ByVal psFile As String) As Image
        Return Image.FromStream(New MemoryStream(File.ReadAllBytes(FixPath(psFile))))
    End Function

#End Region

#Region "processes"

    ''' <summary>True when the program runs under a debugger.</summary>
    Public Function CheckIDE() As Boolean
        Return Debugger.IsAttached
    End Function

    ' psProg as found: as given, else under App.Path, each also with ".exe".
    Private Function FindProg(ByVal psProg As String) As String
        Dim laTry As New List(Of String)
        laTry.Add(psProg)
        If Not Path.IsPathRooted(FixPath(psProg)) Then laTry.Add(AddBackslash(App.Path) & psProg)
        For Each s As String In laTry.ToArray()
            If FileExists(s) Then Return Path.GetFullPath(FixPath(s))
            If GetFileExt(s) = "" AndAlso FileExists(s & ".exe") Then Return Path.GetFullPath(FixPath(s & ".exe"))
        Next
        Return FixPath(psProg)
    End Function

    ' Windows style of Shell's window style numbers (vbHide 0, vbNormalFocus 1, ...).
    Private Function WinStyle(ByVal pnStyle As Integer) As ProcessWindowStyle
        Select Case pnStyle
            Case 0 : Return ProcessWindowStyle.Hidden
            Case 2, 6, 7 : Return ProcessWindowStyle.Minimized
            Case 3 : Return ProcessWindowStyle.Maximized
            Case Else : Return ProcessWindowStyle.Normal
        End Select
    End Function

    Private Function StartProcess(ByVal psProg As String, ByVal psArgs As String, ByVal pnStyle As Integer) As Process
        Dim loInfo As New ProcessStartInfo(FindProg(psProg), psArgs & "")
        loInfo.UseShellExecute = False
        loInfo.WindowStyle = WinStyle(pnStyle)
        loInfo.WorkingDirectory = Path.GetDirectoryName(Path.GetFullPath(loInfo.FileName))
        Return Process.Start(loInfo)
    End Function

    ''' <summary>
    ''' Starts psProg (found as given or in the program folder) with psArgs and returns at once:
    ''' the process id, 0 when it could not start.
    ''' </summary>
    Public Function StartProg(ByVal psProg As String, Optional ByVal psArgs As String = "", Optional ByVal pnStyle As Integer = 1) As Integer
        On Error GoTo ErrorHandler
        Dim loProc As Process = StartProcess(psProg, psArgs, pnStyle)
        WriteLog("StartProg:" & psProg & " " & psArgs)
        If loProc Is Nothing Then Return 0
        Return loProc.Id
ErrorHandler:
        ErrorSave("StartProg", psProg & " " & psArgs)
        Return 0
    End Function

    ''' <summary>
    ''' Runs psCmdLine (program and arguments, as Shell takes them) and waits, the forms kept
    ''' working, until it ends or pnTimeOut seconds pass (0: no limit). True when it ended.
    ''' </summary>
    Public Function ShellAndWait(ByVal psCmdLine As String, Optional ByVal Active As Integer = 1, Optional ByVal pnTimeOut As Integer = 0) As Boolean
        On Error GoTo ErrorHandler
        Dim lsProg, lsArgs As String
        Dim loProc As Process
        Dim loWatch As Stopwatch
        Dim n As Integer
        lsProg = Trim(psCmdLine)
        lsArgs = ""
        If lsProg.StartsWith("""") Then
            n = InStr(2, lsProg, """")
            If n > 0 Then
                lsArgs = Trim(Mid(lsProg, n + 1))
                lsProg = Mid(lsProg, 2, n - 2)
            End If
        Else
            n = InStr(lsProg, " ")
            If n > 0 Then
                lsArgs = Trim(Mid(lsProg, n + 1))
                lsProg = Left(lsProg, n - 1)
            End If
        End If
        WriteLog("ShellAndWait:" & psCmdLine)
        loProc = StartProcess(lsProg, lsArgs, Active)
        If loProc Is Nothing Then Return False
        loWatch = Stopwatch.StartNew()
        Do Until loProc.WaitForExit(100)
            Application.DoEvents()
            If pnTimeOut > 0 AndAlso loWatch.Elapsed.TotalSeconds >= pnTimeOut Then
                WriteLog("ShellAndWait TimeOut:" & psCmdLine)
                Return False
            End If
        Loop
        Return True
ErrorHandler:
        ErrorSave("ShellAndWait", psCmdLine)
        Return False
    End Function

    ''' <summary>Opens psFile with the program the system gives it (a program file runs); True when started.</summary>
    Public Function StartDoc(ByVal psFile As String, Optional ByVal pnStyle As Integer = 1) As Boolean
        On Error GoTo ErrorHandler
        Dim loInfo As New ProcessStartInfo(FixPath(psFile))
        ' Mono's shell start takes a leading "C:" for a drive and drops it: a file here goes by its full path.
        If File.Exists(loInfo.FileName) Then loInfo.FileName = Path.GetFullPath(loInfo.FileName)
        loInfo.UseShellExecute = True
        loInfo.WindowStyle = WinStyle(pnStyle)
        Process.Start(loInfo)
        Return True
ErrorHandler:
        ErrorSave("StartDoc", psFile)
        Return False
    End Function

    ''' <summary>
    ''' Starts the companion program psEXE from the folder psPath, as the menu starts its modules:
    ''' the session (menu connection, user and group) is handed over through the SYS\ID settings
    ''' first. A copy already running is left as it is. True when it runs.
    ''' </summary>
    Public Function StartBKProg(ByVal psEXE As String, ByVal psPath As String) As Boolean
        Dim lsName As String = GetFileNameNoExt(GetFileName(psEXE))
        If IsProcessRunning(lsName) Then
            WriteLog("StartBKProg:" & lsName & " is running.")
            Return True
        End If
        SaveSetting("SYS", "ID", "IDMENUCNTSTR", gIDMENUCNTSTR)
        SaveSetting("SYS", "ID", "IDMENUTITLE", "APClient")
        SaveSetting("SYS", "ID", "APID", "AP7")
        SaveSetting("ID_KIT", "ADOCntStr", "AP7", gCntStr)
        SaveSetting("SYS", "ID", "GrpID", gGrpID)
        SaveSetting("SYS", "ID", "UserID", gUserID)
        If Not FileExists(AddBackslash(psPath) & psEXE) Then
            vMsg = _T("找不到程序:", "") & AddBackslash(psPath) & psEXE
            WriteLog(vMsg)
            frmMsg.ShowMsg(vMsg, "", False)
            Return False
        End If
        Return StartProg(AddBackslash(psPath) & psEXE, "", 1) <> 0
    End Function

    ''' <summary>True when a process of the program psName (with or without ".exe") runs.</summary>
    Public Function IsProcessRunning(ByVal psName As String) As Boolean
        Dim lsName As String = GetFileName(psName)
        If String.Compare(GetFileExt(lsName), "exe", True) = 0 Then lsName = GetFileNameNoExt(lsName)
        For Each loProc As Process In Process.GetProcesses()
            Try
                If String.Compare(loProc.ProcessName, lsName, True) = 0 Then Return True
                ' Under Mono every .exe runs as "mono"; its file name is only in the command line.
                Dim lsCmdLine As String = "/proc/" & loProc.Id & "/cmdline"
                If File.Exists(lsCmdLine) AndAlso File.ReadAllText(lsCmdLine).Split(Chr(0)).Any(Function(s) String.Compare(Path.GetFileName(s), lsName & ".exe", True) = 0) Then Return True
            Catch ex As Exception
                ' The process ended while the list was read.
            End Try
        Next
        Return False
    End Function

#End Region

#Region "the machine"

    Public Function GetComputerName() As String
        Return Environment.MachineName
    End Function

    Public Function GetUserName() As String
        Return Environment.UserName
    End Function

    ''' <summary>The first IPv4 address of this machine outside the loopback; "" when none.</summary>
    Public Function GetLocalIP() As String
        Try
            For Each loNic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If loNic.OperationalStatus = OperationalStatus.Up AndAlso loNic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                    For Each loAddr As UnicastIPAddressInformation In loNic.GetIPProperties().UnicastAddresses
                        If loAddr.Address.AddressFamily = AddressFamily.InterNetwork AndAlso Not Net.IPAddress.IsLoopback(loAddr.Address) Then
                            Return loAddr.Address.ToString()
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            WriteErr(ex, "GetLocalIP")
        End Try
        Return ""
    End Function

    ''' <summary>The first three numbers of GetLocalIP ("192.168.1"); "" when there is no address.</summary>
    Public Function getIPHead() As String
        Dim lsIP As String = GetLocalIP()
        If InStrRev(lsIP, ".") = 0 Then Return ""
        Return Left(lsIP, InStrRev(lsIP, ".") - 1)
    End Function

    ''' <summary>The printers installed on this machine, one name a line; "" when none.</summary>
    Public Function GetLocalPrinters() As String
        Dim sb As New StringBuilder
        Try
            For Each lsName As String In Drawing.Printing.PrinterSettings.InstalledPrinters
                sb.Append(lsName & vbCrLf)
            Next
        Catch ex As Exception
            WriteErr(ex, "GetLocalPrinters")
        End Try
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Writes the program settings (the SaveSetting tree of the current user, without ID_KIT, which
    ''' holds the connection strings) to psFile, one value a line: app,section,key,value, as the
    ''' menu's registry export writes them. False when it fails.
    ''' </summary>
    Public Function GetCurrentKeyToFile(ByVal psFile As String) As Boolean
        On Error GoTo ErrorHandler
        Dim loKey, loApp, loSection As RegistryKey
        Dim sb As New StringBuilder
        loKey = Registry.CurrentUser.OpenSubKey("Software\VB and VBA Program Settings", False)
        If loKey Is Nothing Then Return False
        For Each lsApp As String In loKey.GetSubKeyNames()
            If String.Compare(lsApp, "ID_KIT", True) = 0 Then Continue For
            loApp = loKey.OpenSubKey(lsApp)
            For Each lsSection As String In loApp.GetSubKeyNames()
                loSection = loApp.OpenSubKey(lsSection)
                For Each lsName As String In loSection.GetValueNames()
                    sb.Append(lsApp & "," & lsSection & "," & lsName & "," & NzStr(loSection.GetValue(lsName)) & vbCrLf)
                Next
                loSection.Close()
            Next
            loApp.Close()
        Next
        loKey.Close()
        File.WriteAllText(FixPath(psFile), sb.ToString(), Encoding.Default)
        Return FileExists(psFile)
ErrorHandler:
        ErrorSave("GetCurrentKeyToFile", psFile)
        Return False
    End Function

#End Region

#Region "passwords"

    ''' <summary>The stored form of a password: uppercase hex SHA-256 of its UTF-8 bytes.</summary>
    Public Function IDCryptB(ByVal psText As String) As String
        Dim lbHash() As Byte
        Using loSHA As SHA256 = SHA256.Create()
            lbHash = loSHA.ComputeHash(Encoding.UTF8.GetBytes(psText & ""))
        End Using
        Return HexDumpA(lbHash, 0, "")
    End Function

    ''' <summary>
    ''' psText enciphered with psKey: each UTF-8 byte XOR the key's bytes in turn, in uppercase hex.
    ''' The same text and key always give the same result.
    ''' </summary>
    Public Function Encrypt(ByVal psText As String, ByVal psKey As String) As String
        Dim lbText() As Byte = Encoding.UTF8.GetBytes(psText & "")
        Dim lbKey() As Byte = Encoding.UTF8.GetBytes(psKey & "")
        Dim i As Integer
        If lbKey.Length > 0 Then
            For i = 0 To lbText.Length - 1
                lbText(i) = lbText(i) Xor lbKey(i Mod lbKey.Length)
            Next
        End If
        Return HexDumpA(lbText, 0, "")
    End Function

#End Region

#Region "devices"

    ''' <summary>
    ''' The file that stands for the device psName (LPT1, COM3, an IP address, a printer name): the
    ''' setting AP7\DEVFILE\psName, a relative path taken under gWorkDir. "" when none is set.
    ''' </summary>
    Public Function GetDevFile(ByVal psName As String) As String
        Dim lsFile As String
        If Trim(psName & "") = "" Then Return ""
        lsFile = GetSetting("AP7", "DEVFILE", Trim(psName), "")
        If lsFile = "" Then Return ""
        If Not Path.IsPathRooted(FixPath(lsFile)) Then lsFile = AddBackslash(gWorkDir) & lsFile
        Return lsFile
    End Function

    ' Text for a device: Chinese in Big5; characters up to &HFF (commands written with ChrW) as one byte each.
    Private Function DevBytes(ByVal psText As String) As Byte()
        Dim laBytes As New List(Of Byte)
        For Each c As Char In psText
            If AscW(c) < &H100 Then
                laBytes.Add(CByte(AscW(c)))
            Else
                laBytes.AddRange(gBig5.GetBytes(c.ToString()))
            End If
        Next
        Return laBytes.ToArray()
    End Function

    ' Opens the device psName: its DEVFILE when one is set, else the serial port of that name.
    Private Function DevOpen(ByVal psName As String, ByRef phDev As IntPtr, ByVal pnBaud As Integer, ByVal pnHandshake As Integer, ByVal pnTimeOut As Integer, ByVal pnBits As Integer) As Boolean
        Dim loDev As New DevPort
        phDev = IntPtr.Zero
        loDev.Name = psName
        loDev.FileName = GetDevFile(psName)
        Try
            If loDev.FileName <> "" Then
                If Not DirExists(GetPath(loDev.FileName)) Then MakeDirPath(GetPath(loDev.FileName))
                File.AppendAllText(FixPath(loDev.FileName), "")
            Else
                loDev.Port = New SerialPort(Trim(psName), pnBaud, Parity.None, pnBits, StopBits.One)
                loDev.Port.Handshake = CType(pnHandshake, IO.Ports.Handshake)
                If pnTimeOut > 0 Then
                    loDev.Port.ReadTimeout = pnTimeOut
                    loDev.Port.WriteTimeout = pnTimeOut
                End If
                Try
                    loDev.Port.Open()
                Catch ex As IOException When File.Exists(Trim(psName))
                    loDev.Port = Nothing
                    loDev.Link = OpenPtyLink(Trim(psName))
                    loDev.TimeOut = If(pnTimeOut > 0, pnTimeOut, -1)
                End Try
            End If
        Catch ex As Exception
            WriteErr(ex, "PortOpen " & psName)
            Return False
        End Try
        SyncLock moDevs
            mnLastDev += 1
            moDevs(mnLastDev) = loDev
            phDev = New IntPtr(mnLastDev)
        End SyncLock
        Return True
    End Function

    Private Function GetDev(ByVal phDev As IntPtr) As DevPort
        Dim loDev As DevPort = Nothing
        SyncLock moDevs
            moDevs.TryGetValue(phDev.ToInt32(), loDev)
        End SyncLock
        Return loDev
    End Function

    Private Function DevWrite(ByVal phDev As IntPtr, ByVal pbData() As Byte) As Boolean
        Dim loDev As DevPort = GetDev(phDev)
        If loDev Is Nothing OrElse pbData Is Nothing Then Return False
        Try
            If loDev.Port IsNot Nothing Then
                loDev.Port.Write(pbData, 0, pbData.Length)
            ElseIf loDev.Link IsNot Nothing Then
                loDev.Link.File.Write(pbData, 0, pbData.Length)
                loDev.Link.File.Flush()
            Else
                Using loFile As New FileStream(FixPath(loDev.FileName), FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                    loFile.Write(pbData, 0, pbData.Length)
                End Using
            End If
        Catch ex As Exception
            WriteErr(ex, "PortPut " & loDev.Name)
            Return False
        End Try
        Return True
    End Function

    ' Reads up to pnLen bytes into pbBuf from index 0 within the port's timeout; pnRead gets the count.
    Private Function DevRead(ByVal phDev As IntPtr, ByRef pbBuf() As Byte, ByVal pnLen As Integer, ByRef pnRead As Integer) As Boolean
        Dim loDev As DevPort = GetDev(phDev)
        Dim n As Integer
        pnRead = 0
        If loDev Is Nothing OrElse (loDev.Port Is Nothing And loDev.Link Is Nothing) OrElse pnLen <= 0 Then Return False
        If pbBuf Is Nothing Then
            ReDim pbBuf(pnLen - 1)
        ElseIf pbBuf.Length < pnLen Then
            ReDim Preserve pbBuf(pnLen - 1)
        End If
        Try
            Do While pnRead < pnLen And loDev.Link IsNot Nothing
                If Not loDev.Link.Bytes.TryTake(pbBuf(pnRead), loDev.TimeOut) Then Exit Do
                pnRead += 1
            Loop
            Do While pnRead < pnLen And loDev.Port IsNot Nothing
                n = loDev.Port.Read(pbBuf, pnRead, pnLen - pnRead)
                If n <= 0 Then Exit Do
                pnRead += n
            Loop
        Catch ex As TimeoutException
        Catch ex As Exception
            WriteErr(ex, "PortRead " & loDev.Name)
        End Try
        Return pnRead = pnLen
    End Function

    Private Function DevClose(ByVal phDev As IntPtr) As Boolean
        Dim loDev As DevPort = GetDev(phDev)
        If loDev Is Nothing Then Return False
        SyncLock moDevs
            moDevs.Remove(phDev.ToInt32())
        End SyncLock
        Try
            If loDev.Port IsNot Nothing Then loDev.Port.Close()
        Catch ex As Exception
            WriteErr(ex, "PortClose " & loDev.Name)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Opens the serial device psPort (its DEVFILE when one is set) with baud rate, handshake,
    ''' read timeout in milliseconds and data bits; phPort gets its handle. False when it fails.
    ''' </summary>
    Public Function PortOpen(ByVal psPort As String, ByRef phPort As IntPtr, ByVal pnBaud As Integer, ByVal pnHandshake As Integer, ByVal pnTimeOut As Integer, ByVal pnBits As Integer) As Boolean
        Return DevOpen(psPort, phPort, pnBaud, pnHandshake, pnTimeOut, pnBits)
    End Function

    ''' <summary>Reads pnLen bytes into pbBuf from index 0; pnRead gets the count. True when all came in time.</summary>
    Public Function PortRead(ByVal phPort As IntPtr, ByRef pbBuf() As Byte, ByVal pnLen As Integer, ByRef pnRead As Integer) As Boolean
        Return DevRead(phPort, pbBuf, pnLen, pnRead)
    End Function

    ''' <summary>Reads pnLen bytes as text (one character a byte); pnRead gets the count. True when all came in time.</summary>
    Public Function PortRead(ByVal phPort As IntPtr, ByRef psBuf As String, ByVal pnLen As Integer, ByRef pnRead As Integer) As Boolean
        Dim lbBuf() As Byte = Nothing
        Dim lbOK As Boolean = DevRead(phPort, lbBuf, pnLen, pnRead)
        Dim sb As New StringBuilder
        Dim i As Integer
        For i = 0 To pnRead - 1
            sb.Append(ChrW(lbBuf(i)))
        Next
        psBuf = sb.ToString()
        Return lbOK
    End Function

    ''' <summary>Sends the bytes pbData to the device.</summary>
    Public Function PortPut(ByVal phPort As IntPtr, ByVal pbData() As Byte) As Boolean
        Return DevWrite(phPort, pbData)
    End Function

    ''' <summary>Sends psData to the device (Chinese in Big5, other characters one byte each).</summary>
    Public Function PortPut(ByVal phPort As IntPtr, ByVal psData As String) As Boolean
        Return DevWrite(phPort, DevBytes(psData & ""))
    End Function

    Public Function PortClose(ByVal phPort As IntPtr) As Boolean
        Return DevClose(phPort)
    End Function

    ''' <summary>Opens the receipt printer psPrinter (its DEVFILE, or a serial port) for ESC/POS; phPrinter gets its handle.</summary>
    Public Function EscP_Open(ByVal psPrinter As String, ByRef phPrinter As IntPtr) As Boolean
        Return DevOpen(psPrinter, phPrinter, 9600, 0, 1000, 8)
    End Function

    ''' <summary>Sends text and ESC/POS commands written as text (Chinese in Big5).</summary>
    Public Function EscP_Text(ByVal phPrinter As IntPtr, ByVal psText As String) As Boolean
        Return DevWrite(phPrinter, DevBytes(psText & ""))
    End Function

    Public Function EscP_Bytes(ByVal phPrinter As IntPtr, ByVal pbData() As Byte) As Boolean
        Return DevWrite(phPrinter, pbData)
    End Function

    Public Function EscP_Close(ByVal phPrinter As IntPtr) As Boolean
        Return DevClose(phPrinter)
    End Function

    ''' <summary>Opens the ESC/POS printer psName (its DEVFILE, or the serial port at pnBaud).</summary>
    Public Function EP_Open(ByVal psName As String, ByRef phPort As IntPtr, ByVal pnBaud As Integer, ByVal pnHandshake As Integer) As Boolean
        Return DevOpen(psName, phPort, pnBaud, pnHandshake, 1000, 8)
    End Function

    ''' <summary>Sends pvData, text (Chinese in Big5) or bytes, to the printer opened by EP_Open.</summary>
    Public Function EP_Put(ByVal psName As String, ByVal phPort As IntPtr, ByVal pvData As Object) As Boolean
        If TypeOf pvData Is Byte() Then Return DevWrite(phPort, CType(pvData, Byte()))
        Return DevWrite(phPort, DevBytes(NzStr(pvData)))
    End Function

    Public Function EP_Close(ByVal psName As String, ByVal phPort As IntPtr) As Boolean
        Return DevClose(phPort)
    End Function

    ''' <summary>
    ''' Shows lines on the customer display psCDType at psCDPort. LED8N (eight digits with lamps)
    ''' shows the number ps1 and lights the lamp ps2 names (單價, 總計/總價, 現收, 找零; others off)
    ''' at 2400 baud. The text displays get a clear and then each given line in 20 columns at 9600
    ''' baud. SCREEN and SCREENFS are forms and get nothing here. False when the port fails.
    ''' </summary>
    Public Function DispCD(ByVal psCDType As String, ByVal psCDPort As String, ByVal ps1 As String, ByVal ps2 As String, ByVal ps3 As String) As Boolean
        Dim lhPort As IntPtr
        Dim lsData As String
        Dim lsLamp As String
        Select Case psCDType
            Case "", "SCREEN", "SCREENFS"
                Return True
            Case "LED8N"
                If InStr(ps2, "找零") > 0 Then
                    lsLamp = "4"
                ElseIf InStr(ps2, "收") > 0 Then
                    lsLamp = "3"
                ElseIf InStr(ps2, "總") > 0 Then
                    lsLamp = "2"
                ElseIf InStr(ps2, "單價") > 0 Then
                    lsLamp = "1"
                Else
                    lsLamp = "0"
                End If
                lsData = ChrW(12) & ChrW(27) & "s" & lsLamp & ChrW(27) & "QA" & Trim(ps1 & "") & vbCr
                If Not PortOpen(psCDPort, lhPort, 2400, 0, 1000, 8) Then GoTo OpenFail
            Case Else
                lsData = ChrW(12) & FixLenLeft(ps1, 20) & FixLenLeft(ps2, 20)
                If ps3 & "" <> "" Then lsData = lsData & FixLenLeft(ps3, 20)
                If Not PortOpen(psCDPort, lhPort, 9600, 0, 1000, 8) Then GoTo OpenFail
        End Select
        DispCD = PortPut(lhPort, lsData)
        PortClose(lhPort)
        Exit Function
OpenFail:
        WriteLog(_T("客顯器通訊埠開啟錯誤", "") & ":" & psCDType & "/" & psCDPort)
        Return False
    End Function

#End Region

#Region "Dialogs under Mono"
    Private moHookedForms As New HashSet(Of Form)

    ''' <summary>
    ''' Under Mono a modal dialog that ends with Me.Hide(), as most of the program's dialogs do,
    ''' leaves the forms beneath it disabled. Called once at start, this makes such a Hide end
    ''' the dialog as Windows does, with DialogResult Cancel, so the forms beneath work again.
    ''' </summary>
    Public Sub EndModalOnHide()
        RemoveHandler Application.Idle, AddressOf HookOpenForms
        AddHandler Application.Idle, AddressOf HookOpenForms
    End Sub

    Private Sub HookOpenForms(ByVal sender As Object, ByVal e As EventArgs)
        For Each loForm As Form In Application.OpenForms
            If moHookedForms.Add(loForm) Then
                AddHandler loForm.VisibleChanged, AddressOf ModalFormHidden
                AddHandler loForm.Disposed, Sub(s, a) moHookedForms.Remove(DirectCast(s, Form))
            End If
        Next
    End Sub

    Private Sub ModalFormHidden(ByVal sender As Object, ByVal e As EventArgs)
        Dim loForm As Form = DirectCast(sender, Form)
        If Not loForm.Visible AndAlso loForm.Modal AndAlso loForm.DialogResult = DialogResult.None Then
            loForm.DialogResult = DialogResult.Cancel
        End If
    End Sub
#End Region

End Module
