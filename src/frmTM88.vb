Option Strict Off
Option Explicit On

''' <summary>
''' The POS printouts: bills, to-go slips, order slips, kitchen and drink lists, packing slips,
''' kitchen tickets and item slips, table-change notes and pre-orders. Each reads the order, check
''' or pre-order it is handed and builds the slip as lines. A slip goes out as ESC/POS through the
''' bmBase.EscP_ helpers when its 送碼列印 setting (AP7/KP ...ESC) is Y or the printer is a port
''' or an IP address; otherwise it is printed on the Windows printer through vsp. A printer that
''' is not set, not installed or cannot be opened is logged and the function returns False.
''' </summary>
Public Class frmTM88

    ''' <summary>
    ''' A slip is kept as a list of these. The Slip* builders append them, and SlipEscP or SlipVSP
    ''' turns each one into printer output. Both printers read the same Size and Align codes, so a
    ''' new code needs handling in both.
    ''' </summary>
    Private Structure SlipLine
        Dim Text As String
        ' 0 normal, 1 double height, 2 double height and width
        Dim Size As Integer
        ' 0 left, 1 centre, 2 right
        Dim Align As Integer
        ''' <summary>
        ''' With Red set, SlipEscP switches the colour on before the line and back to colour 0 after
        ''' it, so the next line starts black. SlipVSP draws the line in red.
        ''' </summary>
        Dim Red As Boolean
        ' A raw command (QR code) sent instead of Text on ESC/POS.
        Dim Cmd() As Byte
    End Structure

    ''' <summary>
    ''' All builders in this form share this buffer. SlipBegin clears it, SlipAdd, SlipRule,
    ''' SlipPair and SlipQRCode append to it, and SlipPrint reads it. A slip has to be built and
    ''' printed in one pass, because a second SlipBegin before SlipPrint would empty it.
    ''' </summary>
    Private mLines As New List(Of SlipLine)
    ' The connection the printout reads from: the one the caller hands over, else goFC.
    Private moFC As FitsConnection
    ' Characters per line: 42 on 80mm paper, 32 on 58mm.
    Private mnWidth As Integer = 42

#Region "Printer helpers"
    ''' <summary>
    ''' Every query here goes through FC. PrintOrderS1 and Print_KList can therefore point a whole
    ''' build at the caller's connection by setting moFC. They set it back to Nothing at ExitHere,
    ''' so later calls fall back to goFC.
    ''' </summary>
    Private Function FC() As FitsConnection
        If moFC Is Nothing Then Return goFC
        Return moFC
    End Function

    ''' <summary>
    ''' True when psPrinter (or the printer an AP7/KP setting of that name holds, such as
    ''' "CPrinter") is an installed printer or a device the settings map to a file.
    ''' </summary>
    Public Function IsPrinterInstalled(ByVal psPrinter As String) As Boolean
        ' The name is resolved first. Passing a setting name such as CPrinter therefore checks the
        ' printer that setting holds, not a printer that is literally called CPrinter.
        Return frmVSPBlank.IsPrinterInstalled(ResolvePrinter(psPrinter))
    End Function

    ''' <summary>A printer named after an AP7/KP setting ("CPrinter", "BillPrinter"…) is the printer that setting holds.</summary>
    Private Function ResolvePrinter(ByVal psPrinter As String) As String
        ' & "" turns a Nothing argument into an empty string before Trim.
        Dim s As String = Trim(psPrinter & "")
        Dim sSet As String
        ' Any name ending in Printer is looked up as an AP7/KP setting. For example, "BillPrinter"
        ' whose setting holds "Kitchen1" resolves to "Kitchen1". If the setting is empty, the name
        ' passes through unchanged and is used as the printer name itself.
        If s Like "*Printer" Then
            sSet = GetSetting("AP7", "KP", s, "")
            If sSet <> "" Then s = sSet
        End If
        Return s
    End Function

    ''' <summary>ESC/POS for a port or an IP address, or when the 送碼列印 setting psESCKey is Y.</summary>
    Private Function UseEscP(ByVal psPrinter As String, ByVal psESCKey As String) As Boolean
        ' The name is upper-cased so "com1" and "lpt1" also match the port patterns below.
        Dim s As String = UCase(psPrinter)
        ' A Y in the station's ESC/POS setting forces ESC/POS even for a named Windows printer.
        ' Any other value leaves the choice to the printer name.
        If psESCKey <> "" Then
            If GetSetting("AP7", "KP", psESCKey, "") = "Y" Then Return True
        End If
        ' # matches exactly one digit, so "COM1", "LPT2:" and "COM12" count as ports, but a bare
        ' "COM" does not.
        If s Like "COM#*" Or s Like "LPT#*" Then Return True
        If s Like "#*.#*.#*.#*" Then Return True
        Return False
    End Function

    ''' <summary>Sends the line spacing (EscP_SpaceL, ESC 3 n) and character spacing (EscP_SpaceC, ESC SP n / FS S 0 n) set for this station.</summary>
    Public Sub EscSetSpace(ByVal hPrinter As IntPtr)
        On Error GoTo ErrorHandler
        Dim sValue As String
        ' Each spacing is sent only when its setting is non-empty. Stations without these settings
        ' keep whatever the printer has after the reset in SlipEscP.
        sValue = GetSetting("AP7", "KP", "EscP_SpaceL", "")
        If sValue <> "" Then
            ' The setting is rounded to Integer and masked with And 255 so the value fits in one
            ' byte. For example, a setting of 300 sends 44 (300 And 255).
            Call bmBase.EscP_Text(hPrinter, ChrW(27) & "3" & ChrW(CInt(ValFS(sValue)) And 255))
        End If
        sValue = GetSetting("AP7", "KP", "EscP_SpaceC", "")
        If sValue <> "" Then
            ' The same value is sent both as ESC SP and as FS S 0 n. The first sets the spacing
            ' for single-byte characters and the second for the printer's double-byte mode, so
            ' both kinds of text get it.
            Call bmBase.EscP_Text(hPrinter, ChrW(27) & " " & ChrW(CInt(ValFS(sValue)) And 255))
            Call bmBase.EscP_Text(hPrinter, ChrW(28) & "S" & ChrW(0) & ChrW(CInt(ValFS(sValue)) And 255))
        End If
ExitHere:
        Exit Sub
