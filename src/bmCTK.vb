Imports System.IO
Imports System.Text

''' <summary>
''' Requests to the outside gateway program C:\CTK\CTK.exe, which talks to the ticket, member
''' and payment services (HIQT, LPAY, CKLP, OCBS, TF_M, S123, DRADAVEX2, MOHT…).
''' ProcCTK writes the request fields to C:\CTK\CTK_IN.TXT, one "Name=Value" line each, runs
''' CTK.exe with the request and reply file names as its arguments, waits for it to end and reads
''' the reply fields back from C:\CTK\CTK_OUT.TXT in the same form. A reply that carries an
''' ErrorMsg is a failed request. A ticket request sent without a service gets the ticket's
''' service back in TKAPID. Without the folder or the program the request fails with the
''' message the POS start shows for it.
''' </summary>
Public Module bmCTK

    ''' <summary>The gateway folder; the POS start checks the same folder and program.</summary>
    Public Const CTK_DIR As String = "C:\CTK"
    Private Const CTK_EXE As String = "CTK.exe"
    Private Const CTK_IN As String = "CTK_IN.TXT"
    Private Const CTK_OUT As String = "CTK_OUT.TXT"
    ' Seconds to wait for the gateway when the caller sets no CALL_TIME_OUT.
    Private Const CTK_DEF_TIMEOUT As Integer = 30

    ''' <summary>
    ''' One request to the gateway and its reply. The first group is sent; the second is filled
    ''' from the reply. CTK_RCode is a four-character code and stays four spaces when no reply
    ''' came back.
    ''' </summary>
    Public Structure UDT_CTK
        Public TKAPID As String         '交易卡種AP (service)
        Public TxnType As String        '交易類別
        Public TKNo As String           '票號/卡號
        Public TKType As String
        Public CTK_Request As String    '交易內容, comma separated
        Public LINE_PayInfo As String
        Public JKOS_PayInfo As String
        Public LINE_CardNo As String    'sent, and replaced by the reply when it gives one
        Public Quantity As String
        Public StoreNo As String
        Public TxnAmt As Decimal        'payment amount: a non-zero amount is logged in VCardLog
        Public CALL_TIME_OUT As Integer 'seconds

        <VBFixedString(4)> Public CTK_RCode As String
        Public RMSG As String
        Public ErrorMsg As String
        Public CTK_TxnID As String
        Public TKPrice As Decimal
        Public VCardLog_RNo As String
    End Structure

    Private Function CTKFile(ByVal psName As String) As String
        Return AddBackslash(CTK_DIR) & psName
    End Function

    ' The full path of psFile on this system.
    Private Function FullName(ByVal psFile As String) As String
        Return Path.GetFullPath(FixPath(psFile))
    End Function

    ' One line of the request: line breaks in a value would start a new field, so they become spaces.
    Private Function CTKLine(ByVal psName As String, ByVal pvValue As Object) As String
        Dim s As String = pvValue & ""
        s = Replace(Replace(s, vbCr, " "), vbLf, " ")
        Return psName & "=" & s
    End Function

    ''' <summary>
    ''' Sends puCTK to the gateway and reads its reply into puCTK. True when the gateway answered
    ''' without an ErrorMsg; the service's own answer is then in CTK_RCode and RMSG. On False
    ''' ErrorMsg says why, and RMSG holds whatever reply text came back. A successful request
    ''' with a TxnAmt (a LINE Pay payment or refund) is logged in VCardLog and VCardLog_RNo gets
    ''' the row's RNo. pbShowWait shows the wait cursor while the gateway runs.
    ''' </summary>
    Public Function ProcCTK(ByRef puCTK As UDT_CTK, Optional ByVal pbShowWait As Boolean = True) As Boolean
        On Error GoTo ErrorHandler
        Dim lsIn As String, lsOut As String, lsExe As String
        Dim lsCmd As String, lsLine As String, lsName As String, lsValue As String
        Dim lnTimeOut As Integer, n As Integer
        Dim sb As New StringBuilder

        ProcCTK = False
        puCTK.CTK_RCode = Space(4)
        puCTK.RMSG = ""
        puCTK.ErrorMsg = ""
        puCTK.CTK_TxnID = ""
        puCTK.TKPrice = 0
        puCTK.VCardLog_RNo = ""

        lsExe = CTKFile(CTK_EXE)
        lsIn = CTKFile(CTK_IN)
        lsOut = CTKFile(CTK_OUT)
        If DirExists(CTK_DIR) = False Then
            puCTK.ErrorMsg = _T("找不到C:\CTK資料夾!", "")
            WriteLog("ProcCTK:" & puCTK.TKAPID & "/" & puCTK.TxnType & " " & puCTK.ErrorMsg)
            Exit Function
        End If
        If FileExists(lsExe) = False Then
            puCTK.ErrorMsg = _T("CTK介面程式C:\CTK\CTK.exe找不到!", "")
            WriteLog("ProcCTK:" & puCTK.TKAPID & "/" & puCTK.TxnType & " " & puCTK.ErrorMsg)
            Exit Function
        End If

        lnTimeOut = puCTK.CALL_TIME_OUT
        If lnTimeOut <= 0 Then lnTimeOut = CTK_DEF_TIMEOUT

        With puCTK
            sb.AppendLine(CTKLine("TKAPID", .TKAPID))
            sb.AppendLine(CTKLine("TxnType", .TxnType))
            sb.AppendLine(CTKLine("TKNo", .TKNo))
            sb.AppendLine(CTKLine("TKType", .TKType))
            sb.AppendLine(CTKLine("CTK_Request", .CTK_Request))
            sb.AppendLine(CTKLine("LINE_PayInfo", .LINE_PayInfo))
            sb.AppendLine(CTKLine("JKOS_PayInfo", .JKOS_PayInfo))
            sb.AppendLine(CTKLine("LINE_CardNo", .LINE_CardNo))
            sb.AppendLine(CTKLine("Quantity", .Quantity))
            sb.AppendLine(CTKLine("StoreNo", .StoreNo))
            sb.AppendLine(CTKLine("TxnAmt", .TxnAmt))
            sb.AppendLine(CTKLine("CALL_TIME_OUT", lnTimeOut))
        End With

        If pbShowWait Then Cursor.Current = Cursors.WaitCursor
        ' A reply left by an earlier request must not be read as this one's.
        If FileExists(lsOut) Then Kill(lsOut)
        If FileExists(lsIn) Then Kill(lsIn)
        If WriteText(sb.ToString.TrimEnd(vbCr, vbLf), lsIn) = False Then
            puCTK.ErrorMsg = _T("CTK交易檔寫入失敗", "") & ":" & lsIn
            GoTo ExitProc
        End If
        WriteLog("ProcCTK:" & puCTK.TKAPID & "/" & puCTK.TxnType & " " & puCTK.TKNo & " " & puCTK.CTK_Request)

        ' The program and the files are named with their full path.
        lsCmd = """" & FullName(lsExe) & """ """ & FullName(lsIn) & """ """ & FullName(lsOut) & """"
        If ShellAndWait(lsCmd, 0, lnTimeOut) = False Then
            puCTK.ErrorMsg = _T("CTK連線逾時或無法執行", "") & "(" & lnTimeOut & ")"
            GoTo ExitProc
        End If
        If FileExists(lsOut) = False Then
            puCTK.ErrorMsg = _T("CTK沒有回應", "")
            GoTo ExitProc
        End If

        For Each lsLine In Split(Replace(GetFileText(lsOut), vbCrLf, vbLf), vbLf)
            n = InStr(lsLine, "=")
            If n < 2 Then Continue For
            lsName = UCase(Trim(Left(lsLine, n - 1)))
            lsValue = Mid(lsLine, n + 1)
            Select Case lsName
                Case "CTK_RCODE"
                    puCTK.CTK_RCode = lsValue
                Case "RMSG"
                    puCTK.RMSG = lsValue
                Case "ERRORMSG"
                    puCTK.ErrorMsg = lsValue
                Case "CTK_TXNID"
                    puCTK.CTK_TxnID = lsValue
                Case "TKPRICE"
                    puCTK.TKPrice = CDec(ValFS(lsValue))
                Case "LINE_CARDNO"
                    puCTK.LINE_CardNo = lsValue
                Case "TKAPID"
                    puCTK.TKAPID = lsValue
            End Select
        Next
        WriteLog("ProcCTK Reply:" & puCTK.CTK_RCode & " " & puCTK.RMSG & " " & puCTK.ErrorMsg)
        If puCTK.ErrorMsg <> "" Then GoTo ExitProc

        If puCTK.TxnAmt <> 0 Then
            Call LogCTKPayment(puCTK)
        End If
        ProcCTK = True

ExitProc:
        On Error Resume Next
        If pbShowWait Then Cursor.Current = Cursors.Default
        If ProcCTK = False Then WriteLog("ProcCTK Fail:" & puCTK.TKAPID & "/" & puCTK.TxnType & " " & puCTK.ErrorMsg)
        Exit Function
ErrorHandler:
        puCTK.ErrorMsg = Err.Description
        ErrorSave("ProcCTK", puCTK.TKAPID & "/" & puCTK.TxnType & " " & Err.Description)
        Resume ExitProc
    End Function

    ''' <summary>
    ''' The VCardLog row of a gateway payment or refund: TxnType as sent, CardNo the gateway's
    ''' transaction ID (a refund sends it back) or else TKNo, Remark the service. RefCheckNo holds
    ''' the POS ID until the check is saved, as the POS does for its other card rows.
    ''' </summary>
    Private Sub LogCTKPayment(ByRef puCTK As UDT_CTK)
        On Error GoTo ErrorHandler
        Dim loLog As New VCardLog
        loLog.TxnType = puCTK.TxnType
        If puCTK.CTK_TxnID <> "" Then
            loLog.CardNo = puCTK.CTK_TxnID
        Else
            loLog.CardNo = puCTK.TKNo & ""
        End If
        loLog.TxnAmt = puCTK.TxnAmt
        loLog.TxnPoint = 0
        loLog.Remark = puCTK.TKAPID & ""
        loLog.POSID = gPOSID
        loLog.RefCheckNo = gPOSID
        loLog.TxnDate = gOPDate
        loLog.TxnDept = gStoreID
        loLog.UserID = gUserID
        If loLog.AddNew(goFC) = False Then
            WriteLog("CTK作業, " & gPOSID & " : 寫入VCardLog失敗")
            Exit Sub
        End If
        puCTK.VCardLog_RNo = CStr(loLog.RNo)
        Exit Sub
