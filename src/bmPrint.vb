Option Strict Off
Option Explicit On

''' <summary>
''' Printer helpers used without a form: IsPrinterInstalled, and the TDP_ labels of TSC TDP
''' barcode label printers, sent as TSPL commands (203 dpi, 8 dots a millimetre, Chinese in the
''' printer's TST24.BF2 font) through the bmBase.EscP_ device helpers.
''' </summary>
Public Module bmPrint

    ''' <summary>True when psPrinter is an installed printer or a device the settings map to a file.</summary>
    Public Function IsPrinterInstalled(ByVal psPrinter As String) As Boolean
        Return frmTM88.IsPrinterInstalled(psPrinter)
    End Function

    ' Text for a TSPL string: quotes written as \["].
    Private Function TSPLStr(ByVal psText As String) As String
        Return """" & Replace(psText & "", """", "\[""]") & """"
    End Function

    Private Function TSPLText(ByVal pnX As Integer, ByVal pnY As Integer, ByVal psFont As String, ByVal psText As String) As String
        Return "TEXT " & pnX & "," & pnY & "," & TSPLStr(psFont) & ",0,1,1," & TSPLStr(psText)
    End Function

    Private Function TSPLBarcode(ByVal pnX As Integer, ByVal pnY As Integer, ByVal psType As String, ByVal pnHeight As Integer, ByVal psCode As String) As String
        Return "BARCODE " & pnX & "," & pnY & "," & TSPLStr(psType) & "," & pnHeight & ",1,0,2,4," & TSPLStr(psCode)
    End Function

    ''' <summary>Sends one label layout (paWidthMM x 25mm) to psPrinter, printed pnQty times.</summary>
    Private Function TDP_Send(ByVal psPrinter As String, ByVal pnWidthMM As Integer, ByVal pnQty As Integer, ByVal paCmds As List(Of String)) As Boolean
        On Error GoTo ErrorHandler
        Dim hPrinter As IntPtr
        Dim bOpen As Boolean = False
        Dim s As String
        TDP_Send = False
        If pnQty <= 0 Then Exit Function
        If bmBase.EscP_Open(psPrinter, hPrinter) = False Then
            WriteLog(_T("標籤印表機無法開啟:", "") & psPrinter)
            Exit Function
        End If
        bOpen = True
        Call bmBase.EscP_Text(hPrinter, "SIZE " & pnWidthMM & " mm,25 mm" & vbCrLf)
        Call bmBase.EscP_Text(hPrinter, "GAP 2 mm,0 mm" & vbCrLf)
        Call bmBase.EscP_Text(hPrinter, "DIRECTION 1" & vbCrLf)
        Call bmBase.EscP_Text(hPrinter, "CLS" & vbCrLf)
        For Each s In paCmds
            Call bmBase.EscP_Text(hPrinter, s & vbCrLf)
        Next
        Call bmBase.EscP_Text(hPrinter, "PRINT 1," & pnQty & vbCrLf)
        TDP_Send = True
ExitHere:
        On Error Resume Next
        If bOpen Then Call bmBase.EscP_Close(hPrinter)
        Exit Function
ErrorHandler:
        ErrorProc("TDP_Send")
        Resume ExitHere
    End Function

    ''' <summary>35x25mm production label: item, price, Code 39 barcode, one description line, made and use-by dates.</summary>
    Public Function TDP_35X25P(ByVal pnQty As Integer, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psBarCode As String, _
                               ByVal psLine1 As String, ByVal psLine2 As String, ByVal psLine3 As String, _
                               ByVal psDateB As String, ByVal psDateE As String, ByVal psPrinter As String) As Boolean
        Dim l As New List(Of String)
        l.Add(TSPLText(8, 8, "TST24.BF2", psItemName))
        l.Add(TSPLText(8, 36, "3", "$" & FormatFS(pnPrice, gAmtFmt)))
        l.Add(TSPLBarcode(8, 64, "39", 40, psBarCode))
        l.Add(TSPLText(8, 132, "TST24.BF2", psLine1))
        l.Add(TSPLText(8, 164, "1", "MFG:" & psDateB & " EXP:" & psDateE))
        Return TDP_Send(psPrinter, 35, pnQty, l)
    End Function

    ''' <summary>35x25mm production label with three description lines.</summary>
    Public Function TDP_35X25B(ByVal pnQty As Integer, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psBarCode As String, _
                               ByVal psLine1 As String, ByVal psLine2 As String, ByVal psLine3 As String, _
                               ByVal psDateB As String, ByVal psDateE As String, ByVal psPrinter As String) As Boolean
        Dim l As New List(Of String)
        l.Add(TSPLText(8, 8, "TST24.BF2", psItemName))
        l.Add(TSPLBarcode(8, 36, "39", 36, psBarCode))
        l.Add(TSPLText(8, 100, "TST24.BF2", psLine1))
        l.Add(TSPLText(8, 124, "TST24.BF2", psLine2))
        l.Add(TSPLText(8, 148, "TST24.BF2", psLine3))
        l.Add(TSPLText(8, 178, "1", "$" & FormatFS(pnPrice, gAmtFmt) & " " & psDateB & "-" & psDateE))
        Return TDP_Send(psPrinter, 35, pnQty, l)
    End Function

    ''' <summary>35x25mm production label with two description lines and a small bottom line.</summary>
    Public Function TDP_35X25C(ByVal pnQty As Integer, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psBarCode As String, _
                               ByVal psLine1 As String, ByVal psLine2 As String, ByVal psLine3 As String, ByVal psPrinter As String) As Boolean
        Dim l As New List(Of String)
        l.Add(TSPLText(8, 8, "TST24.BF2", psItemName))
        l.Add(TSPLText(8, 36, "3", "$" & FormatFS(pnPrice, gAmtFmt)))
        l.Add(TSPLBarcode(8, 64, "39", 40, psBarCode))
        l.Add(TSPLText(8, 132, "TST24.BF2", psLine1))
        l.Add(TSPLText(8, 156, "TST24.BF2", psLine2))
        l.Add(TSPLText(8, 184, "1", psLine3))
        Return TDP_Send(psPrinter, 35, pnQty, l)
    End Function

    ''' <summary>40x25mm fruit label: item, price, Code 128 barcode and two lines.</summary>
    Public Function TDP_F40(ByVal pnQty As Integer, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psBarCode As String, _
                            ByVal psLine1 As String, ByVal psLine2 As String, ByVal psPrinter As String) As Boolean
        Dim l As New List(Of String)
        l.Add(TSPLText(8, 8, "TST24.BF2", psItemName))
        l.Add(TSPLText(8, 36, "3", "$" & FormatFS(pnPrice, gAmtFmt)))
        l.Add(TSPLBarcode(8, 64, "128", 48, psBarCode))
        l.Add(TSPLText(8, 140, "TST24.BF2", psLine1))
        l.Add(TSPLText(8, 168, "TST24.BF2", psLine2))
        Return TDP_Send(psPrinter, 40, pnQty, l)
    End Function

    ''' <summary>40x25mm food label: item, price, Code 128 barcode, the dates line and a notice line.</summary>
    Public Function TDP_SY(ByVal pnQty As Integer, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psBarCode As String, _
                           ByVal psLine1 As String, ByVal psLine2 As String, ByVal psPrinter As String) As Boolean
        Dim l As New List(Of String)
        l.Add(TSPLText(8, 8, "TST24.BF2", psItemName))
        l.Add(TSPLText(200, 8, "3", "$" & FormatFS(pnPrice, gAmtFmt)))
        l.Add(TSPLBarcode(8, 40, "128", 48, psBarCode))
        l.Add(TSPLText(8, 116, "TST24.BF2", psLine1))
        l.Add(TSPLText(8, 148, "TST24.BF2", psLine2))
        Return TDP_Send(psPrinter, 40, pnQty, l)
    End Function

End Module
