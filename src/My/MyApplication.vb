' Builds the application's runtime setup before any form opens. Startup chooses a work folder and
' INI file, and picks the two connection strings and a server role from command line, INI and
' registry values. It then connects both databases and checks the user or the license. Depending
' on the role it runs a local backup, compares the business date with the clock and sets MainForm.
' The rest of the process shares this state through globals, and order matters: goFC must exist
' before AP7SaveLocal reads goFC.Param. HidePwd masks passwords before logging, getSQLVER shortens
' the server's version text, and InitAP7_IDMENUCNTSTR builds the menu connection string from INI
' values, prompting for any that are missing.
Option Explicit On
Imports System.IO
Imports ADODB

Namespace My
Partial Friend Class MyApplication

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        ' Any runtime error goes to ErrorProc and execution resumes at the next statement, so
        ' later steps still run with whatever globals were already set.
        On Error GoTo ErrorHandler

        gWorkDir = GetSetting("SYS", "AP7", "WorkDir", "")
        If gWorkDir = "" Then
            gWorkDir = "C:\APClient"
        End If
        If DirExists(gWorkDir) = False Then
            Directory.CreateDirectory(gWorkDir)
        End If

        Dim rc As Boolean
        Dim sCmdArg1 As String

        ' AP7.ini in the sibling DAT folder is preferred and IDParam.ini is the fallback. If
        ' neither exists, only a message box appears and InitGlobal still receives the fallback
        ' name.
        Dim INIFile As String = "AP7.ini"
        If FileExists(App.Path & "\..\DAT\" & INIFile) = False Then
            INIFile = "IDParam.ini"
            If FileExists(App.Path & "\..\DAT\" & INIFile) = False Then
                MsgBox("ini ERROR:" & INIFile)
            End If
        End If
        InitGlobal(INIFile, "")
        WriteLog("................................")
        WriteLog("EXE=" & App.EXEName & " " & gVERSION_ID)
        WriteLog("INI=" & INIFile)
        If LLID <> "" Then
            WriteLog("LLID=" & LLID)
        End If
        WriteLog("AmtFmt=" & gAmtFmt)
        WriteLog("Calendar=" & gCalendar)
        WriteLog("DateSep=" & gDateSep)
        WriteLog("WorkDir=" & gWorkDir)

        Dim vMsg As String

        sCmdArg1 = ""
        Dim sCmdArg2 As String = ""
        Dim arg As String
        For Each arg In My.Application.CommandLineArgs
            If UCase(arg) = "APS" Then
                sCmdArg1 = "APS"
            End If
        Next
        If My.Application.CommandLineArgs.Count > 0 Then
            sCmdArg1 = CommandLineArgs(0)
        End If
        If My.Application.CommandLineArgs.Count > 1 Then
            sCmdArg2 = CommandLineArgs(1)
        End If
        ' Inside the IDE, both strings come from the INI keys GCNT and GCNTMENU, and a GCNT
        ' containing .MDB switches to the Access layout with an empty server ID. Outside the IDE,
        ' the tests run in this order: first argument APS, then a path containing EXE, then the
        ' AVM INI flag, then the GCNT INI key.
        If CheckIDE() Then
            gIDMENUTitle = "AP7"
            gIDMENUCNTSTR = getIni("PARAM", "GCNTMENU")
            gCntStr = getIni("PARAM", "GCNT")
            gBK35EXEPATH = "C:\BK35\EXE"
            gsServerID = "(LOCAL)"
            If InStr(gCntStr, ".MDB", CompareMethod.Text) > 0 Then
                gIDMENUTitle = "AP"
                gBK35EXEPATH = App.Path & "\..\EXE"
                gsServerID = ""
            End If
        Else
            Dim AVMEXE As String = getIni("PARAM", "AVM")
            If AVMEXE <> "" Then
                WriteLog("AVM=" & AVMEXE)
            End If
            ' APS mode reads both connection strings from the registry. A NoMenu=Y value in the
            ' client INI is copied to the AP7/AP03 registry key.
            If UCase(sCmdArg1) = "APS" Then
                gIDMENUTitle = "APS"
                gIDMENUCNTSTR = GetSetting("SYS", "AP7", "IDMENUCNTSTR", "")
                gCntStr = GetSetting("ID_KIT", "ADOCntStr", "AP7", "")
                gBK35EXEPATH = App.Path & "\..\EXE"
                WriteLog("APS:" & HidePwd(gIDMENUCNTSTR))
                gsServerID = GetSetting("SYS", "AP7", "ServerID", "")
                Dim sEXEPath As String = "C:\APClient\APClient.ini"
                Dim NoMenu As String = getIni(sEXEPath, "PARAM", "NoMenu")
                If NoMenu = "Y" Then
                    SaveSetting("AP7", "AP03", "NoMenu", "Y")
                End If
            ElseIf InStr(gAP7Path, "EXE", CompareMethod.Text) > 0 Then
                gIDMENUTitle = GetSetting("SYS", "ID", "IDMENUTITLE", "")
                gIDMENUCNTSTR = GetSetting("SYS", "ID", "IDMENUCNTSTR", "")
                gCntStr = GetSetting("ID_KIT", "ADOCntStr", "BK", "")
                gBK35EXEPATH = App.Path
                gsServerID = "BHQ"
                SaveSetting("AP7", "AP03", "NoMenu", "Y")
            Else
                ' With AVM=Y, GCNTPOS=Y takes both strings from the INI. Otherwise fixed local SQL
                ' Server strings for BK35MENU and BKSQL are used.
                If AVMEXE = "Y" Then
                    Dim oTmp As Object
                    oTmp = getIni("PARAM", "GCNTPOS")
                    WriteLog("GCNTPOS=" & oTmp)
                    If oTmp = "Y" Then
                        gIDMENUTitle = "AP7"
                        gIDMENUCNTSTR = getIni("PARAM", "GCNTMENU")
                        gCntStr = getIni("PARAM", "GCNT")
                        gBK35EXEPATH = "C:\BK35\EXE"
                        gsServerID = "POSSERVER"
                    Else
                        gIDMENUTitle = "AP7"
                        gIDMENUCNTSTR = "PROVIDER=SQLOLEDB;DATA SOURCE=(LOCAL);INITIAL CATALOG=BK35MENU;USER ID=idsa;Password=DB_PASSWORD;"
                        gCntStr = "PROVIDER=SQLOLEDB;DATA SOURCE=(LOCAL);INITIAL CATALOG=BKSQL;USER ID=idsa;Password=DB_PASSWORD;"
                        gBK35EXEPATH = "C:\BK35\EXE"
                        gsServerID = "AVM"
                    End If
                Else
                    ' An empty GCNT selects single-machine mode: Jet databases under C:\BK35\DB
                    ' and an empty server ID. That empty ID later triggers the license check and
                    ' the in-process AP7SaveLocal.
                    gCntStr = getIni("PARAM", "GCNT")
                    If gCntStr = "" Then
                        gIDMENUTitle = "AP"
                        gIDMENUCNTSTR = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\BK35\DB\BK35MENU.MDB;"
                        gCntStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\BK35\DB\BK3.MDB;"
                        gBK35EXEPATH = App.Path & "\..\EXE"
                        gsServerID = ""
                    Else
                        gIDMENUTitle = "AP7"
                        gIDMENUCNTSTR = getIni("PARAM", "GCNTMENU")
                        gBK35EXEPATH = "C:\BK35\EXE"
                        gsServerID = "SMSERVER"
                    End If
                End If
            End If
        End If
        ' The chosen role, title and work folder are saved so that code reading SYS/AP7 later sees
        ' this run's values.
        SaveSetting("SYS", "AP7", "ServerID", gsServerID)
        SaveSetting("SYS", "AP7", "IDMENUTITLE", gIDMENUTitle)
        SaveSetting("SYS", "AP7", "WorkDir", gWorkDir)
        ' When the message database fails to initialise, IDMSG.MDB from the application folder is
        ' copied over any copy in the work folder. InitMsgDB is not called again here.
        If InitMsgDB() = False Then
            WriteLog("InitMsgDB Fail.")
            If FileExists(App.Path & "\IDMSG.MDB") Then
                File.Copy(App.Path & "\IDMSG.MDB", gWorkDir & "\IDMSG.MDB", True)
            End If
        End If

        WriteLog("CmdArg1=" & sCmdArg1)
        WriteLog("IDMENU=" & HidePwd(gIDMENUCNTSTR))
        WriteLog("GCNT=" & HidePwd(gCntStr))
        WriteLog("IDMENUTITLE=" & gIDMENUTitle)
        WriteLog("ServerID=" & gsServerID)
        gAP7Path = App.Path
        WriteLog("AP7Path=>" & gAP7Path)
        WriteLog("BK35EXEPATH=" & gBK35EXEPATH)
        WriteLog("gIDMENUTitle=>" & gIDMENUTitle)
        If getIni("PARAM", "DEBUG") = "Y" Then
            gDEBUG = True
            WriteLog("***** DEBUG MODE *****")
        End If

        ' The first attempt passes 3 as the last argument and a single retry passes 10. If both
        ' fail, the masked string is shown and End stops the process.
        rc = ConnectADO(gIDMENUCNTSTR, gCntIDMENU, 3)
        If rc = False Then
            WriteLog("RETRY_CNT_IDMENU")
            rc = ConnectADO(gIDMENUCNTSTR, gCntIDMENU, 10)
        End If
        If rc = False Then
            vMsg = _T("IDMENU連線錯誤: ", "") & HidePwd(gIDMENUCNTSTR)
            WriteLog(HidePwd(vMsg))
            frmMsg.ShowMsg(vMsg, "", False)
            End
        Else
            WriteLog("IDMENU connect OK. ")
            goFC_IDMENU = New FitsConnection(gCntIDMENU, gIDMENUCNTSTR)
        End If

        If ConnectADO(gCntStr, gCnt, 10) = False Then
            vMsg = _T("連線BKSQL失敗!", "") & vbCrLf & HidePwd(gCntStr) & vbCrLf
            frmMsg.ShowMsg(vMsg, "", False)
            End
        Else
            WriteLog("Connect BKSQL OK. ")
        End If

        SetDBType(gCntStr)

        goFC = New FitsConnection(gCnt, gCntStr)

        SaveSetting("ID_KIT", "ADOCntStr", "AP7", gCntStr)
        initBK3() ''取參數init globle var
        WriteLog("InitBK3 OK")
        WriteLog("POSID: " & gPOSID & "(" & My.Computer.Name & ")")
        If gvInvE <> "" Then
            WriteLog(_T("使用電子發票,InvE=", "") & gvInvE)
        End If
        ' LocalPOS02Mode=Y clears gsTableService, which steers a POS start to fmAP03 instead of
        ' fmTblInfo.
        If GetSetting("AP7", "WS", "LocalPOS02Mode", "") = "Y" Then
            gsTableService = ""
            WriteLog(_T("強制使用先結模式", ""))
        End If
        vMsg = "AP7CID:" & gsAP7CID
        WriteLog(vMsg)
        If gbUseCaptionFile = True Then
            vMsg = "使用Caption.txt檔案:" & App.Path & "\Caption.txt"
            WriteLog(vMsg)
        End If
        ' Only the empty server ID (single-machine) runs CheckAP7Auth, and a failure ends the
        ' process.
        If gsServerID = "" Then
            rc = CheckAP7Auth(gsAP7CID, vMsg)
            If rc = False Then
                End
            End If
        Else
            If gsAP7CID <> "" Then
            End If
        End If

        ' The title BHQ is checked through SetRight. Every other title must pass the login form
        ' against the menu connection. Either failure ends the process.
        If gIDMENUTitle = "BHQ" Then
            rc = SetRight(App.EXEName, vMsg, Nothing)
            If rc = False Then
                vMsg = _T("程式執行權限檢查錯誤", "") & ":" & vMsg
                MsgBox(vMsg)
                WriteLog(vMsg)
                End
            End If
        Else
            Dim sPassword As String = ""
            rc = fmAPLogin.ShowLogin(goFC_IDMENU, sPassword)
            If rc = False Then
                End
            End If
        End If
        WriteLog("Login OK=>" & gUserID)
        If goFC.Dscp = DBType.Access Then
            vMsg = _T("AP03[單機版] 啟動中...", "") & gVERSION_ID
        Else
            vMsg = _T("AP03 啟動中...", "") & gVERSION_ID
        End If
        frmMsgNB.ShowSplash(vMsg, 1)
        DoEvents()
        ' An empty server ID backs up in-process, while BHQ skips the backup. Any other role runs
        ' BKSaveLocal.exe if present, first storing the main string under ID_KIT/ADOCntStr/BK;
        ' otherwise it backs up in-process.
        Select Case gsServerID
            Case ""
                AP7SaveLocal()
            Case "BHQ"
            Case Else
                Dim sSaveLocalEXE As String
                sSaveLocalEXE = gAP7Path & "\BKSaveLocal.exe"
                If FileExists(sSaveLocalEXE) = False Then
                    AP7SaveLocal()
                Else
                    SaveSetting("ID_KIT", "ADOCntStr", "BK", gCntStr)
                    Call StartProg(sSaveLocalEXE, "", 0)
                    WriteLog("BKSaveLocal.exe Done. ")
                End If
        End Select

        ' Makes relative paths used afterwards resolve against the application folder.
        ChDir(gAP7Path)
        Dim dToday As Date
        Dim sToday As String
        dToday = Now
        ' Today is formatted in the configured calendar before being compared with gOPDate. The
        ' direction of the difference is then decided by string comparison, which orders correctly
        ' only when both strings share the same fixed-width layout.
        sToday = FormatFS(dToday, gCalendar)
        ' An earlier business date is advanced through AutoUpdOPDate, and a failure is shown and
        ' written to the AP log. A later business date only triggers a warning telling the user to
        ' change it manually.
        If CVDate(sToday) <> CVDate(gOPDate) Then
            If gOPDate < sToday Then
                If AutoUpdOPDate(gOPDate, sToday, vMsg) = False Then
                    frmMsg.ShowMsg(vMsg, "", False)
                    WriteAPLog(App.EXEName, "調整營業日", vMsg, Nothing)
                Else
                    gOPDate = sToday
                    ' Characters 1–4, 6–7 and 9–10 are taken, so a value laid out as yyyy?mm?dd
                    ' becomes the eight-character yyyymmdd form without separators.
                    gvNoByDate = Mid(gOPDate, 1, 4) & Mid(gOPDate, 6, 2) & Mid(gOPDate, 9, 2)
                    vMsg = _T("系統營業日已改為:", "") & sToday
                    frmMsg.ShowMsg(vMsg, "", False)
                End If
            Else
                vMsg = _T("系統營業日: ", "") & gOPDate & vbCrLf
                vMsg = vMsg & _T("與電腦日期: ", "") & sToday & _T(" 不同!!", "") & vbCrLf
                vMsg = vMsg & _T("  如果確定系統營業日錯誤, ", "") & vbCrLf
                vMsg = vMsg & _T("  可用[設定營業日]作業來修改.", "")
                frmMsg.ShowMsg(vMsg, "", False)
            End If
        End If

        frmNumKey.init()
        WriteLog("gsTableService=" & gsTableService)
        ' A POS start with gsUseBKPOS01=Y launches BKPOS01.exe and exits early with fmAPMenu,
        ' skipping ShowHide and the final log. Otherwise table service configures fmAP03 and opens
        ' fmTblInfo, and without table service fmAP03 opens. A non-POS start opens fmAPMenu.
        If gsStartPOS = "Y" Then
            WriteLog("Start POS MainForm")
            If gsUseBKPOS01 = "Y" Then
                StartBKProg("BKPOS01.exe", gAP7Path)
                MainForm = fmAPMenu
                Exit Sub
            Else
                If gsTableService = "Y" Then
                    fmAP03.SetTableServie()
                    MainForm = fmTblInfo
                    fmTblInfo.SetTableService()
                    WriteLog("POS MainForm fmTblInfo.")
                Else
                    MainForm = fmAP03
                    WriteLog("POS MainForm fmAP03.")
                End If
            End If
        Else
            WriteLog("Start APMenu")
            MainForm = fmAPMenu
        End If
        frmMsgNB.ShowHide()

        WriteLog("StartUp OK.")

ErrorExit:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("StartUp")
        Resume Next
    End Sub

    ''' <summary>
    ''' The value after any Password= or PWD= key (ignoring case and allowing spaces before =) is
    ''' replaced with *** up to the next semicolon. For example, "User ID=a;Password=x;" becomes
    ''' "User ID=a;Password=***;". Null or empty input is returned unchanged.
    ''' </summary>
    Private Function HidePwd(ByVal psCntStr As String) As String
        If String.IsNullOrEmpty(psCntStr) Then Return psCntStr
        Return System.Text.RegularExpressions.Regex.Replace(psCntStr, "((?:Password|PWD)\s*=)[^;]*", "$1***", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    Function getSQLVER(ByRef poFC As FitsConnection) As String
        On Error GoTo ErrorHandler
        Dim rtn As String = ""
        Dim sSQLVER As String = poFC.Dscp
        Dim sVersion As String
        Dim sSQL As String = "select @@version as ver"
        Dim oRsTmp As FitsRS
        Dim rc As Integer = 0
        oRsTmp = poFC.Execute(sSQL, rc)
        If oRsTmp.EOF = False Then
            sVersion = oRsTmp("ver")
        Else
            GoTo ErrorExit
        End If
        If InStr(sVersion, " 2000 ") > 0 Then
            sVersion = "2000"
        ElseIf InStr(sVersion, " 2008 R2") > 0 Then
            sVersion = "2000"
        ElseIf InStr(sVersion, " 2008 ") > 0 Then
            sVersion = "2008"
        Else
            sVersion = Trim(sVersion)
        End If
        rtn = sVersion
ErrorExit:
        On Error Resume Next
        Return rtn
ErrorHandler:
        ErrorProc("getSQLVER")
        Resume Next
        Return rtn
    End Function

    ''' <summary>
    ''' Produces four independent outputs, deleting each target file first. A registry dump and a
    ''' POS file (local IP plus printer list) go one level above the application folder. A data
    ''' backup goes to C:\BK35_SD2, and a second registry dump goes to the BakPath parameter or
    ''' C:\BK35_SD. Errors go to ErrorSave and the next step still runs.
    ''' </summary>
    Sub AP7SaveLocal()
        On Error GoTo ErrorHandler

        WriteLog("AP7SaveLocal..")
        Dim sMsg, sLocalRegPath, sSaveLocalPath, sBakPath As String
        sLocalRegPath = App.Path & "\..\Reg_" & My.Computer.Name & ".TXT"
        If FileExists(sLocalRegPath) Then
            Kill(sLocalRegPath)
        End If
        If GetCurrentKeyToFile(sLocalRegPath) = False Then
            sMsg = _T("Reg存檔失敗", "")
            WriteLog(sMsg)
        Else
            sMsg = _T("Reg存檔OK", "")
            WriteLog(sMsg)
        End If

        Dim strText As String
        sSaveLocalPath = App.Path & "\..\POS_" & My.Computer.Name & ".TXT"
        If FileExists(sSaveLocalPath) Then Kill(sSaveLocalPath)

        strText = GetLocalIP()
        WriteText(_T("本機IP:", "") & strText, sSaveLocalPath, Nothing)
        strText = GetLocalPrinters()
        WriteText(strText, sSaveLocalPath, Nothing)

        Dim PATHB_SD2 As String
        PATHB_SD2 = "C:\BK35_SD2"
        If SaveLocalData(PATHB_SD2, vMsg) = False Then
            sMsg = _T("備份基本資料發生錯誤:", "") & PATHB_SD2
            WriteLog(sMsg)
        Else
            sMsg = _T("備份基本資料完成:", "") & PATHB_SD2
            WriteLog(sMsg)
        End If

        ' Reads the parameter through goFC, so the main connection must be set up before this
        ' routine is called. A missing folder is created.
        sBakPath = goFC.Param("BakPath", "")
        If sBakPath = "" Then sBakPath = "C:\BK35_SD"
        If DirExists(sBakPath) = False Then
            MkDir(sBakPath)
        End If
        sLocalRegPath = sBakPath & "\Reg_" & My.Computer.Name & ".TXT"
        If FileExists(sLocalRegPath) Then Kill(sLocalRegPath)
        If GetCurrentKeyToFile(sLocalRegPath) = False Then
            sMsg = _T("本機Reg存檔失敗", "") & ":" & sLocalRegPath
            WriteLog(sMsg)
        Else
            sMsg = _T("本機Reg存檔OK", "") & ":" & sLocalRegPath
            WriteLog(sMsg)
        End If

ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorSave("AP7SaveLocal", "")
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds gIDMENUCNTSTR from the PARAM keys IDMENU, DBProvider, DBSource and DBPWD in gINIFile,
    ''' prompting for the provider and source when absent and saving the answers. The database name
    ''' defaults to BK35MENU. The password is passed through Encrypt with ID_KIT and appended to a
    ''' provider-specific prefix whose last key ends in "=".
    ''' </summary>
    Private Sub InitAP7_IDMENUCNTSTR()
        On Error GoTo ErrorHandler
        Dim sProvider, sPwd, sSource, sDBName As String
        Dim sMsg As String = ""
        sDBName = getIni(gINIFile, "PARAM", "IDMENU")
        sDBName = UCase(sDBName)
        If sDBName = "" Then
            sDBName = "BK35MENU"
        End If
        sProvider = getIni(gINIFile, "PARAM", "DBProvider")
        sProvider = UCase(sProvider)
        ' A provider already in the INI skips the prompt, but an invalid value still falls to Case
        ' Else and reaches the prompt.
        If sProvider <> "" Then GoTo CheckProvider

AskProvider:
        sMsg = _T("指定主選單資料庫類別", "") & vbCrLf
        sMsg = sMsg & "  SQL: MS SQLserver" & vbCrLf
        sMsg = sMsg & "  PGSQL: PostgreSQL" & vbCrLf
        sMsg = sMsg & "  JET: MS Access資料庫"
        sProvider = InputBox(sMsg, "DBProvider", "SQL")
        sProvider = UCase(sProvider)
        ' The answer is saved before validation, so an invalid entry stays in the INI until the
        ' next prompt overwrites it.
        putIni(gINIFile, "PARAM", "DBProvider", sProvider)

CheckProvider:
        Select Case sProvider
            ' JET, SQL, PGSQL and SQ3 are accepted. An empty answer ends the process, and anything
            ' else loops back to the prompt.
            Case "JET", "SQL", "PGSQL", "SQ3"
            Case ""
                sMsg = _T("必須指定主選單資料庫類別", "")
                frmMsg.ShowMsg(sMsg, "", False)
                End
            Case Else
                sMsg = _T("主選單資料庫類別錯誤", "") & "(" & sProvider & ")"
                frmMsg.ShowMsg(sMsg, "", False)
                GoTo AskProvider
        End Select

        sSource = getIni(gINIFile, "PARAM", "DBSource")
        If sSource = "" Then
            Select Case sProvider
                Case "SQ3"
                    sMsg = _T("請輸入主選單MDB檔存放主機路徑", "")
                    sSource = InputBox(sMsg, _T("指定主選單資料庫", ""), ".\" & sDBName & ".MDB")
                Case "SQL"
                    sMsg = _T("請輸入SQL伺服器名稱(SQL)", "")
                    sSource = InputBox(sMsg, _T("指定主選單資料庫", ""), "ServerName")
                Case "JET"
                    sMsg = _T("請輸入主選單MDB檔存放主機路徑", "")
                    sSource = InputBox(sMsg, _T("指定主選單資料庫", ""), ".\" & sDBName & ".MDB")
                Case "PGSQL"
                    sMsg = _T("請輸入資料庫伺服器位置(IP)", "")
                    sSource = InputBox(sMsg, _T("指定主選單資料庫", ""), "DB server IP")
            End Select
            If sSource = "" Then
                sMsg = _T("必須指定主選單資料庫伺服器", "")
                frmMsg.ShowMsg(sMsg, "", False)
                End
            End If
            ' The source is upper-cased before saving, so the stored path or server name is always
            ' upper case.
            sSource = UCase(sSource)
            putIni(gINIFile, "PARAM", "DBSource", sSource)
        End If

        sPwd = getIni(gINIFile, "PARAM", "DBPWD")
        If sPwd = "" Then
            sPwd = "DB_PASSWORD"
        End If
        gDBPwd = Encrypt(sPwd, "ID_KIT")

        Select Case sProvider
            Case "SQ3"
                gDS = "DRIVER=SQLite3 ODBC Driver;"
                gDS = gDS & "Database=" & sSource & ";"
                gDS = gDS & "Password="
            Case "JET"
                gDS = "Provider=Microsoft.Jet.OLEDB.4.0;"
                gDS = gDS & "Data Source=" & sSource & ";"
                gDS = gDS & "Jet OLEDB:Database Password="
            Case "PGSQL"
                gDS = "DRIVER={PostgreSQL Unicode};PORT=5432;"
                gDS = gDS & "SERVER=" & sSource & ";"
                gDS = gDS & "DATABASE=" & sDBName & ";"
                gDS = gDS & "UID=IDSA;"
                gDS = gDS & "PWD="
            ' SQL falls into this default branch, giving the SQLOLEDB form.
            Case Else
                gDS = "Provider=SQLOLEDB;"
                gDS = gDS & "Data Source=" & sSource & ";"
                gDS = gDS & "Initial Catalog=" & sDBName & ";"
                gDS = gDS & "User ID=idsa;"
                gDS = gDS & "Password="
        End Select
        ' For SQL with source SRV and the default name, the result is "Provider=SQLOLEDB;Data
        ' Source=SRV;Initial Catalog=BK35MENU;User ID=idsa;Password=" followed by gDBPwd.
        gIDMENUCNTSTR = gDS & gDBPwd

ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("ProcessName")
        Resume Next
    End Sub

End Class
End Namespace