ErrorHandler:
        ErrorProc("bmCTK_LogCTKPayment")
    End Sub

    ''' <summary>
    ''' Sends a member's check (number, member, amount) to the Tagfans member service TF_M, so it
    ''' earns points; a voided check is sent again with the amount negated. A failure is logged and
    ''' shown, and the save or void goes on.
    ''' </summary>
    Public Function SendCheckDTF_M(ByVal psCheckNo As String, ByVal psVIPNo As String, ByVal pdAmt As Decimal) As Boolean
        On Error GoTo ErrorHandler
        Dim uCTK As UDT_CTK
        Dim lsMsg As String

        SendCheckDTF_M = False
        uCTK.TKAPID = "TF_M"
        uCTK.TxnType = "CHECKDATA"
        uCTK.TKNo = psVIPNo
        uCTK.CTK_Request = psCheckNo & "," & psVIPNo & "," & pdAmt
        If ProcCTK(uCTK, False) = False Then
            lsMsg = _T("會員消費資料傳送失敗", "") & ":" & psCheckNo & vbCrLf & uCTK.ErrorMsg
            WriteLog(lsMsg)
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If
        SendCheckDTF_M = True
        Exit Function
ErrorHandler:
        ErrorProc("SendCheckDTF_M")
    End Function

    ''' <summary>
    ''' Sends the items of a member's check to the OCBS member service before its points are
    ''' requested: LINE_PayInfo holds the lines of ORDERI for the check as
    ''' ItemCode|ItemName|Qty|Price|Amt, joined by "@". A failure is only logged, because the
    ''' points request that follows reports the gateway's state to the cashier.
    ''' </summary>
    Public Function SendDetail2OCard(ByVal psCheckNo As String) As Boolean
        On Error GoTo ErrorHandler
        Dim uCTK As UDT_CTK
        Dim loRS As FitsRS
        Dim lsList As String

        SendDetail2OCard = False
        lsList = ""
        loRS = goFC.ExecuteP("SELECT ItemCode, ItemName, Qty, Price, Amt FROM ORDERI WHERE RefCheckNo = ? ORDER BY RNo", psCheckNo)
        Do While Not loRS.EOF
            If ValFS(loRS("Qty")) <> 0 Then
                If lsList <> "" Then lsList = lsList & "@"
                lsList = lsList & loRS("ItemCode") & "|" & loRS("ItemName") & "|" & ValFS(loRS("Qty")) _
                    & "|" & ValFS(loRS("Price")) & "|" & ValFS(loRS("Amt"))
            End If
            loRS.MoveNext()
        Loop
        If lsList = "" Then Exit Function

        uCTK.TKAPID = "OCBS"
        uCTK.TxnType = "DETAIL"
        uCTK.CTK_Request = psCheckNo
        uCTK.LINE_PayInfo = lsList
        If ProcCTK(uCTK, False) = False Then
            WriteLog(_T("會員消費明細傳送失敗", "") & ":" & psCheckNo & " " & uCTK.ErrorMsg)
            Exit Function
        End If
        SendDetail2OCard = True
        Exit Function
ErrorHandler:
        ErrorProc("SendDetail2OCard")
    End Function

End Module
