''' <summary>
''' Stand-in for the kitchen-print service BKKPortSrv.exe (the menu's update list installs it in
''' C:\BKKPortSrv), which prints the kitchen outlets' slips of the order lines that the POS leaves
''' in ORDERI with their outlet (KPort; the outlets and their printers in KPORT). Started by hand,
'''     mono EXE/BKKPortSrv.exe &
''' it runs until stopped, and every few seconds, on the database of the program's own settings
''' (..\DAT\AP7.ini beside its folder, [PARAM] GCNT):
'''  - takes the lines of the business date (xxPARAM OPDATE) that go to an outlet of KPORT and have
'''    no KPMark yet, for each order (OrderPID, OrderTime) and outlet;
'''  - where the outlet's printer (KPORT.KPortName) is mapped to a file as the program maps its
'''    devices (registry AP7\DEVFILE\(name), a relative path under the work folder SYS\AP7\WorkDir),
'''    appends the slips there as plain text in Big5: the order slip (出菜單) when PrintList is Y,
'''    an item slip (出菜條) for each line when PrintItem is Y; and sets the lines' KPMark to the
'''    next order-slip number of the day and each line's KSMark to the next item-slip number (the
'''    day's counters KP and KS in xxNO, kept as goFC.GetNextXXNo keeps them);
'''  - where it can't, appends one line (outlet, printer, order time, table) to the day's error file
'''    C:\BK35\EXE\KP_ERR_yyyyMMdd.TXT, where the POS and fmKPQuery look for it (once for each
'''    waiting order), and leaves the lines for its next round.
''' </summary>
Module BKKPortSrv

    Private ReadOnly moBig5 As Text.Encoding = Text.Encoding.GetEncoding(950)
    Private ReadOnly msHere As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly moReported As New HashSet(Of String)
    Private Const Rule As String = "--------------------------------"

    Sub Main()
        Dim loCnt As ADODB.Connection = Nothing
        Log("started")
        Do
            Try
                If loCnt Is Nothing Then
                    loCnt = New ADODB.Connection()
                    loCnt.Open(ReadGCNT())
                End If
                PrintRound(loCnt)
            Catch ex As Exception
                Log("ERR " & ex.Message)
                If loCnt IsNot Nothing Then loCnt.Close()
                loCnt = Nothing
            End Try
            Threading.Thread.Sleep(3000)
        Loop
    End Sub

    Private Sub Log(ByVal psText As String)
        Console.Error.WriteLine(Format(Now, "HH:mm:ss") & " BKKPortSrv " & psText)
    End Sub

    Private Function FixPath(ByVal psPath As String) As String
        Return Replace(psPath, "\", Path.DirectorySeparatorChar) & ""
    End Function

    ' [PARAM] GCNT of App.Path\..\DAT\AP7.ini, as getIni reads it: names ignore case, the value is trimmed.
    Private Function ReadGCNT() As String
        Dim lsSection As String = "", n As Integer
        For Each lsLine As String In File.ReadAllLines(Path.Combine(msHere, "..", "DAT", "AP7.ini"))
            lsLine = Trim(lsLine)
            n = InStr(lsLine, "=")
            If lsLine.StartsWith("[") AndAlso InStr(lsLine, "]") > 0 Then
                lsSection = UCase(Trim(Mid(lsLine, 2, InStr(lsLine, "]") - 2)))
            ElseIf lsSection = "PARAM" AndAlso n > 1 AndAlso UCase(Trim(Left(lsLine, n - 1))) = "GCNT" Then
                Return Trim(Mid(lsLine, n + 1))
            End If
        Next
        Return ""
    End Function

    Private Function Run(ByVal poCnt As ADODB.Connection, ByVal psSQL As String, ByVal ParamArray paValues() As Object) As ADODB.Recordset
        Return New ADODB.Command With {.ActiveConnection = poCnt, .CommandText = psSQL}.Execute(Nothing, paValues)
    End Function

    Private Function V(ByVal poRS As ADODB.Recordset, ByVal psName As String) As String
        Return poRS.Fields(psName).Value & ""
    End Function

    ' The file that the program's devices map psName to (bmBase.GetDevFile); "" when none is set.
    Private Function DevFile(ByVal psName As String) As String
        Dim lsFile As String = ""
        If Trim(psName) <> "" Then lsFile = GetSetting("AP7", "DEVFILE", Trim(psName), "")
        If lsFile = "" Then Return ""
        Return Path.Combine(msHere, FixPath(GetSetting("SYS", "AP7", "WorkDir", "")), FixPath(lsFile))
    End Function

    ' The next number of the day psDay in the series psType.
    Private Function NextNo(ByVal poCnt As ADODB.Connection, ByVal psType As String, ByVal psDay As String) As String
        Return Format(CInt(Run(poCnt, "INSERT INTO xxNO (NoType, NoKey, LastNo) VALUES (?, ?, 1)" _
            & " ON CONFLICT (NoType, NoKey) DO UPDATE SET LastNo = xxNO.LastNo + 1 RETURNING LastNo", psType, psDay).Fields(0).Value), "0000")
    End Function

    Private Sub AddLines(ByVal poSlip As Text.StringBuilder, ByVal ParamArray paLines() As String)
        For Each lsLine As String In paLines
            poSlip.Append(lsLine & vbCrLf)
        Next
    End Sub

    Private Sub PrintRound(ByVal poCnt As ADODB.Connection)
        Dim lsOPDate As String = V(Run(poCnt, "SELECT ParamValue FROM xxPARAM WHERE ParamID = ?", "OPDATE"), "ParamValue")
        Dim lsDay As String = Mid(lsOPDate, 1, 4) & Mid(lsOPDate, 6, 2) & Mid(lsOPDate, 9, 2)
        Dim loRS As ADODB.Recordset = Run(poCnt, "SELECT DISTINCT i.OrderPID, i.OrderTime, i.TblName, k.KPort, k.KPortName, k.PrintList, k.PrintItem" _
            & " FROM ORDERI i JOIN KPORT k ON k.KPort = i.KPort WHERE i.KPMark = '' AND i.OrderDate = ?" _
            & " ORDER BY i.OrderTime, i.OrderPID, k.KPort", lsOPDate)
        Do While Not loRS.EOF
            PrintOrder(poCnt, lsDay, loRS)
            loRS.MoveNext()
        Loop
    End Sub

    ' The slips of one order's lines for one outlet, or a line in the day's KP_ERR file.
    Private Sub PrintOrder(ByVal poCnt As ADODB.Connection, ByVal psDay As String, ByVal poOrder As ADODB.Recordset)
        Dim lsKPort As String = V(poOrder, "KPort"), lsPrinter As String = V(poOrder, "KPortName")
        Dim lsKey As String = V(poOrder, "OrderPID") & "/" & V(poOrder, "OrderTime") & "/" & lsKPort
        Dim loRS As ADODB.Recordset = Run(poCnt, "SELECT * FROM ORDERI WHERE OrderPID = ? AND OrderTime = ? AND KPort = ? AND KPMark = '' ORDER BY RNo",
                                          V(poOrder, "OrderPID"), V(poOrder, "OrderTime"), lsKPort)
        If loRS.EOF Then Return
        Dim lsFile As String = DevFile(lsPrinter)
        If lsFile <> "" Then
            Dim lsKPMark As String = NextNo(poCnt, "KP", psDay)
            Dim laKSMark As New List(Of String)
            Dim loList As New Text.StringBuilder, loItems As New Text.StringBuilder
            AddLines(loList, "[出菜單] " & lsKPort, V(loRS, "TblName"), "單號: " & V(loRS, "OrderPID") & "  " & lsKPMark,
                     "時間: " & V(loRS, "OrderTime") & "  人員: " & V(loRS, "OrderUserID"), Rule)
            Do While Not loRS.EOF
                Dim lsItem As String = V(loRS, "ItemName") & If(V(loRS, "PriceCap") = "", "", "-" & V(loRS, "PriceCap")) _
                    & " x" & Format(loRS.Fields("Qty").Value, "0.##") & If(V(loRS, "ServType") = "", "", "(" & V(loRS, "ServType") & ")")
                laKSMark.Add(NextNo(poCnt, "KS", psDay))
                AddLines(loList, lsItem)
                AddLines(loItems, lsKPort & "  " & laKSMark.Last(), V(loRS, "TblName"), lsItem)
                If V(loRS, "Remark") <> "" Then
                    AddLines(loList, "   " & V(loRS, "Remark"))
                    AddLines(loItems, V(loRS, "Remark"))
                End If
                AddLines(loItems, V(loRS, "OrderTime") & "  " & V(loRS, "OrderUserID"), Rule, "")
                loRS.MoveNext()
            Loop
            AddLines(loList, Rule, "")
            Try
                Directory.CreateDirectory(Path.GetDirectoryName(lsFile))
                File.AppendAllText(lsFile, If(UCase(V(poOrder, "PrintList")) = "Y", loList.ToString(), "") _
                                   & If(UCase(V(poOrder, "PrintItem")) = "Y", loItems.ToString(), ""), moBig5)
            Catch ex As Exception
                Log(lsKey & ": " & ex.Message)
                lsFile = ""
            End Try
            If lsFile <> "" Then
                loRS.MoveFirst()
                For Each lsKSMark As String In laKSMark
                    Run(poCnt, "UPDATE ORDERI SET KPMark = ?, KSMark = ? WHERE RNo = ?", lsKPMark, lsKSMark, loRS.Fields("RNo").Value)
                    loRS.MoveNext()
                Next
                Log(lsKey & ": " & lsKPMark & " to " & lsPrinter & " (" & lsFile & ")")
                Return
            End If
        End If
        If Not moReported.Add(lsKey) Then Return
        Dim lsErr As String = Path.Combine(msHere, FixPath("C:\BK35\EXE\KP_ERR_" & psDay & ".TXT"))
        Directory.CreateDirectory(Path.GetDirectoryName(lsErr))
        File.AppendAllText(lsErr, Format(Now, "HH:mm:ss") & " 送廚出口:" & lsKPort & " 印表機:" & lsPrinter & " 無法出單, 點單時間:" _
                           & V(poOrder, "OrderTime") & " 桌號:" & V(poOrder, "TblName") & vbCrLf, Text.Encoding.Default)
        Log(lsKey & ": printer " & lsPrinter & " not printed, KP_ERR_" & psDay & ".TXT")
    End Sub

End Module
