''' <summary>
''' Stand-in for the stored-value host that bmSVC.ProcSVC talks to through the folder of the
''' parameter SVC_DIR: started with that folder,
'''     mono EXE/SVCHost.exe /path/of/SVC_DIR
''' it watches for SVC_IN.TXT (one "Name=Value" line each: TransType, CardType, TransAmt,
''' CouponID, ROC, CheckNo, POSID, StoreID), takes it, and answers in SVC_OUT.TXT in the same form
''' with ResponseCode, CardNo, BalAmt, BalPoint and ROC.
''' The host answers for the card presented at the reader, which is the file SVCHost.APPROVE beside
''' this program ("CardNo=", "BalAmt=", "BalPoint=" lines): a test writes it to have a transaction
''' approved, and removes it. With no card presented every transaction, a balance query too, is
''' declined with ResponseCode 05. With a card, 加值 (01, 11) and 點數積點 (93) add to its balance,
''' the payments and point moves (81, 71, 86, 92) take from it and are declined with 51 when it is
''' short, the reversals (82, 85) give back the amount they carry, and a query (00) gives the
''' balances; an approved move gets a retrieval number (ROC) from the clock.
''' </summary>
Module SVCHost

    Private Sub Log(ByVal psText As String)
        Console.Error.WriteLine(Format(Now, "HH:mm:ss") & " SVCHost " & psText)
    End Sub

    ' The Name=Value lines of a file, names upper-cased.
    Private Function ReadValues(ByVal psFile As String) As Dictionary(Of String, String)
        Dim loValues As New Dictionary(Of String, String)
        Dim n As Integer
        For Each lsLine As String In File.ReadAllLines(psFile, Encoding.UTF8)
            n = InStr(lsLine, "=")
            If n > 1 Then loValues(UCase(Trim(Left(lsLine, n - 1)))) = Trim(Mid(lsLine, n + 1))
        Next
        Return loValues
    End Function

    Private Function Value(ByVal poValues As Dictionary(Of String, String), ByVal psName As String) As String
        Dim s As String = ""
        If poValues.TryGetValue(psName, s) Then Return s
        Return ""
    End Function

    ' The answer to one request.
    Private Function Answer(ByVal poIn As Dictionary(Of String, String)) As String
        Dim lsType As String = Value(poIn, "TRANSTYPE")
        Dim ldAmt As Decimal = CDec(Val(Value(poIn, "TRANSAMT")))
        Dim lsCardFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SVCHost.APPROVE")
        Dim loCard As Dictionary(Of String, String)
        Dim lsResp As String = "00", lsROC As String = ""
        Dim ldBal As Decimal, ldPoint As Decimal

        If Not File.Exists(lsCardFile) Then
            Log(lsType & " " & ldAmt & ": declined, no card presented")
            Return "ResponseCode=05" & vbCrLf & "CardNo=" & vbCrLf & "BalAmt=0" & vbCrLf & "BalPoint=0" & vbCrLf & "ROC="
        End If
        loCard = ReadValues(lsCardFile)
        ldBal = CDec(Val(Value(loCard, "BALAMT")))
        ldPoint = CDec(Val(Value(loCard, "BALPOINT")))
        Select Case lsType
            Case "00"
            Case "01", "11"
                ldBal += ldAmt
            Case "81"
                If ldAmt > ldBal Then lsResp = "51" Else ldBal -= ldAmt
            Case "82"
                ldBal += ldAmt
            Case "71", "86", "92"
                If ldAmt > ldPoint Then lsResp = "51" Else ldPoint -= ldAmt
            Case "93", "85"
                ldPoint += ldAmt
            Case Else
                lsResp = "12"
        End Select
        If lsResp = "00" And lsType <> "00" Then lsROC = Format(Now, "MMddHHmmss")
        Log(lsType & " " & ldAmt & " card " & Value(loCard, "CARDNO") & ": " & lsResp)
        Return "ResponseCode=" & lsResp & vbCrLf & "CardNo=" & Value(loCard, "CARDNO") & vbCrLf & _
               "BalAmt=" & ldBal & vbCrLf & "BalPoint=" & ldPoint & vbCrLf & "ROC=" & lsROC
    End Function

    Sub Main(ByVal args() As String)
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: SVCHost.exe <SVC_DIR folder>")
            Environment.Exit(2)
        End If
        Dim lsDir As String = args(0)
        Dim lsIn As String = Path.Combine(lsDir, "SVC_IN.TXT")
        Dim lsOut As String = Path.Combine(lsDir, "SVC_OUT.TXT")
        Dim loIn As Dictionary(Of String, String)

        Directory.CreateDirectory(lsDir)
        Log("watching " & lsDir)
        Do
            Threading.Thread.Sleep(200)
            If Not File.Exists(lsIn) Then Continue Do
            Try
                ' The POS may still be writing the request.
                Threading.Thread.Sleep(100)
                loIn = ReadValues(lsIn)
                File.Delete(lsIn)
                File.WriteAllText(lsOut & ".tmp", Answer(loIn) & vbCrLf, New UTF8Encoding(False))
                File.Move(lsOut & ".tmp", lsOut)
            Catch ex As Exception
                Log(ex.Message)
            End Try
        Loop
    End Sub

End Module