ErrorHandler:
        ' Errors are logged and swallowed here. SlipEscP goes on and prints the slip with the
        ' printer's default spacing.
        ErrorSave("frmTM88_EscSetSpace")
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' A param that is missing counts as No. The value is trimmed and upper-cased, so " y " means
    ''' Yes, but "1" or "Yes" does not.
    ''' </summary>
    Private Function ParamY(ByVal psParamID As String) As Boolean
        Dim s As String = ""
        If FC.GetParamValue(psParamID, s) = False Then Return False
        Return UCase(Trim(s)) = "Y"
    End Function

    ''' <summary>
    ''' A param that is missing reads as "", so callers only need to test for an empty string.
    ''' </summary>
    Private Function ParamText(ByVal psParamID As String) As String
        Dim s As String = ""
        If FC.GetParamValue(psParamID, s) = False Then s = ""
        Return Trim(s)
    End Function

    ''' <summary>
    ''' Zero, negative and non-numeric values all fall back to pnDefault. For example,
    ''' PrintCheckFontSize set to "0" or left empty gives 10 in SlipPrint, and a top margin of 0 and
    ''' an unset one both give 0.
    ''' </summary>
    Private Function ParamNum(ByVal psParamID As String, ByVal pnDefault As Double) As Double
        Dim s As String = ParamText(psParamID)
        If ValFS(s) <= 0 Then Return pnDefault
        Return ValFS(s)
    End Function

    ''' <summary>
    ''' Every amount goes through the program-wide format gAmtFmt, so all slips show money the same
    ''' way.
    ''' </summary>
    Private Function AmtStr(ByVal pvAmt As Object) As String
        Return FormatFS(ValFS(pvAmt), gAmtFmt)
    End Function

    ''' <summary>
    ''' Trailing zeros are dropped: 2 prints as "2", 1.5 as "1.5" and 0.333 as "0.33".
    ''' </summary>
    Private Function QtyStr(ByVal pvQty As Object) As String
        Return Format(ValFS(pvQty), "0.##")
    End Function
#End Region

#Region "Slip lines"
    ''' <summary>
    ''' Every build starts here. The width is reset to 42 before the 58mm setting is read, so a
    ''' 32-column slip never carries over into the next print. An empty key, as used by kitchen
    ''' tickets, notes and the test page, always gives 42.
    ''' </summary>
    Private Sub SlipBegin(ByVal ps58mmKey As String)
        mLines.Clear()
        mnWidth = 42
        If ps58mmKey <> "" Then
            If GetSetting("AP7", "KP", ps58mmKey, "") = "Y" Then mnWidth = 32
        End If
    End Sub

    Private Sub SlipAdd(ByVal psText As String, Optional ByVal pnSize As Integer = 0, Optional ByVal pnAlign As Integer = 0, Optional ByVal pbRed As Boolean = False)
        Dim l As New SlipLine
        l.Text = psText & ""
        l.Size = pnSize
        l.Align = pnAlign
        l.Red = pbRed
        mLines.Add(l)
    End Sub

    ''' <summary>
    ''' The rule is exactly one full slip line wide: 42 or 32 dashes, depending on SlipBegin.
    ''' </summary>
    Private Sub SlipRule()
        SlipAdd(New String("-"c, mnWidth))
    End Sub

    ''' <summary>psLeft and psRight on one line, psRight at the right edge; when they don't fit, psRight goes on the next line.</summary>
    Private Sub SlipPair(ByVal psLeft As String, ByVal psRight As String, Optional ByVal pnSize As Integer = 0, Optional ByVal pbRed As Boolean = False)
        ' Widths are counted in bytes with LenB, so a double-byte character takes two columns, as
        ' it does on the printer. Size 2 is double width, so it gets half the columns. Size 1 is
        ' only taller and keeps the full width.
        Dim nWidth As Integer = mnWidth
        Dim n As Integer
        If pnSize = 2 Then nWidth = mnWidth \ 2
        ' n is the room left for psLeft after psRight and one space. At 42 columns, psRight "120"
        ' gives n = 42 - 3 - 1 = 38, so a 20-byte item is brought to 38 columns and "120" ends at
        ' column 42. A 40-byte item does not fit, so it prints alone and "120" is right-aligned on
        ' the next line.
        n = nWidth - bmBase.LenB(psRight) - 1
        If bmBase.LenB(psLeft) <= n Then
            SlipAdd(FixLenLeft(psLeft, n) & " " & psRight, pnSize, 0, pbRed)
        Else
            SlipAdd(psLeft, pnSize, 0, pbRed)
            SlipAdd(FixLenRight(psRight, nWidth), pnSize, 0, pbRed)
        End If
    End Sub

    ''' <summary>
    ''' Text holds the QR data only for SlipVSP, which prints it as plain centred text. SlipEscP
    ''' sends Cmd instead.
    ''' </summary>
    Private Sub SlipQRCode(ByVal psData As String)
        Dim l As New SlipLine
        l.Text = psData
        l.Align = 1
        l.Cmd = EPSON_TM.ESC_QRCode_CMD(50, 6, 49, psData)
        mLines.Add(l)
    End Sub

    ''' <summary>
    ''' Prints the slip lines to psPrinter: ESC/POS (see UseEscP) or the Windows printer through
    ''' vsp, with the font size of param psFontParam and the top margin of param psTopParam.
    ''' </summary>
    Private Function SlipPrint(ByVal psPrinter As String, ByVal psESCKey As String, ByVal psFontParam As String, _
                               Optional ByVal psTopParam As String = "", Optional ByVal pbEscP As Boolean = False) As Boolean
        Dim sPrinter As String
        SlipPrint = False
        ' A setting name is resolved first. If that gives an empty name, the problem is logged and
        ' False is returned before any printer is touched.
        sPrinter = ResolvePrinter(psPrinter)
        If sPrinter = "" Then
            WriteLog(_T("出單機未設定", ""))
            Exit Function
        End If
        ' pbEscP lets TM_LPTorder and TestPrintU220 force ESC/POS whatever the name or setting
        ' says.
        If pbEscP Or UseEscP(sPrinter, psESCKey) Then
            SlipPrint = SlipEscP(sPrinter)
        Else
            ' The font size defaults to 10 and the top margin to 0 when their params are unset or
            ' not positive. The font and margin params matter only on this Windows printer path.
            SlipPrint = SlipVSP(sPrinter, ParamNum(psFontParam, 10), ParamNum(psTopParam, 0))
        End If
    End Function

    Private Function SlipEscP(ByVal psPrinter As String) As Boolean
        On Error GoTo ErrorHandler
        Dim hPrinter As IntPtr
        ' bOpen records that the handle was opened. The exit path closes it only in that case,
        ' including when an error happens partway through the slip.
        Dim bOpen As Boolean = False
        Dim l As SlipLine
        SlipEscP = False
        If bmBase.EscP_Open(psPrinter, hPrinter) = False Then
            WriteLog(_T("出單機無法開啟:", "") & psPrinter)
            Exit Function
        End If
        bOpen = True
        ' The reset comes first to clear any size, alignment or colour left over from an earlier
        ' job. The station's spacing is then applied on top of the reset.
        Call bmBase.EscP_Text(hPrinter, EPSON_TM.BCMD_Reset())
        EscSetSpace(hPrinter)
        For Each l In mLines
            ' Alignment and size are sent again for every line, so each line prints the same way
            ' whatever the line before it set.
            Call bmBase.EscP_Text(hPrinter, EPSON_TM.BCMD_SetAlign(l.Align))
            Select Case l.Size
                Case 1
                    Call bmBase.EscP_Text(hPrinter, EPSON_TM.BCMD_SetSHSW(16, 8))
                Case 2
                    Call bmBase.EscP_Text(hPrinter, EPSON_TM.BCMD_SetDHDW())
                Case Else
                    Call bmBase.EscP_Text(hPrinter, EPSON_TM.BCMD_SetSHSW(0, 0))
            End Select
            If l.Red Then Call bmBase.EscP_Text(hPrinter, EPSON_TM.BCMD_SetColor(1))
            ' A QR line sends its command bytes instead of its text, then a line feed to end the
            ' line, as text lines are ended.
            If l.Cmd IsNot Nothing Then
                Call bmBase.EscP_Bytes(hPrinter, l.Cmd)
                Call bmBase.EscP_Text(hPrinter, vbLf)
            Else
                Call bmBase.EscP_Text(hPrinter, l.Text & vbLf)
            End If
            If l.Red Then Call bmBase.EscP_Text(hPrinter, EPSON_TM.BCMD_SetColor(0))
        Next
        ' Normal size and left alignment are restored before the four-line feed and the cut that
        ' end every ESC/POS slip.
        Call bmBase.EscP_Text(hPrinter, EPSON_TM.BCMD_SetSHSW(0, 0) & EPSON_TM.BCMD_SetAlign(0))
        Call bmBase.EscP_Text(hPrinter, EPSON_TM.BCMD_Feed(4) & EPSON_TM.BCMD_CutV())
        SlipEscP = True
ExitHere:
        ' Resume Next keeps a failing close from jumping back into the handler, which would loop
        ' between ExitHere and ErrorHandler.
        On Error Resume Next
        If bOpen Then Call bmBase.EscP_Close(hPrinter)
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_SlipEscP")
        Resume ExitHere
    End Function

    Private Function SlipVSP(ByVal psPrinter As String, ByVal pnFontSize As Double, ByVal pnTopMargin As Double) As Boolean
        On Error GoTo ErrorHandler
        Dim l As SlipLine
        SlipVSP = False
        ' A Windows printer that is not installed is logged, and False is returned before a
        ' document is started.
        If IsPrinterInstalled(psPrinter) = False Then
            WriteLog(_T("出單機未安裝:", "") & psPrinter)
            Exit Function
        End If
        With vsp
            .Device = psPrinter
            .Preview = False
            ' The paper width follows the column count at 120 units per character: 42 columns give
            ' 5040 and 32 give 3840.
            .PaperWidth = mnWidth * 120
            .MarginLeft = 0
            .MarginRight = 0
            .MarginTop = pnTopMargin
            .MarginBottom = 0
            .LineSpacing = 100
            .SpaceBefore = 0
            .StartDoc()
            For Each l In mLines
                .TextColor = If(l.Red, Color.Red, Color.Black)
                Select Case l.Size
                    ' With the default base of 10 points, size 1 prints at 15, size 2 at 20 and
                    ' other sizes at 10. Any line above size 0 is also bold.
                    Case 1 : .FontSize = pnFontSize * 1.5
                    Case 2 : .FontSize = pnFontSize * 2
                    Case Else : .FontSize = pnFontSize
                End Select
                .FontBold = (l.Size > 0)
                Select Case l.Align
                    Case 1 : .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
                    Case 2 : .TextAlign = VSPrinter8Lib.TextAlignSettings.taRightBottom
                    Case Else : .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftBottom
                End Select
                .Paragraph = l.Text
            Next
            ' Black is restored before EndDoc so the next use of vsp does not start in red.
            .TextColor = Color.Black
            .EndDoc()
        End With
        SlipVSP = True
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_SlipVSP")
        Resume ExitHere
    End Function
