Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The invoice print job of the POS: the data of one invoice and the printouts of the invoice
''' printer (BK3\IP\InvPrintType and InvPrintPort, set by setInvPrinter): the e-invoice certificate
''' (電子發票證明聯, T70E2) with its bar code and two QR codes, the transaction detail list and the
''' detail list of an invoice kept on a carrier or donated. The printer takes ESC/POS with Chinese in
''' Big5, through bmBase's device helpers (a port the DEVFILE setting maps to a file writes there).
''' </summary>
Public Class InvPrinter

    ' Characters of a line (Font A on the 57 mm invoice roll).
    Private Const mnCols As Integer = 32
    ' Item lines on one pre-printed paper invoice (a roll invoice printer such as RP420).
    Private Const mnPageLines As Integer = 10
    ' The initial vector of the QR code's verification field (the tax authority's QR code rule).
    Private Const msQRIV As String = "Dt8lyToo17X/XkXaQvihuA=="

    ''' <summary>Printer type: T70E2 (e-invoice thermal printer), RP420 (paper roll invoices).</summary>
    Public InvPrintType As String = ""
    ''' <summary>Printer port (COM1, LPT1, a printer name ...).</summary>
    Public InvPrintPort As String = ""
    ''' <summary>Invoice form, parameter InvType ("3" three-part).</summary>
    Public InvType As String = ""

    Public InvNO As String = ""
    Public InvDate As String = ""
    ''' <summary>Time the invoice was issued (HH:mm:ss); "" prints the time now.</summary>
    Public InvTime As String = ""
    Public InvAmt As Decimal = 0
    Public InvPreTaxAmt As Decimal = 0
    ''' <summary>Tax-free amount.</summary>
    Public NTAmt As Decimal = 0
    ''' <summary>Amount added to the check (OCHECK.Tax).</summary>
    Public TaxAdd As Decimal = 0
    Public OrderAmt As Decimal = 0
    Public SCharge As Decimal = 0
    Public Discount As Decimal = 0
    Public Cash As Decimal = 0
    Public Change As Decimal = 0
    ''' <summary>Carrier type: "0" mobile bar code, "1" citizen certificate.</summary>
    Public CarrierType As String = ""
    Public CarrierCode As String = ""
    ''' <summary>Donation code of the charity the invoice is given to.</summary>
    Public LoveCode As String = ""
    Public RandomCode As String = ""
    ''' <summary>Buyer's business number.</summary>
    Public BNo As String = ""
    Public BottomLine1 As String = ""
    Public BottomLine2 As String = ""
    Public Remark As String = ""
    Public CheckNo As String = ""
    Public HGONo As String = ""
    Public PayType As String = ""
    Public POSID As String = ""
    Public StoreID As String = ""
    Public TblName As String = ""
    Public UserID As String = ""
    Public VIPInfo As String = ""
    Public InvE_UCardLine_1 As String = ""
    Public InvE_UCardLine_2 As String = ""
    Public InvE_UCardLine_3 As String = ""
    Public InvE_UCardLine_4 As String = ""
    Public InvE_UCardLine_5 As String = ""

    Private moBuf As List(Of Byte)

    ''' <summary>
    ''' Pages the invoice takes. A thermal roll (T70E2) prints any length on one; a pre-printed paper
    ''' invoice holds 10 item lines, counted from the check's open ORDERI rows and the bottom lines.
    ''' </summary>
    Public ReadOnly Property PageCount() As Integer
        Get
            On Error GoTo ErrorHandler
            Dim loRS As FitsRS
            Dim lnLines As Integer
            PageCount = 1
            If InvPrintType = "" Or InvPrintType = "T70E2" Or CheckNo = "" Then Exit Property
            loRS = goFC.ExecuteP("SELECT count(*) AS Cnt FROM ORDERI WHERE RefCheckNo = ? AND OPDate IS NULL AND Qty <> 0", CheckNo)
            If Not loRS.EOF Then lnLines = CInt(ValFS(loRS("Cnt")))
            If BottomLine1 <> "" Then lnLines += 1
            If BottomLine2 <> "" Then lnLines += 1
            If lnLines > mnPageLines Then PageCount = (lnLines + mnPageLines - 1) \ mnPageLines
            Exit Property
ErrorHandler:
            ErrorSave("InvPrinter.PageCount", CheckNo)
        End Get
    End Property

