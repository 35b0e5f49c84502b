Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The head-office database reached over TCP (HQ_IP, HQ_Port, HQ_PWD). The connection string is
''' "host=…;Port=…;Password=…". Open connects and logs in; Execute sends one SQL statement and
''' reads its rows into an RMRST.
''' Wire format, UTF-8 lines ending in LF, fields separated by TAB; in a field "\\", "\t", "\n"
''' and "\r" stand for a backslash, TAB, LF and CR, and "\N" alone is NULL:
'''   client: PWD TAB password              server: OK, or ERR TAB message
'''   client: SQL TAB statement             server: COLS TAB name…, then ROW TAB value… for each
'''                                          row, then END; or ERR TAB message
''' Open and Execute raise an error when the server cannot be reached or refuses.
''' </summary>
Public Class RMDB
    Private msHost As String = ""
    Private mnPort As Integer = 3377
    Private msPwd As String = ""
    Private moClient As TcpClient
    Private moReader As StreamReader
    Private moWriter As StreamWriter
    Private Const RM_TIMEOUT As Integer = 30000

    Public Sub New(ByVal psCntStr As String)
        Dim n As Integer
        Dim lsName As String, lsValue As String
        For Each lsPart As String In Split(psCntStr & "", ";")
            n = InStr(lsPart, "=")
            If n < 2 Then Continue For
            lsName = UCase(Trim(Left(lsPart, n - 1)))
            lsValue = Trim(Mid(lsPart, n + 1))
            Select Case lsName
                Case "HOST", "SERVER"
                    msHost = lsValue
                Case "PORT"
                    If ValFS(lsValue) > 0 Then mnPort = CInt(ValFS(lsValue))
                Case "PASSWORD", "PWD"
                    msPwd = lsValue
            End Select
        Next
    End Sub

    Friend Shared Function EscapeField(ByVal psText As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In psText & ""
            Select Case c
                Case "\"c : sb.Append("\\")
                Case ChrW(9) : sb.Append("\t")
                Case ChrW(10) : sb.Append("\n")
                Case ChrW(13) : sb.Append("\r")
                Case Else : sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

    Friend Shared Function UnescapeField(ByVal psText As String) As Object
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        If psText = "\N" Then Return DBNull.Value
        Do While i < psText.Length
            If psText.Chars(i) = "\"c AndAlso i + 1 < psText.Length Then
                i += 1
                Select Case psText.Chars(i)
                    Case "t"c : sb.Append(ChrW(9))
                    Case "n"c : sb.Append(ChrW(10))
                    Case "r"c : sb.Append(ChrW(13))
                    Case Else : sb.Append(psText.Chars(i))
                End Select
            Else
                sb.Append(psText.Chars(i))
            End If
            i += 1
        Loop
        Return sb.ToString
    End Function

    ' One line from the server; an error when the connection ended.
    Private Function ReadReply() As String
        Dim s As String = moReader.ReadLine()
        If s Is Nothing Then Throw New Exception(_T("總部連線中斷", "") & ":" & msHost & ":" & mnPort)
        Return s
    End Function

    ''' <summary>Connects to the head office and logs in; raises an error when it cannot.</summary>
    Public Sub Open()
        Dim lsReply As String
        Close()
        If msHost = "" Then Throw New Exception(_T("未設定總部連線位址", ""))
        Try
            moClient = New TcpClient()
            moClient.ReceiveTimeout = RM_TIMEOUT
            moClient.SendTimeout = RM_TIMEOUT
            If moClient.ConnectAsync(msHost, mnPort).Wait(RM_TIMEOUT) = False Then
                Throw New Exception("timeout")
            End If
            moReader = New StreamReader(moClient.GetStream(), New UTF8Encoding(False))
            moWriter = New StreamWriter(moClient.GetStream(), New UTF8Encoding(False))
            moWriter.NewLine = vbLf
        Catch ex As Exception
            Close()
            Throw New Exception(_T("無法連線到總部", "") & ":" & msHost & ":" & mnPort & " " & ex.Message, ex)
        End Try
        moWriter.WriteLine("PWD" & vbTab & EscapeField(msPwd))
        moWriter.Flush()
        lsReply = ReadReply()
        If lsReply <> "OK" Then
            Close()
            Throw New Exception(_T("總部登入失敗", "") & ":" & Mid(lsReply, 5))
        End If
        WriteLog("RMDB Open:" & msHost & ":" & mnPort)
    End Sub

    ''' <summary>Runs psSQL at the head office and returns its rows; raises an error when the server refuses it.</summary>
    Public Function Execute(ByVal psSQL As String) As RMRST
        Dim lsLine As String
        Dim laPart() As String
        Dim loRST As New RMRST
        If moClient Is Nothing Then Throw New Exception(_T("總部尚未連線", ""))
        moWriter.WriteLine("SQL" & vbTab & EscapeField(psSQL))
        moWriter.Flush()
        Do
            lsLine = ReadReply()
            laPart = Split(lsLine, vbTab)
            Select Case laPart(0)
                Case "COLS"
                    loRST.SetNames(laPart)
                Case "ROW"
                    loRST.AddRow(laPart)
                Case "END"
                    Exit Do
                Case "ERR"
                    Throw New Exception(_T("總部查詢錯誤", "") & ":" & CStr(UnescapeField(Mid(lsLine, 5))) & " [" & psSQL & "]")
                Case Else
                    Throw New Exception(_T("總部回覆資料錯誤", "") & ":" & lsLine)
            End Select
        Loop
        WriteLog("RMDB Execute:" & psSQL & " (" & loRST.RecordCount & ")")
        Return loRST
    End Function

    Public Sub Close()
        On Error Resume Next
        If moWriter IsNot Nothing Then moWriter.Dispose()
        If moReader IsNot Nothing Then moReader.Dispose()
        If moClient IsNot Nothing Then moClient.Close()
        moWriter = Nothing
        moReader = Nothing
        moClient = Nothing
    End Sub
End Class
