Imports System.IO

''' <summary>
''' Program updates from the vendor's FTP server, the host the parameter AP7Host names, logged in
''' as the menu's cloud backup logs in. The server keeps the AP7 programs in its folder AP7, the
''' BK35 modules in BK35 and the services in its top folder. A file is fetched beside the one it
''' replaces (name.NEW); the old one is kept as name.BAK, so a running program can be replaced
''' and is used from its next start.
''' </summary>
Public Module bmUpd

    Private Const FTP_USER As String = "<ftp-user>"
    Private Const FTP_PWD As String = "<ftp-password>"

    ' The update server: AP7Host as read at start, else the parameter itself.
    Private Function UpdHost() As String
        If gsAP7Host <> "" Then Return gsAP7Host
        Return Trim(goFC.Param("AP7Host", ""))
    End Function

    ''' <summary>
    ''' Fetches psFile from the server folder psRemoteDir ("/" or "" is the top folder) into the
    ''' folder psLocalDir, replacing the file there. With pbCheckNew only a server copy newer than
    ''' the local file is fetched. Shows the result; True when the file was replaced (or, with
    ''' pbCheckNew, already current).
    ''' </summary>
    Private Function FetchProg(ByVal psFile As String, ByVal psLocalDir As String, ByVal psRemoteDir As String, ByVal pbCheckNew As Boolean) As Boolean
        On Error GoTo ErrorHandler
        Dim loFTP As FitsFTP = Nothing
        Dim lsHost As String, lsMsg As String
        Dim lsLocal As String, lsNew As String, lsBak As String
        Dim lvDate As Object

        FetchProg = False
        lsHost = UpdHost()
        If lsHost = "" Then
            lsMsg = _T("未設定程式更新主機(AP7Host)", "")
            WriteLog(lsMsg)
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If
        psLocalDir = Trim(psLocalDir)
        lsLocal = AddBackslash(psLocalDir) & LocalName(psLocalDir, psFile)
        lsNew = lsLocal & ".NEW"
        lsBak = lsLocal & ".BAK"

        loFTP = New FitsFTP(lsHost, FTP_USER, FTP_PWD, "", "")
        If loFTP.Open() = False Then
            lsMsg = _T("FTP登入失敗", "") & ":" & lsHost
            WriteLog(lsMsg)
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo ExitProc
        End If
        If psRemoteDir <> "" And psRemoteDir <> "/" Then
            If loFTP.ChDir(psRemoteDir) = False Then
                lsMsg = _T("主機找不到資料夾:", "") & psRemoteDir
                WriteLog(lsMsg)
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo ExitProc
            End If
        End If

        If pbCheckNew And FileExists(lsLocal) Then
            lvDate = loFTP.FileDate(psFile)
            If lvDate IsNot Nothing Then
                If CDate(lvDate) <= File.GetLastWriteTime(FixPath(lsLocal)) Then
                    lsMsg = _T("程式已是最新版本:", "") & psFile
                    WriteLog(lsMsg)
                    frmMsg.ShowMsg(lsMsg, "", False)
                    FetchProg = True
                    GoTo ExitProc
                End If
            End If
        End If

        If DirExists(psLocalDir) = False Then MakeDirPath(psLocalDir)
        If FileExists(lsNew) Then Kill(lsNew)
        If loFTP.GetFile(psLocalDir, psFile, Nothing, GetFileName(lsNew)) = False Then
            lsMsg = _T("下載程式失敗:", "") & psRemoteDir & "/" & psFile
            WriteLog(lsMsg)
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo ExitProc
        End If
        If FileExists(lsLocal) Then
            If FileExists(lsBak) Then Kill(lsBak)
            File.Move(FixPath(lsLocal), FixPath(lsBak))
        End If
        File.Move(FixPath(lsNew), FixPath(lsLocal))

        lsMsg = _T("更新程式OK:", "") & lsLocal
        WriteLog(lsMsg)
        WriteAPLog(App.EXEName, _T("程式更新", ""), lsLocal)
        frmMsg.ShowMsg(lsMsg, "", False)
        FetchProg = True

ExitProc:
        On Error Resume Next
        If loFTP IsNot Nothing Then loFTP.Close()
        Exit Function
ErrorHandler:
        ErrorProc("FetchProg:" & psFile)
        Resume ExitProc
    End Function

    ' psFile as the folder psDir names it when only the case differs (VELROREN.EXE is VELROREN.exe
    ' on Linux), so that the file the program runs is the one replaced.
    Private Function LocalName(ByVal psDir As String, ByVal psFile As String) As String
        If FileExists(AddBackslash(psDir) & psFile) Or Not DirExists(psDir) Then Return psFile
        For Each lsFile As String In Directory.GetFiles(FixPath(psDir))
            If String.Compare(Path.GetFileName(lsFile), psFile, True) = 0 Then Return Path.GetFileName(lsFile)
        Next
        Return psFile
    End Function

    ''' <summary>Fetches psFile from the server folder psRemoteDir into psLocalDir, replacing the file there.</summary>
    Public Function UpdateAP7(ByVal psFile As String, ByVal psLocalDir As String, ByVal psRemoteDir As String) As Boolean
        Return FetchProg(psFile, psLocalDir, psRemoteDir, False)
    End Function

    ''' <summary>Fetches the AP7 program psFile into psLocalDir.</summary>
    Public Function FTPUpdateAP7(ByVal psFile As String, ByVal psLocalDir As String) As Boolean
        Return FetchProg(psFile, psLocalDir, "AP7", False)
    End Function

    ''' <summary>Fetches the BK35 module or service psFile into psLocalDir.</summary>
    Public Function FTPUpdateBK35(ByVal psFile As String, ByVal psLocalDir As String) As Boolean
        Return FetchProg(psFile, psLocalDir, "BK35", False)
    End Function

    ''' <summary>
    ''' Updates the program psFile in this program's folder from the server's AP7 folder. With
    ''' pbCheckNew only a newer server copy replaces it; without it the copy is always fetched.
    ''' </summary>
    Public Function FTPUpdateProg(ByVal psFile As String, ByVal pbCheckNew As Boolean) As Boolean
        Return FetchProg(psFile, App.Path, "AP7", pbCheckNew)
    End Function

End Module
