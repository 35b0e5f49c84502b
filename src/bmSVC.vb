Imports System.Text

''' <summary>
''' Stored-value and point cards, handled by the stored-value host program through the folder the
''' parameter SVC_DIR names. ProcSVC writes the request to SVC_IN.TXT in that folder, one
''' "Name=Value" line each, and waits for the host to answer in SVC_OUT.TXT in the same form.
''' ResponseCode "00" is an approved transaction. Every approved transaction that moves value is
''' logged in VCardLog with TxnType the transaction code and Remark the host's retrieval number
''' (調閱編號), which a reversal sends back.
''' Transaction codes: 01 加值, 11 信用加值, 71 點數抵扣, 81 儲值抵扣, 82 儲值抵扣沖正, 85 點數沖正,
''' 86 點數兌換, 92 多卡兌換, 93 點數積點, 00 餘額查詢.
''' </summary>
Public Module bmSVC

    ''' <summary>The exchange folder of the stored-value host (xxPARAM SVC_DIR, read at POS start).</summary>
    Public SVC_DIR As String = ""

    Private Const SVC_IN As String = "SVC_IN.TXT"
    Private Const SVC_OUT As String = "SVC_OUT.TXT"
    ' Seconds the host has to answer; a card transaction waits for the card to be presented.
    Private Const SVC_TIMEOUT As Integer = 60

    ''' <summary>The request of one stored-value transaction.</summary>
    Public Structure UDT_SVC_InData
        Public TransType As String  '交易代碼 (see the module summary)
        Public CardType As String   '"10": paid by credit card
        Public TransAmt As Decimal  'amount, or points for the point codes
        Public CouponID As String   'the purse on the card (SVC_CardAmtID / SVC_CouponID)
        Public ROC As String        '調閱編號 of the transaction a reversal cancels
        Public CheckNo As String
    End Structure

    ''' <summary>The reply. CheckNo is set by the caller: the RefCheckNo of the VCardLog row.</summary>
    Public Structure UDT_SVC_OutData
        Public CheckNo As String
        Public ResponseCode As String
        Public CardNo As String
        Public BalAmt As Decimal
        Public BalPoint As Decimal
        Public ROC As String
        Public VCardLog_RNo As Integer
    End Structure

    ' The exchange folder: SVC_DIR as read at POS start (which upper-cases it), else, where that
    ' spelling is not found, the parameter as written.
    Private Function SVCDir() As String
        Dim s As String = ""
        If SVC_DIR <> "" AndAlso DirExists(SVC_DIR) Then Return SVC_DIR
        If goFC.GetParamValue("SVC_DIR", s) Then s = Trim(s)
        If s = "" Then s = SVC_DIR
        Return s
    End Function

    Private Function SVCLine(ByVal psName As String, ByVal pvValue As Object) As String
        Dim s As String = pvValue & ""
        Return psName & "=" & Replace(Replace(s, vbCr, " "), vbLf, " ")
    End Function

    ''' <summary>
    ''' Runs one transaction with the host. True when the host approved it (ResponseCode "00");
    ''' puOut then holds the card, balances and retrieval number, and a transaction that moves value
    ''' is logged in VCardLog (puOut.VCardLog_RNo). An approved reversal (82, 85) also marks the
    ''' original row, found by its retrieval number, as 作廢. Without the folder, without an
    ''' answer in time or on a refusal, False after a message.
    ''' </summary>
    Public Function ProcSVC(ByRef puIn As UDT_SVC_InData, ByRef puOut As UDT_SVC_OutData) As Boolean
        On Error GoTo ErrorHandler
        Dim lsDir As String, lsIn As String, lsOut As String
        Dim lsMsg As String, lsLine As String, lsName As String, lsValue As String
        Dim loWatch As Stopwatch
        Dim n As Integer
        Dim sb As New StringBuilder

        ProcSVC = False
        puOut.ResponseCode = ""
        puOut.CardNo = ""
        puOut.BalAmt = 0
        puOut.BalPoint = 0
        puOut.ROC = ""
        puOut.VCardLog_RNo = 0

        lsDir = SVCDir()
        If lsDir = "" OrElse DirExists(lsDir) = False Then
            lsMsg = _T("SVC_DIR參數設定錯誤, 目錄不存在:", "") & lsDir
            WriteLog(lsMsg)
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If
        lsIn = AddBackslash(lsDir) & SVC_IN
        lsOut = AddBackslash(lsDir) & SVC_OUT

        sb.AppendLine(SVCLine("TransType", puIn.TransType))
        sb.AppendLine(SVCLine("CardType", puIn.CardType))
        sb.AppendLine(SVCLine("TransAmt", puIn.TransAmt))
        sb.AppendLine(SVCLine("CouponID", puIn.CouponID))
        sb.AppendLine(SVCLine("ROC", puIn.ROC))
        sb.AppendLine(SVCLine("CheckNo", puIn.CheckNo))
        sb.AppendLine(SVCLine("POSID", gPOSID))
        sb.AppendLine(SVCLine("StoreID", gStoreID))

        If FileExists(lsOut) Then Kill(lsOut)
        If FileExists(lsIn) Then Kill(lsIn)
        If WriteText(sb.ToString.TrimEnd(vbCr, vbLf), lsIn) = False Then
            lsMsg = _T("儲值卡交易檔寫入失敗", "") & ":" & lsIn
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If
        WriteLog("ProcSVC:" & puIn.TransType & "/" & puIn.CardType & " " & puIn.TransAmt & " " & puIn.ROC)

        ' The host writes its answer when the card has been presented; the forms keep working.
        Cursor.Current = Cursors.WaitCursor
        loWatch = Stopwatch.StartNew()
        Do Until FileExists(lsOut)
            If loWatch.Elapsed.TotalSeconds >= SVC_TIMEOUT Then Exit Do
            Pause(0.2)
        Loop
        Cursor.Current = Cursors.Default
        If FileExists(lsOut) = False Then
            ' The request is withdrawn so the host does not run it after the POS gave up.
            If FileExists(lsIn) Then Kill(lsIn)
            lsMsg = _T("儲值卡主機沒有回應", "")
            WriteLog(lsMsg)
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If
        ' The host may still be writing the file.
        Pause(0.2)

        For Each lsLine In Split(Replace(GetFileText(lsOut), vbCrLf, vbLf), vbLf)
            n = InStr(lsLine, "=")
            If n < 2 Then Continue For
            lsName = UCase(Trim(Left(lsLine, n - 1)))
            lsValue = Trim(Mid(lsLine, n + 1))
            Select Case lsName
                Case "RESPONSECODE"
                    puOut.ResponseCode = lsValue
                Case "CARDNO"
                    puOut.CardNo = lsValue
                Case "BALAMT"
                    puOut.BalAmt = CDec(ValFS(lsValue))
                Case "BALPOINT"
                    puOut.BalPoint = CDec(ValFS(lsValue))
                Case "ROC"
                    puOut.ROC = lsValue
            End Select
        Next
        Kill(lsOut)
        WriteLog("ProcSVC Reply:" & puOut.ResponseCode & " " & puOut.CardNo & " " & puOut.BalAmt & "/" & puOut.BalPoint & " " & puOut.ROC)

        If puOut.ResponseCode <> "00" Then
            lsMsg = _T("儲值卡交易失敗, 回應碼:", "") & puOut.ResponseCode
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If

        If puIn.TransType <> "00" Then Call LogSVC(puIn, puOut)
        ProcSVC = True
        Exit Function
