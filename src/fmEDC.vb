''' <summary>
''' The card payment: sends the amount to the card terminal (EDC) on the station's port and reads
''' its approval, while this form tells the cashier to present the card and lets the wait be
''' cancelled. The link and the message layout come from the station's settings AP7\EDC (Port,
''' PortSetting, BaudRate, TransType, HostID, MsgLen and the positions of the amount, approval
''' code and response code), which the menu's EDC page edits; they serve whatever terminal type
''' AP7\IP\EDC_Type names. Without a port the terminal is not available and the payment fails
''' with that reason.
''' Message: MsgLen characters, TransType at 1, HostID at 3, the amount in cents at EDCAmountPos
''' (EDCAmountLen digits), sent as STX message ETX LRC and acknowledged with ACK. The reply comes
''' the same way; its response code (at RespCodePos) is all zeros when the card was approved,
''' and the approval code stands at ApprCodePos.
''' </summary>
Public Class fmEDC

    ''' <summary>The kind of an e-payment: credit card, or the e-ticket cards (悠遊卡, 一卡通, 愛金卡).</summary>
    Public Enum EXT_TxnType
        CreditCard = 1
        Ticket_U = 2
        Ticket_Y = 3
        Ticket_A = 4
    End Enum

    ''' <summary>
    ''' What an e-payment gives back: the VCardLog row it was logged in, the e-invoice carrier of
    ''' the card when the terminal reports one (HasCarrierCode "1"), or why it failed.
    ''' </summary>
    Public Structure UDT_EDCData_EXT
        Public VCardLog_RNo As String
        Public HasCarrierCode As String
        Public CarrierType As String
        Public CarrierCode As String
        Public ErrorMsg As String
    End Structure

    Private Const STX As Byte = 2
    Private Const ETX As Byte = 3
    Private Const ACK As Byte = 6
    Private Const NAK As Byte = 21
    ' Seconds the terminal has to acknowledge a request, and to answer it (the card is presented
    ' in between).
    Private Const EDC_ACK_WAIT As Integer = 5
    Private Const EDC_REPLY_WAIT As Integer = 120

    ' The exchange the dialog runs, and its result.
    Private msPort As String
    Private mbRequest() As Byte
    Private mnBaud As Integer, mnBits As Integer, mnMsgLen As Integer
    Private mnApprPos As Integer, mnApprLen As Integer, mnRespPos As Integer, mnRespLen As Integer
    Private mbCancel As Boolean
    Private mbDone As Boolean
    Private msRespCode As String = ""
    Private msApprCode As String = ""
    Private msError As String = ""

    ' An AP7\EDC setting as a number, pnDefault when it is not set.
    Private Shared Function EDCNum(ByVal psKey As String, ByVal pnDefault As Integer) As Integer
        Dim s As String = Trim(GetSetting("AP7", "EDC", psKey, ""))
        If s = "" OrElse ValFS(s) <= 0 Then Return pnDefault
        Return CInt(ValFS(s))
    End Function

    ' An AP7\EDC setting as text, psDefault when it is not set.
    Private Shared Function EDCText(ByVal psKey As String, ByVal psDefault As String) As String
        Dim s As String = Trim(GetSetting("AP7", "EDC", psKey, ""))
        If s = "" Then Return psDefault
        Return s
    End Function

    ''' <summary>
    ''' Prepares the exchange from the station's settings: the request for pdAmt with psTransType
    ''' and psHostID ("" takes the settings). False with psErr when no port is set.
    ''' </summary>
    Private Function SetRequest(ByVal psTransType As String, ByVal psHostID As String, ByVal pdAmt As Decimal, ByRef psErr As String) As Boolean
        Dim lsMsg As String, lsAmt As String
        Dim lnAmtPos As Integer, lnAmtLen As Integer
        Dim lsSetting As String
        Dim lbData() As Byte
        Dim i As Integer, lbLRC As Byte

        SetRequest = False
        msPort = EDCText("Port", "")
        If msPort = "" Then
            psErr = _T("刷卡機連接埠未設定", "")
            Exit Function
        End If
        mnBaud = EDCNum("BaudRate", 9600)
        lsSetting = UCase(EDCText("PortSetting", "8N1"))
        If Strings.Left(lsSetting, 1) = "7" Then mnBits = 7 Else mnBits = 8
        mnMsgLen = EDCNum("MsgLen", 144)
        lnAmtPos = EDCNum("EDCAmountPos", 34)
        lnAmtLen = EDCNum("EDCAmountLen", 12)
        mnApprPos = EDCNum("ApprCodePos", 58)
        mnApprLen = EDCNum("ApprCodeLen", 6)
        mnRespPos = EDCNum("RespCodePos", 76)
        mnRespLen = EDCNum("RespCodeLen", 4)
        If psTransType = "" Then psTransType = EDCText("TransType", "01")
        If psHostID = "" Then psHostID = EDCText("HostID", "01")

        lsMsg = Space(mnMsgLen)
        Mid(lsMsg, 1, 2) = Strings.Left(psTransType & "  ", 2)
        Mid(lsMsg, 3, 2) = Strings.Left(psHostID & "  ", 2)
        lsAmt = Format(Math.Round(pdAmt * 100), StrDup(lnAmtLen, "0"))
        If lnAmtPos + lnAmtLen - 1 <= mnMsgLen Then Mid(lsMsg, lnAmtPos, lnAmtLen) = Strings.Right(lsAmt, lnAmtLen)

        ' STX message ETX LRC, where LRC is the XOR of the message and ETX.
        lbData = System.Text.Encoding.ASCII.GetBytes(lsMsg)
        ReDim mbRequest(lbData.Length + 2)
        mbRequest(0) = STX
        lbLRC = 0
        For i = 0 To lbData.Length - 1
            mbRequest(i + 1) = lbData(i)
            lbLRC = lbLRC Xor lbData(i)
        Next
        mbRequest(lbData.Length + 1) = ETX
        mbRequest(lbData.Length + 2) = lbLRC Xor ETX

        lblAmt.Text = _T("金額", "") & ": " & FormatFS(pdAmt, gAmtFmt)
        lblMsg.Text = _T("請刷卡...", "")
        SetRequest = True
    End Function

    ' Waits up to pnSeconds for one byte from the terminal; the forms keep working and the
    ' operator may cancel. -1 when nothing came.
    Private Function ReadByte(ByVal phPort As IntPtr, ByVal pnSeconds As Integer) As Integer
        Dim lbBuf() As Byte = Nothing
        Dim lnRead As Integer
        Dim loWatch As Stopwatch = Stopwatch.StartNew()
        Do While loWatch.Elapsed.TotalSeconds < pnSeconds
            If mbCancel Then Return -1
            If PortRead(phPort, lbBuf, 1, lnRead) Then Return lbBuf(0)
            DoEvents()
        Loop
        Return -1
    End Function

    ' The exchange itself: send, wait for the acknowledgement, wait for the reply, acknowledge it.
    Private Sub RunExchange()
        On Error GoTo ErrorHandler
        Dim lhPort As IntPtr
        Dim lbOpen As Boolean
        Dim n As Integer, lnTry As Integer, lnByte As Integer
        Dim lbLRC As Byte
        Dim lsReply As New System.Text.StringBuilder
        Dim lbAck() As Byte = {ACK}

        lbOpen = PortOpen(msPort, lhPort, mnBaud, 0, 300, mnBits)
        If lbOpen = False Then
            msError = _T("刷卡機連接埠開啟錯誤", "") & ":" & msPort
            GoTo ExitProc
        End If

        For lnTry = 1 To 3
            If PortPut(lhPort, mbRequest) = False Then
                msError = _T("刷卡機傳送失敗", "") & ":" & msPort
                GoTo ExitProc
            End If
            lnByte = ReadByte(lhPort, EDC_ACK_WAIT)
            If lnByte = ACK Or lnByte < 0 Then Exit For
        Next
        If mbCancel Then GoTo Cancelled
        If lnByte <> ACK Then
            msError = _T("刷卡機沒有回應", "")
            GoTo ExitProc
        End If

        lblMsg.Text = _T("請刷卡, 等待刷卡機回覆...", "")
        Do
            lnByte = ReadByte(lhPort, EDC_REPLY_WAIT)
            If lnByte < 0 Then Exit Do
        Loop Until lnByte = STX
        If mbCancel Then GoTo Cancelled
        If lnByte <> STX Then
            msError = _T("刷卡機回覆逾時", "")
            GoTo ExitProc
        End If
        lbLRC = 0
        Do
            lnByte = ReadByte(lhPort, EDC_ACK_WAIT)
            If lnByte < 0 Then Exit Do
            lbLRC = lbLRC Xor CByte(lnByte)
            If lnByte = ETX Then Exit Do
            lsReply.Append(ChrW(lnByte))
        Loop While lsReply.Length <= mnMsgLen
        If lnByte <> ETX Then
            msError = _T("刷卡機回覆資料錯誤", "")
            GoTo ExitProc
        End If
        lnByte = ReadByte(lhPort, EDC_ACK_WAIT)
        If lnByte <> lbLRC Then
            PortPut(lhPort, New Byte() {NAK})
            msError = _T("刷卡機回覆資料錯誤", "") & "(LRC)"
            GoTo ExitProc
        End If
        PortPut(lhPort, lbAck)

        msRespCode = Trim(Mid(lsReply.ToString, mnRespPos, mnRespLen))
        msApprCode = Trim(Mid(lsReply.ToString, mnApprPos, mnApprLen))
        WriteLog("EDC Reply:" & msRespCode & "/" & msApprCode)
        If msRespCode = "" OrElse Replace(msRespCode, "0", "") <> "" Then
            msError = _T("刷卡機拒絕交易, 回應碼:", "") & msRespCode
            GoTo ExitProc
        End If
        mbDone = True
        GoTo ExitProc

