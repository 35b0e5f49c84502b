''' <summary>
''' Stand-in for the EasyCard (悠遊卡) reader program C:\UDongle2\ICERAPI.exe that fmUCardPay3
''' starts for each deduction. The build puts it at EXE/C:/UDongle2/ICERAPI.exe, where the
''' program's C:\UDongle2\ICERAPI.exe resolves from its folder EXE/. Each run takes the request
''' ICERData\ICERAPI.REQ beside it (once ICERAPI.REQ.OK is there), answers in ICERData\ICERAPI.RES,
''' writes the marker ICERAPI.RES.OK last, and ends.
''' The card on the reader is the file ICERAPI.APPROVE beside this program ("CardNo=",
''' "Balance=" and, if the reader has one, "DeviceID=" lines): a test writes it to have a deduction
''' approved, and removes it. With no card there every deduction is declined, T3901 -119 with
''' T3904 6201 (找不到卡片). A deduction (T0300 606100) of T0400 from a card whose balance is short is
''' declined with T3901 -123 (餘額不足). An approved one answers T3901 0 with the card number,
''' the balance before (T0415) and after (T0410), and the request's own amount, sequence, host
''' serial number and date and time; another processing code is refused with -106.
''' </summary>
Module ICERAPI

    Private Sub Log(ByVal psText As String)
        Console.Error.WriteLine(Format(Now, "HH:mm:ss") & " ICERAPI " & psText)
    End Sub

    ' The text of the first <psTag>...</psTag> in psXML, "" when there is none.
    Private Function GetTag(ByVal psXML As String, ByVal psTag As String) As String
        Dim loMatch = RegularExpressions.Regex.Match(psXML, "<" & psTag & ">([^<]*)</" & psTag & ">")
        If loMatch.Success Then Return loMatch.Groups(1).Value.Trim()
        Return ""
    End Function

    Private Function Tag(ByVal psTag As String, ByVal psValue As String) As String
        If psValue = "" Then Return ""
        Return "<" & psTag & ">" & psValue & "</" & psTag & ">" & vbCrLf
    End Function

    ' The answer to one request.
    Private Function Answer(ByVal psReq As String) As String
        Dim lsProc As String = GetTag(psReq, "T0300")
        Dim lsAmt As String = GetTag(psReq, "T0400")
        Dim ldAmt As Decimal = CDec(Val(lsAmt))
        Dim lsCardFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ICERAPI.APPROVE")
        Dim lsCardNo As String = "", lsDevice As String = ""
        Dim ldBal As Decimal
        Dim sb As New StringBuilder
        Dim n As Integer

        sb.Append("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" & vbCrLf & "<TransXML><TRANS>" & vbCrLf)
        sb.Append(Tag("T0100", "0210"))
        sb.Append(Tag("T0300", lsProc))
        sb.Append(Tag("T1100", GetTag(psReq, "T1100")))
        sb.Append(Tag("T1101", GetTag(psReq, "T1101")))
        sb.Append(Tag("T1200", GetTag(psReq, "T1200")))
        sb.Append(Tag("T1300", GetTag(psReq, "T1300")))
        sb.Append(Tag("T5501", GetTag(psReq, "T5501")))
        If File.Exists(lsCardFile) Then
            For Each lsLine As String In File.ReadAllLines(lsCardFile)
                n = InStr(lsLine, "=")
                If n < 2 Then Continue For
                Select Case UCase(Trim(Left(lsLine, n - 1)))
                    Case "CARDNO" : lsCardNo = Trim(Mid(lsLine, n + 1))
                    Case "BALANCE" : ldBal = CDec(Val(Mid(lsLine, n + 1)))
                    Case "DEVICEID" : lsDevice = Trim(Mid(lsLine, n + 1))
                End Select
            Next
        End If
        ' Amounts travel in hundredths.
        ldBal = ldBal * 100
        If lsProc <> "606100" Then
            sb.Append(Tag("T3901", "-106"))
            Log(lsProc & ": refused, processing code")
        ElseIf Not File.Exists(lsCardFile) Then
            sb.Append(Tag("T3901", "-119"))
            sb.Append(Tag("T3904", "6201"))
            Log("deduct " & ldAmt / 100 & ": declined, no card")
        ElseIf ldAmt <= 0 Or ldAmt > ldBal Then
            sb.Append(Tag("T0215", lsCardNo))
            sb.Append(Tag("T3901", "-123"))
            Log("deduct " & ldAmt / 100 & " card " & lsCardNo & ": declined, balance " & ldBal / 100)
        Else
            sb.Append(Tag("T0215", lsCardNo))
            sb.Append(Tag("T0400", lsAmt))
            sb.Append(Tag("T0415", CStr(ldBal)))
            sb.Append(Tag("T0410", CStr(ldBal - ldAmt)))
            sb.Append(Tag("T0409", "0"))
            sb.Append(Tag("T0212", "0"))
            sb.Append(Tag("T4110", lsDevice))
            sb.Append(Tag("T3901", "0"))
            Log("deduct " & ldAmt / 100 & " card " & lsCardNo & ": approved, balance " & (ldBal - ldAmt) / 100)
        End If
        sb.Append("</TRANS></TransXML>")
        Return sb.ToString()
    End Function

    Sub Main()
        Dim lsDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ICERData")
        Dim lsReq As String = Path.Combine(lsDir, "ICERAPI.REQ")
        Dim lsRes As String = Path.Combine(lsDir, "ICERAPI.RES")

        ' The POS writes the request before it starts this program; wait a little in case it has not.
        For i As Integer = 1 To 50
            If File.Exists(lsReq & ".OK") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        If Not File.Exists(lsReq & ".OK") Then
            Log("no request in " & lsDir)
            Environment.Exit(1)
        End If
        File.WriteAllText(lsRes, Answer(File.ReadAllText(lsReq)), New UTF8Encoding(False))
        File.WriteAllText(lsRes & ".OK", "")
    End Sub

End Module
