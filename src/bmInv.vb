Imports System.IO
Imports System.Text

''' <summary>
''' The invoice helpers of the POS: invoice numbers and their two-month terms (registry
''' BK3\IP\NextInvNo, MinInvNo/MaxInvNo, InvYear/InvMonth, LastInvNo), the e-invoice files in the
''' folder InvE_Dir (invdata.txt, invNOBE.txt, InvNoBENext.txt, invNextTerm.txt, invLast.txt and the
''' sub-folders ADD, VOID, UNVOID and ERR that the uploader InvPost.exe works on), the INVOICE and
''' INVE rows, voiding an invoice or a check, the invoice printer's status and the temporary file of
''' a sale that is re-done (TxnTmp_POSID.txt).
''' </summary>
Public Module bmInv

    ' A paper invoice roll holds 250 invoices; the roll begins at a number ending in 000/250/500/750.
    Private Const mnRollSize As Integer = 250
    ' Fewer invoices left on the roll than this and the POS warns.
    Private Const mnRollAlert As Integer = 10
    ' Files of the e-invoice folder.
    Private Const msFileNOBE As String = "invNOBE.txt"
    Private Const msFileNOBENext As String = "InvNoBENext.txt"
    Private Const msFileNextTerm As String = "invNextTerm.txt"
    Private Const msFileLast As String = "invLast.txt"
    Private Const msFileData As String = "InvData.txt"

    Private moRandom As New Random()

#Region "invoice numbers and terms"

    ''' <summary>
    ''' The invoice term of the date pvDate: psYear the Republic of China year in three digits
    ''' ("115" for 2026), psTerm the even month that closes the two-month term ("02" for January
    ''' and February, "04" for March and April ... "12"). False when pvDate is not a date.
    ''' </summary>
    Public Function getInvYearTerm(ByVal pvDate As Object, ByRef psYear As String, ByRef psTerm As String) As Boolean
        On Error GoTo ErrorHandler
        Dim ldDate As Date
        getInvYearTerm = False
        If Not IsDate(pvDate) Then
            WriteLog("getInvYearTerm:" & _T("日期錯誤", "") & ":" & CStr(pvDate & ""))
            Exit Function
        End If
        ldDate = CVDate(pvDate)
        psYear = Format(ldDate.Year - 1911, "000")
        psTerm = Format(((ldDate.Month + 1) \ 2) * 2, "00")
        getInvYearTerm = True
        Exit Function
ErrorHandler:
        ErrorProc("getInvYearTerm")
    End Function

    ''' <summary>True when psInvNo reads as an invoice number: two capital letters and eight digits.</summary>
    Private Function IsInvNo(ByVal psInvNo As String) As Boolean
        Return (psInvNo & "") Like "[A-Z][A-Z]########"
    End Function

    ''' <summary>
    ''' Reads the first line of an invoice-range file (invNOBE.txt, InvNoBENext.txt,
    ''' invNextTerm.txt): smallest number, largest number, application number, year, term. False
    ''' when the file is missing or the line does not hold a range of one track.
    ''' </summary>
    Private Function ReadInvRange(ByVal psFile As String, ByRef psMinNo As String, ByRef psMaxNo As String, _
                                  ByRef psApplyNo As String, ByRef psYear As String, ByRef psTerm As String) As Boolean
        Dim lsLine As String
        Dim laFld() As String
        ReadInvRange = False
        If Not FileExists(psFile) Then Exit Function
        lsLine = Trim(FirstLine(psFile))
        laFld = Split(lsLine, ",")
        If UBound(laFld) < 4 Then
            WriteLog("ReadInvRange:" & _T("格式錯誤", "") & ":" & psFile & ":" & lsLine)
            Exit Function
        End If
        psMinNo = UCase(Trim(laFld(0)))
        psMaxNo = UCase(Trim(laFld(1)))
        psApplyNo = Trim(laFld(2))
        psYear = Trim(laFld(3))
        psTerm = Trim(laFld(4))
        If Not IsInvNo(psMinNo) Or Not IsInvNo(psMaxNo) Or LeftFS(psMinNo, 2) <> LeftFS(psMaxNo, 2) Then
            WriteLog("ReadInvRange:" & _T("號碼錯誤", "") & ":" & psFile & ":" & lsLine)
            Exit Function
        End If
        If ValFS(Mid(psMinNo, 3)) > ValFS(Mid(psMaxNo, 3)) Then
            WriteLog("ReadInvRange:" & _T("號碼錯誤", "") & ":" & psFile & ":" & lsLine)
            Exit Function
        End If
        ReadInvRange = True
    End Function

    ' The first line of psFile (Big5 or UTF-8); "" when the file is missing or empty.
    Private Function FirstLine(ByVal psFile As String) As String
        Dim lsText As String = GetFileText(psFile)
        Dim n As Integer
        n = InStr(lsText, vbLf)
        If n > 0 Then lsText = Left(lsText, n - 1)
        Return Replace(lsText, vbCr, "")
    End Function

    ''' <summary>
    ''' Takes the next batch of e-invoice numbers, psDir\InvNoBENext.txt (min,max,application
    ''' number,year,term as InvPost.exe GetNext leaves it), into use: the file becomes the current
    ''' batch invNOBE.txt, the registry gets MinInvNo, MaxInvNo, ApplyNumber, InvYear, InvMonth and
    ''' NextInvNo (the smallest number), and invLast.txt gets the new next number with psLastInvNo,
    ''' the last number issued. False when there is no readable next batch.
    ''' </summary>
    Public Function SetInvNoBE(ByVal psDir As String, ByVal psLastInvNo As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lsFile As String
        Dim lsMinNo As String = "", lsMaxNo As String = "", lsApplyNo As String = ""
        Dim lsYear As String = "", lsTerm As String = ""
        SetInvNoBE = False
        lsFile = AddBackslash(psDir, "\") & msFileNOBENext
        If Not ReadInvRange(lsFile, lsMinNo, lsMaxNo, lsApplyNo, lsYear, lsTerm) Then
            vMsg = _T("下一批發票號碼檔錯誤或不存在:", "") & lsFile
            WriteLog("SetInvNoBE:" & vMsg)
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If
        ' The number must not have been issued before (a batch fetched twice).
        Dim lvDate As Object = Nothing
        If CheckNextNoDup(lsMinNo, lvDate) Then
            vMsg = _T("下一批發票號碼已開立過:", "") & lsMinNo & " " & CStr(lvDate & "")
            WriteLog("SetInvNoBE:" & vMsg)
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If
        File.Copy(FixPath(lsFile), FixPath(AddBackslash(psDir, "\") & msFileNOBE), True)
        File.Delete(FixPath(lsFile))
        SaveSetting("BK3", "IP", "MinInvNo", lsMinNo)
        SaveSetting("BK3", "IP", "MaxInvNo", lsMaxNo)
        SaveSetting("BK3", "IP", "ApplyNumber", lsApplyNo)
        SaveSetting("BK3", "IP", "InvYear", lsYear)
        SaveSetting("BK3", "IP", "InvMonth", lsTerm)
        SaveSetting("BK3", "IP", "NextInvNo", lsMinNo)
        SaveSetting("BK3", "IP", "InvNoBE_Next", "")
        SaveSetting("BK3", "IP", "POS", "")
        If Not WriteInvLast(lsMinNo, psLastInvNo, AddBackslash(psDir, "\") & msFileLast) Then Exit Function
        vMsg = _T("發票號碼區間:", "") & lsMinNo & "~" & lsMaxNo & " " & lsYear & "/" & lsTerm
        WriteLog("SetInvNoBE:" & vMsg)
        WriteAPLog(App.EXEName, _T("發票取號", ""), vMsg)
        SetInvNoBE = True
        Exit Function
ErrorHandler:
        ErrorProc("SetInvNoBE")
    End Function

    ''' <summary>
    ''' When the e-invoice numbers in use run out (NextInvNo empty), takes the next batch that
    ''' InvPost.exe fetched into use (SetInvNoBE). False when no next batch of the current term is
    ''' held; the caller then starts InvPost.exe to fetch one.
    ''' </summary>
    Public Function ChangeNextInvNo() As Boolean
        On Error GoTo ErrorHandler
        Dim lsDir As String
        Dim lsMinNo As String = "", lsMaxNo As String = "", lsApplyNo As String = ""
        Dim lsYear As String = "", lsTerm As String = ""
        Dim lsOPYear As String = "", lsOPTerm As String = ""
        ChangeNextInvNo = False
        lsDir = GetSetting("BK3", "IP", "InvE_Dir", "")
        If lsDir = "" Then
            WriteLog("ChangeNextInvNo:" & _T("未設定發票資料路徑", ""))
            Exit Function
        End If
        If Not ReadInvRange(AddBackslash(lsDir, "\") & msFileNOBENext, lsMinNo, lsMaxNo, lsApplyNo, lsYear, lsTerm) Then
            WriteLog("ChangeNextInvNo:" & _T("沒有下一批發票號碼", ""))
            Exit Function
        End If
        If getInvYearTerm(gOPDate, lsOPYear, lsOPTerm) Then
            If lsYear <> lsOPYear Or lsTerm <> lsOPTerm Then
                WriteLog("ChangeNextInvNo:" & _T("下一批發票號碼期別不合:", "") & lsYear & "/" & lsTerm)
                Exit Function
            End If
        End If
        ChangeNextInvNo = SetInvNoBE(lsDir, GetSetting("BK3", "IP", "LastInvNo", ""))
        Exit Function
ErrorHandler:
        ErrorProc("ChangeNextInvNo")
    End Function

    ''' <summary>
    ''' True when no next batch of e-invoice numbers is held (InvE_Dir\InvNoBENext.txt is
    ''' missing), so InvPost.exe has to fetch one. The batch held is kept in BK3\IP\InvNoBE_Next.
    ''' </summary>
    Public Function CheckInvNOBENext() As Boolean
        On Error GoTo ErrorHandler
        Dim lsDir As String
        Dim lsFile As String
        CheckInvNOBENext = False
        lsDir = GetSetting("BK3", "IP", "InvE_Dir", "")
        If lsDir = "" Then Exit Function
        lsFile = AddBackslash(lsDir, "\") & msFileNOBENext
        If FileExists(lsFile) Then
            SaveSetting("BK3", "IP", "InvNoBE_Next", Trim(FirstLine(lsFile)))
        Else
            SaveSetting("BK3", "IP", "InvNoBE_Next", "")
            WriteLog("CheckInvNOBENext:" & _T("沒有下一批發票號碼", ""))
            CheckInvNOBENext = True
        End If
        Exit Function
ErrorHandler:
        ErrorProc("CheckInvNOBENext")
    End Function

    ''' <summary>
    ''' At the start of the POS: when no next batch of numbers is held, starts InvPost.exe GetNext
    ''' for the current term in the background. Without InvPost.exe it is only logged.
    ''' </summary>
    Public Function CheckInvE_Next() As Boolean
        On Error GoTo ErrorHandler
        Dim lsYear As String = "", lsTerm As String = ""
        CheckInvE_Next = True
        If Not CheckInvNOBENext() Then Exit Function
        CheckInvE_Next = False
        If Not getInvYearTerm(gOPDate, lsYear, lsTerm) Then Exit Function
        If Not FileExists(App.Path & "\InvPost.exe") Then
            WriteLog("CheckInvE_Next:" & _T("發票上傳服務程式(InvPost.exe)未安裝!", ""))
            Exit Function
        End If
        StartProg("InvPost.exe", "GetNext " & lsYear & "," & lsTerm, 0)
        Exit Function
ErrorHandler:
        ErrorProc("CheckInvE_Next")
    End Function

    ''' <summary>
    ''' True when the invoice number psInvNo is already on an INVOICE row; pvInvDate then gets the
    ''' date it was issued.
    ''' </summary>
    Public Function CheckNextNoDup(ByVal psInvNo As String, ByRef pvInvDate As Object) As Boolean
        On Error GoTo ErrorHandler
        Dim loRS As FitsRS
        CheckNextNoDup = False
        pvInvDate = ""
        If Trim(psInvNo & "") = "" Then Exit Function
        loRS = goFC.ExecuteP("SELECT InvDate FROM INVOICE WHERE InvNo = ? ORDER BY RNo", psInvNo)
        If Not loRS.EOF Then
            pvInvDate = FormatFS(loRS("InvDate") & "", gCalendar)
            CheckNextNoDup = True
        End If
        Exit Function
ErrorHandler:
        ErrorProc("CheckNextNoDup")
    End Function

    ''' <summary>
    ''' The term check at the start of the e-invoice POS. The numbers in use (InvYear/InvMonth)
    ''' must belong to the term of the business date. When the term has changed, a batch of the new
    ''' term that InvPost.exe fetched ahead (invNextTerm.txt or InvNoBENext.txt) is taken into use;
    ''' without one the numbers are out of date and False is returned.
    ''' </summary>
    Public Function CheckINVTerm(ByVal psDir As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lsInvYear As String, lsInvTerm As String
        Dim lsYear As String = "", lsTerm As String = ""
        Dim lsMinNo As String = "", lsMaxNo As String = "", lsApplyNo As String = ""
        Dim lsNYear As String = "", lsNTerm As String = ""
        Dim lsNext As String, lsNextTerm As String
        CheckINVTerm = False
        If Not getInvYearTerm(gOPDate, lsYear, lsTerm) Then Exit Function
        lsInvYear = GetSetting("BK3", "IP", "InvYear", "")
        lsInvTerm = GetSetting("BK3", "IP", "InvMonth", "")
        ' No numbers taken yet: the range check of the caller reports it.
        If lsInvYear = "" And lsInvTerm = "" Then
            CheckINVTerm = True
            Exit Function
        End If
        If lsInvYear = lsYear And lsInvTerm = lsTerm Then
            CheckINVTerm = True
            Exit Function
        End If
        WriteLog("CheckINVTerm:" & lsInvYear & "/" & lsInvTerm & " => " & lsYear & "/" & lsTerm)
        lsNext = AddBackslash(psDir, "\") & msFileNOBENext
        lsNextTerm = AddBackslash(psDir, "\") & msFileNextTerm
        ' A next batch of the old term is of no use any more.
        If ReadInvRange(lsNext, lsMinNo, lsMaxNo, lsApplyNo, lsNYear, lsNTerm) Then
            If lsNYear <> lsYear Or lsNTerm <> lsTerm Then
                File.Copy(FixPath(lsNext), FixPath(lsNext & "." & lsNYear & lsNTerm), True)
                File.Delete(FixPath(lsNext))
            End If
        End If
        If Not FileExists(lsNext) Then
            If ReadInvRange(lsNextTerm, lsMinNo, lsMaxNo, lsApplyNo, lsNYear, lsNTerm) Then
                If lsNYear = lsYear And lsNTerm = lsTerm Then
                    File.Copy(FixPath(lsNextTerm), FixPath(lsNext), True)
                    File.Delete(FixPath(lsNextTerm))
                End If
            End If
        End If
        If FileExists(lsNext) Then
            If SetInvNoBE(psDir, GetSetting("BK3", "IP", "LastInvNo", "")) Then
                vMsg = _T("發票期別切換:", "") & lsYear & "/" & lsTerm & vbCrLf
                vMsg = vMsg & _T("下一張發票號:", "") & GetSetting("BK3", "IP", "NextInvNo", "")
                WriteLog("CheckINVTerm:" & vMsg)
                frmMsg.ShowMsg(vMsg, "", False)
                CheckINVTerm = True
                Exit Function
            End If
        End If
        vMsg = _T("發票號碼期別已過:", "") & lsInvYear & "/" & lsInvTerm & vbCrLf
        vMsg = vMsg & _T("需取得本期發票號碼:", "") & lsYear & "/" & lsTerm
        WriteLog("CheckINVTerm:" & vMsg)
        frmMsg.ShowMsg(vMsg, "", False)
        If FileExists(App.Path & "\InvPost.exe") Then
            StartProg("InvPost.exe", "GetNext " & lsYear & "," & lsTerm, 0)
        End If
        Exit Function
ErrorHandler:
        ErrorProc("CheckINVTerm")
    End Function

    ''' <summary>
    ''' Checks the e-invoice backup files against the registry: invdata.txt must be there,
    ''' invNOBE.txt must hold the range MinInvNo~MaxInvNo, and invLast.txt the number NextInvNo.
    ''' A difference means the registry and the issued numbers disagree; False then.
    ''' </summary>
    Public Function CheckInvBackupData(ByVal psDir As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lsDir As String = AddBackslash(psDir, "\")
        Dim lsMinNo As String = "", lsMaxNo As String = "", lsApplyNo As String = ""
        Dim lsYear As String = "", lsTerm As String = ""
        Dim lsNextInvNo As String, lsLast As String
        CheckInvBackupData = False
        If Not FileExists(lsDir & msFileData) Then
            vMsg = _T("發票基本資料備份檔找不到:", "") & lsDir & msFileData
            GoTo FailProc
        End If
        If FileExists(lsDir & msFileNOBE) Then
            If Not ReadInvRange(lsDir & msFileNOBE, lsMinNo, lsMaxNo, lsApplyNo, lsYear, lsTerm) Then
                vMsg = _T("本批發票資料檔錯誤:", "") & lsDir & msFileNOBE
                GoTo FailProc
            End If
            If lsMinNo <> GetSetting("BK3", "IP", "MinInvNo", "") Or lsMaxNo <> GetSetting("BK3", "IP", "MaxInvNo", "") Then
                vMsg = _T("本批發票號碼與本機設定不符:", "") & lsMinNo & "~" & lsMaxNo
                GoTo FailProc
            End If
        End If
        lsNextInvNo = GetSetting("BK3", "IP", "NextInvNo", "")
        If Not FileExists(lsDir & msFileLast) Then
            If lsNextInvNo = "" Then
                CheckInvBackupData = True
                Exit Function
            End If
            vMsg = _T("當前發票記錄檔找不到:", "") & lsDir & msFileLast
            GoTo FailProc
        End If
        lsLast = GetInvLast(lsDir & msFileLast)
        If lsLast <> lsNextInvNo Then
            vMsg = _T("下一張發票號碼與本機設定不符", "") & vbCrLf
            vMsg = vMsg & _T("本機:", "") & lsNextInvNo & " , " & msFileLast & ":" & lsLast
            GoTo FailProc
        End If
        CheckInvBackupData = True
        Exit Function
FailProc:
        WriteLog("CheckInvBackupData:" & vMsg)
        frmMsg.ShowMsg(vMsg, "", False)
        Exit Function
ErrorHandler:
        ErrorProc("CheckInvBackupData")
    End Function

    ''' <summary>
    ''' Writes invLast.txt: one line "next number,last number issued,date time". It tells the next
    ''' sale which number is due (GetInvLast).
    ''' </summary>
    Public Function WriteInvLast(ByVal psNextInvNo As String, ByVal psLastInvNo As String, ByVal psFile As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lsLine As String
        WriteInvLast = False
        lsLine = psNextInvNo & "," & psLastInvNo & "," & Format(Now, "yyyy/MM/dd HH:mm:ss")
        File.WriteAllText(FixPath(psFile), lsLine & vbCrLf, gBig5)
        WriteInvLast = True
        Exit Function
ErrorHandler:
        ErrorProc("WriteInvLast:" & psFile)
    End Function

    ''' <summary>The next invoice number invLast.txt records (its first field); "" when the file is missing.</summary>
    Public Function GetInvLast(ByVal psFile As String) As String
        On Error GoTo ErrorHandler
        Dim laFld() As String
        GetInvLast = ""
        If Not FileExists(psFile) Then
            WriteLog("GetInvLast:" & _T("檔案找不到:", "") & psFile)
            Exit Function
        End If
        laFld = Split(Trim(FirstLine(psFile)), ",")
        GetInvLast = Trim(laFld(0))
        Exit Function
ErrorHandler:
        ErrorProc("GetInvLast:" & psFile)
    End Function

    ''' <summary>
    ''' Restores the e-invoice registry settings (BK3\IP) from the backup files of the folder psDir
    ''' ("" = D:\InvE, or C:\InvE when there is no D:): invdata.txt (the store's tax number, which
    ''' must be psBNo, and the terminal), invNOBE.txt (the range and term) and invLast.txt (next and
    ''' last number). psPort is the invoice printer's port.
    ''' </summary>
    Public Function RestoreInvE_Reg(ByVal psBNo As String, ByVal psPort As String, ByVal psDir As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lsDir As String
        Dim laFld() As String
        Dim lsBNo As String, lsTerminal As String
        Dim lsMinNo As String = "", lsMaxNo As String = "", lsApplyNo As String = ""
        Dim lsYear As String = "", lsTerm As String = ""
        Dim lsNextInvNo As String = "", lsLastInvNo As String = ""
        RestoreInvE_Reg = False
        lsDir = psDir
        If lsDir = "" Then
            lsDir = "D:\"
            If Not DirExists(lsDir) Then lsDir = "C:\"
            lsDir = lsDir & "InvE"
        End If
        If Not DirExists(lsDir) Then
            vMsg = _T("沒找到備份資料夾:", "") & lsDir
            GoTo FailProc
        End If
        lsDir = AddBackslash(lsDir, "\")
        If Not FileExists(lsDir & msFileData) Then
            vMsg = _T("發票基本資料備份檔找不到:", "") & lsDir & msFileData
            GoTo FailProc
        End If
        laFld = Split(Trim(FirstLine(lsDir & msFileData)), ",")
        If UBound(laFld) < 1 Then
            vMsg = _T("發票基本資料備份檔錯誤:", "") & lsDir & msFileData
            GoTo FailProc
        End If
        lsBNo = Trim(laFld(0))
        lsTerminal = Trim(laFld(1))
        If RightFS(Trim(psBNo), 8) <> lsBNo Then
            vMsg = _T("店家統編不合:", "") & psBNo & " / " & lsBNo
            GoTo FailProc
        End If
        If Not ReadInvRange(lsDir & msFileNOBE, lsMinNo, lsMaxNo, lsApplyNo, lsYear, lsTerm) Then
            vMsg = _T("本批發票資料檔找不到:", "") & lsDir & msFileNOBE
            GoTo FailProc
        End If
        If FileExists(lsDir & msFileLast) Then
            laFld = Split(Trim(FirstLine(lsDir & msFileLast)), ",")
            lsNextInvNo = Trim(laFld(0))
            If UBound(laFld) >= 1 Then lsLastInvNo = Trim(laFld(1))
        Else
            vMsg = _T("當前發票記錄檔找不到:", "") & lsDir & msFileLast
            GoTo FailProc
        End If
        SaveSetting("BK3", "IP", "BNO", lsBNo)
        If lsTerminal <> "" Then SaveSetting("BK3", "SYS", "POSID", lsTerminal)
        SaveSetting("BK3", "IP", "InvE_Dir", Left(lsDir, Len(lsDir) - 1))
        SaveSetting("BK3", "IP", "MinInvNo", lsMinNo)
        SaveSetting("BK3", "IP", "MaxInvNo", lsMaxNo)
        SaveSetting("BK3", "IP", "ApplyNumber", lsApplyNo)
        SaveSetting("BK3", "IP", "InvYear", lsYear)
        SaveSetting("BK3", "IP", "InvMonth", lsTerm)
        SaveSetting("BK3", "IP", "NextInvNo", lsNextInvNo)
        SaveSetting("BK3", "IP", "LastInvNo", lsLastInvNo)
        SaveSetting("BK3", "IP", "InvPrintType", "T70E2")
        SaveSetting("BK3", "IP", "InvPrintPort", psPort)
        SaveSetting("BK3", "IP", "PrintInvoice", "Y")
        SaveSetting("BK3", "SYS", "InvE", "Y")
        vMsg = _T("電子發票設定還原:", "") & lsDir & " " & lsMinNo & "~" & lsMaxNo & " " & _T("下一張:", "") & lsNextInvNo
        WriteLog("RestoreInvE_Reg:" & vMsg)
        WriteAPLog(App.EXEName, "InvE", vMsg)
        RestoreInvE_Reg = True
        Exit Function
FailProc:
        WriteLog("RestoreInvE_Reg:" & vMsg)
        frmMsg.ShowMsg(vMsg, "", False)
        Exit Function
ErrorHandler:
        ErrorProc("RestoreInvE_Reg")
    End Function

#End Region

#Region "checks"

    ''' <summary>
    ''' The check digit rule of the Taiwan business number (統一編號): eight digits times the
    ''' weights 1,2,1,2,1,2,4,1, the digits of each product added up; the sum must be divisible by 5
    ''' (the rule since 2023, which takes in the older rule of 10). When the seventh digit is 7 its
    ''' product 28 counts as 10 or as 1+0, so the sum plus one may be divisible instead.
    ''' </summary>
    Public Function CheckBNo(ByVal psBNo As String) As Boolean
        Dim laWeight() As Integer = {1, 2, 1, 2, 1, 2, 4, 1}
        Dim lsBNo As String = Trim(psBNo & "")
        Dim lnSum As Integer = 0
        Dim lnProd As Integer
        Dim i As Integer
        If Not lsBNo Like "########" Then Return False
        For i = 0 To 7
            lnProd = CInt(lsBNo.Substring(i, 1)) * laWeight(i)
            lnSum = lnSum + (lnProd \ 10) + (lnProd Mod 10)
        Next
        If lnSum Mod 5 = 0 Then Return True
        If lsBNo.Substring(6, 1) = "7" AndAlso (lnSum + 1) Mod 5 = 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Asks the invoice printer of type psType on psPort for its paper status (DLE EOT 4) and
    ''' returns True when it answers with paper in place. A port that the DEVFILE setting maps to a
    ''' file answers nothing; there the open alone counts. False when the port does not open.
    ''' </summary>
    Public Function CheckINVPrint(ByVal psType As String, ByVal psPort As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lhPrn As IntPtr
        Dim lbBuf() As Byte = Nothing
        Dim lnRead As Integer
        CheckINVPrint = False
        If Trim(psPort) = "" Then Exit Function
        If Not EscP_Open(psPort, lhPrn) Then
            WriteLog("CheckINVPrint:" & _T("發票機連接埠開啟錯誤", "") & ":" & psType & "/" & psPort)
            Exit Function
        End If
        If GetDevFile(psPort) <> "" Then
            CheckINVPrint = True
        ElseIf EscP_Bytes(lhPrn, New Byte() {&H10, &H4, &H4}) Then
            If PortRead(lhPrn, lbBuf, 1, lnRead) Then
                ' Bits 5 and 6: roll paper end.
                If (lbBuf(0) And &H60) = 0 Then
                    CheckINVPrint = True
                Else
                    WriteLog("CheckINVPrint:" & _T("發票紙卷用完", "") & ":" & psPort & " " & Hex(lbBuf(0)))
                End If
            Else
                WriteLog("CheckINVPrint:" & _T("發票機沒有回應", "") & ":" & psPort)
            End If
        End If
        EscP_Close(lhPrn)
        Exit Function
ErrorHandler:
        ErrorSave("CheckINVPrint", psType & "/" & psPort)
    End Function

    ''' <summary>Sets the invoice printer poPrinter to the type psType (T70E2, RP420) on the port psPort.</summary>
    Public Function setInvPrinter(ByVal psType As String, ByVal psPort As String, ByRef poPrinter As InvPrinter) As Boolean
        On Error GoTo ErrorHandler
        setInvPrinter = False
        If poPrinter Is Nothing Then poPrinter = New InvPrinter
        poPrinter.InvPrintType = psType
        poPrinter.InvPrintPort = psPort
        poPrinter.InvType = goFC.Param("InvType", "")
        setInvPrinter = True
        Exit Function
ErrorHandler:
        ErrorProc("setInvPrinter")
    End Function

    ''' <summary>
    ''' The paper invoice roll: pnRemain gets the invoices left on the roll of NextInvNo (a roll is
    ''' 250 numbers). False when fewer than 10 are left.
    ''' </summary>
    Public Function CheckINVRollEnd(ByRef pnRemain As Integer) As Boolean
        On Error GoTo ErrorHandler
        Dim lsNextInvNo As String
        CheckINVRollEnd = True
        pnRemain = 0
        lsNextInvNo = GetSetting("BK3", "IP", "NextInvNo", "")
        If Not IsInvNo(lsNextInvNo) Then Exit Function
        pnRemain = mnRollSize - CInt(CLng(Mid(lsNextInvNo, 3)) Mod mnRollSize)
        If pnRemain < mnRollAlert Then CheckINVRollEnd = False
        Exit Function
ErrorHandler:
        ErrorProc("CheckINVRollEnd")
    End Function

    ''' <summary>
    ''' Counts the invoice files in psDir (InvE_Dir\ADD) that InvPost.exe has not uploaded yet and
    ''' starts InvPost.exe to upload them. Files from before today are shown to the user. True when
    ''' nothing is waiting.
    ''' </summary>
    Public Function CheckUnSendInv(ByVal psDir As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lnCount As Integer = 0
        Dim lnOld As Integer = 0
        CheckUnSendInv = True
        If Not DirExists(psDir) Then Exit Function
        For Each lsFile As String In Directory.GetFiles(FixPath(psDir), "*.txt")
            lnCount += 1
            If File.GetLastWriteTime(lsFile).Date < Today Then lnOld += 1
        Next
        If lnCount = 0 Then Exit Function
        CheckUnSendInv = False
        WriteLog("CheckUnSendInv:" & psDir & " " & lnCount & "/" & lnOld)
        If FileExists(App.Path & "\InvPost.exe") Then
            StartProg("InvPost.exe", "", 0)
        Else
            WriteLog("CheckUnSendInv:" & _T("發票上傳服務程式(InvPost.exe)未安裝!", ""))
        End If
        If lnOld > 0 Then
            vMsg = _T("還有", "") & lnOld & _T("張前日發票資料未上傳", "") & vbCrLf & psDir
            frmMsg.ShowMsg(vMsg, "", False)
        End If
        Exit Function
ErrorHandler:
        ErrorProc("CheckUnSendInv")
    End Function

    ''' <summary>
    ''' Reports the invoice files in psDir (InvE_Dir\ERR) that the e-invoice server refused. True
    ''' when there are none.
    ''' </summary>
    Public Function CheckSendInvERR(ByVal psDir As String) As Boolean
        On Error GoTo ErrorHandler
        Dim laFiles() As String
        Dim lsList As String = ""
        CheckSendInvERR = True
        If Not DirExists(psDir) Then Exit Function
        laFiles = Directory.GetFiles(FixPath(psDir))
        If laFiles.Length = 0 Then Exit Function
        CheckSendInvERR = False
        For Each lsFile As String In laFiles
            lsList = lsList & " " & Path.GetFileName(lsFile)
        Next
        WriteLog("CheckSendInvERR:" & psDir & ":" & lsList)
        vMsg = _T("有", "") & laFiles.Length & _T("筆發票資料上傳失敗, 請檢查", "") & vbCrLf & psDir
        frmMsg.ShowMsg(vMsg, "", False)
        Exit Function
ErrorHandler:
        ErrorProc("CheckSendInvERR")
    End Function

#End Region

#Region "INVOICE, INVE and the e-invoice files"

    ''' <summary>Makes the table INVE (the lines of each e-invoice) when the database lacks it.</summary>
    Public Function Create_InvE() As Boolean
        On Error GoTo CreateTable
        Create_InvE = False
        goFC.Execute("SELECT InvNo FROM INVE WHERE 1 = 0")
        Create_InvE = True
        Exit Function
CreateTable:
        Resume CreateIt
CreateIt:
        On Error GoTo ErrorHandler
        Select Case goFC.Dscp
            Case DBType.Postgres
                vSQL = "CREATE TABLE INVE ( RNo serial PRIMARY KEY"
            Case DBType.MSSQL
                vSQL = "CREATE TABLE INVE ( RNo int IDENTITY(1,1) PRIMARY KEY"
            Case Else
                vSQL = "CREATE TABLE INVE ( RNo integer PRIMARY KEY"
        End Select
        vSQL = vSQL & " , InvNo varchar(20) NOT NULL DEFAULT ''"
        vSQL = vSQL & " , ListNo integer NOT NULL DEFAULT 0"
        vSQL = vSQL & " , LineType varchar(10) NOT NULL DEFAULT ''"
        vSQL = vSQL & " , LineText varchar(500) NOT NULL DEFAULT '' )"
        goFC.Execute(vSQL)
        WriteLog("Create_InvE:" & vSQL)
        Create_InvE = True
        Exit Function
ErrorHandler:
        ErrorProc("Create_InvE")
    End Function

    ''' <summary>
    ''' The e-invoice lines of a sale. From the ORDERI rows poRS (item name, Qty, Price, Amt) it
    ''' makes paLines, one "name,qty,price,amount" a line, with lines for service charge, discount,
    ''' added amount and any difference to poInv.InvAmt (pdNewInvAmt, an amount the cashier set,
    ''' names that difference), so the lines add up to the invoice. It sets poInv's RandomCode, NTAmt
    ''' (lines of RefKPType NI, collected for others, are tax free), InvPreTaxAmt and PayType and
    ''' saves the invoice's INVE rows: H (the head, laid out as the upload file's first line), B
    ''' (the bottom lines) and I (the item lines).
    ''' </summary>
    Public Function saveInvE(ByVal poInv As InvPrinter, ByVal poCheck As OCHECK, ByVal poRS As FitsRS, _
                             ByRef paLines As List(Of String), ByVal pdNewInvAmt As Decimal) As Boolean
        On Error GoTo ErrorHandler
        Dim ldQty, ldPrice, ldAmt As Decimal
        Dim ldSum As Decimal = 0
        Dim ldNT As Decimal = 0
        Dim ldTaxable As Decimal
        Dim lsName As String
        Dim lsHead As String
        Dim lbTrans As Boolean = False
        Dim i As Integer
        saveInvE = False
        If paLines Is Nothing Then paLines = New List(Of String)
        paLines.Clear()
        poInv.RandomCode = Format(moRandom.Next(0, 10000), "0000")
        Do While Not poRS.EOF
            ldQty = CDec(ValFS(poRS("Qty")))
            ldAmt = CDec(ValFS(poRS("Amt")))
            ldPrice = CDec(ValFS(poRS("Price")))
            ' Coupons (IA) pay for the invoice, they are not sold on it.
            If (poRS("ItemType") & "") <> "IA" And (ldQty <> 0 Or ldAmt <> 0) Then
                lsName = poRS("ItemName") & ""
                paLines.Add(InvLine(lsName, ldQty, ldPrice, ldAmt))
                ldSum = ldSum + ldAmt
                If (poRS("RefKPType") & "") = "NI" Then ldNT = ldNT + ldAmt
            End If
            poRS.MoveNext()
        Loop
        If poCheck IsNot Nothing Then
            If CDec(ValFS(poCheck.Service)) <> 0 Then
                paLines.Add(InvLine(_T("服務費", ""), 1, CDec(ValFS(poCheck.Service)), CDec(ValFS(poCheck.Service))))
                ldSum = ldSum + CDec(ValFS(poCheck.Service))
            End If
            If CDec(ValFS(poCheck.Tax)) <> 0 Then
                paLines.Add(InvLine(_T("加計", ""), 1, CDec(ValFS(poCheck.Tax)), CDec(ValFS(poCheck.Tax))))
                ldSum = ldSum + CDec(ValFS(poCheck.Tax))
            End If
            If CDec(ValFS(poCheck.Discount)) <> 0 Then
                paLines.Add(InvLine(_T("折扣", ""), 1, -CDec(ValFS(poCheck.Discount)), -CDec(ValFS(poCheck.Discount))))
                ldSum = ldSum - CDec(ValFS(poCheck.Discount))
            End If
        End If
        If poInv.InvAmt <> ldSum Then
            If pdNewInvAmt <> 0 Then
                lsName = _T("發票金額調整", "")
            Else
                lsName = _T("金額調整", "")
            End If
            paLines.Add(InvLine(lsName, 1, poInv.InvAmt - ldSum, poInv.InvAmt - ldSum))
        End If
        If ldNT < 0 Then ldNT = 0
        If ldNT > poInv.InvAmt Then ldNT = poInv.InvAmt
        poInv.NTAmt = ldNT
        ' All tax free: no tax, the pre-tax amount is the whole (the caller's tax = InvAmt - PreTax).
        If ldNT = poInv.InvAmt Then
            poInv.InvPreTaxAmt = poInv.InvAmt
        Else
            ldTaxable = poInv.InvAmt - ldNT
            poInv.InvPreTaxAmt = Math.Round(ldTaxable / 1.05D, 0, MidpointRounding.AwayFromZero)
        End If
        If poCheck IsNot Nothing Then poInv.PayType = poCheck.PayType & ""
        poInv.InvTime = Format(Now, "HH:mm:ss")
        lsHead = InvHeadLine(poInv)

        goFC.BeginTrans()
        lbTrans = True
        vSQL = "INSERT INTO INVE (InvNo, ListNo, LineType, LineText) VALUES (?, ?, ?, ?)"
        goFC.ExecuteP(vSQL, poInv.InvNO, 0, "H", lsHead)
        goFC.ExecuteP(vSQL, poInv.InvNO, 0, "B", poInv.BottomLine1 & "")
        goFC.ExecuteP(vSQL, poInv.InvNO, 0, "B", poInv.BottomLine2 & "")
        For i = 0 To paLines.Count - 1
            goFC.ExecuteP(vSQL, poInv.InvNO, i + 1, "I", paLines(i))
        Next
        goFC.CommitTrans()
        lbTrans = False
        saveInvE = True
        Exit Function
ErrorHandler:
        If lbTrans Then
            lbTrans = False
            goFC.RollbackTrans()
        End If
        ErrorProc("saveInvE:" & poInv.InvNO)
    End Function

    ' One e-invoice line: name,qty,price,amount (commas in the name become full-width).
    Private Function InvLine(ByVal psName As String, ByVal pdQty As Decimal, ByVal pdPrice As Decimal, ByVal pdAmt As Decimal) As String
        Return Replace(Trim(psName), ",", "，") & "," & InvNumText(pdQty) & "," & InvNumText(pdPrice) & "," & InvNumText(pdAmt)
    End Function

    ' A number without trailing zeros (100.0000 → 100, 1.5000 → 1.5).
    Friend Function InvNumText(ByVal pdValue As Decimal) As String
        Return pdValue.ToString("0.####", Globalization.CultureInfo.InvariantCulture)
    End Function

    ' The head line of an invoice, laid out as the upload file's first line: date, time, check
    ' number, buyer's tax number, carrier code, love code, random code, pre-tax amount, tax, total,
    ' pay type, carrier type, table name, tax-free amount.
    Private Function InvHeadLine(ByVal poInv As InvPrinter) As String
        Dim ldTax As Decimal
        Dim lsLine As String
        If poInv.NTAmt = poInv.InvAmt Then
            ldTax = poInv.InvAmt - poInv.InvPreTaxAmt
        Else
            ldTax = poInv.InvAmt - poInv.InvPreTaxAmt - poInv.NTAmt
        End If
        lsLine = poInv.InvDate & "," & poInv.InvTime & "," & poInv.CheckNo & "," & poInv.BNo
        lsLine = lsLine & "," & poInv.CarrierCode & "," & poInv.LoveCode & "," & poInv.RandomCode
        lsLine = lsLine & "," & InvNumText(poInv.InvPreTaxAmt) & "," & InvNumText(ldTax) & "," & InvNumText(poInv.InvAmt)
        lsLine = lsLine & "," & poInv.PayType & "," & poInv.CarrierType & "," & Replace(poInv.TblName & "", ",", "，")
        lsLine = lsLine & "," & InvNumText(poInv.NTAmt)
        Return lsLine
    End Function

    ''' <summary>
    ''' Writes the upload file psFile of an e-invoice (InvE_Dir\ADD\InvNo.txt) in Big5: the head
    ''' line psData, then the item lines.
    ''' </summary>
    Public Function WriteInvE(ByVal psData As String, ByVal paLines As List(Of String), ByVal psFile As String) As Boolean
        On Error GoTo ErrorHandler
        Dim sb As New StringBuilder
        WriteInvE = False
        If Not DirExists(GetPath(psFile)) Then MakeDirPath(GetPath(psFile))
        sb.Append(psData & vbCrLf)
        If paLines IsNot Nothing Then
            For Each lsLine As String In paLines
                sb.Append(lsLine & vbCrLf)
            Next
        End If
        File.WriteAllText(FixPath(psFile), sb.ToString(), gBig5)
        WriteLog("WriteInvE:" & psFile)
        WriteInvE = True
        Exit Function
ErrorHandler:
        ErrorProc("WriteInvE:" & psFile)
    End Function

    ''' <summary>
    ''' Reads the invoice psInvNo back for printing again: poInv gets the INVOICE row and the head
    ''' line (H) and bottom lines (B) of its INVE rows, and the invoice printer of the settings;
    ''' paItems gets its item lines (I). False when the invoice is not found.
    ''' </summary>
    Public Function getInvData(ByVal psInvNo As String, ByRef poInv As InvPrinter, ByRef paItems As List(Of String)) As Boolean
        On Error GoTo ErrorHandler
        Dim loRS As FitsRS
        Dim laFld() As String
        Dim lnBottom As Integer = 0
        getInvData = False
        If poInv Is Nothing Then poInv = New InvPrinter
        If paItems Is Nothing Then paItems = New List(Of String)
        paItems.Clear()
        setInvPrinter(GetSetting("BK3", "IP", "InvPrintType", ""), GetSetting("BK3", "IP", "InvPrintPort", ""), poInv)
        loRS = goFC.ExecuteP("SELECT * FROM INVOICE WHERE InvNo = ? ORDER BY RNo", psInvNo)
        If loRS.EOF Then
            vMsg = _T("找不到發票資料:", "") & psInvNo
            WriteLog("getInvData:" & vMsg)
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If
        poInv.InvNO = loRS("InvNo") & ""
        poInv.InvDate = FormatFS(loRS("InvDate") & "", gCalendar)
        poInv.BNo = loRS("BNo") & ""
        poInv.CheckNo = loRS("CheckNo") & ""
        poInv.InvAmt = CDec(ValFS(loRS("InvAmt")))
        poInv.SCharge = CDec(ValFS(loRS("SCharge")))
        poInv.POSID = loRS("POSID") & ""
        poInv.StoreID = loRS("StoreID") & ""
        poInv.UserID = loRS("UserID") & ""
        If (loRS("InvType") & "") <> "" Then poInv.InvType = loRS("InvType") & ""
        If LeftFS(loRS("Remark") & "", 4) = "C/N:" And Len(loRS("Remark") & "") > 4 Then
            poInv.Remark = "C/N:XXXX-XXXX-XXXX-" & RightFS(loRS("Remark") & "", 4)
        End If
        poInv.InvPreTaxAmt = poInv.InvAmt
        loRS = goFC.ExecuteP("SELECT LineType, LineText FROM INVE WHERE InvNo = ? ORDER BY ListNo, RNo", psInvNo)
        Do While Not loRS.EOF
            Select Case loRS("LineType") & ""
                Case "H"
                    laFld = Split(loRS("LineText") & "", ",")
                    If UBound(laFld) >= 13 Then
                        poInv.InvTime = laFld(1)
                        poInv.CarrierCode = laFld(4)
                        poInv.LoveCode = laFld(5)
                        poInv.RandomCode = laFld(6)
                        poInv.InvPreTaxAmt = CDec(ValFS(laFld(7)))
                        poInv.PayType = laFld(10)
                        poInv.CarrierType = laFld(11)
                        poInv.TblName = laFld(12)
                        poInv.NTAmt = CDec(ValFS(laFld(13)))
                    End If
                Case "B"
                    lnBottom += 1
                    If lnBottom = 1 Then poInv.BottomLine1 = loRS("LineText") & ""
                    If lnBottom = 2 Then poInv.BottomLine2 = loRS("LineText") & ""
                Case "I"
                    paItems.Add(loRS("LineText") & "")
            End Select
            loRS.MoveNext()
        Loop
        getInvData = True
        Exit Function
ErrorHandler:
        ErrorProc("getInvData:" & psInvNo)
    End Function

#End Region

#Region "voiding"

    ''' <summary>
    ''' Voids the invoice psInvNo: DelMark 'X' on its INVOICE rows and, for e-invoices, the void
    ''' file InvE_Dir\VOID\InvNo.txt (business date, date, time, reason) for InvPost.exe to upload.
    ''' With pbCheckVoid the check it was issued for is voided too (CheckVoid). False when the
    ''' invoice is not found or already void.
    ''' </summary>
    Public Function InvoiceVoid(ByVal psInvNo As String, Optional ByVal pbCheckVoid As Boolean = False) As Boolean
        On Error GoTo ErrorHandler
        Dim loRS As FitsRS
        Dim lsCheckNo As String
        Dim lsDir As String
        InvoiceVoid = False
        loRS = goFC.ExecuteP("SELECT CheckNo, DelMark FROM INVOICE WHERE InvNo = ? ORDER BY RNo", psInvNo)
        If loRS.EOF Then
            vMsg = _T("找不到發票資料:", "") & psInvNo
            GoTo FailProc
        End If
        If (loRS("DelMark") & "") = "X" Then
            vMsg = _T("本發票已作廢", "") & ":" & psInvNo
            GoTo FailProc
        End If
        lsCheckNo = loRS("CheckNo") & ""
        goFC.ExecuteP("UPDATE INVOICE SET DelMark = 'X', UpdDate = ? WHERE InvNo = ?", Now, psInvNo)
        If gvInvE = "Y" Then
            lsDir = AddBackslash(GetSetting("BK3", "IP", "InvE_Dir", ""), "\")
            If Len(lsDir) > 1 Then
                If FileExists(lsDir & "UNVOID\" & psInvNo & ".txt") Then
                    File.Delete(FixPath(lsDir & "UNVOID\" & psInvNo & ".txt"))
                End If
                WriteInvFile(lsDir & "VOID\" & psInvNo & ".txt", _T("發票作廢", ""))
            End If
        End If
        WriteLog("InvoiceVoid:" & psInvNo & " " & lsCheckNo)
        If pbCheckVoid And lsCheckNo <> "" Then
            If Not CheckVoid(lsCheckNo) Then
                WriteLog("InvoiceVoid:CheckVoid " & _T("失敗", "") & ":" & lsCheckNo)
            End If
        End If
        InvoiceVoid = True
        Exit Function
FailProc:
        WriteLog("InvoiceVoid:" & vMsg)
        frmMsg.ShowMsg(vMsg, "", False)
        Exit Function
ErrorHandler:
        ErrorProc("InvoiceVoid:" & psInvNo)
    End Function

    ''' <summary>
    ''' Takes the void off the invoice psInvNo (DelMark ''). For e-invoices a void not yet uploaded
    ''' is taken back (its VOID file deleted); an uploaded one gets the file UNVOID\InvNo.txt.
    ''' False when the invoice is not found or not void.
    ''' </summary>
    Public Function InvoiceUnVoid(ByVal psInvNo As String) As Boolean
        On Error GoTo ErrorHandler
        Dim loRS As FitsRS
        Dim lsDir As String
        InvoiceUnVoid = False
        loRS = goFC.ExecuteP("SELECT CheckNo, DelMark FROM INVOICE WHERE InvNo = ? ORDER BY RNo", psInvNo)
        If loRS.EOF Then
            vMsg = _T("找不到發票資料:", "") & psInvNo
            GoTo FailProc
        End If
        If (loRS("DelMark") & "") <> "X" Then
            vMsg = _T("本發票未作廢", "") & ":" & psInvNo
            GoTo FailProc
        End If
        goFC.ExecuteP("UPDATE INVOICE SET DelMark = '', UpdDate = ? WHERE InvNo = ?", Now, psInvNo)
        If gvInvE = "Y" Then
            lsDir = AddBackslash(GetSetting("BK3", "IP", "InvE_Dir", ""), "\")
            If Len(lsDir) > 1 Then
                If FileExists(lsDir & "VOID\" & psInvNo & ".txt") Then
                    File.Delete(FixPath(lsDir & "VOID\" & psInvNo & ".txt"))
                Else
                    WriteInvFile(lsDir & "UNVOID\" & psInvNo & ".txt", _T("發票作廢取消", ""))
                End If
            End If
        End If
        WriteLog("InvoiceUnVoid:" & psInvNo)
        InvoiceUnVoid = True
        Exit Function
FailProc:
        WriteLog("InvoiceUnVoid:" & vMsg)
        frmMsg.ShowMsg(vMsg, "", False)
        Exit Function
ErrorHandler:
        ErrorProc("InvoiceUnVoid:" & psInvNo)
    End Function

    ' A void / unvoid file: one line "business date,date,time,reason", as the check cancel writes it.
    Private Sub WriteInvFile(ByVal psFile As String, ByVal psReason As String)
        Dim lsLine As String
        If Not DirExists(GetPath(psFile)) Then MakeDirPath(GetPath(psFile))
        lsLine = gOPDate & "," & FormatFS(Today(), "YYYY/MM/DD") & "," & FormatFS(Now(), "HH:mm:ss") & "," & psReason
        File.WriteAllText(FixPath(psFile), lsLine & vbCrLf, gBig5)
    End Sub

    ''' <summary>
    ''' Voids the check psCheckNo: its OCHECK row gets DelMark 'X', zero amounts and the remark
    ''' "作廢:time/amount", and its open orders lose their amounts (ORDERH) and quantities (ORDERI,
    ''' the quantity kept in Remark), so the day's totals leave the sale out. False when the check is
    ''' not found or already void.
    ''' </summary>
    Public Function CheckVoid(ByVal psCheckNo As String) As Boolean
        On Error GoTo ErrorHandler
        Dim loRS As FitsRS
        Dim lbTrans As Boolean = False
        Dim lsRemark As String
        CheckVoid = False
        loRS = goFC.ExecuteP("SELECT CheckAmt, DelMark FROM OCHECK WHERE CheckNo = ? ORDER BY RNo", psCheckNo)
        If loRS.EOF Then
            vMsg = _T("找不到帳單資料:", "") & psCheckNo
            GoTo FailProc
        End If
        If (loRS("DelMark") & "") = "X" Then
            vMsg = _T("帳單已作廢", "") & ":" & psCheckNo
            GoTo FailProc
        End If
        lsRemark = _T("作廢", "") & ":" & Format(Now, "HH:mm") & "/" & InvNumText(CDec(ValFS(loRS("CheckAmt"))))
        goFC.BeginTrans()
        lbTrans = True
        vSQL = "UPDATE OCHECK SET DelMark = 'X' "
        vSQL = vSQL & " , OrderAmt = 0, Service = 0, Discount = 0, Tax = 0 "
        vSQL = vSQL & " , PayType = '', DeductAmt = 0, CheckAmt = 0, CashAmt = 0, CustTotal = 0 "
        vSQL = vSQL & " , CustCount01 = 0, CustCount02 = 0, CustCount03 = 0, CustCount04 = 0 "
        vSQL = vSQL & " , PayAmt1 = 0, PayAmt2 = 0, PayAmt3 = 0, PayAmt4 = 0 "
        vSQL = vSQL & " , Remark = ?, UserID = ?, UpdDate = ? "
        vSQL = vSQL & " WHERE CheckNo = ? AND DelMark = '' "
        goFC.ExecuteP(vSQL, lsRemark, gUserID, Now, psCheckNo)
        vSQL = "UPDATE ORDERH SET OrderAmt = 0, CustTotal = 0 "
        vSQL = vSQL & " , CustCount01 = 0, CustCount02 = 0, CustCount03 = 0, CustCount04 = 0 "
        vSQL = vSQL & " , Remark = ?, UserID = ?, UpdDate = ? "
        vSQL = vSQL & " WHERE CheckNo = ? AND OPDate IS NULL "
        goFC.ExecuteP(vSQL, _T("帳單作廢", ""), gUserID, Now, psCheckNo)
        vSQL = "UPDATE ORDERI SET Remark = Qty, Amt = 0, Qty = 0, UpdDate = ? "
        vSQL = vSQL & " WHERE RefCheckNo = ? AND OPDate IS NULL "
        goFC.ExecuteP(vSQL, Now, psCheckNo)
        goFC.CommitTrans()
        lbTrans = False
        WriteLog("CheckVoid:" & psCheckNo)
        WriteAPLog(App.EXEName, _T("帳單作廢", ""), _T("帳單號碼:", "") & psCheckNo)
        CheckVoid = True
        Exit Function
FailProc:
        WriteLog("CheckVoid:" & vMsg)
        frmMsg.ShowMsg(vMsg, "", False)
        Exit Function
ErrorHandler:
        If lbTrans Then
            lbTrans = False
            goFC.RollbackTrans()
        End If
        ErrorProc("CheckVoid:" & psCheckNo)
    End Function

#End Region

#Region "the temporary file of a sale done again"

    ''' <summary>
    ''' Writes the items of the check psCheckNo of the business date pvDate to
    ''' App.Path\TxnTmp_POSID.txt, one line a row in the columns of the POS order grid (fgTmp),
    ''' comma separated as the grid saves and loads its text, so that TxnTmpFileLoad puts the sale
    ''' back on the screen to be rung up again. False when the check has no items.
    ''' </summary>
    Public Function TxnTmpFileSave(ByVal pvDate As Object, ByVal psCheckNo As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lsFile As String
        Dim loRS As FitsRS
        Dim loMenu As FitsRS
        Dim laCol(24) As String
        Dim ldQty, ldPrice, ldAmt, ldDel As Decimal
        Dim lnRow As Integer = 0
        Dim sb As New StringBuilder
        Dim i As Integer
        TxnTmpFileSave = False
        lsFile = App.Path & "\TxnTmp_" & gPOSID & ".txt"
        If FileExists(lsFile) Then File.Delete(FixPath(lsFile))
        vSQL = "SELECT * FROM ORDERI "
        vSQL = vSQL & " WHERE RefCheckNo = ? "
        vSQL = vSQL & "   AND ( OPDate IS NULL OR OPDate = ? ) "
        vSQL = vSQL & "   AND Qty >= 0 "
        vSQL = vSQL & "   AND ItemType <> 'S3' "
        vSQL = vSQL & " ORDER BY RNo "
        loRS = goFC.ExecuteP(vSQL, psCheckNo, CVDate(pvDate))
        Do While Not loRS.EOF
            lnRow += 1
            For i = 0 To 24
                laCol(i) = ""
            Next
            ' Quantity and amount as the order screen shows a row (a numeric DelMark is returned).
            ldQty = CDec(ValFS(loRS("Qty")))
            ldPrice = CDec(ValFS(loRS("Price")))
            ldAmt = CDec(ValFS(loRS("Amt")))
            ldDel = CDec(ValFS(loRS("DelMark")))
            If ldDel > 0 Then
                ldQty = ldQty - ldDel
                If Not (ldPrice <> 0 And ldAmt = 0) Then
                    If ldQty < 0 Then ldQty = 0
                    ldAmt = ldQty * ldPrice
                End If
            End If
            laCol(0) = CStr(lnRow)
            laCol(1) = loRS("ItemName") & ""
            laCol(2) = loRS("PriceCap") & ""
            laCol(3) = InvNumText(ldQty)
            laCol(4) = InvNumText(ldAmt)
            laCol(5) = InvNumText(ldPrice)
            laCol(6) = loRS("PriceType") & ""
            laCol(7) = loRS("ItemType") & ""
            laCol(8) = loRS("TypeNo") & ""
            laCol(9) = loRS("RefKPType") & ""
            laCol(10) = loRS("Remark") & ""
            laCol(11) = loRS("DelMark") & ""
            laCol(13) = "0"
            laCol(14) = loRS("ItemCode") & ""
            laCol(16) = "0"
            laCol(17) = "0"
            laCol(18) = "0"
            laCol(22) = loRS("ServType") & ""
            laCol(23) = "0"
            Select Case laCol(7)
                Case "S2", "S3", "SX"
                    laCol(15) = loRS("StoreID") & ""
            End Select
            ' The menu item's prices, flags and note, and the captions of its category.
            loMenu = goFC.ExecuteP("SELECT * FROM MENUITEM WHERE TypeNo = ? AND ItemName = ? ORDER BY RNo", CInt(ValFS(laCol(8))), laCol(1))
            If Not loMenu.EOF Then
                laCol(12) = loMenu("Remark") & ""
                laCol(13) = InvNumText(CDec(ValFS(loMenu("AvailQty"))))
                If laCol(15) = "" Then laCol(15) = loMenu("CtrlFlag") & ""
                laCol(16) = InvNumText(CDec(ValFS(loMenu("Price1"))))
                laCol(17) = InvNumText(CDec(ValFS(loMenu("Price2"))))
                laCol(18) = InvNumText(CDec(ValFS(loMenu("Price3"))))
            End If
            loMenu = goFC.ExecuteP("SELECT * FROM MENUTYPE WHERE TypeNo = ? ORDER BY RNo", CInt(ValFS(laCol(8))))
            If Not loMenu.EOF Then
                laCol(19) = loMenu("Price1Cap") & ""
                laCol(20) = loMenu("Price2Cap") & ""
                laCol(21) = loMenu("Price3Cap") & ""
            End If
            For i = 0 To 24
                If i > 0 Then sb.Append(",")
                sb.Append(CsvText(laCol(i)))
            Next
            sb.Append(vbCrLf)
            loRS.MoveNext()
        Loop
        If lnRow = 0 Then
            WriteLog("TxnTmpFileSave:" & _T("找不到帳單明細:", "") & psCheckNo)
            Exit Function
        End If
        File.WriteAllText(FixPath(lsFile), sb.ToString(), Encoding.Default)
        WriteLog("TxnTmpFileSave:" & psCheckNo & " => " & lsFile)
        TxnTmpFileSave = True
        Exit Function
ErrorHandler:
        ErrorProc("TxnTmpFileSave:" & psCheckNo)
    End Function

    ' A field of comma-separated text, quoted when it holds a comma, a quote or a line break.
    Private Function CsvText(ByVal psText As String) As String
        If psText.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & psText.Replace("""", """""") & """"
        End If
        Return psText
    End Function

#End Region

End Module