Cancelled:
        msError = _T("取消刷卡", "")
        msRespCode = "CANCEL"
ExitProc:
        On Error Resume Next
        If lbOpen Then PortClose(lhPort)
        Exit Sub
ErrorHandler:
        msError = Err.Description
        ErrorSave("fmEDC_RunExchange", msPort & " " & Err.Description)
        Resume ExitProc
    End Sub

    Private Sub fmEDC_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        DoEvents()
        RunExchange()
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        mbCancel = True
    End Sub

    ''' <summary>
    ''' Charges pdAmt to a credit card on the terminal of type psEDCType. psRefNo is the POS's
    ''' reference for the log. True when the terminal approved; psRespCode then gets the approval
    ''' code. On False psRespCode says why: the terminal's response code or the reason it could not
    ''' be reached. psCardNo is left for the cashier to enter, as the message carries no card
    ''' number.
    ''' </summary>
    Public Shared Function ProcCardPay(ByVal psEDCType As String, ByVal pdAmt As Decimal, ByRef psCardNo As String, _
                                       ByVal psRefNo As String, ByRef psRespCode As String) As Boolean
        On Error GoTo ErrorHandler
        Dim loForm As fmEDC = Nothing
        Dim lsErr As String = ""

        ProcCardPay = False
        WriteLog("ProcCardPay:" & psEDCType & " " & pdAmt & " " & psRefNo)
        loForm = New fmEDC
        loForm.lblTitle.Text = _T("信用卡", "") & " " & psEDCType
        If loForm.SetRequest("", "", pdAmt, lsErr) = False Then
            psRespCode = lsErr
            WriteLog("ProcCardPay Fail:" & lsErr)
            GoTo ExitProc
        End If
        loForm.ShowDialog()
        If loForm.mbDone = False Then
            If loForm.msRespCode <> "" Then psRespCode = loForm.msRespCode Else psRespCode = loForm.msError
            WriteLog("ProcCardPay Fail:" & loForm.msError)
            GoTo ExitProc
        End If
        psRespCode = loForm.msApprCode
        WriteLog("ProcCardPay OK:" & psRefNo & " " & pdAmt & " " & loForm.msApprCode)
        ProcCardPay = True
ExitProc:
        On Error Resume Next
        If loForm IsNot Nothing Then loForm.Dispose()
        Exit Function
ErrorHandler:
        psRespCode = Err.Description
        ErrorProc("fmEDC_ProcCardPay")
        Resume ExitProc
    End Function

    ''' <summary>
    ''' An e-payment of pdAmt on the terminal of type psEDCType: a credit card (TransType and HostID
    ''' as set) or an e-ticket card, whose host is 02 悠遊卡, 03 一卡通, 04 愛金卡. An approved
    ''' payment is logged in VCardLog (TxnType the card kind, Remark the approval code, RefCheckNo
    ''' the POS ID until the check is saved) and puData.VCardLog_RNo gets the row. False with
    ''' puData.ErrorMsg when the terminal refused or could not be reached.
    ''' </summary>
    Public Shared Function ProcEDC_EXT(ByVal psEDCType As String, ByVal pnTxnType As EXT_TxnType, ByVal pdAmt As Decimal, _
                                       ByRef puData As UDT_EDCData_EXT) As Boolean
        On Error GoTo ErrorHandler
        Dim loForm As fmEDC = Nothing
        Dim loLog As VCardLog
        Dim lsHostID As String, lsKind As String
        Dim lsErr As String = ""

        ProcEDC_EXT = False
        puData.VCardLog_RNo = ""
        puData.HasCarrierCode = "0"
        puData.CarrierType = ""
        puData.CarrierCode = ""
        puData.ErrorMsg = ""
        Select Case pnTxnType
            Case EXT_TxnType.Ticket_U
                lsKind = _T("悠遊卡", "")
            Case EXT_TxnType.Ticket_Y
                lsKind = _T("一卡通", "")
            Case EXT_TxnType.Ticket_A
                lsKind = _T("愛金卡", "")
            Case Else
                lsKind = _T("信用卡", "")
        End Select
        If pnTxnType = EXT_TxnType.CreditCard Then
            lsHostID = ""
        Else
            lsHostID = Format(CInt(pnTxnType), "00")
        End If
        WriteLog("ProcEDC_EXT:" & psEDCType & " " & lsKind & " " & pdAmt)

        loForm = New fmEDC
        loForm.lblTitle.Text = lsKind & " " & psEDCType
        If loForm.SetRequest("", lsHostID, pdAmt, lsErr) = False Then
            puData.ErrorMsg = lsErr
            WriteLog("ProcEDC_EXT Fail:" & lsErr)
            GoTo ExitProc
        End If
        loForm.ShowDialog()
        If loForm.mbDone = False Then
            puData.ErrorMsg = loForm.msError
            WriteLog("ProcEDC_EXT Fail:" & loForm.msError)
            GoTo ExitProc
        End If

        loLog = New VCardLog
        loLog.TxnType = lsKind
        loLog.CardNo = ""
        loLog.TxnAmt = pdAmt
        loLog.TxnPoint = 0
        loLog.Remark = loForm.msApprCode
        loLog.POSID = gPOSID
        loLog.RefCheckNo = gPOSID
        loLog.TxnDate = gOPDate
        loLog.TxnDept = gStoreID
        loLog.UserID = gUserID
        If loLog.AddNew(goFC) = False Then
            WriteLog("EDC作業, " & gPOSID & " : 寫入VCardLog失敗")
        Else
            puData.VCardLog_RNo = CStr(loLog.RNo)
        End If
        WriteLog("ProcEDC_EXT OK:" & lsKind & " " & pdAmt & " " & loForm.msApprCode & " RNo:" & puData.VCardLog_RNo)
        ProcEDC_EXT = True
ExitProc:
        On Error Resume Next
        If loForm IsNot Nothing Then loForm.Dispose()
        Exit Function
ErrorHandler:
        puData.ErrorMsg = Err.Description
        ErrorProc("fmEDC_ProcEDC_EXT")
        Resume ExitProc
    End Function

End Class
