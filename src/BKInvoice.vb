''' <summary>
''' An invoice issued by the invoice program BKInvoice.exe in the program folder, the way the POS
''' prints invoices outside the AP7 invoice module. PrintInv hands the check's invoice data over in
''' the settings BK3\BKInvoice (the database and user are in ID_KIT\ADOCntStr\AP7 and SYS\ID\UserID,
''' which the callers write), runs BKInvoice.exe with the check number and waits for it; the
''' invoice counts as issued when an INVOICE row of the check exists afterwards.
''' </summary>
Public Class BKInvoice

    ' Seconds to wait for BKInvoice.exe.
    Private Const mnTimeOut As Integer = 60

    Public CheckNo As String = ""
    ''' <summary>Buyer's business number.</summary>
    Public BNo As String = ""
    ''' <summary>Card number the check was paid with.</summary>
    Public CardNo As String = ""
    Public VIPNo As String = ""
    ''' <summary>Message of the sale (change) for the invoice's bottom line.</summary>
    Public ProcMsg As String = ""
    Public INVE_CarrierCode As String = ""
    Public INVE_CarrierType As String = ""
    Public INVE_LoveCode As String = ""
    ''' <summary>Invoice amount the cashier set instead of the check's ("" = the check's).</summary>
    Public INVE_SetInvAmt As String = ""
    ''' <summary>Why PrintInv failed.</summary>
    Public ErrorMsg As String = ""

    ''' <summary>
    ''' Issues and prints the invoice of CheckNo through BKInvoice.exe. False, with ErrorMsg, when
    ''' the program is not installed, does not finish, or leaves no invoice for the check.
    ''' </summary>
    Public Function PrintInv() As Boolean
        On Error GoTo ErrorHandler
        Dim lsProg As String
        Dim loRS As FitsRS
        PrintInv = False
        ErrorMsg = ""
        lsProg = App.Path & "\BKInvoice.exe"
        If Not FileExists(lsProg) Then
            ErrorMsg = _T("發票列印程式(BKInvoice.exe)未安裝!", "")
            WriteLog("BKInvoice.PrintInv:" & ErrorMsg)
            Exit Function
        End If
        If CheckNo = "" Then
            ErrorMsg = _T("沒有帳單號碼", "")
            Exit Function
        End If
        SaveSetting("BK3", "BKInvoice", "CheckNo", CheckNo)
        SaveSetting("BK3", "BKInvoice", "BNo", BNo)
        SaveSetting("BK3", "BKInvoice", "CardNo", CardNo)
        SaveSetting("BK3", "BKInvoice", "VIPNo", VIPNo)
        SaveSetting("BK3", "BKInvoice", "ProcMsg", ProcMsg)
        SaveSetting("BK3", "BKInvoice", "CarrierCode", INVE_CarrierCode)
        SaveSetting("BK3", "BKInvoice", "CarrierType", INVE_CarrierType)
        SaveSetting("BK3", "BKInvoice", "LoveCode", INVE_LoveCode)
        SaveSetting("BK3", "BKInvoice", "SetInvAmt", INVE_SetInvAmt)
        SaveSetting("BK3", "BKInvoice", "ErrorMsg", "")
        WriteLog("BKInvoice.PrintInv:" & CheckNo)
        If Not ShellAndWait("""" & lsProg & """ " & CheckNo, 1, mnTimeOut) Then
            ErrorMsg = _T("發票列印程式未完成:", "") & CheckNo
            WriteLog("BKInvoice.PrintInv:" & ErrorMsg)
            Exit Function
        End If
        loRS = goFC.ExecuteP("SELECT InvNo FROM INVOICE WHERE CheckNo = ? AND DelMark = '' ORDER BY RNo", CheckNo)
        If loRS.EOF Then
            ErrorMsg = GetSetting("BK3", "BKInvoice", "ErrorMsg", "")
            If ErrorMsg = "" Then ErrorMsg = _T("沒有開立發票:", "") & CheckNo
            WriteLog("BKInvoice.PrintInv:" & ErrorMsg)
            Exit Function
        End If
        WriteLog("BKInvoice.PrintInv:" & CheckNo & " => " & loRS("InvNo"))
        PrintInv = True
        Exit Function
ErrorHandler:
        ErrorMsg = Err.Description
        ErrorSave("BKInvoice.PrintInv", CheckNo)
    End Function

End Class
