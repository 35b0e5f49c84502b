Option Strict Off
Option Explicit On

''' <summary>
''' Drink and item labels on a Windows label printer (35x25mm or 40x25mm). The caller sets
''' vsp.Device and starts the document; each WINP/XBTP call adds one label page per unit of the
''' line: the item with its size, flavour notes and price, the order number, the label's place
''' "n/total" in the order and the table. The caller ends the document, which prints it.
''' </summary>
Public Class frmL90

    ''' <summary>Adds pnQty labels; the first is number pnStart + 1 of pnTotal.</summary>
    Private Sub AddLabels(ByVal psType As String, ByVal pnQty As Decimal, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psPriceCap As String, _
                          ByVal psNote As String, ByVal psSeqNo As String, ByVal pnTotal As Integer, ByVal pnStart As Integer, ByVal psTblName As String)
        Dim i As Integer
        Dim nFontSize As Double
        Dim sValue As String = ""
        Dim bAddSeq As Boolean
        nFontSize = 9
        If goFC.GetParamValue("PrintLabelFontSize", sValue) Then
            If ValFS(sValue) > 0 Then nFontSize = ValFS(sValue)
        End If
        sValue = ""
        If goFC.GetParamValue("PrintLabelAddSeq", sValue) Then bAddSeq = (UCase(sValue) = "Y")
        For i = 1 To CInt(pnQty)
            With vsp
                ' A page that already holds a label is followed by a new one.
                If .CurrentY > .MarginTop Then .NewPage()
                Select Case psType
                    Case "WINP40", "XBTP40"
                        .PaperWidth = 2268
                    Case Else
                        .PaperWidth = 1984
                End Select
                .PaperHeight = 1417
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftTop
                .FontBold = False
                .FontSize = nFontSize
                .Paragraph = "#" & psSeqNo & "  " & (pnStart + i) & "/" & pnTotal
                If psType = "XBTP40" Then
                    .FontSize = nFontSize + 4
                Else
                    .FontSize = nFontSize + 2
                End If
                .FontBold = True
                .Paragraph = psItemName & IIf(psPriceCap = "", "", "(" & psPriceCap & ")")
                .FontBold = (psType = "XBTP40")
                .FontSize = nFontSize
                If psNote <> "" Then .Paragraph = psNote
                .FontBold = False
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taRightBottom
                .Paragraph = "$" & FormatFS(pnPrice, gAmtFmt)
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftBottom
                If psType = "WINP35DT" Then .Paragraph = Format(Now, "yyyy/MM/dd HH:mm")
                If bAddSeq Or psType = "XBTP40" Then .Paragraph = psTblName
            End With
        Next
    End Sub

    ''' <summary>35x25mm labels.</summary>
    Public Sub WINP35(ByVal pnQty As Decimal, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psPriceCap As String, ByVal psNote As String, _
                      ByVal psSeqNo As String, ByVal pnTotal As Integer, ByVal pnStart As Integer, ByVal psTblName As String)
        On Error GoTo ErrorHandler
        AddLabels("WINP35", pnQty, psItemName, pnPrice, psPriceCap, psNote, psSeqNo, pnTotal, pnStart, psTblName)
ExitHere:
        Exit Sub
ErrorHandler:
        ErrorProc("frmL90_WINP35")
        Resume ExitHere
    End Sub

    ''' <summary>35x25mm labels with the date and time.</summary>
    Public Sub WINP35DT(ByVal pnQty As Decimal, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psPriceCap As String, ByVal psNote As String, _
                        ByVal psSeqNo As String, ByVal pnTotal As Integer, ByVal pnStart As Integer, ByVal psTblName As String)
        On Error GoTo ErrorHandler
        AddLabels("WINP35DT", pnQty, psItemName, pnPrice, psPriceCap, psNote, psSeqNo, pnTotal, pnStart, psTblName)
ExitHere:
        Exit Sub
ErrorHandler:
        ErrorProc("frmL90_WINP35DT")
        Resume ExitHere
    End Sub

    ''' <summary>40x25mm labels.</summary>
    Public Sub WINP40(ByVal pnQty As Decimal, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psPriceCap As String, ByVal psNote As String, _
                      ByVal psSeqNo As String, ByVal pnTotal As Integer, ByVal pnStart As Integer, ByVal psTblName As String)
        On Error GoTo ErrorHandler
        AddLabels("WINP40", pnQty, psItemName, pnPrice, psPriceCap, psNote, psSeqNo, pnTotal, pnStart, psTblName)
ExitHere:
        Exit Sub
ErrorHandler:
        ErrorProc("frmL90_WINP40")
        Resume ExitHere
    End Sub

    ''' <summary>40x25mm tea-drink labels: larger item and flavour text, with the table.</summary>
    Public Sub XBTP40(ByVal pnQty As Decimal, ByVal psItemName As String, ByVal pnPrice As Decimal, ByVal psPriceCap As String, ByVal psNote As String, _
                      ByVal psSeqNo As String, ByVal pnTotal As Integer, ByVal pnStart As Integer, ByVal psTblName As String)
        On Error GoTo ErrorHandler
        AddLabels("XBTP40", pnQty, psItemName, pnPrice, psPriceCap, psNote, psSeqNo, pnTotal, pnStart, psTblName)
ExitHere:
        Exit Sub
ErrorHandler:
        ErrorProc("frmL90_XBTP40")
        Resume ExitHere
    End Sub
End Class