#End Region

#Region "Bills"
    ''' <summary>
    ''' Prints the bill of check psCheckNo: the check (OCHECK), its table (ORDERH) and its lines
    ''' (ORDERI), with the shop header, totals, payments, psChangeMsg (cash and change) and the
    ''' slip remarks as the PrintCheck*/SlipRemark params ask. psTitle replaces the title.
    ''' The query screen's reprint passes pvFlag False; the bill prints the same either way.
    ''' </summary>
    Public Function PrintCheckS1(ByVal psPrinter As String, ByVal psCheckNo As String, Optional ByVal pvFlag As Boolean = False, _
                                 Optional ByVal psChangeMsg As String = "", Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo ErrorHandler
        Dim vSQL As String
        Dim rs As FitsRS
        Dim sTblName As String = "", sRemark As String = "", sCustTotal As String = ""
        Dim sText As String, sDscp As String
        Dim nCount As Integer
        Dim i As Integer
        Dim dPay As Decimal
        PrintCheckS1 = False

        ' The check row is read once and kept in rsCheck for the head, totals and payments. rs is
        ' reused for each of the later queries.
        vSQL = "SELECT * FROM OCHECK WHERE CheckNo = ?"
        Dim rsCheck As FitsRS = FC.ExecuteP(vSQL, psCheckNo)
        If rsCheck.EOF Then
            WriteLog(_T("列印帳單:找不到帳單", "") & psCheckNo)
            Exit Function
        End If

        ' One check can have several ORDERH rows. Their table names are gathered in RNo order into
        ' a comma list.
        vSQL = "SELECT TblName, Remark, CustTotal FROM ORDERH WHERE CheckNo = ? ORDER BY RNo"
        rs = FC.ExecuteP(vSQL, psCheckNo)
        Do While Not rs.EOF
            ' The trailing comma on both sides stops "A1" from matching inside "A10". For example,
            ' rows A1, A2, A1 give the list "A1,A2".
            If InStr(sTblName & ",", rs("TblName") & ",") <= 0 Then
                sTblName = sTblName & IIf(sTblName = "", "", ",") & rs("TblName")
            End If
            ' The first non-empty remark in RNo order is kept, and the remarks of later rows are
            ' ignored.
            If sRemark = "" Then sRemark = rs("Remark") & ""
            rs.MoveNext()
        Loop
        ' The head count comes from the check row, not from the order rows.
        sCustTotal = rsCheck("CustTotal") & ""

        SlipBegin("PrintCheck58mm")
        ' The shop header prints only when PrintCheckInvHead is on. InvHead0 prints double size
        ' and centred, InvHead1 to InvHead3 print as normal centred lines, and each one is skipped
        ' when empty.
        If ParamY("PrintCheckInvHead") Then
            sText = ParamText("InvHead0")
            If sText <> "" Then SlipAdd(sText, 2, 1)
            For i = 1 To 3
                sText = ParamText("InvHead" & i)
                If sText <> "" Then SlipAdd(sText, 0, 1)
            Next
        End If
        ' An explicit psTitle always wins. Otherwise a check without a BillTime is titled 帳單 and
        ' one with a BillTime is titled 結帳單.
        If psTitle <> "" Then
            sText = psTitle
        ElseIf rsCheck("BillTime") & "" = "" Then
            sText = _T("帳單", "")
        Else
            sText = _T("結帳單", "")
        End If
        SlipAdd("[" & sText & "]" & sTblName, 2, 1)
        SlipAdd("")
        ' PrintCheckNoTime hides both this number and date block and the print-time line at the
        ' foot. PrintCheckNoNo hides only the check number.
        If Not ParamY("PrintCheckNoTime") Then
            If Not ParamY("PrintCheckNoNo") Then
                SlipAdd(_T("結帳單號: ", "") & psCheckNo)
            End If
            sText = rsCheck("BillTime") & ""
            ' When the check has no BillTime, the current time is printed instead.
            If sText = "" Then sText = Format(Now, "HH:mm")
            SlipAdd(_T("日期: ", "") & FormatFS(rsCheck("CheckDate"), "yyyy/MM/dd") & "  " & _T("時間: ", "") & sText)
        End If
        SlipAdd(_T("桌次: ", "") & sTblName & "  " & _T("人數: ", "") & sCustTotal)
        If ParamY("PrintCheckHRemark") And sRemark <> "" Then
            SlipAdd(_T("備註: ", "") & sRemark)
        End If
        ' The VIP number always prints. The member's name is added only when a CUST row is found
        ' for it.
        If ParamY("PrintCheckVipName") And rsCheck("VIPNo") & "" <> "" Then
            sText = _T("會員: ", "") & rsCheck("VIPNo")
            rs = FC.ExecuteP("SELECT CustName FROM CUST WHERE CustNo = ?", rsCheck("VIPNo") & "")
            If Not rs.EOF Then sText = sText & " " & rs("CustName")
            SlipAdd(sText)
        End If
        ' An eight-digit CustNo is the buyer's tax number.
        sText = rsCheck("CustNo") & ""
        If Len(sText) = 8 And IsNumeric(sText) Then
            sDscp = ""
            ' The CUST lookup matches either CustNo or BNo. If PrintCheckCustName is off or
            ' nothing matches, only the number prints.
            If ParamY("PrintCheckCustName") Then
                rs = FC.ExecuteP("SELECT CustName FROM CUST WHERE CustNo = ? OR BNo = ?", sText, sText)
                If Not rs.EOF Then sDscp = " " & rs("CustName")
            End If
            SlipAdd(_T("統一編號: ", "") & sText & sDscp)
        End If
        SlipRule()
        ' This header row goes through SlipPair like the item rows, so the amount caption lines up
        ' at the right edge with the amounts below it.
        SlipPair(_T("品名 x 數量", ""), _T("金額", ""))
        SlipRule()

        ' With PrintCheckSort, lines with the same name, price caption, type, price and remark are
        ' merged into one, with Qty and Amt summed, in the order they first appeared. Without it,
        ' every row prints by order, send time and list number. Rows with TypeNo 999 are left out
        ' either way.
        If ParamY("PrintCheckSort") Then
            vSQL = "SELECT ItemName, PriceCap, ItemType, Remark, Sum(Qty) as Qty, Sum(Amt) as Amt FROM ORDERI "
            vSQL = vSQL & " WHERE RefCheckNo = ? AND TypeNo <> 999 "
            vSQL = vSQL & " GROUP BY ItemName, PriceCap, ItemType, Price, Remark ORDER BY Min(RNo)"
        Else
            vSQL = "SELECT * FROM ORDERI WHERE RefCheckNo = ? AND TypeNo <> 999 ORDER BY OrderPID, OrderTime, ListNo"
        End If
        rs = FC.ExecuteP(vSQL, psCheckNo)
        ' Both flags are read once, before the loop, rather than once per row.
        Dim bSkip As Boolean = ParamY("PrintCheckSkip")
        Dim bItemRemark As Boolean = ParamY("PrintCheckItemRemark")
        nCount = 0
        Do While Not rs.EOF
            ' Set-meal side dishes at no charge are left off with PrintCheckSkip.
            Select Case rs("ItemType") & ""
                Case "S2", "S3", "SX"
                    ' The GoTo also skips the count, so left-off side dishes do not add to 共計. A
                    ' side dish that has a charge still prints.
                    If bSkip And ValFS(rs("Amt")) = 0 Then GoTo NextItem
            End Select
            sText = rs("ItemName") & ""
            ' A price caption is added after a dash, so a row might read "Rice-Large x2" at its
            ' amount.
            If rs("PriceCap") & "" <> "" Then sText = sText & "-" & rs("PriceCap")
            SlipPair(sText & " x" & QtyStr(rs("Qty")), AmtStr(rs("Amt")))
            If bItemRemark And rs("Remark") & "" <> "" Then
                SlipAdd("   (" & rs("Remark") & ")")
            End If
            ' nCount counts printed lines, not quantity: two rows of x3 give 2.
            nCount = nCount + 1
NextItem:
            rs.MoveNext()
        Loop
        SlipRule()
        SlipAdd(_T("共計", "") & nCount & _T("項", ""))
        ' 消費額 always prints. Service, discount, deduction and 溢收 each print only when they are not
        ' zero.
        SlipPair(_T("消費額:", ""), AmtStr(rsCheck("OrderAmt")) & _T("元", ""))
        If ValFS(rsCheck("Service")) <> 0 Then SlipPair(_T("服務費:", ""), AmtStr(rsCheck("Service")) & _T("元", ""))
        If ValFS(rsCheck("Discount")) <> 0 Then SlipPair(_T("折扣:", ""), AmtStr(rsCheck("Discount")) & _T("元", ""))
        If ValFS(rsCheck("DeductAmt")) <> 0 Then SlipPair(_T("抵扣:", ""), AmtStr(rsCheck("DeductAmt")) & _T("元", ""))
        If ValFS(rsCheck("Tax")) <> 0 Then SlipPair(_T("溢收:", ""), AmtStr(rsCheck("Tax")) & _T("元", ""))
        SlipAdd("")
        ' The grand total prints double size and right-aligned between two blank lines.
        SlipAdd("[" & _T("總金額: ", "") & AmtStr(rsCheck("CheckAmt")) & _T("元", "") & "]", 2, 2)
        SlipAdd("")
        ' Cash and the four PayAmt slots print only when they are not zero. Each slot is labelled
        ' with the PayType description for its number, or with 付款 and the number when there is
        ' none.
        If ValFS(rsCheck("CashAmt")) <> 0 Then SlipPair(_T("現金:", ""), AmtStr(rsCheck("CashAmt")))
        For i = 1 To 4
            dPay = ValFS(rsCheck("PayAmt" & i))
            If dPay <> 0 Then
                sDscp = ""
                If FC.GetCodeDscp("PayType", CStr(i), sDscp) = False Then sDscp = _T("付款", "") & i
                SlipPair(sDscp & ":", AmtStr(dPay))
            End If
        Next
        ' A PayType outside the numbered slots is shown with everything that was not paid in cash.
        ' For example, a 500 check with 200 in cash shows 300 under that type's description, or
        ' under the code itself when it has no description.
        sText = rsCheck("PayType") & ""
        Select Case sText
            Case "", "1", "2", "3", "4"
            Case Else
                sDscp = ""
                If FC.GetCodeDscp("PayType", sText, sDscp) = False Then sDscp = sText
                SlipPair(sDscp & ":", AmtStr(ValFS(rsCheck("CheckAmt")) - ValFS(rsCheck("CashAmt"))))
        End Select
        ' The change message needs both the param and a text from the caller, and it prints double
        ' height.
        If ParamY("PrintCheckChange") And psChangeMsg <> "" Then
            SlipAdd(psChangeMsg, 1)
        End If
        If ParamY("PrintCheckInvNo") Then
            ' Every invoice of the check is listed in RNo order, except rows with DelMark X.
            rs = FC.ExecuteP("SELECT InvNo FROM INVOICE WHERE CheckNo = ? AND DelMark <> 'X' ORDER BY RNo", psCheckNo)
            Do While Not rs.EOF
                SlipAdd(_T("發票號碼: ", "") & rs("InvNo"))
                rs.MoveNext()
            Loop
        End If
        If Not ParamY("PrintCheckNoTime") Then
            SlipAdd(_T("列印時間: ", "") & Format(Now, "HH:mm:ss") & "  " & rsCheck("POSID") & "/" & rsCheck("UserID"))
        End If
        AddSlipRemark()
        ' Bills share the 58mm, ESC/POS and font-size settings (PrintCheck*) with to-go slips and
        ' pre-order slips.
        PrintCheckS1 = SlipPrint(psPrinter, "PrintCheckESC", "PrintCheckFontSize")
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_PrintCheckS1")
        Resume ExitHere
    End Function

    ''' <summary>The slip bottom remarks SlipRemark and SlipRemark1-4, centred.</summary>
    Private Sub AddSlipRemark()
        Dim i As Integer
        Dim s As String
        s = ParamText("SlipRemark")
        ' In a single-line If, both statements after Then are conditional. The blank spacer
        ' therefore appears only when SlipRemark is set, and SlipRemark1 to 4 follow without
        ' spacers.
        If s <> "" Then SlipAdd("") : SlipAdd(s, 0, 1)
        For i = 1 To 4
            s = ParamText("SlipRemark" & i)
            If s <> "" Then SlipAdd(s, 0, 1)
        Next
    End Sub

    ''' <summary>Prints the delivery (to-go) slip of check psCheckNo: table, customer remark, lines, amount due and payment.</summary>
    Public Function PrintToGo(ByVal psPrinter As String, ByVal psCheckNo As String) As Boolean
        On Error GoTo ErrorHandler
        Dim rs As FitsRS, rsCheck As FitsRS
        Dim sText As String
        PrintToGo = False
        rsCheck = FC.ExecuteP("SELECT * FROM OCHECK WHERE CheckNo = ?", psCheckNo)
        If rsCheck.EOF Then
            WriteLog(_T("列印派送單:找不到帳單", "") & psCheckNo)
            Exit Function
        End If
        SlipBegin("PrintCheck58mm")
        ' Only the first ORDERH row, the one with the lowest RNo, supplies the table name and the
        ' customer remark.
        rs = FC.ExecuteP("SELECT TblName, Remark, BillTime FROM ORDERH WHERE CheckNo = ? ORDER BY RNo", psCheckNo)
        sText = ""
        If Not rs.EOF Then sText = rs("TblName") & ""
        SlipAdd("[" & _T("派送單", "") & "]" & sText, 2, 1)
        SlipAdd("")
        SlipAdd(_T("單號: ", "") & psCheckNo)
        ' The time shown is the time of printing, not an order time or bill time.
        SlipAdd(_T("日期: ", "") & FormatFS(rsCheck("CheckDate"), "yyyy/MM/dd") & "  " & _T("時間: ", "") & Format(Now, "HH:mm"))
        If Not rs.EOF Then
            If rs("Remark") & "" <> "" Then SlipAdd(_T("客戶: ", "") & rs("Remark"), 1)
        End If
        SlipRule()
        rs = FC.ExecuteP("SELECT * FROM ORDERI WHERE RefCheckNo = ? AND TypeNo <> 999 ORDER BY OrderPID, OrderTime, ListNo", psCheckNo)
        Do While Not rs.EOF
            sText = rs("ItemName") & ""
            If rs("PriceCap") & "" <> "" Then sText = sText & "-" & rs("PriceCap")
            SlipPair(sText & " x" & QtyStr(rs("Qty")), AmtStr(rs("Amt")))
            ' Unlike on the bill, item remarks here always print and do not depend on a param.
            If rs("Remark") & "" <> "" Then SlipAdd("   (" & rs("Remark") & ")")
            rs.MoveNext()
        Loop
        SlipRule()
        SlipAdd("[" & _T("應收: ", "") & AmtStr(rsCheck("CheckAmt")) & _T("元", "") & "]", 2, 2)
        ' A check that has a BillTime gets an extra right-aligned 已結帳 line under the amount due.
        If rsCheck("BillTime") & "" <> "" Then
            SlipAdd(_T("已結帳", ""), 0, 2)
        End If
        PrintToGo = SlipPrint(psPrinter, "PrintCheckESC", "PrintCheckFontSize")
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_PrintToGo")
        Resume ExitHere
    End Function
#End Region

#Region "Orders"
    ''' <summary>The open order's lines (TypeNo 999 kitchen copies left out), of batch psOrderTime unless it is "".</summary>
    Private Function OrderItems(ByVal psOrderPID As String, ByVal psOrderTime As String, ByVal pbSort As Boolean) As FitsRS
        Dim vSQL As String
        ' Open lines are those with OPDate IS NULL. pbSort merges identical lines, summing Qty and
        ' Amt, in the order they first appeared. Otherwise each row prints in send order.
        If pbSort Then
            vSQL = "SELECT ItemName, PriceCap, Remark, ServType, Sum(Qty) as Qty, Sum(Amt) as Amt FROM ORDERI "
            vSQL = vSQL & " WHERE OrderPID = ? AND OPDate IS NULL AND TypeNo <> 999 "
            If psOrderTime <> "" Then vSQL = vSQL & " AND OrderTime = ? "
            vSQL = vSQL & " GROUP BY ItemName, PriceCap, Price, Remark, ServType ORDER BY Min(RNo)"
        Else
            vSQL = "SELECT * FROM ORDERI WHERE OrderPID = ? AND OPDate IS NULL AND TypeNo <> 999 "
            If psOrderTime <> "" Then vSQL = vSQL & " AND OrderTime = ? "
            vSQL = vSQL & " ORDER BY OrderTime, ListNo, RNo"
        End If
        ' The OrderTime placeholder is in the SQL only when psOrderTime is set, so the value is
        ' passed only then and the parameter count matches the placeholders.
        If psOrderTime <> "" Then
            Return FC.ExecuteP(vSQL, psOrderPID, psOrderTime)
        End If
        Return FC.ExecuteP(vSQL, psOrderPID)
    End Function

    ''' <summary>The order head lines: title and table, order number, time and staff.</summary>
    Private Sub AddOrderHead(ByVal psTitle As String, ByVal psOrderPID As String, ByVal psOrderTime As String, ByVal pbRed As Boolean)
        Dim rs As FitsRS
        Dim sTblName As String = "", sSeq As String = "", sCust As String = "", sRemark As String = ""
        Dim sUserID As String = gUserID
        ' Only the first row in this order, by OPDate then RNo both descending, supplies the
        ' table, sequence number, head count and remark.
        rs = FC.ExecuteP("SELECT TblName, TblSeq, CustTotal, Remark FROM ORDERH WHERE OrderPID = ? ORDER BY OPDate DESC, RNo DESC", psOrderPID)
        If Not rs.EOF Then
            sTblName = rs("TblName") & ""
            sSeq = rs("TblSeq") & ""
            sCust = rs("CustTotal") & ""
            sRemark = rs("Remark") & ""
        End If
        SlipAdd("[" & psTitle & "]" & sTblName, 2, 1, pbRed)
        SlipAdd("")
        ' PrintNoSeqNo replaces the order number and sequence line with the table name.
        If ParamY("PrintNoSeqNo") Then
            SlipAdd(_T("桌次: ", "") & sTblName)
        Else
            SlipAdd(_T("單號: ", "") & psOrderPID & "  " & _T("番號: ", "") & sSeq)
        End If
        ' Without a batch time, the print time shows and the staff stays gUserID. With a batch
        ' time, the staff is the OrderUserID of the first matching row, and gUserID is used when
        ' there is none.
        If psOrderTime = "" Then
            psOrderTime = Format(Now, "HH:mm:ss")
        Else
            rs = FC.ExecuteP("SELECT OrderUserID FROM ORDERI WHERE OrderPID = ? AND OrderTime = ?", psOrderPID, psOrderTime)
            If Not rs.EOF Then sUserID = rs("OrderUserID") & ""
        End If
        SlipAdd(_T("時間: ", "") & psOrderTime & "  " & _T("人員: ", "") & sUserID & "  " & _T("人數: ", "") & sCust)
        If sRemark <> "" Then SlipAdd(_T("備註: ", "") & sRemark)
    End Sub

    ''' <summary>
    ''' Prints the order slip of order psOrderPID: the lines sent at psOrderTime ("" or
    ''' PrintOrderListAll: all open lines), with amounts and total as the PrintOrder* params ask.
    ''' </summary>
    Public Function PrintOrderS1(ByVal psOrderPID As String, ByVal psOrderTime As String, ByVal psPrinter As String, _
                                 Optional ByVal psTitle As String = "", Optional ByVal psMemo As String = "", Optional ByVal poFC As FitsConnection = Nothing) As Boolean
        On Error GoTo ErrorHandler
        PrintOrderS1 = False
        ' The caller's connection is used for the whole build. ExitHere clears it again on
        ' success, on failure and after an error alike.
        moFC = poFC
        ' An order with no matching lines builds nothing, and False is returned without printing.
        If BuildOrderSlip(psOrderPID, psOrderTime, psTitle, psMemo) = False Then GoTo ExitHere
        PrintOrderS1 = SlipPrint(psPrinter, "PrintOrderESC", "PrintOrderFontSize")
ExitHere:
        moFC = Nothing
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_PrintOrderS1")
        Resume ExitHere
    End Function

    ''' <summary>The order slip of PrintOrderS1, sent as ESC/POS straight to the port psPort (LPT1, COM1…).</summary>
    Public Function TM_LPTorder(ByVal psOrderPID As String, ByVal psOrderTime As String, ByVal psPort As String) As Boolean
        On Error GoTo ErrorHandler
        TM_LPTorder = False
        If BuildOrderSlip(psOrderPID, psOrderTime, "", "") = False Then Exit Function
        ' pbEscP True skips the UseEscP test, so the port always gets ESC/POS. The top-margin
        ' param is not used on that path.
        TM_LPTorder = SlipPrint(psPort, "PrintOrderESC", "PrintOrderFontSize", "", True)
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_TM_LPTorder")
        Resume ExitHere
    End Function

    Private Function BuildOrderSlip(ByVal psOrderPID As String, ByVal psOrderTime As String, ByVal psTitle As String, ByVal psMemo As String) As Boolean
        Dim rs As FitsRS
        Dim sText As String, sTime As String
        Dim bNoAmt As Boolean
        Dim nCount As Integer
        Dim dTotal As Decimal
        BuildOrderSlip = False
        SlipBegin("PrintOrder58mm")
        sTime = psOrderTime
        ' PrintOrderListAll widens the query to all open lines. The head still shows psOrderTime
        ' and that batch's staff.
        If ParamY("PrintOrderListAll") Then sTime = ""
        rs = OrderItems(psOrderPID, sTime, ParamY("PrintOrderSort"))
        If rs.EOF Then
            WriteLog(_T("列印點單:沒有點單明細", "") & psOrderPID & " " & psOrderTime)
            Exit Function
        End If
        If psTitle = "" Then psTitle = _T("點單", "")
        AddOrderHead(psTitle, psOrderPID, psOrderTime, False)
        If psMemo <> "" Then SlipAdd(psMemo)
        ' PrintOrderNoAmt prints the item lines without amounts and also suppresses the 合計 line at
        ' the foot.
        bNoAmt = ParamY("PrintOrderNoAmt")
        SlipRule()
        nCount = 0
        dTotal = 0
        Do While Not rs.EOF
            sText = rs("ItemName") & ""
            If rs("PriceCap") & "" <> "" Then sText = sText & "-" & rs("PriceCap")
            sText = sText & " x" & QtyStr(rs("Qty"))
            ' A non-empty ServType is added in parentheses after the quantity.
            If rs("ServType") & "" <> "" Then sText = sText & "(" & rs("ServType") & ")"
            If bNoAmt Then
                SlipAdd(sText, 1)
            Else
                SlipPair(sText, AmtStr(rs("Amt")), 1)
            End If
            If rs("Remark") & "" <> "" Then SlipAdd("   " & rs("Remark"))
            nCount = nCount + 1
            ' The total is the sum of Amt over the listed lines, so it covers all open lines when
            ' PrintOrderListAll is on.
            dTotal = dTotal + ValFS(rs("Amt"))
            rs.MoveNext()
        Loop
        SlipRule()
        SlipAdd(_T("共計", "") & nCount & _T("項", ""))
        If ParamY("PrintOrderTotal") And Not bNoAmt Then
            SlipPair(_T("合計:", ""), AmtStr(dTotal) & _T("元", ""), 1)
        End If
        ' The QR code holds the order number. On a Windows printer, the number prints as centred
        ' text instead.
        If ParamY("PrintOrderOpenCode") Then
            SlipQRCode(psOrderPID)
        End If
        If ParamY("PrintOrderTableAgain") Then
            ' The table name is repeated in large print at the foot, taken from the ORDERH row
            ' with the highest RNo.
            rs = FC.ExecuteP("SELECT TblName FROM ORDERH WHERE OrderPID = ? ORDER BY RNo DESC", psOrderPID)
            If Not rs.EOF Then SlipAdd(rs("TblName") & "", 2, 1)
        End If
        AddSlipRemark()
        BuildOrderSlip = True
    End Function

    ''' <summary>
    ''' Prints the kitchen list (菜口單, pbBar False: lines whose kitchen type RefKPType does not
    ''' start with B) or the drink list (飲料單, pbBar True: RefKPType B…) of the order's batch
    ''' psOrderTime. Nothing is printed, and True returned, when the batch has no such lines.
    ''' </summary>
    Public Function Print_KList(ByVal psOrderPID As String, ByVal psOrderTime As String, ByVal psPrinter As String, ByVal pbBar As Boolean, _
                                Optional ByVal psTitle As String = "", Optional ByVal poFC As FitsConnection = Nothing) As Boolean
        On Error GoTo ErrorHandler
        Dim vSQL As String
        Dim rs As FitsRS
        Dim sText As String, sQty As String
        Dim bQtyFirst As Boolean, bWithAmt As Boolean
        Dim nCount As Integer
        Dim dTotal As Decimal
        Print_KList = False
        moFC = poFC

        ' Rows whose KPort equals either translated marker, 補單 or 補帳, are left out. The markers
        ' are passed as parameters, so they are compared as _T returns them.
        vSQL = "SELECT * FROM ORDERI WHERE OrderPID = ? AND OPDate IS NULL AND TypeNo <> 999 "
        vSQL = vSQL & " AND KPort <> ? AND KPort <> ? "
        If pbBar Then
            vSQL = vSQL & " AND RefKPType LIKE 'B%' "
        Else
            vSQL = vSQL & " AND RefKPType NOT LIKE 'B%' "
        End If
        If psOrderTime <> "" Then vSQL = vSQL & " AND OrderTime = ? "
        ' KPSortByType groups the lines by kitchen type and item type instead of by send order.
        If ParamY("KPSortByType") Then
            vSQL = vSQL & " ORDER BY RefKPType, TypeNo, ListNo, RNo"
        Else
            vSQL = vSQL & " ORDER BY OrderTime, ListNo, RNo"
        End If
        ' The parameter order follows the placeholders: first the order, then both markers, then
        ' the batch time only when its placeholder was added.
        If psOrderTime <> "" Then
            rs = FC.ExecuteP(vSQL, psOrderPID, _T("補單", ""), _T("補帳", ""), psOrderTime)
        Else
            rs = FC.ExecuteP(vSQL, psOrderPID, _T("補單", ""), _T("補帳", ""))
        End If
        ' Having no lines of this kind is not an error. True is returned and nothing is printed.
        If rs.EOF Then
            Print_KList = True
            GoTo ExitHere
        End If

        ' Kitchen and drink lists always use 42 columns, because no 58mm setting is read for them.
        SlipBegin("")
        If psTitle = "" Then psTitle = IIf(pbBar, _T("飲料單", ""), _T("菜口單", ""))
        AddOrderHead(psTitle, psOrderPID, psOrderTime, False)
        SlipRule()
        ' KPAlertQty puts the quantity first, as in "2 x Rice" instead of "Rice x2".
        bQtyFirst = ParamY("KPAlertQty")
        bWithAmt = ParamY("PrintKListWithAmt")
        nCount = 0
        dTotal = 0
        Do While Not rs.EOF
            sText = rs("ItemName") & ""
            If rs("PriceCap") & "" <> "" Then sText = sText & "-" & rs("PriceCap")
            sQty = QtyStr(rs("Qty"))
            If bQtyFirst Then
                sText = sQty & " x " & sText
            Else
                sText = sText & " x" & sQty
            End If
            If rs("ServType") & "" <> "" Then sText = sText & "(" & rs("ServType") & ")"
            If bWithAmt Then
                SlipPair(sText, AmtStr(rs("Amt")), 1)
            Else
                SlipAdd(sText, 1)
            End If
            ' Remarks print double height here, which the order slip does not do.
            If rs("Remark") & "" <> "" Then SlipAdd("   " & rs("Remark"), 1)
            nCount = nCount + 1
            dTotal = dTotal + ValFS(rs("Amt"))
            rs.MoveNext()
        Loop
        SlipRule()
        SlipAdd(_T("共計", "") & nCount & _T("項", ""))
        If ParamY("PrintKListTotal") Then SlipPair(_T("合計:", ""), AmtStr(dTotal) & _T("元", ""))
        ' Drink lists and kitchen lists have separate ESC/POS switches, but they share the
        ' font-size and top-margin params.
        Print_KList = SlipPrint(psPrinter, IIf(pbBar, "PrintOBESC", "PrintOKESC"), "KPListFontSize", "KPListTopMargin")
ExitHere:
        moFC = Nothing
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_Print_KList")
        Resume ExitHere
    End Function

    ''' <summary>Prints the packing slip of order psOrderPID: the lines of batch psOrderTime, or all open lines when it is "".</summary>
    Public Function PrintPack(ByVal psOrderPID As String, ByVal psOrderTime As String, ByVal psPrinter As String) As Boolean
        On Error GoTo ErrorHandler
        Dim rs As FitsRS
        Dim sText As String
        Dim nCount As Integer
        Dim dTotal As Decimal
        PrintPack = False
        ' Packing slips are never merged, so every row prints on its own line.
        rs = OrderItems(psOrderPID, psOrderTime, False)
        If rs.EOF Then
            WriteLog(_T("列印打包單:沒有點單明細", "") & psOrderPID & " " & psOrderTime)
            Exit Function
        End If
        ' SlipBegin runs only after the empty check, so nothing is built for an order without open
        ' lines.
        SlipBegin("PrintPack58mm")
        AddOrderHead(_T("打包單", ""), psOrderPID, psOrderTime, False)
        SlipRule()
        nCount = 0
        dTotal = 0
        Do While Not rs.EOF
            sText = rs("ItemName") & ""
            If rs("PriceCap") & "" <> "" Then sText = sText & "-" & rs("PriceCap")
            SlipPair(sText & " x" & QtyStr(rs("Qty")), AmtStr(rs("Amt")), 1)
            If rs("Remark") & "" <> "" Then SlipAdd("   " & rs("Remark"))
            nCount = nCount + 1
            dTotal = dTotal + ValFS(rs("Amt"))
            rs.MoveNext()
        Loop
        SlipRule()
        SlipAdd(_T("共計", "") & nCount & _T("項", ""))
        ' Packing slips reuse PrintOrderTotal and PrintOrderFontSize from the order slip. Only the
        ' 58mm and ESC/POS switches are their own.
        If ParamY("PrintOrderTotal") Then SlipPair(_T("合計:", ""), AmtStr(dTotal) & _T("元", ""), 1)
        PrintPack = SlipPrint(psPrinter, "PrintPackESC", "PrintOrderFontSize")
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_PrintPack")
        Resume ExitHere
    End Function

    ''' <summary>Prints the table-change note: table psTblName moved to psNewTblName, orders psOrderChg (old->new).</summary>
    Public Function PrintChgNote(ByVal psPrinter As String, ByVal psTblName As String, ByVal psNewTblName As String, ByVal psOrderChg As String) As Boolean
        On Error GoTo ErrorHandler
        PrintChgNote = False
        SlipBegin("")
        SlipAdd("[" & _T("換桌通知", "") & "]", 2, 1)
        SlipAdd("")
        ' The old and new tables print double size and left-aligned. At 42 columns, a size 2 line
        ' holds about 21 single-byte characters.
        SlipAdd(psTblName & " -> " & psNewTblName, 2, 0)
        SlipAdd("")
        SlipAdd(_T("單號: ", "") & psOrderChg)
        SlipAdd(_T("時間: ", "") & Format(Now, "HH:mm:ss") & "  " & _T("人員: ", "") & gUserID)
        ' There is no ESC/POS key for this note, so ESC/POS is used only when the resolved printer
        ' is a port or an IP address.
        PrintChgNote = SlipPrint(psPrinter, "", "KPFontSize")
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_PrintChgNote")
        Resume ExitHere
    End Function
#End Region

#Region "Kitchen tickets"
    ''' <summary>The department name of kitchen port psKPort: its KPTYPE code after the "P" (and area) prefix.</summary>
    Private Function KPortDscp(ByVal psKPort As String) As String
        Dim sCode As String, sDscp As String = ""
        ' For example, KPort "P3" gives code "3". With KPbyArea the port carries one more leading
        ' character, so "PA3" also gives "3". An unknown code shows the port itself.
        If ParamY("KPbyArea") Then
            sCode = Mid(psKPort, 3)
        Else
            sCode = Mid(psKPort, 2)
        End If
        If FC.GetCodeDscp("KPTYPE", sCode, sDscp) = False Then sDscp = psKPort
        Return sDscp
    End Function

    ''' <summary>
    ''' Reprints the kitchen ticket (出菜單) of order pvOrderPID's batch pvOrderTime for kitchen port
    ''' pvKPort on pvPrinter. pbRed prints it in red on a two-colour printer.
    ''' </summary>
    Public Function PrintKPort(ByVal pvOrderPID As String, ByVal pvOrderTime As String, ByVal pvKPort As String, ByVal pvPrinter As String, _
                               ByVal pvPrintList As String, ByVal pvPreview As String, ByVal pbRed As Boolean) As Boolean
        On Error GoTo ErrorHandler
        Dim vSQL As String
        Dim rs As FitsRS
        Dim sText As String
        Dim bQtyFirst As Boolean, bTakeOutRed As Boolean
        PrintKPort = False
        ' Only the lines of exactly this order, batch and kitchen port are read, in RNo order.
        ' Open state and TypeNo are not filtered here.
        vSQL = "SELECT * FROM ORDERI WHERE OrderPID = ? AND OrderTime = ? AND KPort = ? ORDER BY RNo"
        rs = FC.ExecuteP(vSQL, pvOrderPID & "", pvOrderTime & "", pvKPort & "")
        If rs.EOF Then
            WriteLog(_T("補印出菜單:沒有資料", "") & pvOrderPID & "/" & pvOrderTime & "/" & pvKPort)
            Exit Function
        End If
        SlipBegin("")
        ' The title line carries the department name from KPortDscp. The title and the table line
        ' follow pbRed.
        SlipAdd("[" & _T("補印出菜單", "") & "]" & KPortDscp(pvKPort), 1, 1, pbRed)
        SlipAdd(rs("TblName") & "", 2, 1, pbRed)
        ' The table, KPMark and staff are read from the first row only.
        SlipAdd(_T("單號: ", "") & pvOrderPID & "  " & rs("KPMark"))
        SlipAdd(_T("時間: ", "") & pvOrderTime & "  " & _T("人員: ", "") & rs("OrderUserID"))
        SlipRule()
        bQtyFirst = ParamY("KPAlertQty")
        bTakeOutRed = ParamY("KPTakeOutRED")
        Do While Not rs.EOF
            sText = rs("ItemName") & ""
            If rs("PriceCap") & "" <> "" Then sText = sText & "-" & rs("PriceCap")
            If bQtyFirst Then
                sText = QtyStr(rs("Qty")) & " x " & sText
            Else
                sText = sText & " x" & QtyStr(rs("Qty"))
            End If
            If rs("ServType") & "" <> "" Then sText = sText & "(" & rs("ServType") & ")"
            ' A line prints red when the whole ticket is red, or when KPTakeOutRED is on and the
            ' line has a ServType.
            SlipAdd(sText, 1, 0, pbRed Or (bTakeOutRed And rs("ServType") & "" <> ""))
            ' A remark follows only the red setting of the ticket, not the ServType rule.
            If rs("Remark") & "" <> "" Then SlipAdd("   " & rs("Remark"), 1, 0, pbRed)
            rs.MoveNext()
        Loop
        SlipRule()
        ' Kitchen tickets use KPFontSize and KPortTopMargin and have no ESC/POS setting key.
        PrintKPort = SlipPrint(pvPrinter, "", "KPFontSize", "KPortTopMargin")
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_PrintKPort")
        Resume ExitHere
    End Function

    ''' <summary>
    ''' Prints the item slip (出菜條) of the current ORDERI row of pRs on vsp.Device, in red (for
    ''' areas whose remark is RED). pnIndex > 0 prints one unit of a split line: "pnIndex/count".
    ''' </summary>
    Public Function PrintKPortRed(ByRef pRs As FitsRS, ByVal psKSMark As String, ByVal pnIndex As Integer, ByVal pnCount As Integer, ByVal psKPType As String) As Boolean
        On Error GoTo ErrorHandler
        PrintKPortRed = False
        ' The item line is red and at size 2, double height and width.
        BuildItemSlip(pRs, psKSMark, pnIndex, pnCount, psKPType, True, 2)
        ' The slip prints to whatever vsp.Device holds, so that device has to be set before the
        ' call. SlipPrint still resolves it and chooses ESC/POS by its name.
        PrintKPortRed = SlipPrint(vsp.Device, "", "KPItemFontSize", "KPortTopMargin")
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_PrintKPortRed")
        Resume ExitHere
    End Function

    ''' <summary>The item slip of PrintKPortRed in black, compact (short paper).</summary>
    Public Function PrintKPortShortSize(ByRef pRs As FitsRS, ByVal psKSMark As String, ByVal pnIndex As Integer, ByVal pnCount As Integer, ByVal psKPType As String) As Boolean
        On Error GoTo ErrorHandler
        PrintKPortShortSize = False
        ' The slip is black unless KPTakeOutRED marks a line with a ServType. The item prints at
        ' size 1, taller but not wider.
        BuildItemSlip(pRs, psKSMark, pnIndex, pnCount, psKPType, False, 1)
        PrintKPortShortSize = SlipPrint(vsp.Device, "", "KPItemFontSize", "KPortTopMargin")
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_PrintKPortShortSize")
        Resume ExitHere
    End Function

    Private Sub BuildItemSlip(ByVal pRs As FitsRS, ByVal psKSMark As String, ByVal pnIndex As Integer, ByVal pnCount As Integer, _
                              ByVal psKPType As String, ByVal pbRed As Boolean, ByVal pnItemSize As Integer)
        Dim sText As String, sTakeOut As String
        Dim bRed As Boolean
        Dim nCount As Double
        SlipBegin("")
        sTakeOut = pRs("ServType") & ""
        ' The slip is red when the caller asks for it, or when the row has a ServType and
        ' KPTakeOutRED is on.
        bRed = pbRed Or (sTakeOut <> "" And ParamY("KPTakeOutRED"))
        ' The first line puts the kitchen type at the left and psKSMark at the right edge.
        SlipPair(psKPType, psKSMark, 0, bRed)
        SlipAdd(pRs("TblName") & "" & IIf(sTakeOut = "", "", " (" & sTakeOut & ")"), 1, 0, bRed)
        sText = pRs("ItemName") & ""
        If pRs("PriceCap") & "" <> "" Then sText = sText & "-" & pRs("PriceCap")
        ' With pnIndex above 0, each slip shows one unit as "x1" plus a right-aligned counter. For
        ' example, Qty 3 printed with pnIndex 1 to 3 and pnCount 0 shows (1/3), (2/3) and (3/3). A
        ' pnCount above 0 replaces the row's Qty as the total.
        If pnIndex > 0 Then
            nCount = pnCount
            If nCount <= 0 Then nCount = ValFS(pRs("Qty"))
            SlipAdd(sText & " x1", pnItemSize, 0, bRed)
            SlipAdd("(" & pnIndex & "/" & nCount & ")", 0, 2, bRed)
        Else
            SlipAdd(sText & " x" & QtyStr(pRs("Qty")), pnItemSize, 0, bRed)
        End If
        If pRs("Remark") & "" <> "" Then SlipAdd(pRs("Remark") & "", 1, 0, bRed)
        ' KPPrintPrice adds the unit Price, not the line amount.
        If ParamY("KPPrintPrice") Then SlipAdd("$" & AmtStr(pRs("Price")), 0, 2, bRed)
        SlipAdd(pRs("OrderTime") & "  " & pRs("OrderUserID"), 0, 0, bRed)
        ' KPAddTblName repeats the table name in large print at the foot.
        If ParamY("KPAddTblName") Then SlipAdd(pRs("TblName") & "", 2, 1, bRed)
    End Sub
