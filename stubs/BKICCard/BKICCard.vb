''' <summary>
''' Stand-in for the IC card program BKICCard.exe that the POS's DoICCard (fmAP03.6) runs from its
''' own folder, EXE/, when the parameter BatchKey is set (other than XX). The request comes in the
''' settings BK3\ICCard: TxnType (IsuCard, Query, DAmt, AddAmt, AddPoint, DPoint, or "" for the
''' program's set-up), TxnAmt, TxnPoint and OrderPID; the answer goes back in BK3\ICCard Result
''' ("Y" when done), CardNo, LogRNo and DeductAmt.
''' The card on the reader is the file BKICCard.APPROVE beside this program ("CardNo=", "BalAmt=",
''' "BalPoint=" lines): a test writes it to have a card step approved, and removes it. With no card
''' there every step is declined, Result "N". With a card, a query or 開卡 gives its number, DAmt
''' covers what the balance allows (DeductAmt), DPoint is declined when the points are short, and
''' AddAmt/AddPoint are done; the stand-in keeps no log, so LogRNo is 0.
''' </summary>
Module BKICCard

    Sub Main()
        Dim lsType As String = GetSetting("BK3", "ICCard", "TxnType", "")
        Dim ldAmt As Decimal = CDec(Val(GetSetting("BK3", "ICCard", "TxnAmt", "0")))
        Dim ldPoint As Decimal = CDec(Val(GetSetting("BK3", "ICCard", "TxnPoint", "0")))
        Dim lsCardFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BKICCard.APPROVE")
        Dim lsCardNo As String = "", ldBal As Decimal, ldBalPoint As Decimal
        Dim lsResult As String = "N", lsDeduct As String = ""
        Dim n As Integer

        If File.Exists(lsCardFile) Then
            For Each lsLine As String In File.ReadAllLines(lsCardFile)
                n = InStr(lsLine, "=")
                If n < 2 Then Continue For
                Select Case UCase(Trim(Left(lsLine, n - 1)))
                    Case "CARDNO" : lsCardNo = Trim(Mid(lsLine, n + 1))
                    Case "BALAMT" : ldBal = CDec(Val(Mid(lsLine, n + 1)))
                    Case "BALPOINT" : ldBalPoint = CDec(Val(Mid(lsLine, n + 1)))
                End Select
            Next
            Select Case LCase(lsType)
                Case "query", "isucard", "addamt", "addpoint"
                    lsResult = "Y"
                Case "damt"
                    If ldBal > 0 Then
                        lsResult = "Y"
                        lsDeduct = CStr(Math.Min(ldAmt, ldBal))
                    End If
                Case "dpoint"
                    If ldPoint <= ldBalPoint Then lsResult = "Y"
            End Select
        End If
        Console.Error.WriteLine(Format(Now, "HH:mm:ss") & " BKICCard " & lsType & " " & ldAmt & "/" & ldPoint & _
                                " card " & lsCardNo & ": " & lsResult & " " & lsDeduct)
        SaveSetting("BK3", "ICCard", "Result", lsResult)
        SaveSetting("BK3", "ICCard", "CardNo", If(lsResult = "Y", lsCardNo, ""))
        SaveSetting("BK3", "ICCard", "LogRNo", "0")
        SaveSetting("BK3", "ICCard", "DeductAmt", lsDeduct)
    End Sub

End Module