ErrorHandler:
        Cursor.Current = Cursors.Default
        ErrorProc("ProcSVC")
    End Function

    ' The VCardLog row of an approved transaction; a reversal also marks the row it cancels.
    Private Sub LogSVC(ByRef puIn As UDT_SVC_InData, ByRef puOut As UDT_SVC_OutData)
        On Error GoTo ErrorHandler
        Dim loLog As New VCardLog
        loLog.TxnType = puIn.TransType
        loLog.CardNo = puOut.CardNo
        Select Case puIn.TransType
            Case "71", "85", "86", "92", "93"
                loLog.TxnPoint = CLng(puIn.TransAmt)
                loLog.TxnAmt = 0
            Case Else
                loLog.TxnAmt = puIn.TransAmt
                loLog.TxnPoint = 0
        End Select
        loLog.Remark = puOut.ROC
        loLog.POSID = gPOSID
        If puOut.CheckNo <> "" Then
            loLog.RefCheckNo = puOut.CheckNo
        Else
            loLog.RefCheckNo = gPOSID
        End If
        loLog.TxnDate = gOPDate
        loLog.TxnDept = gStoreID
        loLog.UserID = gUserID
        If loLog.AddNew(goFC) = False Then
            WriteLog(gPOSID & " : 寫入VCardLog失敗")
        Else
            puOut.VCardLog_RNo = loLog.RNo
        End If

        ' 82 cancels a stored-value payment (81), 85 a point transaction (86, 92, 93).
        Select Case puIn.TransType
            Case "82"
                goFC.ExecuteP("UPDATE VCardLog SET Remark = Remark || ? WHERE Remark = ? AND TxnType = '81'", "(作廢)", puIn.ROC)
            Case "85"
                goFC.ExecuteP("UPDATE VCardLog SET Remark = Remark || ? WHERE Remark = ? AND TxnType IN ('86', '92', '93')", "(作廢)", puIn.ROC)
        End Select
        Exit Sub