#End Region

#Region "Pre-orders"
    ''' <summary>The pre-order slip of PO_H/PO_I psOrderNo; pbFull adds the delivery details and the deposit.</summary>
    Private Function BuildPOSlip(ByVal psOrderNo As String, ByVal psTitle As String, ByVal pbFull As Boolean) As Boolean
        Dim rsH As FitsRS, rs As FitsRS
        Dim sText As String
        Dim dAmt As Decimal, dPayed As Decimal
        BuildPOSlip = False
        ' A pre-order that is not found is logged, and False is returned before any line is built.
        rsH = FC.ExecuteP("SELECT * FROM PO_H WHERE OrderNo = ?", psOrderNo)
        If rsH.EOF Then
            WriteLog(_T("列印預點單:找不到單號", "") & psOrderNo)
            Exit Function
        End If
        SlipBegin("PrintCheck58mm")
        SlipAdd("[" & psTitle & "]", 2, 1)
        SlipAdd("")
        SlipAdd(_T("單號: ", "") & psOrderNo, 1)
        SlipAdd(_T("日期: ", "") & FormatFS(rsH("OrderDate"), "yyyy/MM/dd") & "  " & _T("列印: ", "") & Format(Now, "HH:mm"))
        ' The pickup line prints only when the joined date and time are not blank after Trim.
        sText = FormatFS(rsH("ShipDate"), "yyyy/MM/dd") & " " & rsH("ShipTime")
        If Trim(sText) <> "" Then SlipAdd(_T("取貨: ", "") & sText, 1)
        If rsH("CustName") & "" <> "" Or rsH("TEL1") & "" <> "" Then
            SlipAdd(_T("客戶: ", "") & rsH("CustName") & " " & rsH("TEL1"))
        End If
        ' pbFull, as used by Print_PO, adds the recipient, the address and the misc fee. Print_PH
        ' leaves them out.
        If pbFull Then
            If rsH("ShipCustName") & "" <> "" Or rsH("ShipTEL1") & "" <> "" Then
                SlipAdd(_T("收件: ", "") & rsH("ShipCustName") & " " & rsH("ShipTEL1"))
            End If
            If rsH("ShipAddr") & "" <> "" Then SlipAdd(_T("地址: ", "") & rsH("ShipAddr"))
        End If
        SlipRule()
        rs = FC.ExecuteP("SELECT * FROM PO_I WHERE OrderNo = ? ORDER BY ListNo, RNo", psOrderNo)
        Do While Not rs.EOF
            sText = rs("ItemName") & ""
            If rs("PriceCap") & "" <> "" Then sText = sText & "-" & rs("PriceCap")
            SlipPair(sText & " x" & QtyStr(rs("Qty")), AmtStr(rs("Amt")))
            If rs("Remark") & "" <> "" Then SlipAdd("   " & rs("Remark"))
            rs.MoveNext()
        Loop
        SlipRule()
        ' Deposit example: Amt 1000 with PayedAmt 300 prints 訂金 300 and 餘額 700. With no deposit,
        ' only 合計 prints.
        dAmt = ValFS(rsH("Amt"))
        dPayed = ValFS(rsH("PayedAmt"))
        ' 合計 prints PO_H.Amt as stored, not a sum of the lines or of the fee above.
        If pbFull And ValFS(rsH("MiscAmt")) <> 0 Then SlipPair(_T("雜費:", ""), AmtStr(rsH("MiscAmt")))
        SlipPair(_T("合計:", ""), AmtStr(dAmt) & _T("元", ""), 1)
        If dPayed <> 0 Then
            SlipPair(_T("訂金:", ""), AmtStr(dPayed) & _T("元", ""))
            SlipPair(_T("餘額:", ""), AmtStr(dAmt - dPayed) & _T("元", ""), 1)
        End If
        If rsH("Remark") & "" <> "" Then SlipAdd(_T("備註: ", "") & rsH("Remark"))
        AddSlipRemark()
        BuildPOSlip = True
    End Function

    ''' <summary>Prints the held pre-order (預點單) psOrderNo on psPrinter (a printer or a printer setting such as "CPrinter").</summary>
    Public Function Print_PH(ByVal psPrinter As String, ByVal psOrderNo As String) As Boolean
        On Error GoTo ErrorHandler
        Print_PH = False
        ' This is the short form and uses the bill's 58mm, ESC/POS and font-size settings.
        If BuildPOSlip(psOrderNo, _T("預點單", ""), False) = False Then Exit Function
        Print_PH = SlipPrint(psPrinter, "PrintCheckESC", "PrintCheckFontSize")
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_Print_PH")
        Resume ExitHere
    End Function

    ''' <summary>Prints pre-order psOrderNo under psTitle on psPrinter, or when that is "" on the bill printer (else CPrinter).</summary>
    Public Function Print_PO(ByVal psOrderNo As String, ByVal psTitle As String, ByVal psPrinter As String) As Boolean
        On Error GoTo ErrorHandler
        Dim sPrinter As String
        Print_PO = False
        ' The printer is chosen in this order: psPrinter, then the BillPrinter setting, then
        ' CPrinter. When all three are empty, the call is logged and returns False.
        sPrinter = psPrinter
        If sPrinter = "" Then sPrinter = GetSetting("AP7", "KP", "BillPrinter", "")
        If sPrinter = "" Then sPrinter = GetSetting("AP7", "KP", "CPrinter", "")
        If sPrinter = "" Then
            WriteLog(_T("列印預訂單:未設定出單機", "") & psOrderNo)
            Exit Function
        End If
        ' An empty title falls back to 預訂單.
        If psTitle = "" Then psTitle = _T("預訂單", "")
        If BuildPOSlip(psOrderNo, psTitle, True) = False Then Exit Function
        Print_PO = SlipPrint(sPrinter, "PrintCheckESC", "PrintCheckFontSize")
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_Print_PO")
        Resume ExitHere
    End Function
#End Region

    ''' <summary>
    ''' Test page for an Epson TM-U220 (or other ESC/POS) printer psPrinter: sizes and alignment,
    ''' and with pnColors 2 a second block in red.
    ''' </summary>
    Public Function TestPrintU220(ByVal psPrinter As String, ByVal pnColors As Integer) As Boolean
        On Error GoTo ErrorHandler
        Dim i As Integer
        TestPrintU220 = False
        SlipBegin("")
        SlipAdd(_T("印表機測試", ""), 2, 1)
        SlipAdd(psPrinter, 0, 1)
        SlipAdd(Format(Now, "yyyy/MM/dd HH:mm:ss"), 0, 1)
        SlipRule()
        ' Digits, double-byte characters and Latin letters on one normal-size line show how each
        ' prints and how wide it is.
        SlipAdd("1234567890" & _T("一二三四五", "") & "ABCDE")
        SlipAdd(_T("倍高", "") & " 1234567890", 1)
        SlipAdd(_T("倍寬高", "") & " 12345", 2)
        SlipAdd(_T("靠右", ""), 0, 2)
        ' The red block repeats pnColors - 1 times: not at all for 1 or less, and once for 2.
        For i = 2 To pnColors
            SlipRule()
            SlipAdd(_T("紅色列印", "") & " 1234567890", 0, 0, True)
            SlipAdd(_T("紅色倍高", ""), 1, 0, True)
        Next
        SlipRule()
        ' pbEscP True sends ESC/POS whatever the printer name is, so the empty font and margin
        ' params are never read.
        TestPrintU220 = SlipPrint(psPrinter, "", "", "", True)
        If TestPrintU220 = False Then
            ' Unlike the other prints, a failure here is also shown to the user. The empty title
            ' is not numeric, so the message does not close by itself, and False means no beep.
            frmMsg.ShowMsg(_T("印表機無法開啟:", "") & psPrinter, "", False)
        End If
ExitHere:
        Exit Function
ErrorHandler:
        ErrorProc("frmTM88_TestPrintU220")
        Resume ExitHere
    End Function

End Class
