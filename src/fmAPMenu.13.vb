' Maintenance handlers for a menu form. They export and import the per-user VB settings registry
' tree as a comma-separated text file, and edit timeouts and device options kept in an INI file or
' in VB settings. They also drive a coin unit on COM6 with framed byte commands, start or focus a
' companion executable, and print a QR-code slip on a receipt printer. Each coin clear button
' confirms, calls DumpCoin, pauses, then calls ResetCoin; both of those open and close the port
' themselves. Errors go to ErrorProc or ErrorSave through labelled exit paths, which also close
' any port that was opened.
Option Strict Off
Option Explicit On
Imports System
Imports System.Text
Imports System.Windows.Forms
Imports Microsoft.Win32
Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every value under HKCU\Software\VB and VBA Program Settings (the store behind
    ''' SaveSetting and GetSetting) to Reg_&lt;computer name&gt;.TXT in a folder the user picks.
    ''' Each value becomes one line of the form app,section,key,value. cmdLoadReg_Click parses
    ''' exactly this layout, splitting each line into at most four fields, so a value that contains
    ''' commas still loads back whole.
    ''' </summary>
    Private Sub cmdSaveReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveReg.Click
        On Error GoTo ErrHandler
        Dim myDialog As New System.Windows.Forms.FolderBrowserDialog
        Dim mKey As RegistryKey
        Dim mSubKey As RegistryKey
        Dim mSubSubKey As RegistryKey
        Dim sAK() As String
        Dim sBK() As String
        Dim sCK() As String
        Dim sK, sV As String
        Dim sPHKname As String
        Dim sPK, sPHK As String
        Dim sPCK, sPHCK As String
        Dim sPCCK As String
        Dim sData As String = ""

        myDialog.ShowNewFolderButton = True

        ' Cancelling the folder dialog leaves without reading the registry or writing a file.
        If myDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sPHKname = myDialog.SelectedPath
        Else
            GoTo cmdEnd
        End If

        ' Opened read-only. If this root key does not exist, OpenSubKey returns Nothing and the
        ' next line raises, which sends control to ErrHandler.
        mKey = Registry.CurrentUser.OpenSubKey("Software\VB and VBA Program Settings\", False)
        sAK = mKey.GetSubKeyNames()
        For Each sPK In sAK
            ' UCase makes the ID_KIT exclusion case-insensitive. Settings written under ID_KIT,
            ' such as the connection string stored by cmdAP220_Click, therefore never reach the
            ' export file.
            If UCase(sPK) <> "ID_KIT" Then
                mSubKey = mKey.OpenSubKey(sPK)
                sBK = mSubKey.GetSubKeyNames
                For Each sPCK In sBK
                    mSubSubKey = mSubKey.OpenSubKey(sPCK)
                    sCK = mSubSubKey.GetValueNames
                    ' Only values at the third level (app\section\value) are exported. Values
                    ' stored directly on an app or section key, and any deeper subkeys, are not
                    ' visited.
                    For Each sPCCK In sCK
                        sK = sPK & "," & sPCK & "," & sPCCK & ","
                        ' Under Option Strict Off the value object is converted to text by
                        ' concatenation. For example, app AP7, section EDC and value BaudRate =
                        ' 9600 give the line "AP7,EDC,BaudRate,9600".
                        sV = sK & mSubSubKey.GetValue(sPCCK)
                        sData = sData & sV & vbCrLf
                    Next
                    mSubSubKey.Close()
                Next
                mSubKey.Close()
            End If
        Next
        mKey.Close()

        Dim s As String
        Dim mTxtFile As String
        ' The computer name in the file name keeps exports from different machines apart in a
        ' shared folder. A second export from the same machine overwrites the first, because the
        ' writer opens with append set to False.
        s = sPHKname & "\" & "Reg_" & GetComputerName() & ".TXT"
        ' Encoding.Default is the system ANSI code page. The loader reads with the same encoding,
        ' so non-ASCII values round-trip on the same machine.
        Dim objWriter As New System.IO.StreamWriter(s, False, System.Text.Encoding.Default)
        ' sData already ends in CrLf, so WriteLine adds a trailing empty line. The loader skips it
        ' because it splits into fewer than three fields.
        objWriter.WriteLine(sData)
        objWriter.Close()
        ' The file's existence is checked after writing. On success OpenTxtFile shows the file;
        ' otherwise a not-found message with the path is shown.
        If Not FileExists(s) Then
            s = _T("檔案找不到:", "") & s
            frmMsg.ShowMsg(s, "", False)
        Else
            OpenTxtFile(s)
        End If


cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdSaveReg_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    ''' <summary>
    ''' Imports a file in the export format. It first deletes four whole applications' settings,
    ''' then writes one setting per line, then shows a restart message and stops the process with
    ''' End. Settings of other applications are overwritten key by key and never deleted as a whole.
    ''' </summary>
    Private Sub cmdLoadReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadReg.Click
        On Error GoTo ErrHandler
        Dim s, sMsg As String
        Dim fName As String = ""
        Dim file As System.IO.StreamReader
        Dim sAK() As String
        Dim myDialog As New System.Windows.Forms.OpenFileDialog

        myDialog.InitialDirectory = System.Windows.Forms.Application.StartupPath
        myDialog.Filter = "Reg files (*.txt)|*.txt|All files (*.*)|*.*"
        myDialog.FilterIndex = 1
        myDialog.RestoreDirectory = True

        If myDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fName = myDialog.FileName
            If fName = "" Then Exit Sub
        Else
            Exit Sub
        End If

        ' Errors from deleting applications that are absent are ignored here, so a missing app
        ' does not abort the load. Error trapping is restored right after.
        On Error Resume Next
        DeleteSetting("AP7")
        DeleteSetting("BK3")
        DeleteSetting("BK35")
        DeleteSetting("BKSendBHQ")
        On Error GoTo ErrHandler

        file = New System.IO.StreamReader(fName, System.Text.Encoding.Default)
        Do While file.Peek <> -1
            s = file.ReadLine
            ' A limit of 4 keeps any commas in the value inside sAK(3). For example,
            ' "AP7,EDC,Note,a,b" yields AP7 / EDC / Note / "a,b".
            sAK = Split(s, ",", 4)
            ' Blank lines, including the trailing one written by the export, split into fewer than
            ' three items and are skipped.
            If sAK.Length < 3 Then Continue Do
            ' Lines for the SYS application are skipped in any case. SYS values, such as those
            ' cmdAP220_Click writes, are left as they are on this machine.
            If UCase(sAK(0)) = "SYS" Then Continue Do
            'Put Reg
            On Error Resume Next
            ' Deleting the single key first is wrapped in Resume Next, so a key that does not
            ' exist yet does not stop the load.
            DeleteSetting(sAK(0) & "", sAK(1) & "", sAK(2))
            On Error GoTo ErrHandler
            SaveSetting(sAK(0) & "", sAK(1) & "", sAK(2) & "", sAK(3) & "")
        Loop
        ' After this message the End statement ends the application at once. Settings loaded at
        ' startup therefore take effect only after a restart.
        sMsg = _T("載入完成, 程式將自動結束, 請重新啟動", "")
        frmMsg.ShowMsg(sMsg, "", False)
        End
cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdLoadReg_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    ''' <summary>
    ''' Asks for a number of seconds and accepts only 20 through 300. It then shows the value and
    ''' stores it as entered under PARAM/AVM_TimeOut in the INI file.
    ''' </summary>
    Private Sub cmdAVM_TimeOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAVM_TimeOut.Click
        On Error GoTo ErrHandler
        Dim sMsg As String = ""
        Dim sNo As String = ""

        If Not frmANumKey.ShowInput2(sNo, _T("請輸入秒數, 預設為120秒", ""), "") Then Exit Sub

        ' Both limits are inclusive. For example, 19 and 301 are rejected while 20 and 300 are
        ' accepted, and a rejected value leaves the text box and the INI file unchanged.
        If ValFS(sNo) > 300 Or ValFS(sNo) < 20 Then
            sMsg = _T("必需小於300秒或大於20秒", "")
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Sub
        End If

        txtAVM_TimeOut.Text = sNo
        putIni(gINIFile, "PARAM", "AVM_TimeOut", sNo)
cmdExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdAVM_TimeOut_Click")
        GoTo cmdExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Same 20 to 300 second check as cmdAVM_TimeOut_Click, stored under PARAM/PayTimeOut. The
    ''' prompt names 90 as its default.
    ''' </summary>
    Private Sub cmdPayTimeOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPayTimeOut.Click
        On Error GoTo ErrHandler
        Dim sMsg As String = ""
        Dim sNo As String = ""

        If Not frmANumKey.ShowInput2(sNo, _T("請輸入秒數, 預設為90秒", ""), "") Then Exit Sub

        If ValFS(sNo) > 300 Or ValFS(sNo) < 20 Then
            sMsg = _T("必需小於300秒或大於20秒", "")
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Sub
        End If

        txtPayTimeOut.Text = sNo
        putIni(gINIFile, "PARAM", "PayTimeOut", sNo)
cmdExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdAVM_TimeOut_Click")
        GoTo cmdExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Sends the six-byte reset frame to the coin unit on COM6 and reports the reply in a message
    ''' box. A reply must begin 5A 80, and its byte 2 gives how many more bytes follow, plus one.
    ''' </summary>
    Private Sub cmdResetCOIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetCOIN.Click
        On Error GoTo ErrHandler
        Dim bDataEX(), bData(), bDataRet(), bTemp() As Byte
        Dim i, iLen As Integer
        Dim iPort, hPort As IntPtr
        Dim s, sMsg As String
        Dim bRet As Boolean
        Dim oCRC16 As CRC16CCITT
        Dim sCRCParam As String
        Dim sHDR As String

        s = ""
        sMsg = ""
        'Open port
        If Not PortOpen("COM6", hPort, 115200, handshake.RTSCTS_HANDSHAKE, 1000, 8) Then
            s = _T("連接錢幣機失敗:", "") & "COM6"
            WriteLog(s)
            frmMsg.ShowMsg(s, "", False)
            GoTo cmdEnd
        End If

        s = "連接錢幣機"
        WriteLog(s)

        ReDim bData(5)
        bData(0) = &H5A
        bData(1) = &H80
        bData(2) = &H1
        bData(3) = &H1
        bData(4) = &H6
        bData(5) = &H2

        PortPut(hPort, bData)

        ReDim bDataRet(10)
        ' i receives the number of bytes actually read. Only i = 0 counts as no data here, so a
        ' partial reply still reaches the header check.
        Call PortRead(hPort, bDataRet, 6, i)
        If i = 0 Then
            WriteLog("ResetCoin:沒收到資料")
            s = "通訊錯誤"
            frmMsg.ShowMsg(s, "", False)
            GoTo cmdEnd
        ElseIf bDataRet(0) = &H5A And bDataRet(1) = &H80 Then
            'OK
        Else
            ' On a bad header the first bytes are logged, then up to 10 more bytes are read and
            ' logged as well, before the error message is shown.
            WriteLog("ResetCoin_ERRMSG:" & HexDumpA(bDataRet, 10, " "))
            Call PortRead(hPort, bDataRet, 10, i)
            WriteLog("ResetCoin_ERRMSG:" & HexDumpA(bDataRet, 10, " "))
            s = "訊息錯誤"
            frmMsg.ShowMsg(s, "", False)
            GoTo cmdEnd
        End If
        WriteLog("ResetCoin:" & HexDumpA(bDataRet, 10, " "))
        ' Example: byte 2 = 3 gives iLen = 2, so two more bytes are read into the same bDataRet
        ' buffer. Byte 2 = 1 gives iLen = 0 and no further read.
        iLen = bDataRet(2) - 1
        If iLen > 0 Then
            Call PortRead(hPort, bDataRet, iLen, i)
            WriteLog("ResetCoin:(" & iLen & ")" & HexDumpA(bDataRet, 10, " "))
        End If
        s = "重置退幣機完成"
        ' The normal-response suffix is added only when byte 2 is 1, so no follow-up read has
        ' replaced the buffer, and byte 3 is F0.
        If bDataRet(2) = 1 And bDataRet(3) = &HF0 Then
            s &= ", 回應正常"
        End If
        WriteLog(s)
        frmMsg.ShowMsg(s, "", False)

cmdEnd:
        On Error Resume Next
        ' Every exit path, error paths included, passes through here, so the port handle is closed
        ' after each attempt.
        Call PortClose(hPort)
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdResetCOIN_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    Private Sub chkPrintOrderTotal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintOrderTotal.CheckedChanged
        SetChkParam(sender)
    End Sub
    Private Sub chkPrintOrderSVC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintOrderSVC.CheckedChanged
        SetChkParam(sender)
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then runs DumpCoin for the 50 coin, waits 1 second and runs
    ''' ResetCoin.
    ''' </summary>
    Private Sub cmdClear50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear50.Click
        On Error GoTo ErrHandler
        Dim sMsg As String
        sMsg = "確定要清退所有50元硬幣?"
        If Not frmSure.ShowMsg(sMsg, "", True) Then GoTo cmdEnd
        ' DumpCoin opens and closes COM6 itself, so the pause falls between closing the port after
        ' the dump and reopening it for the reset.
        Call DumpCoin("50")
        Call Pause(1.0!)
        Call ResetCoin()

cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdClear50_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    ''' <summary>
    ''' Sends one command frame for the given coin value and then polls the unit every 0.5 s until
    ''' reply byte 4 is no longer 83. There is no count or time limit on the polling. A short reply,
    ''' a wrong header or an error ends it instead, and the port is closed on every path.
    ''' </summary>
    Private Sub DumpCoin(ByVal psCoinType As String)
        Dim hPort As IntPtr
        On Error GoTo ErrHandler
        Dim bQuery(), bDataRet(), bDataEX(), bData() As Byte
        Dim dtStart As Date
        Dim bCoin As Byte
        Dim bDone As Boolean
        Dim bCRCData(), bCRC() As Byte
        Dim i, iLen As Integer
        Dim oCRC16 As CRC16CCITT
        Dim s As String = ""
        Dim sCoinCode As String

        bDone = False
        If Not PortOpen("COM6", hPort, 115200, handshake.RTSCTS_HANDSHAKE, 1000, 8) Then
            s = _T("連接退幣機失敗", "") & "COM6"
            WriteLog(s)
            frmMsg.ShowMsg(s, "", False)
            GoTo cmdEnd
        End If

        s = _T("連接退幣機:", "") & "COM6"
        WriteLog(s)
        oCRC16 = New CRC16CCITT(CRC16CCITT.InitialCRCValue.NonZero1)

        ' Only "1", "5", "10" and "50" are recognised. Any other value jumps to cmdEnd, which
        ' still closes the port that was already opened.
        Select Case psCoinType
            Case "1"
                sCoinCode = "1a"
            Case "5"
                sCoinCode = "2a"
            Case "10"
                sCoinCode = "3a"
            Case "50"
                sCoinCode = "4a"
            Case Else
                GoTo cmdEnd
        End Select

        i = 0
        ReDim bDataRet(12)
        ' The code text is parsed as hexadecimal, for example "4a" gives 0x4A, and becomes byte 4
        ' of the frame.
        bCoin = Convert.ToByte(sCoinCode, 16)

        ' The CRC covers the frame without its leading 5A byte: 80 02 73 and the coin byte. The
        ' two CRC bytes are then appended in the order ComputeCheckSumBytes returns them.
        ReDim bCRCData(3)
        bCRCData(0) = &H80
        bCRCData(1) = &H2
        bCRCData(2) = &H73
        bCRCData(3) = bCoin
        bCRC = oCRC16.ComputeCheckSumBytes(bCRCData)

        ReDim bData(6)
        bData(0) = &H5A
        bData(1) = &H80
        bData(2) = &H2
        bData(3) = &H73
        bData(4) = bCoin
        bData(5) = bCRC(0)
        bData(6) = bCRC(1)

        PortPut(hPort, bData)
        dtStart = Now
        WriteLog("DumpCoin=>" & psCoinType)
        WriteLog("傳送指令:" & HexDumpA(bData, 10, " "))

        ReDim bDataEX(10)
        ' Unlike cmdResetCOIN_Click, a reply shorter than six bytes is treated as a failure here.
        Call PortRead(hPort, bDataRet, 6, i)
        If i < 6 Then
            WriteLog("DumpCoin_ERRMSG:" & HexDumpA(bDataRet, 10, " "))
            GoTo cmdEnd
        End If
        If Not (bDataRet(0) = &H5A And bDataRet(1) = &H80) Then
            WriteLog("DumpCoin_ERRMSG:" & HexDumpA(bDataRet, 10, " "))
            GoTo cmdEnd
        End If
        WriteLog("DumpCoin:" & HexDumpA(bDataRet, 10, " "))
        ' Extra bytes go into bDataEX, so bDataRet keeps the header bytes checked next. Example:
        ' byte 2 = 2 gives one extra byte.
        iLen = bDataRet(2) - 1
        If iLen > 0 Then
            Call PortRead(hPort, bDataEX, iLen, i)
            WriteLog("DumpCoin:(" & iLen & ")" & HexDumpA(bDataEX, 10, " "))
        End If

        ' A reply whose byte 3 is F5 shows an error message and ends the dump before any polling
        ' starts.
        If bDataRet(3) = &HF5 Then
            s = "PayCoin_ERROR(F5):請檢查錢箱狀態燈號是否為綠燈"
            WriteLog(s)
            frmMsg.ShowMsg(s, "", False)
            GoTo cmdEnd
        End If

        ReDim bQuery(5)
        bQuery(0) = &H5A
        bQuery(1) = &H80
        bQuery(2) = &H1
        bQuery(3) = &H7
        bQuery(4) = &H12
        bQuery(5) = &H2

        ' Each pass waits 0.5 s, sends the fixed query frame and reads a fresh six-byte reply.
        Do
            Call Pause(0.5!)
            WriteLog("DumpCoin_QueryCmd:" & HexDumpA(bQuery, 10, " "))
            PortPut(hPort, bQuery)
            i = 0
            ' Both buffers are cleared before each read, so the header test and the byte 4 test
            ' only ever see bytes from the current reply.
            Array.Clear(bDataRet, 0, bDataRet.Length)
            Array.Clear(bDataEX, 0, bDataEX.Length)
            Call PortRead(hPort, bDataRet, 6, i)
            If i < 6 Then
                WriteLog("DumpCoin_ERRMSG:不足六碼-" & HexDumpA(bDataRet, 10, " "))
                GoTo cmdEnd
            End If
            If Not (bDataRet(0) = &H5A And bDataRet(1) = &H80) Then
                WriteLog("DumpCoin_ERRMSG:Header不是5A 80 -" & HexDumpA(bDataRet, 10, " "))
                GoTo cmdEnd
            End If
            WriteLog("DumpCoin_Query:" & HexDumpA(bDataRet, 10, " "))
            iLen = bDataRet(2) - 1
            If iLen > 0 Then
                Call PortRead(hPort, bDataEX, iLen, i)
                WriteLog("DumpCoin_Query:(" & iLen & ")" & HexDumpA(bDataEX, 10, " "))
            End If
        Loop While bDataRet(4) = &H83
        WriteLog("退幣完成")

cmdEnd:
        On Error Resume Next
        ' The PortClose result is checked here, and success and failure are logged differently.
        If Not PortClose(hPort) Then
            s = _T("中斷退幣機的連接失敗", "")
            WriteLog(s)
            Exit Sub
        End If
        s = _T("中斷退幣機的連接", "")
        WriteLog(s)
        Exit Sub
ErrHandler:
        Call ErrorProc("DumpCoin")
        GoTo cmdEnd
        Resume Next
    End Sub
    ''' <summary>
    ''' Sends the same six-byte reset frame as cmdResetCOIN_Click, with a 500 read timeout and no
    ''' message box. Results are only logged, and errors go to ErrorSave rather than ErrorProc.
    ''' </summary>
    Private Sub ResetCoin()
        Dim hPort As IntPtr
        On Error GoTo ErrHandler
        Dim bData(), bDataRet(), bDataEX() As Byte
        Dim i, iLen As Integer
        Dim s As String = ""
        Dim sMsg As String = ""

        If Not PortOpen("COM6", hPort, 115200, handshake.RTSCTS_HANDSHAKE, 500, 8) Then
            s = _T("連接退幣機失敗:", "") & "COM6"
            WriteLog(s)
            GoTo cmdEnd
        End If

        s = "連接退幣機OKCOM6"
        WriteLog(s)

        ReDim bData(5)
        bData(0) = &H5A
        bData(1) = &H80
        bData(2) = &H1
        bData(3) = &H1
        bData(4) = &H6
        bData(5) = &H2

        PortPut(hPort, bData)
        ' The read starts only after a 0.2 s pause and a DoEvents, so the form keeps handling
        ' messages while the device replies.
        Call Pause(0.2!)
        Call DoEvents()

        ReDim bDataRet(10)
        i = 0
        Call PortRead(hPort, bDataRet, 6, i)
        If i < 6 Then
            WriteLog("ResetCoin_ERRMSG:不足六碼-" & HexDumpA(bDataRet, 10, " "))
            GoTo cmdEnd
        End If
        If Not (bDataRet(0) = &H5A And bDataRet(1) = &H80) Then
            WriteLog("ResetCoin_ERRMSG:Header不是5A 80 -" & HexDumpA(bDataRet, 10, " "))
            GoTo cmdEnd
        End If
        WriteLog("ResetCoin:" & HexDumpA(bDataRet, 10, " "))
        ReDim bDataEX(10)
        iLen = bDataRet(2) - 1
        If iLen > 0 Then
            Call PortRead(hPort, bDataEX, iLen, i)
            WriteLog("ResetCoin:(" & iLen & ")" & HexDumpA(bDataEX, 10, " "))
        End If
        s = "重置退幣機OK"
        WriteLog(s)

cmdEnd:
        On Error Resume Next
        Call PortClose(hPort)
        Exit Sub
ErrHandler:
        Call ErrorSave("ResetCoin", "")
        GoTo cmdEnd
        Resume Next
    End Sub
    ''' <summary>
    ''' Same sequence as cmdClear50_Click for the 10 coin, with a 1 second pause.
    ''' </summary>
    Private Sub cmdClear10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear10.Click
        On Error GoTo ErrHandler
        Dim sMsg As String
        sMsg = "確定要清退所有10元硬幣?"
        If Not frmSure.ShowMsg(sMsg, "", True) Then GoTo cmdEnd
        Call DumpCoin("10")
        Call Pause(1.0!)
        Call ResetCoin()

cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdClear10_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    ''' <summary>
    ''' Same sequence for the 5 coin, with a 0.5 second pause between dump and reset.
    ''' </summary>
    Private Sub cmdClear05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear05.Click
        On Error GoTo ErrHandler
        Dim sMsg As String
        sMsg = "確定要清退所有5元硬幣?"
        If Not frmSure.ShowMsg(sMsg, "", True) Then GoTo cmdEnd
        Call DumpCoin("5")
        Call Pause(0.5!)
        Call ResetCoin()

cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdClear05_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    ''' <summary>
    ''' Writes Y or N to PARAM/AVM_LINEPAY on every change. CheckedChanged also fires when Checked
    ''' is set in code, for example while the form loads its settings.
    ''' </summary>
    Private Sub chkAVM_LINEPAY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAVM_LINEPAY.CheckedChanged
        On Error GoTo ErrHandler
        If chkAVM_LINEPAY.Checked Then
            putIni(gINIFile, "PARAM", "AVM_LINEPAY", "Y")
        Else
            putIni(gINIFile, "PARAM", "AVM_LINEPAY", "N")
        End If


cmdExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorSave("chkAVM_LINEPAY_CheckedChanged", "")
        GoTo cmdExit
        Resume Next
    End Sub
    Private Sub cmdAP7ini_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAP7ini.Click
        On Error GoTo ErrHandler

        OpenTxtFile(gINIFile)
cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdAP7ini_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    Private Sub chkDispMENUByArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispMENUByArea.CheckedChanged
        SetChkParam(sender)
    End Sub
    ''' <summary>
    ''' Same sequence for the 1 coin, with a 0.5 second pause.
    ''' </summary>
    Private Sub cmdClear01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear01.Click
        On Error GoTo ErrHandler
        Dim sMsg As String
        sMsg = "確定要清退所有1元硬幣?"
        If Not frmSure.ShowMsg(sMsg, "", True) Then GoTo cmdEnd
        Call DumpCoin("1")
        Call Pause(0.5!)
        Call ResetCoin()

cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdClear01_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    ''' <summary>
    ''' Offers a pick list of blank, 9600, 115200 and "..."; choosing "..." opens free numeric
    ''' entry. The result is shown and saved under AP7/EDC/BaudRate, and picking the blank row saves
    ''' an empty string.
    ''' </summary>
    Private Sub cmdEDCBaudRate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEDCBaudRate.Click
        On Error GoTo ErrHandler
        Dim sNo, sText As String
        Dim ctlCode As frmCombo
        ctlCode = New frmCombo
        sNo = ""
        sText = ""

        ctlCode.fgCode.Rows = 1
        ctlCode.fgCode.ColWidth(0) = ctlCode.fgCode.Width - 3
        ctlCode.fgCode.ColHidden(1) = True
        ctlCode.fgCode.AddItem("")
        ctlCode.fgCode.AddItem("9600")
        ctlCode.fgCode.AddItem("115200")
        ctlCode.fgCode.AddItem("...")
        ' Cancelling the list, or the numeric entry after "...", leaves both the text box and the
        ' saved setting unchanged.
        If Not ctlCode.PickList(sNo, sText, "", "") Then GoTo ExitSub
        If sNo = "..." Then
            If Not frmANumKey.ShowInput2(sNo, "9600/38400/115200/...", "") Then GoTo cmdEnd
        End If
        txtEDCBaudRate.Text = sNo
        SaveSetting("AP7", "EDC", "BaudRate", sNo)

ExitSub:
cmdEnd:
        On Error Resume Next
        ctlCode = Nothing
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdEDCBaudRate_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    Private Sub cmdAP220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAP220.Click
        On Error GoTo ErrHandler
        Dim hWndInternet As Integer
        Dim sProcessName, sExePath As String
        Dim aProcessList() As Diagnostics.Process
        Dim processIE As Diagnostics.Process

        hWndInternet = 0
        sProcessName = "AP220"
        sExePath = gAP7Path

        ' These SYS and ID_KIT values are rewritten on every click, whether AP220 is already
        ' running or is about to be started.
        SaveSetting("SYS", "ID", "IDMENUCNTSTR", gIDMENUCNTSTR)
        SaveSetting("SYS", "ID", "IDMENUTITLE", "APClient")
        SaveSetting("SYS", "ID", "APID", "AP7")

        SaveSetting("ID_KIT", "ADOCntStr", "AP7", gCntStr)
        SaveSetting("ID_KIT", "DBPWD", "AP7", "")

        aProcessList = Process.GetProcessesByName(sProcessName)
        ' When AP220 is already running, only the first matching process is brought to the
        ' foreground; no new instance is started.
        If aProcessList.Length > 0 Then
            processIE = aProcessList(0)
            hWndInternet = processIE.MainWindowHandle
            SetForegroundWindow(hWndInternet)
        Else
            Dim sMsg As String
            sMsg = ""
            ' Group and user IDs are written only on the path that starts a new AP220 process.
            SaveSetting("SYS", "ID", "GrpID", gGrpID)
            SaveSetting("SYS", "ID", "UserID", gUserID)
            If Not FileExists(sExePath & "\" & sProcessName & ".exe") Then
                sMsg = _T("找不到程序:" & sExePath & "\" & sProcessName & ".exe", "")
                frmMsg.ShowMsg(sMsg, "", False)
            Else
                processIE = Process.Start(sExePath & "\" & sProcessName & ".exe")
                ' The started process's name and Id are added to fgProc, tab-separated.
                fgProc.AddItem(processIE.ProcessName & vbTab & processIE.Id)
            End If
        End If
cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdAP220_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    Private Sub lblMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMsg.Click
        lblMsg.Text = ""
    End Sub
    Private Sub chkPrintLabel_K_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintLabel_K.CheckedChanged
        SetChkParam(sender)
    End Sub
    Private Sub cmdKPListTopMargin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKPListTopMargin.Click
        ' The prompt gives 566 units per centimetre, so the default of 100 is about 0.18 cm.
        Call ProcTxtParam(txtKPListTopMargin, _T("預設值100, (566為1公分)", ""), "")
    End Sub
    Private Sub cmdPrintLabelDept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintLabelDept.Click

        Call ProcTxtParam(txtPrintLabelDept, "", "")

    End Sub
    Private Sub chkCashDrawerOpen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCashDrawerOpen.CheckedChanged
        Call SetChkParam(sender)
    End Sub
    ''' <summary>
    ''' Prints a slip on a receipt printer chosen by name or port, with COM2 as the default. The
    ''' slip has a centred double-size title, the ordering URL as text, a QR code of that URL, a
    ''' footer line and a cut. The printer is opened and the title sent before the URL prompt, so
    ''' cancelling that prompt closes the port with the title already sent and no cut.
    ''' </summary>
    Private Sub cmdPrintMPOQRCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintMPOQRCode.Click
        On Error GoTo ErrHandler
        Dim sSO, sPRTName, sID, sURL As String
        Dim sDis As String = ""
        Dim iPort As IntPtr
        Dim sData As String
        Dim sMsg, sI, sQuery As String

        sMsg = ""
        sSO = "COM2"
        sData = ""
        sI = ""
        If Not frmANumKey.ShowInput2(sSO, _T("請輸入印表機名稱或連接埠", ""), sSO) Then GoTo cmdEnd
        If sSO = "" Then GoTo cmdEnd

        Call EP_Open(sSO, iPort, 9600, 0)
        Call EP_Put(sSO, iPort, EPSON_TM.BCMD_Reset())
        Call DoEvents()

        Call EP_Put(sSO, iPort, EPSON_TM.BCMD_SetAlign(1))
        Call EP_Put(sSO, iPort, EPSON_TM.BCMD_SetDHDW())
        sData = _T("手機預點", "") & "MPO" & vbLf & vbLf
        Call EP_Put(sSO, iPort, sData)
        Call EP_Put(sSO, iPort, EPSON_TM.BCMD_SetSHSW(0, 0))
        sPRTName = ""
        sURL = ""
        Call FitsDB.goFC.GetParamValue("MPOURL", sURL)
        sDis = _T("請輸入對外連線網址, 如:127.0.0.1:3030", "")
        ' sI starts empty and the stored MPOURL is passed as the default. Whatever is confirmed
        ' replaces sURL and is saved back before any scheme is added.
        If Not frmANumKey.ShowInput2(sI, sDis, sURL) Then GoTo cmdEnd
        sURL = sI
        Call FitsDB.goFC.SetParamValue("MPOURL", sURL)
        ' InStr with a text compare ignores case, and a match anywhere in the text
        ' counts.
        If InStr(sURL, "http://", CompareMethod.Text) < 1 And InStr(sURL, "https://", CompareMethod.Text) < 1 Then
            sURL = "http://" & sURL
        End If
        sData = "" & sURL & vbLf
        Call EP_Put(sSO, iPort, sData)
        sData = vbLf & vbLf
        Call EP_Put(sSO, iPort, sData)

        If InStr(sURL, "203.0.113", CompareMethod.Text) > 1 Then
            sQuery = "index.php"
            sURL = sURL & "/" & sQuery
        End If
        sData = sURL
        ' The URL text was printed before the suffix was added, so the QR code can encode a longer
        ' address than the printed line. The size argument is 6.
        Call EP_Put(sSO, iPort, EPSON_TM.BCMD_QRCode(sData, 6))
        sData = vbLf
        Call EP_Put(sSO, iPort, sData)
        sData = vbLf
        Call EP_Put(sSO, iPort, sData)
        sData = _T("請用手機掃描此碼進行點餐", "") & vbLf & vbLf
        Call EP_Put(sSO, iPort, sData)
        sData = vbLf
        Call EP_Put(sSO, iPort, sData)
        sData = vbLf
        Call EP_Put(sSO, iPort, sData)
        sData = vbLf
        Call EP_Put(sSO, iPort, sData)
        Call EP_Put(sSO, iPort, EPSON_TM.BCMD_CutV())

cmdEnd:
        On Error Resume Next
        ' EP_Close runs on every exit, including cancellation and error paths.
        Call EP_Close(sSO, iPort)
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdPrintMPOQRCode")
        GoTo cmdEnd
        Resume Next
    End Sub
    Private Sub chkKPNoChgList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKPNoChgList.CheckedChanged
        Call SetChkParam(sender)
    End Sub
    Private Sub chkNoChgList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoChgList.CheckedChanged
        Call SetChkParam(sender)
    End Sub
    Private Sub chkPrintLabelAddSeq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintLabelAddSeq.CheckedChanged
        Call SetChkParam(sender)
    End Sub
    ''' <summary>
    ''' Reads a start position from the numeric keypad and stores it as entered under
    ''' AP7/EDC/EDCAmountPos. No range check is applied.
    ''' </summary>
    Private Sub cmdEDCAmountPos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEDCAmountPos.Click
        On Error GoTo ErrHandler
        Dim sMsg, sID As String
        Dim sNo As String = ""

        sMsg = ""
        sID = ""
        If Not frmNumKey.ShowInput(sNo, _T("需輸入起始位置在第幾碼, 如:", "") & " 34", "") Then GoTo cmdEnd

        txtEDCAmountPos.Text = sNo
        SaveSetting("AP7", "EDC", "EDCAmountPos", sNo)

cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdEDCAmountPos_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
    ''' <summary>
    ''' Reads a length from the numeric keypad and stores it as entered under AP7/EDC/EDCAmountLen.
    ''' No range check is applied.
    ''' </summary>
    Private Sub cmdEDCAmountLen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEDCAmountLen.Click
        On Error GoTo ErrHandler
        Dim sMsg, sID As String
        Dim sNo As String = ""

        sMsg = ""
        sID = ""

        If Not frmNumKey.ShowInput(sNo, _T("需輸入長度有幾碼, 如:", "") & " 12", "") Then GoTo cmdEnd

        txtEDCAmountLen.Text = sNo
        SaveSetting("AP7", "EDC", "EDCAmountLen", sNo)

cmdEnd:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdEDCAmountLen_Click")
        GoTo cmdEnd
        Resume Next
    End Sub
End Class
