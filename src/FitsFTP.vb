Imports System.IO
Imports System.Net

''' <summary>
''' An FTP client on the framework's FtpWebRequest: log in (Open), move between folders on the
''' server (ChDir, MKDir) and copy files down (GetFile) and up (PutFile). Each call is one request;
''' a failed call returns False and logs why.
''' </summary>
Public Class FitsFTP
    Private msHost As String
    Private msUser As String
    Private msPwd As String
    Private mnPort As Integer
    ' The server folder the calls work in, relative to the login folder ("" is the login folder).
    Private msDir As String
    Private mbOpen As Boolean = False
    Private Const FTP_TIMEOUT As Integer = 30000

    ''' <summary>
    ''' The server psHost (a name or address, optionally "host:port"), the login, the port (""
    ''' is 21) and the folder to start in ("" is the login folder).
    ''' </summary>
    Public Sub New(ByVal psHost As String, ByVal psUser As String, ByVal psPwd As String, ByVal psPort As String, ByVal psDir As String)
        Dim n As Integer
        msHost = Trim(psHost & "")
        msUser = psUser & ""
        msPwd = psPwd & ""
        mnPort = CInt(ValFS(psPort))
        n = InStr(msHost, ":")
        If n > 0 Then
            If mnPort = 0 Then mnPort = CInt(ValFS(Mid(msHost, n + 1)))
            msHost = Left(msHost, n - 1)
        End If
        If mnPort <= 0 Then mnPort = 21
        msDir = CleanDir(psDir)
    End Sub

    ' A server folder without leading or trailing slashes, "\" taken as "/".
    Private Shared Function CleanDir(ByVal psDir As String) As String
        Return Trim(Replace(psDir & "", "\", "/")).Trim("/"c)
    End Function

    ' The address of psName (a file or folder) in the current folder; "" is the folder itself.
    Private Function FtpUri(ByVal psName As String) As Uri
        Dim lsPath As String = msDir
        If psName <> "" Then
            If lsPath <> "" Then lsPath = lsPath & "/"
            lsPath = lsPath & CleanDir(psName)
        End If
        If lsPath <> "" And psName = "" Then lsPath = lsPath & "/"
        Return New Uri("ftp://" & msHost & ":" & mnPort & "/" & lsPath)
    End Function

    Private Function NewRequest(ByVal poUri As Uri, ByVal psMethod As String) As FtpWebRequest
        Dim loReq As FtpWebRequest = CType(WebRequest.Create(poUri), FtpWebRequest)
        loReq.Method = psMethod
        loReq.Credentials = New NetworkCredential(msUser, msPwd)
        loReq.UseBinary = True
        loReq.UsePassive = True
        loReq.KeepAlive = False
        loReq.Timeout = FTP_TIMEOUT
        loReq.ReadWriteTimeout = FTP_TIMEOUT
        Return loReq
    End Function

    ' Runs a request that carries no file; True when the server accepted it.
    Private Function Command(ByVal poUri As Uri, ByVal psMethod As String) As Boolean
        Try
            Using loResp As FtpWebResponse = CType(NewRequest(poUri, psMethod).GetResponse(), FtpWebResponse)
                Using loStream As Stream = loResp.GetResponseStream()
                    Dim lbBuf(4095) As Byte
                    Do While loStream.Read(lbBuf, 0, lbBuf.Length) > 0
                    Loop
                End Using
            End Using
            Return True
        Catch ex As Exception
            WriteLog("FitsFTP " & psMethod & " " & poUri.ToString & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>Logs in to the server; True when the start folder can be listed.</summary>
    Public Function Open() As Boolean
        mbOpen = False
        If msHost = "" Then
            WriteLog("FitsFTP Open: " & _T("未設定FTP主機", ""))
            Return False
        End If
        mbOpen = Command(FtpUri(""), WebRequestMethods.Ftp.ListDirectory)
        Return mbOpen
    End Function

    ''' <summary>Goes to the server folder psDir, below the current one ("/…" from the login folder); True when it exists.</summary>
    Public Function ChDir(ByVal psDir As String) As Boolean
        Dim lsOld As String = msDir
        If mbOpen = False Then Return False
        If Left(Trim(Replace(psDir & "", "\", "/")), 1) = "/" Then
            msDir = CleanDir(psDir)
        ElseIf msDir <> "" And CleanDir(psDir) <> "" Then
            msDir = msDir & "/" & CleanDir(psDir)
        Else
            msDir = msDir & CleanDir(psDir)
        End If
        If Command(FtpUri(""), WebRequestMethods.Ftp.ListDirectory) Then Return True
        msDir = lsOld
        Return False
    End Function

    ''' <summary>Makes the folder psDir in the current server folder.</summary>
    Public Function MKDir(ByVal psDir As String) As Boolean
        If mbOpen = False Then Return False
        Return Command(FtpUri(psDir), WebRequestMethods.Ftp.MakeDirectory)
    End Function

    ''' <summary>The time the server gives for psFile in the current folder; Nothing when it gives none.</summary>
    Public Function FileDate(ByVal psFile As String) As Object
        If mbOpen = False Then Return Nothing
        Try
            Using loResp As FtpWebResponse = CType(NewRequest(FtpUri(psFile), WebRequestMethods.Ftp.GetDateTimestamp).GetResponse(), FtpWebResponse)
                Return loResp.LastModified
            End Using
        Catch ex As Exception
            WriteLog("FitsFTP FileDate " & psFile & ": " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies psRemoteFile of the current server folder into the folder psLocalDir, as psLocalFile
    ''' ("" keeps the server's name). poMsg, when given, shows what is being copied. A file that
    ''' did not arrive whole is not left behind.
    ''' </summary>
    Public Function GetFile(ByVal psLocalDir As String, ByVal psRemoteFile As String, ByVal poMsg As Control, ByVal psLocalFile As String) As Boolean
        Dim lsLocal As String
        If mbOpen = False Then Return False
        If psLocalFile = "" Then psLocalFile = psRemoteFile
        lsLocal = AddBackslash(psLocalDir) & psLocalFile
        If poMsg IsNot Nothing Then
            poMsg.Text = _T("下載中:", "") & psRemoteFile
            DoEvents()
        End If
        Try
            If DirExists(psLocalDir) = False Then MakeDirPath(psLocalDir)
            Using loResp As FtpWebResponse = CType(NewRequest(FtpUri(psRemoteFile), WebRequestMethods.Ftp.DownloadFile).GetResponse(), FtpWebResponse)
                Using loIn As Stream = loResp.GetResponseStream()
                    Using loOut As New FileStream(FixPath(lsLocal), FileMode.Create, FileAccess.Write)
                        loIn.CopyTo(loOut)
                    End Using
                End Using
            End Using
            WriteLog("FitsFTP GetFile:" & psRemoteFile & " -> " & lsLocal)
            Return True
        Catch ex As Exception
            WriteLog("FitsFTP GetFile " & psRemoteFile & ": " & ex.Message)
            Try
                If FileExists(lsLocal) Then File.Delete(FixPath(lsLocal))
            Catch ex2 As Exception
            End Try
            Return False
        End Try
    End Function

    ''' <summary>Copies the local file psLocalFile to psRemoteFile in the current server folder; psMsg gets the reason on failure.</summary>
    Public Function PutFile(ByVal psLocalFile As String, ByVal psRemoteFile As String, ByRef psMsg As String) As Boolean
        If mbOpen = False Then
            psMsg = _T("FTP尚未登入", "")
            Return False
        End If
        If FileExists(psLocalFile) = False Then
            psMsg = _T("找不到檔案:", "") & psLocalFile
            Return False
        End If
        Try
            Dim loReq As FtpWebRequest = NewRequest(FtpUri(psRemoteFile), WebRequestMethods.Ftp.UploadFile)
            Using loIn As New FileStream(FixPath(psLocalFile), FileMode.Open, FileAccess.Read)
                loReq.ContentLength = loIn.Length
                Using loOut As Stream = loReq.GetRequestStream()
                    loIn.CopyTo(loOut)
                End Using
            End Using
            Using loResp As FtpWebResponse = CType(loReq.GetResponse(), FtpWebResponse)
            End Using
            psMsg = ""
            WriteLog("FitsFTP PutFile:" & psLocalFile & " -> " & psRemoteFile)
            Return True
        Catch ex As Exception
            psMsg = ex.Message
            WriteLog("FitsFTP PutFile " & psLocalFile & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>Ends the session; every request logs in on its own, so nothing stays open.</summary>
    Public Sub Close()
        mbOpen = False
    End Sub
End Class