ErrorHandler:
        ErrorProc("bmSVC_LogSVC")
    End Sub

    ''' <summary>
    ''' One card step of the POS, named by the pay or menu item: 加值/信用加值 load pdAmt onto the
    ''' card, 儲值抵扣 pays pdAmt from it, 點數抵扣/點數兌換/多卡兌換 take pdAmt points, 點數積點 adds
    ''' them, 餘額查詢/查詢餘額 shows the balance. psCardNo gets the card, psNewValue its new
    ''' balance (points for the point steps) and piLogRNo the VCardLog row. False when the step
    ''' could not be done.
    ''' </summary>
    Public Function DoSVCCard(ByVal psItemName As String, ByRef pdAmt As Decimal, ByRef piLogRNo As Integer, _
                              ByRef psCardNo As String, ByRef psNewValue As String) As Boolean
        On Error GoTo ErrorHandler
        Dim uIn As UDT_SVC_InData
        Dim uOut As UDT_SVC_OutData
        Dim lbPoint As Boolean
        Dim lsMsg As String

        DoSVCCard = False
        lbPoint = False
        uIn.CardType = ""
        uIn.TransAmt = pdAmt
        uIn.ROC = ""
        uIn.CheckNo = ""
        Select Case psItemName
            Case "加值"
                uIn.TransType = "01"
            Case "信用加值"
                uIn.TransType = "11"
            Case "儲值抵扣"
                uIn.TransType = "81"
            Case "點數抵扣"
                uIn.TransType = "71" : lbPoint = True
            Case "點數兌換"
                uIn.TransType = "86" : lbPoint = True
            Case "多卡兌換"
                uIn.TransType = "92" : lbPoint = True
            Case "點數積點"
                uIn.TransType = "93" : lbPoint = True
            Case "餘額查詢", "查詢餘額"
                uIn.TransType = "00"
                uIn.TransAmt = 0
            Case Else
                lsMsg = _T("不支援的儲值卡作業:", "") & psItemName
                frmMsg.ShowMsg(lsMsg, "", False)
                Exit Function
        End Select
        If lbPoint Then
            uIn.CouponID = gvSVC_CouponID
        Else
            uIn.CouponID = gvSVC_CardAmtID
        End If
        uOut.CheckNo = gPOSID

        If ProcSVC(uIn, uOut) = False Then Exit Function

        psCardNo = uOut.CardNo
        If lbPoint Then
            psNewValue = CStr(uOut.BalPoint)
        Else
            psNewValue = CStr(uOut.BalAmt)
        End If
        piLogRNo = uOut.VCardLog_RNo

        lsMsg = _T("卡號:", "") & uOut.CardNo & vbCrLf
        lsMsg = lsMsg & _T("儲值餘額:", "") & uOut.BalAmt & vbCrLf
        lsMsg = lsMsg & _T("點數餘額:", "") & uOut.BalPoint
        WriteLog(psItemName & ":" & pdAmt & " " & Replace(lsMsg, vbCrLf, " "))
        If uIn.TransType = "00" Then frmMsg.ShowMsg(lsMsg, "", False)
        DoSVCCard = True
        Exit Function
ErrorHandler:
        ErrorProc("DoSVCCard")
    End Function

End Module
