''' <summary>
''' Stands in for InvPost.exe, the uploader between the POS and the e-invoice platform, with the
''' commands the program runs (fmAPMenu cmdInvE_init / cmdInvE_Next / cmdInvPostDU, bmInv, fmAP03).
''' The platform is kept here, beside the program, in the folder InvPlatform\(tax number): the
''' counter of the number ranges handed out for each term, the ranges, and the invoices uploaded,
''' voided and unvoided. The store's folder is the registry's BK3\IP\InvE_Dir.
'''   InvPost INIT taxno       leaves InvData.txt (tax number,POSID) in the folder.
'''   InvPost GetNext yyy,tt   hands out the next range of 50 numbers of the term (ROC year, even
'''                            month) as InvNoBENext.txt, "min,max,application number,year,term";
'''                            with a next range of another term still held, as invNextTerm.txt.
'''   InvPost                  takes the files in ADD\ as uploaded; one the platform refuses goes
'''                            to ERR\ with the reason in InvPost.err.
'''   InvPost DU               takes the void (VOID\) and unvoid (UNVOID\) files.
''' It logs to InvPost.log and InvPost.err in the work folder (registry SYS\AP7\WorkDir; its current
''' folder when that one is missing).
''' </summary>
Module InvPost

    Private ReadOnly moBig5 As Text.Encoding = Text.Encoding.GetEncoding(950)
    Private msDir As String = ""
    Private msBNo As String = ""
    Private msPlatform As String = ""

    Function Main(ByVal paArgs() As String) As Integer
        On Error GoTo ErrorProc
        Dim lsCmd As String = If(paArgs.Length > 0, UCase(paArgs(0)), "")
        Dim lsArg As String = If(paArgs.Length > 1, paArgs(1), "")
        WriteLog("InvPost " & Join(paArgs, " "))
        msDir = FixPath(GetSetting("BK3", "IP", "InvE_Dir", ""))
        If msDir = "" OrElse Not Directory.Exists(msDir) Then Return Fail("InvE_Dir not found: " & msDir)
        If lsCmd = "INIT" Then Return InitStore(lsArg)
        If Not ReadStore() Then Return 1
        Select Case lsCmd
            Case "GETNEXT" : Return GetNext(lsArg)
            Case "" : Return Upload()
            Case "DU" : Return VoidUnvoid()
        End Select
        Return Fail("unknown command: " & lsCmd)
ErrorProc:
        Return Fail(Err.Description)
    End Function

    ' INIT: the store's tax number (eight digits) and terminal, as the platform registers them.
    Private Function InitStore(ByVal psBNo As String) As Integer
        Dim lsPOSID As String = GetSetting("BK3", "SYS", "POSID", "")
        If Not psBNo Like "########" Then Return Fail("INIT: tax number " & psBNo)
        If lsPOSID = "" Then Return Fail("INIT: no POSID")
        Directory.CreateDirectory(PlatformDir(psBNo))
        File.WriteAllText(Path.Combine(msDir, "InvData.txt"), psBNo & "," & lsPOSID & vbCrLf, moBig5)
        WriteLog("INIT OK " & psBNo & "," & lsPOSID)
        Return 0
    End Function

    ' The store of InvData.txt and its place on the platform.
    Private Function ReadStore() As Boolean
        Dim lsFile As String = Path.Combine(msDir, "InvData.txt")
        If Not File.Exists(lsFile) Then Return Fail("no InvData.txt, run INIT first") = 0
        msBNo = Split(File.ReadAllLines(lsFile, moBig5)(0), ",")(0).Trim()
        msPlatform = PlatformDir(msBNo)
        If Not Directory.Exists(msPlatform) Then Return Fail("store not registered: " & msBNo) = 0
        Return True
    End Function

    Private Function PlatformDir(ByVal psBNo As String) As String
        Return Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location), "InvPlatform", psBNo)
    End Function

    ' GetNext yyy,tt: the next range of the term from the platform's counter, written before the
    ' file, so that no range is handed out twice.
    Private Function GetNext(ByVal psTerm As String) As Integer
        Dim laArg() As String = Split(psTerm, ",")
        If laArg.Length <> 2 OrElse Not laArg(0) Like "###" OrElse Not laArg(1) Like "##" Then Return Fail("GetNext: " & psTerm)
        Dim lnTerm As Integer = CInt(laArg(1))
        If lnTerm < 2 Or lnTerm > 12 Or lnTerm Mod 2 <> 0 Then Return Fail("GetNext: term " & psTerm)
        Dim lsNext As String = Path.Combine(msDir, "InvNoBENext.txt")
        Dim lsFile As String = lsNext
        If File.Exists(lsNext) Then
            Dim laHeld() As String = Split(File.ReadAllLines(lsNext, moBig5)(0), ",")
            If laHeld.Length > 4 AndAlso laHeld(3).Trim() = laArg(0) AndAlso laHeld(4).Trim() = laArg(1) Then
                WriteLog("GetNext: range of " & psTerm & " already held: " & laHeld(0) & "~" & laHeld(1))
                Return 0
            End If
            lsFile = Path.Combine(msDir, "invNextTerm.txt")
            If File.Exists(lsFile) Then
                WriteLog("GetNext: next term's range already held")
                Return 0
            End If
        End If
        Dim lsCounter As String = Path.Combine(msPlatform, laArg(0) & laArg(1) & ".cnt")
        Dim lnRange As Integer = 0
        If File.Exists(lsCounter) Then lnRange = CInt(File.ReadAllText(lsCounter).Trim())
        File.WriteAllText(lsCounter, CStr(lnRange + 1))
        ' The term's track: a letter for the term of the year, a letter for the year.
        Dim lsTrack As String = Chr(Asc("A") + lnTerm \ 2 - 1) & Chr(Asc("A") + CInt(laArg(0)) Mod 26)
        Dim lsMin As String = lsTrack & Format(lnRange * 50, "00000000")
        Dim lsMax As String = lsTrack & Format(lnRange * 50 + 49, "00000000")
        Dim lsLine As String = lsMin & "," & lsMax & "," & laArg(0) & laArg(1) & Format(lnRange + 1, "0000") & "," & laArg(0) & "," & laArg(1)
        File.AppendAllText(Path.Combine(msPlatform, "ranges.txt"), lsLine & vbCrLf)
        File.WriteAllText(lsFile, lsLine & vbCrLf, moBig5)
        WriteLog("GetNext " & Path.GetFileName(lsFile) & ": " & lsLine)
        Return 0
    End Function

    ' No argument: each ADD\InvNo.txt is checked as the platform does and taken, or sent to ERR\.
    Private Function Upload() As Integer
        Dim lsAdd As String = Path.Combine(msDir, "ADD")
        If Not Directory.Exists(lsAdd) Then Return 0
        Directory.CreateDirectory(Path.Combine(msPlatform, "ADD"))
        For Each lsFile As String In Directory.GetFiles(lsAdd, "*.txt")
            Dim lsName As String = Path.GetFileName(lsFile)
            Dim lsWhy As String = CheckInvoice(Path.GetFileNameWithoutExtension(lsFile), File.ReadAllLines(lsFile, moBig5))
            If lsWhy = "" Then
                File.Move(lsFile, Path.Combine(msPlatform, "ADD", lsName))
                WriteLog("uploaded " & lsName)
            Else
                Directory.CreateDirectory(Path.Combine(msDir, "ERR"))
                File.Copy(lsFile, Path.Combine(msDir, "ERR", lsName), True)
                File.Delete(lsFile)
                Fail("refused " & lsName & ": " & lsWhy)
            End If
        Next
        Return 0
    End Function

    ' Why the platform refuses an invoice file ("" when it takes it): a number not of a range
    ' handed to the store or uploaded before, a head line short of its 14 fields, a date, random
    ' code or buyer's tax number out of form, no item lines, or items not adding up to the total.
    Private Function CheckInvoice(ByVal psInvNo As String, ByVal paLines() As String) As String
        If Not psInvNo Like "[A-Z][A-Z]########" Then Return "invoice number"
        If Not InRange(psInvNo) Then Return "number not handed out"
        If File.Exists(Path.Combine(msPlatform, "ADD", psInvNo & ".txt")) Then Return "uploaded before"
        If paLines.Length < 2 Then Return "no items"
        Dim laHead() As String = Split(paLines(0), ",")
        If laHead.Length < 14 Then Return "head line"
        If Not IsDate(laHead(0)) Then Return "date " & laHead(0)
        If Not laHead(6) Like "####" Then Return "random code " & laHead(6)
        If laHead(3) <> "" And Not laHead(3) Like "########" Then Return "buyer " & laHead(3)
        If Not IsNumeric(laHead(9)) Then Return "total " & laHead(9)
        Dim ldSum As Decimal = 0
        For i As Integer = 1 To paLines.Length - 1
            If paLines(i).Trim() = "" Then Continue For
            Dim laItem() As String = Split(paLines(i), ",")
            If laItem.Length < 4 OrElse Not IsNumeric(laItem(3)) Then Return "item line " & i
            ldSum += CDec(Val(laItem(3)))
        Next
        If ldSum <> CDec(Val(laHead(9))) Then Return "items " & ldSum & " <> total " & laHead(9)
        Return ""
    End Function

    Private Function InRange(ByVal psInvNo As String) As Boolean
        Dim lsRanges As String = Path.Combine(msPlatform, "ranges.txt")
        If Not File.Exists(lsRanges) Then Return False
        For Each lsLine As String In File.ReadAllLines(lsRanges)
            Dim laFld() As String = Split(lsLine, ",")
            If laFld.Length < 2 Then Continue For
            If Left(laFld(0), 2) = Left(psInvNo, 2) AndAlso Val(Mid(psInvNo, 3)) >= Val(Mid(laFld(0), 3)) _
               AndAlso Val(Mid(psInvNo, 3)) <= Val(Mid(laFld(1), 3)) Then Return True
        Next
        Return False
    End Function

    ' DU: a void of an uploaded invoice is taken (one still waiting in ADD\ stays for the next
    ' run); an unvoid takes a void back. Any other goes to ERR\.
    Private Function VoidUnvoid() As Integer
        For Each lsKind As String In {"VOID", "UNVOID"}
            Dim lsDir As String = Path.Combine(msDir, lsKind)
            If Not Directory.Exists(lsDir) Then Continue For
            Directory.CreateDirectory(Path.Combine(msPlatform, "VOID"))
            For Each lsFile As String In Directory.GetFiles(lsDir, "*.txt")
                Dim lsName As String = Path.GetFileName(lsFile)
                Dim lsVoided As String = Path.Combine(msPlatform, "VOID", lsName)
                Dim lsWhy As String = ""
                If File.Exists(Path.Combine(msDir, "ADD", lsName)) Then
                    WriteLog(lsKind & " " & lsName & ": invoice not uploaded yet")
                    Continue For
                ElseIf Not File.Exists(Path.Combine(msPlatform, "ADD", lsName)) Then
                    lsWhy = "invoice not uploaded"
                ElseIf lsKind = "VOID" And File.Exists(lsVoided) Then
                    lsWhy = "voided before"
                ElseIf lsKind = "UNVOID" And Not File.Exists(lsVoided) Then
                    lsWhy = "not voided"
                End If
                If lsWhy <> "" Then
                    Directory.CreateDirectory(Path.Combine(msDir, "ERR"))
                    File.Copy(lsFile, Path.Combine(msDir, "ERR", lsKind & "_" & lsName), True)
                    File.Delete(lsFile)
                    Fail("refused " & lsKind & " " & lsName & ": " & lsWhy)
                ElseIf lsKind = "VOID" Then
                    File.Move(lsFile, lsVoided)
                    WriteLog("voided " & lsName)
                Else
                    File.Delete(lsVoided)
                    File.Delete(lsFile)
                    WriteLog("unvoided " & lsName)
                End If
            Next
        Next
        Return 0
    End Function

    Private Function FixPath(ByVal psPath As String) As String
        Return Replace(psPath, "\", Path.DirectorySeparatorChar)
    End Function

    Private Sub WriteTo(ByVal psFile As String, ByVal psText As String)
        Dim lsDir As String = FixPath(GetSetting("SYS", "AP7", "WorkDir", ""))
        If lsDir = "" OrElse Not Directory.Exists(lsDir) Then lsDir = Environment.CurrentDirectory
        File.AppendAllText(Path.Combine(lsDir, psFile), Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & psText & vbCrLf, moBig5)
    End Sub

    Private Sub WriteLog(ByVal psText As String)
        WriteTo("InvPost.log", psText)
    End Sub

    Private Function Fail(ByVal psText As String) As Integer
        WriteLog("ERR " & psText)
        WriteTo("InvPost.err", psText)
        Return 1
    End Function

End Module