#Region "printouts"

    ''' <summary>
    ''' Prints the e-invoice certificate: the company, 電子發票證明聯 (補印 when pbReprint), the term,
    ''' the number, date and time, random code and total, seller and buyer, the Code 39 bar code and
    ''' the two QR codes with the item lines paLines ("name,qty,price,amount"). With no invoice
    ''' number it prints a test page. False when the printer does not open.
    ''' </summary>
    Public Function PrintInv_T70E2(ByVal paLines As List(Of String), ByVal pbReprint As Boolean) As Boolean
        On Error GoTo ErrorHandler
        Dim lsSeller As String
        Dim lsCompany As String
        Dim lsLine As String
        PrintInv_T70E2 = False
        If paLines Is Nothing Then paLines = New List(Of String)
        lsCompany = goFC.Param("InvHead0", "")
        lsSeller = SellerBNo()
        BeginDoc()
        If InvNO = "" Then
            Align(1)
            CharSize(True)
            If lsCompany <> "" Then TextLine(lsCompany)
            TextLine(_T("發票機測試", ""))
            CharSize(False)
            TextLine(InvPrintType & " " & InvPrintPort)
            TextLine(Format(Now, "yyyy-MM-dd HH:mm:ss"))
            If lsSeller <> "" Then TextLine(_T("賣方", "") & " " & lsSeller)
            CutPaper()
            PrintInv_T70E2 = SendDoc()
            Exit Function
        End If
        If GetSetting("BK3", "IP", "chkInvEPrintLogo", "") = "Y" Then
            Cmd(&H1B, &H61, 1)
            Cmd(&H1C, &H70, 1, 0)
        End If
        Align(1)
        CharSize(True)
        If lsCompany <> "" Then TextLine(lsCompany)
        If pbReprint Then
            TextLine(_T("電子發票證明聯補印", ""))
        Else
            TextLine(_T("電子發票證明聯", ""))
        End If
        TextLine(TermText())
        TextLine(InvNoText())
        CharSize(False)
        Align(0)
        lsLine = DateText() & " " & TimeText()
        If BNo <> "" Then lsLine = lsLine & "  " & _T("格式", "") & " 25"
        TextLine(lsLine)
        TextLine(FixLenLeft(_T("隨機碼", "") & " " & RandomCode, 16) & _T("總計", "") & " " & InvNumText(InvAmt))
        lsLine = _T("賣方", "") & " " & lsSeller
        If BNo <> "" Then lsLine = FixLenLeft(lsLine, 16) & _T("買方", "") & " " & BNo
        TextLine(lsLine)
        If BNo <> "" Then
            TextLine(FixLenLeft(_T("銷售額", "") & " " & InvNumText(InvPreTaxAmt), 16) & _T("稅額", "") & " " & InvNumText(TaxAmt()))
        End If
        Align(1)
        BarCode39(TermCode() & InvNO & RandomCode)
        PrintQRPair(paLines, lsSeller)
        Align(0)
        If POSID <> "" Or CheckNo <> "" Then TextLine(_T("機號", "") & ":" & POSID & " " & _T("單號", "") & ":" & CheckNo)
        TextIf(TblName)
        TextIf(VIPInfo)
        TextIf(HGONo)
        TextIf(BottomLine1)
        TextIf(BottomLine2)
        TextIf(Remark)
        TextLine(_T("退貨憑電子發票證明聯正本辦理", ""))
        CutPaper()
        PrintInv_T70E2 = SendDoc()
        WriteLog("PrintInv_T70E2:" & InvNO & If(pbReprint, " R", ""))
        Exit Function
