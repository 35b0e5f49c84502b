Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The outside programs the menu starts (the modules, InvPost.exe) and the FTP update, through the
''' program's own code, with the stand-ins in the program folder.
''' </summary>
Public Class OutsideProgramTests
    Public Sub New()
        TestDB.Open()
    End Sub

    ' Waits up to 20 seconds for pfDone.
    Private Shared Function WaitFor(ByVal pfDone As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 100
            If pfDone() Then Return True
            Threading.Thread.Sleep(200)
        Next
        Return False
    End Function

    ''' <summary>
    ''' 桌號區別設定 on the menu as ADMIN: the seeded right enables it, MenuProc starts the module
    ''' AP101.exe from the program folder, lists it in fgProc, and the module finds the SYS\ID
    ''' values the menu wrote for it.
    ''' </summary>
    <Fact>
    Public Sub MenuButton_StartsModuleWithSession()
        Dim lsUserID As String = gUserID, lsGrpID As String = gGrpID
        Dim loMenu As Form = Nothing
        Dim lsLog As String = Path.Combine(gWorkDir, "APModule.LOG")
        Dim lsWorkDir As String = GetSetting("SYS", "AP7", "WorkDir", "")
        Try
            gUserID = "ADMIN" : gGrpID = "ADMIN" : gAP7Path = App.Path
            SaveSetting("SYS", "AP7", "WorkDir", gWorkDir)
            File.Delete(lsLog)
            Dim loButton As Button = Nothing
            Drive(Sub()
                      loMenu = TestDB.DefaultForm("fmAPMenu")
                      loButton = DirectCast(loMenu.Controls.Find("cmdBK0101", True).First(), Button)
                      Assert.True(loButton.Enabled)
                      ClickHidden(loButton)
                  End Sub)
            Dim loProc As Object = loMenu.Controls.Find("fgProc", True).First()
            Assert.True(CInt(loProc.TextMatrix(loProc.Rows - 1, 1)) > 0)
            For i As Integer = 1 To 100
                If File.Exists(lsLog) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Dim lsLine As String = File.ReadAllText(lsLog)
            Assert.Contains("AP101.exe Args= ", lsLine)
            Assert.Contains("APID=AP7 GrpID=ADMIN UserID=ADMIN", lsLine)
        Finally
            If loMenu IsNot Nothing Then loMenu.Dispose()
            gUserID = lsUserID : gGrpID = lsGrpID
            SaveSetting("SYS", "AP7", "WorkDir", lsWorkDir)
        End Try
    End Sub

    ''' <summary>
    ''' 發票設定's initialisation (cmdInvE_init) with InvPost.exe: INIT leaves InvData.txt for the
    ''' tax number InvHead1, GetNext hands out the range that SetInvNoBE takes into use, and the
    ''' second GetNext a further range, which bmInv's SetInvNoBE then takes in turn.
    ''' </summary>
    <Fact>
    Public Sub InvE_Init_GetsRangesFromInvPost()
        Dim laKeys() As String = {"IP|InvE_Dir", "IP|MinInvNo", "IP|MaxInvNo", "IP|NextInvNo", "IP|ApplyNumber", "IP|InvYear", "IP|InvMonth", "IP|InvNoBE_Next", "IP|APIPassword",
                                  "IP|InvPrintType", "IP|InvPrintPort", "IP|PrintInvoice", "IP|PrintDetail", "IP|POS", "SYS|InvE", "SYS|POSID"}
        Dim laOld = laKeys.Select(Function(k) GetSetting("BK3", Split(k, "|")(0), Split(k, "|")(1), "")).ToList()
        Dim lsHead As String = "", lsCwd As String = Environment.CurrentDirectory
        Dim loMenu As Form = Nothing
        goFC.GetParamValue("InvHead1", lsHead)
        Try
            goFC.SetParamValue("InvHead1", "12345678")
            SaveSetting("BK3", "SYS", "POSID", "P1")
            Environment.CurrentDirectory = App.Path
            Dim loShown = Drive(Sub()
                                    loMenu = TestDB.DefaultForm("fmAPMenu")
                                    ClickHidden(DirectCast(loMenu.Controls.Find("cmdInvE_init", True).First(), Button))
                                End Sub,
                                Function(f)
                                    If f.Name <> "frmCombo" Then Return False
                                    Dim loGrid As Object = f.Controls.Find("fgCode", True).First()
                                    loGrid.Row = 2
                                    Press(f, "cmdOK")
                                    Return True
                                End Function)
            Assert.Equal("電子發票作業設定成功", loShown.Last())
            Dim lsDir As String = FixPath(GetSetting("BK3", "IP", "InvE_Dir", ""))
            Assert.Equal("12345678,P1", File.ReadAllText(Path.Combine(lsDir, "InvData.txt")).Trim())
            Dim lsMin As String = GetSetting("BK3", "IP", "MinInvNo", "")
            Assert.Matches("^[A-Z]{2}\d{8}$", lsMin)
            Assert.Equal(lsMin, GetSetting("BK3", "IP", "NextInvNo", ""))
            Assert.True(SetInvNoBE(lsDir, ""))
            Assert.True(Val(Mid(GetSetting("BK3", "IP", "MinInvNo", ""), 3)) > Val(Mid(lsMin, 3)))
        Finally
            If loMenu IsNot Nothing Then loMenu.Dispose()
            Environment.CurrentDirectory = lsCwd
            goFC.SetParamValue("InvHead1", lsHead)
            For i As Integer = 0 To laKeys.Length - 1
                SaveSetting("BK3", Split(laKeys(i), "|")(0), Split(laKeys(i), "|")(1), laOld(i))
            Next
        End Try
    End Sub

    ''' <summary>
    ''' An update from the FTP server that ftp.sh starts (here on a free port, serving a folder of
    ''' the test's): the server's AP7 copy, newer than the program's, replaces it; the program's
    ''' file, named in another case here (.exe for .EXE), is the one replaced and kept as .BAK.
    ''' </summary>
    <Fact>
    Public Sub FTPUpdateProg_FetchesNewerFile()
        Dim lsHost As String = gsAP7Host
        Dim lsDir As String = Path.Combine(Path.GetTempPath(), "velroren-ftp-" & Guid.NewGuid().ToString("N"))
        Dim lsLocal As String = Path.Combine(App.Path, "TUPD.exe")
        Dim loListen As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        loListen.Start()
        Dim lnPort As Integer = CType(loListen.LocalEndpoint, Net.IPEndPoint).Port
        loListen.Stop()
        Dim loInfo As New ProcessStartInfo("bash", Path.Combine(App.Path, "..", "ftp.sh")) With {.UseShellExecute = False}
        loInfo.EnvironmentVariables("VELROREN_FTPDIR") = lsDir
        loInfo.EnvironmentVariables("VELROREN_FTPPORT") = CStr(lnPort)
        Dim loServer As Process = Process.Start(loInfo)
        Try
            For i As Integer = 1 To 100
                If Directory.Exists(Path.Combine(lsDir, "AP7")) Then
                    Try
                        Using c As New Net.Sockets.TcpClient("127.0.0.1", lnPort)
                        End Using
                        Exit For
                    Catch ex As Net.Sockets.SocketException
                    End Try
                End If
                Threading.Thread.Sleep(100)
            Next
            File.WriteAllText(lsLocal, "old")
            File.SetLastWriteTime(lsLocal, Now.AddDays(-1))
            File.WriteAllText(Path.Combine(lsDir, "AP7", "TUPD.EXE"), "new")
            gsAP7Host = "127.0.0.1:" & lnPort
            Dim lbOK As Boolean = False
            Dim loShown = Drive(Sub() lbOK = FTPUpdateProg("TUPD.EXE", True))
            Assert.True(lbOK)
            Assert.Equal({"更新程式OK:" & AddBackslash(App.Path) & "TUPD.exe"}, loShown)
            Assert.Equal("new", File.ReadAllText(lsLocal))
            Assert.Equal("old", File.ReadAllText(lsLocal & ".BAK"))
        Finally
            gsAP7Host = lsHost
            If Not loServer.HasExited Then loServer.Kill()
            File.Delete(lsLocal)
            File.Delete(lsLocal & ".BAK")
            Directory.Delete(lsDir, True)
        End Try
    End Sub

    ''' <summary>
    ''' The kitchen-print service BKKPortSrv.exe, started as by hand, on an order that the POS saves
    ''' for outlet P9 (炒飯 of kitchen type 9): with the outlet's printer unmapped the day's KP_ERR
    ''' file names it and the lines wait; once AP7\DEVFILE maps the printer, the next round
    ''' appends the slips there and gives the lines their KPMark and KSMark.
    ''' </summary>
    <Fact>
    Public Sub KitchenPrintService_PrintsTheOrder_OnceItsPrinterIsMapped()
        Dim lsSlip As String = Path.Combine(gWorkDir, "kp9-" & Format(Now, "HHmmssfff") & ".prn")
        Dim lsErr As String = Path.Combine(App.Path, FixPath("C:\BK35\EXE\KP_ERR_" & gvNoByDate & ".TXT"))
        Dim lsOldErr As String = If(File.Exists(lsErr), File.ReadAllText(lsErr), Nothing)
        Dim lsKPType As String = goFC.ExecuteP("select kptype from menuitem where itemname = '炒飯'")(0) & ""
        Dim loPOS As Form = Nothing, lsCheckNo As String = ""
        Dim lsWaiting As String = "select count(*) from orderi where kport = 'P9' and kpmark = ''"
        goFC.ExecuteP("insert into kport (kport, kporttype, kportname, printlist, printitem) values ('P9', 'EPSONTM', 'KP9', 'Y', 'Y')")
        goFC.ExecuteP("update menuitem set kptype = '9' where itemname = '炒飯'")
        Dim loSrv As Process = Process.Start("mono", """" & Path.Combine(App.Path, "BKKPortSrv.exe") & """")
        Try
            loPOS = OpenPOS("A1")
            RingUp(loPOS, "炒飯")
            Drive(Sub() DirectCast(Ctl(loPOS, "cmdCashCheck"), Button).PerformClick(), Function(f) KeyIn(f, "200") OrElse PickTable(f, "A1"))
            lsCheckNo = goFC.ExecuteP("select refcheckno from orderi where kport = 'P9'")(0) & ""
            Assert.True(WaitFor(Function() File.Exists(lsErr) AndAlso File.ReadAllText(lsErr).Contains("送廚出口:P9 印表機:KP9 無法出單")))
            Assert.Equal(1, Count(lsWaiting))
            Dim lsService As String = ""
            Drive(Sub() ClickHidden(Ctl(loPOS, "lblTitle")),
                  Function(f)
                      If f.Name = "fmKPQuery" Then lsService = Ctl(f, "lblBKKPortSrv").Text
                      Return False
                  End Function)
            Assert.Equal("本機不負責執行[送廚印表服務], 但送廚服務程式卻被開啟了??", lsService)

            SaveSetting("AP7", "DEVFILE", "KP9", lsSlip)
            Assert.True(WaitFor(Function() Count(lsWaiting) = 0))
            Dim rs = goFC.ExecuteP("select * from orderi where kport = 'P9'")
            Dim lsText As String = File.ReadAllText(lsSlip, Text.Encoding.GetEncoding(950))
            Assert.Contains("[出菜單] P9" & vbCrLf & "A1" & vbCrLf & "單號: " & rs("OrderPID") & "  " & rs("KPMark"), lsText)
            Assert.Contains("P9  " & rs("KSMark") & vbCrLf & "A1" & vbCrLf & "炒飯 x1", lsText)
        Finally
            If Not loSrv.HasExited Then loSrv.Kill()
            If loPOS IsNot Nothing Then loPOS.Close()
            DeleteCheck(lsCheckNo)
            goFC.ExecuteP("delete from kport where kport = 'P9'")
            goFC.ExecuteP("update menuitem set kptype = ? where itemname = '炒飯'", lsKPType)
            If GetSetting("AP7", "DEVFILE", "KP9", "") <> "" Then DeleteSetting("AP7", "DEVFILE", "KP9")
            File.Delete(lsSlip)
            If lsOldErr Is Nothing Then File.Delete(lsErr) Else File.WriteAllText(lsErr, lsOldErr)
        End Try
    End Sub
End Class
