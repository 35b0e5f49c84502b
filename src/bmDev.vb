''' <summary>
''' The POS devices: the cash drawer, the DI-166 scale's reply, the check of every printer the
''' settings name, and the brand of a credit card number. Ports and printers are opened through
''' bmBase (EscP_Open), so a device name mapped to a file (AP7\DEVFILE) gets the bytes there, and
''' a device that cannot be opened takes the "not connected" path.
''' </summary>
Public Module bmDev

    ''' <summary>
    ''' Opens the cash drawer of type psType on psPort (the AP7\WS DrawerType and DrawerPort, or the
    ''' menu's text boxes). EPSON and WINDRV (a TM printer, psPort its printer name) get the ESC/POS
    ''' drawer kick ESC p 0 25 250; STAR gets BEL. False, after a message, when the type is unknown
    ''' or the port cannot be opened.
    ''' </summary>
    Public Function OPENCASHDRAWER(ByVal psType As String, ByVal psPort As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lhPort As IntPtr
        Dim lbKick() As Byte
        Dim lsMsg As String

        OPENCASHDRAWER = False
        psType = UCase(Trim(psType & ""))
        psPort = Trim(psPort & "")
        Select Case psType
            Case "EPSON", "WINDRV"
                lbKick = New Byte() {27, 112, 0, 25, 250}
            Case "STAR"
                lbKick = New Byte() {7}
            Case ""
                WriteLog(_T("錢箱型式未設定", ""))
                Exit Function
            Case Else
                lsMsg = _T("錢箱型式錯誤:", "") & psType
                WriteLog(lsMsg)
                frmMsg.ShowMsg(lsMsg, "", False)
                Exit Function
        End Select
        If psPort = "" Then
            WriteLog(_T("錢箱連接埠未設定", ""))
            Exit Function
        End If

        If EscP_Open(psPort, lhPort) = False Then
            lsMsg = _T("錢箱連接埠開啟錯誤:", "") & psPort
            WriteLog(lsMsg)
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If
        OPENCASHDRAWER = EscP_Bytes(lhPort, lbKick)
        EscP_Close(lhPort)
        WriteLog("OPENCASHDRAWER:" & psType & "/" & psPort & " " & OPENCASHDRAWER)
        Exit Function
ErrorHandler:
        ErrorProc("OPENCASHDRAWER")
    End Function

    ''' <summary>
    ''' Reads one reply of the DI-166 scale. The scale sends 20-character frames
    ''' "ST,GS,+00001.234kg" CR LF: status (ST stable, US unstable, OL overload), kind (GS gross,
    ''' NT net), the signed weight and its unit. psBuf is what one read gave; a frame cut in two by
    ''' the read is put back together at its line end. On True pdWeight is the weight, psUnit its
    ''' unit and psMsg the frame; on False psMsg says why: UNSTABLE, OVERLOAD or ERRORDATA.
    ''' </summary>
    Public Function parse_DI166Buf(ByVal psBuf As String, ByRef pdWeight As Decimal, ByRef psUnit As String, ByRef psMsg As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lsFrame As String, lsValue As String, lsNum As String, lsUnit As String
        Dim laField() As String
        Dim n As Integer, i As Integer
        Dim c As Char

        parse_DI166Buf = False
        pdWeight = 0
        psMsg = "ERRORDATA"
        lsFrame = psBuf & ""
        n = InStr(lsFrame, vbLf)
        If n > 0 Then
            ' The part after the line end starts a frame; the part before it ends the same frame
            ' when the reads keep step with the 20-character frames.
            lsFrame = Mid(lsFrame, n + 1) & Left(lsFrame, n - 1)
        End If
        lsFrame = Trim(Replace(Replace(lsFrame, vbCr, ""), vbLf, ""))

        laField = Split(lsFrame, ",")
        If UBound(laField) <> 2 Then Exit Function
        Select Case UCase(Trim(laField(0)))
            Case "ST"
            Case "US"
                psMsg = "UNSTABLE"
                Exit Function
            Case "OL"
                psMsg = "OVERLOAD"
                Exit Function
            Case Else
                Exit Function
        End Select

        lsValue = Replace(laField(2), " ", "")
        lsNum = ""
        For i = 0 To lsValue.Length - 1
            c = lsValue.Chars(i)
            If Char.IsDigit(c) OrElse c = "."c OrElse ((c = "+"c OrElse c = "-"c) AndAlso i = 0) Then
                lsNum = lsNum & c
            Else
                Exit For
            End If
        Next
        lsUnit = Mid(lsValue, lsNum.Length + 1)
        If Replace(Replace(lsNum, "+", ""), "-", "") = "" OrElse IsNumeric(lsNum) = False Then Exit Function

        pdWeight = CDec(Val(lsNum))
        If lsUnit <> "" Then psUnit = lsUnit
        psMsg = lsFrame
        parse_DI166Buf = True
        Exit Function
ErrorHandler:
        psMsg = "ERRORDATA"
        ErrorSave("parse_DI166Buf", psBuf & "")
    End Function

    ' True when psName is a port or an address (sent to as ESC/POS), not a printer name.
    Private Function IsPortName(ByVal psName As String) As Boolean
        Dim s As String = UCase(Trim(psName))
        If s Like "COM#*" OrElse s Like "LPT#*" Then Return True
        Return s Like "#*.#*.#*.#*"
    End Function

    ''' <summary>
    ''' Checks every printer the settings name: this PC's printers (AP7\KP) and the kitchen
    ''' printers of KPORT. A port or address must open; a printer name must be installed. psMsg
    ''' gets one line a printer with its result. True when all of them answer.
    ''' </summary>
    Public Function CheckAllPrinters(ByRef psMsg As String) As Boolean
        On Error GoTo ErrorHandler
        Dim laKeys() As String = {"CPrinter", "BillPrinter", "OrderPrinter", "OK_Printer", "OB_Printer", _
                                  "PackPrinter", "ToGoPrinter", "LabelPrinter"}
        Dim loList As New List(Of String())
        Dim loDone As New List(Of String)
        Dim loRS As FitsRS
        Dim lsName As String, lsResult As String
        Dim lhPort As IntPtr
        Dim lbOK As Boolean, lbAll As Boolean

        CheckAllPrinters = False
        psMsg = ""
        For Each lsKey As String In laKeys
            lsName = Trim(GetSetting("AP7", "KP", lsKey, ""))
            If lsName <> "" Then loList.Add(New String() {lsKey, lsName})
        Next
        loRS = goFC.Execute("SELECT KPort, KPortName FROM KPORT ORDER BY KPort", 0)
        Do While Not loRS.EOF
            lsName = Trim(loRS("KPortName") & "")
            If lsName <> "" Then loList.Add(New String() {_T("出口", "") & loRS("KPort"), lsName})
            loRS.MoveNext()
        Loop

        lbAll = True
        For Each laItem As String() In loList
            lsName = laItem(1)
            If loDone.Contains(UCase(lsName)) Then
                Continue For
            End If
            loDone.Add(UCase(lsName))
            If IsPortName(lsName) Then
                lbOK = EscP_Open(lsName, lhPort)
                If lbOK Then EscP_Close(lhPort)
            Else
                lbOK = IsPrinterInstalled(lsName)
            End If
            If lbOK Then
                lsResult = _T("正常", "")
            Else
                lsResult = _T("無法連線", "")
                lbAll = False
            End If
            psMsg = psMsg & laItem(0) & ": " & lsName & " " & lsResult & vbCrLf
        Next
        If loList.Count = 0 Then psMsg = _T("沒有設定印表機", "")
        WriteLog("CheckAllPrinters:" & Replace(psMsg, vbCrLf, "; "))
        CheckAllPrinters = lbAll
        Exit Function
ErrorHandler:
        ErrorProc("CheckAllPrinters")
    End Function

    ''' <summary>
    ''' The brand of a credit card number by its leading digits: VISA, MASTER, JCB, AMEX, DINERS
    ''' or CUP (銀聯); "" when it is none of them.
    ''' </summary>
    Public Function GetCreditCardType(ByVal psCardNo As String) As String
        Dim s As String = Replace(Replace(Trim(psCardNo & ""), " ", ""), "-", "")
        Dim n2, n4 As Integer
        GetCreditCardType = ""
        If s.Length < 2 OrElse IsNumeric(s) = False Then Exit Function
        n2 = CInt(Left(s, 2))
        n4 = CInt(Left(s & "00", 4))
        If Left(s, 1) = "4" Then
            Return "VISA"
        ElseIf (n2 >= 51 And n2 <= 55) OrElse (n4 >= 2221 And n4 <= 2720) Then
            Return "MASTER"
        ElseIf n2 = 34 Or n2 = 37 Then
            Return "AMEX"
        ElseIf n2 = 35 Then
            Return "JCB"
        ElseIf n2 = 62 Then
            Return "CUP"
        ElseIf n2 = 36 Or n2 = 38 Or n2 = 39 Or (n4 >= 3000 And n4 <= 3059) Then
            Return "DINERS"
        End If
    End Function

End Module