ErrorHandler:
        ErrorProc("PrintInv_T70E2:" & InvNO)
    End Function

    ''' <summary>
    ''' Prints the transaction detail list (交易明細, or the title psTitle) of the invoice: its head,
    ''' the item lines paLines, the total with sales and tax for a company buyer, then the bottom
    ''' lines. False when the printer does not open.
    ''' </summary>
    Public Function PrintInvEList2(ByVal paLines As List(Of String), Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo ErrorHandler
        If psTitle = "" Then psTitle = _T("交易明細", "")
        PrintInvEList2 = PrintList(paLines, psTitle, False)
        WriteLog("PrintInvEList2:" & InvNO)
        Exit Function
ErrorHandler:
        ErrorProc("PrintInvEList2:" & InvNO)
    End Function

    ''' <summary>
    ''' Prints the detail list of an invoice kept on a carrier or donated (no certificate is printed
    ''' for it): carrier type and code or the donation code, the random code and the item lines.
    ''' </summary>
    Public Function PrintInvCarrier(ByVal paLines As List(Of String)) As Boolean
        On Error GoTo ErrorHandler
        PrintInvCarrier = PrintList(paLines, _T("電子發票交易明細", ""), True)
        WriteLog("PrintInvCarrier:" & InvNO)
        Exit Function
ErrorHandler:
        ErrorProc("PrintInvCarrier:" & InvNO)
    End Function

    Private Function PrintList(ByVal paLines As List(Of String), ByVal psTitle As String, ByVal pbCarrier As Boolean) As Boolean
        Dim lsText As String
        Dim laFld() As String
        Dim lnItems As Integer = 0
        If paLines Is Nothing Then paLines = New List(Of String)
        BeginDoc()
        Align(1)
        CharSize(True)
        lsText = goFC.Param("InvHead0", "")
        If lsText <> "" Then TextLine(lsText)
        TextLine(psTitle)
        CharSize(False)
        TextIf(goFC.Param("InvHead2", ""))
        TextIf(goFC.Param("InvHead3", ""))
        Align(0)
        If InvNO <> "" Then TextLine(_T("發票號碼", "") & ":" & InvNoText())
        TextLine(_T("日期", "") & ":" & DateText() & " " & TimeText())
        If CheckNo <> "" Then TextLine(_T("帳單號碼", "") & ":" & CheckNo)
        If TblName <> "" Then TextLine(_T("桌號", "") & ":" & TblName)
        TextLine(_T("機號", "") & ":" & POSID & "  " & _T("人員", "") & ":" & UserID)
        If BNo <> "" Then TextLine(_T("買方統編", "") & ":" & BNo)
        If pbCarrier Then
            If CarrierCode <> "" Then
                Select Case CarrierType
                    Case "0"
                        lsText = _T("手機條碼", "")
                    Case "1"
                        lsText = _T("自然人憑證", "")
                    Case Else
                        lsText = _T("載具", "")
                End Select
                TextLine(lsText & ":" & CarrierCode)
            End If
            If LoveCode <> "" Then TextLine(_T("捐贈碼", "") & ":" & LoveCode)
            If RandomCode <> "" Then TextLine(_T("隨機碼", "") & ":" & RandomCode)
        End If
        TextLine(New String("-"c, mnCols))
        For Each lsLine As String In paLines
            laFld = Split(lsLine, ",")
            If UBound(laFld) >= 3 Then
                lnItems += 1
                TextLine(laFld(0))
                TextLine(Space(4) & FixLenLeft(laFld(1) & " x " & laFld(2), 16) & FixLenRight(laFld(3), 12))
            End If
        Next
        TextLine(New String("-"c, mnCols))
        TextLine(FixLenLeft(_T("共", "") & " " & lnItems & " " & _T("項", ""), 12) & FixLenRight(_T("總計", "") & " " & InvNumText(InvAmt), 20))
        If SCharge <> 0 Then TextLine(FixLenRight(_T("服務費", "") & " " & InvNumText(SCharge), mnCols))
        If Discount <> 0 Then TextLine(FixLenRight(_T("折扣", "") & " " & InvNumText(Discount), mnCols))
        If BNo <> "" Or InvType = "3" Then
            TextLine(FixLenRight(_T("銷售額", "") & " " & InvNumText(InvPreTaxAmt), mnCols))
            TextLine(FixLenRight(_T("稅額", "") & " " & InvNumText(TaxAmt()), mnCols))
        End If
        If NTAmt <> 0 Then TextLine(FixLenRight(_T("免稅額", "") & " " & InvNumText(NTAmt), mnCols))
        If Cash <> 0 Then
            TextLine(FixLenRight(_T("現金", "") & " " & InvNumText(Cash), mnCols))
            TextLine(FixLenRight(_T("找零", "") & " " & InvNumText(Change), mnCols))
        End If
        TextIf(BottomLine1)
        TextIf(BottomLine2)
        TextIf(VIPInfo)
        TextIf(HGONo)
        TextIf(Remark)
        TextIf(InvE_UCardLine_1)
        TextIf(InvE_UCardLine_2)
        TextIf(InvE_UCardLine_3)
        TextIf(InvE_UCardLine_4)
        TextIf(InvE_UCardLine_5)
        CutPaper()
        Return SendDoc()
    End Function

#End Region

#Region "what the invoice shows"

    ' The tax in the total: none when all is tax free.
    Private Function TaxAmt() As Decimal
        If NTAmt = InvAmt Then Return InvAmt - InvPreTaxAmt
        Return InvAmt - InvPreTaxAmt - NTAmt
    End Function

    ' The invoice's date, today when none is set.
    Private Function InvDay() As Date
        If IsDate(InvDate) Then Return CVDate(InvDate)
        Return Today
    End Function

    Private Function DateText() As String
        Return Format(InvDay(), "yyyy-MM-dd")
    End Function

    Private Function TimeText() As String
        If InvTime <> "" Then Return InvTime
        Return Format(Now, "HH:mm:ss")
    End Function

    ' The term as printed: 115年01-02月.
    Private Function TermText() As String
        Dim lsYear As String = "", lsTerm As String = ""
        getInvYearTerm(InvDay(), lsYear, lsTerm)
        Return lsYear & _T("年", "") & Format(CInt(lsTerm) - 1, "00") & "-" & lsTerm & _T("月", "")
    End Function

    ' The term as the bar code holds it: year and closing month, 11502.
    Private Function TermCode() As String
        Dim lsYear As String = "", lsTerm As String = ""
        getInvYearTerm(InvDay(), lsYear, lsTerm)
        Return lsYear & lsTerm
    End Function

    ' AB-12345678
    Private Function InvNoText() As String
        If Len(InvNO) <> 10 Then Return InvNO
        Return Left(InvNO, 2) & "-" & Mid(InvNO, 3)
    End Function

    ' The store's business number: BK3\IP\BNO, else the last 8 characters of parameter InvHead1.
    Private Function SellerBNo() As String
        Dim lsBNo As String = GetSetting("BK3", "IP", "BNO", "")
        If lsBNo = "" Then lsBNo = RightFS(Trim(goFC.Param("InvHead1", "")), 8)
        Return lsBNo
    End Function

#End Region

#Region "QR codes"

    ' The two QR codes side by side: the left one holds the invoice and the first items, the right
    ' one ("**") the items that follow. Needs the QR key BK3\IP\QRCode.
    Private Sub PrintQRPair(ByVal paLines As List(Of String), ByVal psSeller As String)
        Dim lsEnc As String
        Dim lsLeft As String, lsRight As String
        Dim lsItem As String
        Dim laFld() As String
        Dim lnDone As Integer = 0
        Dim lsDay As String
        lsEnc = QRVerify(InvNO & RandomCode)
        If lsEnc = "" Then
            WriteLog("InvPrinter:" & _T("未設定電子發票QRKey, 不印QR碼", "") & ":" & InvNO)
            Exit Sub
        End If
        lsDay = Format(InvDay().Year - 1911, "000") & Format(InvDay(), "MMdd")
        lsLeft = InvNO & lsDay & RandomCode
        lsLeft = lsLeft & Hex8(InvPreTaxAmt) & Hex8(InvAmt)
        lsLeft = lsLeft & If(BNo = "", "00000000", BNo) & FixLenRightWith0(psSeller, 8) & lsEnc
        lsRight = "**"
        Dim laItems As New List(Of String)
        For Each lsLine As String In paLines
            laFld = Split(lsLine, ",")
            If UBound(laFld) >= 3 Then laItems.Add(":" & Replace(laFld(0), ":", "：") & ":" & laFld(1) & ":" & laFld(2))
        Next
        Dim lsLeftItems As String = ""
        Dim lsRightItems As String = ""
        For Each lsItem In laItems
            If Encoding.UTF8.GetByteCount(lsLeft & lsLeftItems & lsItem) + 20 <= 200 And lsRightItems = "" Then
                lsLeftItems = lsLeftItems & lsItem
                lnDone += 1
            ElseIf Encoding.UTF8.GetByteCount(lsRight & lsRightItems & lsItem) <= 200 Then
                lsRightItems = lsRightItems & lsItem
                lnDone += 1
            Else
                Exit For
            End If
        Next
        lsLeft = lsLeft & ":**********:" & lnDone & ":" & laItems.Count & ":1" & lsLeftItems
        lsRight = lsRight & lsRightItems
        ' Page mode: both symbols on one band, then back to standard mode.
        Cmd(&H1B, &H4C)
        Cmd(&H1B, &H57, 0, 0, 0, 0, &H80, &H1, &HC8, 0)
        Cmd(&H1B, &H54, 0)
        Cmd(&H1D, &H24, 0, 0)
        Cmd(&H1B, &H24, &H10, 0)
        QRCode(lsLeft)
        Cmd(&H1D, &H24, 0, 0)
        Cmd(&H1B, &H24, &HD0, 0)
        QRCode(lsRight)
        Cmd(&HC)
    End Sub

    ' The verification field: invoice number and random code, AES-128-CBC with the QR key, Base64.
    Private Function QRVerify(ByVal psText As String) As String
        Dim lsKey As String = Trim(GetSetting("BK3", "IP", "QRCode", ""))
        Dim lbKey(15) As Byte
        Dim lbOut() As Byte
        Dim i As Integer
        If Len(lsKey) <> 32 Then Return ""
        For i = 0 To 15
            If Not Uri.IsHexDigit(lsKey.Chars(i * 2)) Or Not Uri.IsHexDigit(lsKey.Chars(i * 2 + 1)) Then Return ""
            lbKey(i) = Convert.ToByte(lsKey.Substring(i * 2, 2), 16)
        Next
        Using loAES As Aes = Aes.Create()
            loAES.Key = lbKey
            loAES.IV = Convert.FromBase64String(msQRIV)
            loAES.Mode = CipherMode.CBC
            loAES.Padding = PaddingMode.PKCS7
            Using loEnc As ICryptoTransform = loAES.CreateEncryptor()
                Dim lbIn() As Byte = Encoding.ASCII.GetBytes(psText)
                lbOut = loEnc.TransformFinalBlock(lbIn, 0, lbIn.Length)
            End Using
        End Using
        Return Convert.ToBase64String(lbOut)
    End Function

    ' An amount as 8 hexadecimal digits.
    Private Function Hex8(ByVal pdAmt As Decimal) As String
        Dim lnAmt As Long = CLng(Math.Round(pdAmt, 0, MidpointRounding.AwayFromZero))
        If lnAmt < 0 Then lnAmt = 0
        Return Right("00000000" & Hex(lnAmt), 8)
    End Function

#End Region

#Region "ESC/POS"

    Private Sub BeginDoc()
        moBuf = New List(Of Byte)
        AddCmd(BCMD_Reset())
        ' FS &: Chinese (Big5) character mode.
        Cmd(&H1C, &H26)
    End Sub

    Private Sub Cmd(ByVal ParamArray paBytes() As Integer)
        For Each n As Integer In paBytes
            moBuf.Add(CByte(n And &HFF))
        Next
    End Sub

    ' A command of the EPSON_TM builders: one character a byte.
    Private Sub AddCmd(ByVal psCmd As String)
        For Each c As Char In psCmd
            moBuf.Add(CByte(AscW(c) And &HFF))
        Next
    End Sub

    Private Sub TextLine(ByVal psText As String)
        moBuf.AddRange(gBig5.GetBytes(psText & ""))
        moBuf.Add(&HA)
    End Sub

    Private Sub TextIf(ByVal psText As String)
        If Trim(psText & "") <> "" Then TextLine(psText)
    End Sub

    ' 0 left, 1 centre, 2 right.
    Private Sub Align(ByVal pnAlign As Integer)
        AddCmd(BCMD_SetAlign(pnAlign))
    End Sub

    ' Double height and width, or normal size.
    Private Sub CharSize(ByVal pbDouble As Boolean)
        If pbDouble Then
            AddCmd(BCMD_SetDHDW())
        Else
            AddCmd(BCMD_SetSHSW(0, 0))
        End If
    End Sub

    ' GS k 69: Code 39, 50 dots high, narrow module, no text under it.
    Private Sub BarCode39(ByVal psData As String)
        Dim lbData() As Byte = Encoding.ASCII.GetBytes(psData)
        Cmd(&H1D, &H68, 50)
        Cmd(&H1D, &H77, 1)
        Cmd(&H1D, &H48, 0)
        Cmd(&H1D, &H6B, 69, lbData.Length)
        moBuf.AddRange(lbData)
        moBuf.Add(&HA)
    End Sub

    ' Model 2, 3 dots a module, error correction L.
    Private Sub QRCode(ByVal psData As String)
        moBuf.AddRange(ESC_QRCode_CMD(50, 3, 48, psData))
    End Sub

    Private Sub CutPaper()
        AddCmd(BCMD_Feed(3))
        AddCmd(BCMD_CutV())
    End Sub

    ' Sends the printout to the invoice printer.
    Private Function SendDoc() As Boolean
        Dim lhPrn As IntPtr
        SendDoc = False
        If Not EscP_Open(InvPrintPort, lhPrn) Then
            vMsg = _T("發票機無法連線", "") & ":" & InvPrintType & "/" & InvPrintPort
            WriteLog("InvPrinter:" & vMsg)
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If
        SendDoc = EscP_Bytes(lhPrn, moBuf.ToArray())
        EscP_Close(lhPrn)
    End Function

#End Region

End Class
