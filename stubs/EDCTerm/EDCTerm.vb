''' <summary>
''' Stand-in for the card terminal (EDC) that fmEDC talks to over a serial link. It is the far end
''' of a pseudo-terminal pair: socat joins the link the POS opens (AP7\EDC\Port) to this program's
''' standard input and output,
'''     socat pty,raw,echo=0,link=$HOME/ttyEDC EXEC:"mono EXE/EDCTerm.exe"
''' It speaks fmEDC's framing: a request STX message ETX LRC (LRC the XOR of the message and ETX)
''' is acknowledged with ACK (NAK on a bad LRC), then answered the same way; the POS acknowledges
''' the answer, and a NAK has it sent again. The answer is the request's own message with the
''' response code and approval code filled in at the places the station's AP7\EDC settings give
''' (the same settings and defaults fmEDC reads).
''' Every payment is declined with response code 05, or 13 for an amount of zero, unless the file
''' EDCTerm.APPROVE lies beside this program: a test writes it to have a payment approved, and
''' removes it. An approved payment gets response code all zeros and an approval code taken from
''' the clock.
''' </summary>
Module EDCTerm

    Private Const STX As Integer = 2
    Private Const ETX As Integer = 3
    Private Const ACK As Byte = 6
    Private Const NAK As Integer = 21

    Private moIn As Stream
    Private moOut As Stream

    ' An AP7\EDC setting as a number, pnDefault when it is not set (as fmEDC reads it).
    Private Function EDCNum(ByVal psKey As String, ByVal pnDefault As Integer) As Integer
        Dim s As String = Trim(GetSetting("AP7", "EDC", psKey, ""))
        If s = "" OrElse Val(s) <= 0 Then Return pnDefault
        Return CInt(Val(s))
    End Function

    Private Sub Log(ByVal psText As String)
        Console.Error.WriteLine(Format(Now, "HH:mm:ss") & " EDCTerm " & psText)
    End Sub

    Private Sub Send(ByVal psMsg As String)
        Dim lbData() As Byte = Encoding.ASCII.GetBytes(psMsg)
        Dim lbFrame(lbData.Length + 2) As Byte
        Dim lbLRC As Byte = 0
        lbFrame(0) = STX
        For i As Integer = 0 To lbData.Length - 1
            lbFrame(i + 1) = lbData(i)
            lbLRC = lbLRC Xor lbData(i)
        Next
        lbFrame(lbData.Length + 1) = ETX
        lbFrame(lbData.Length + 2) = lbLRC Xor CByte(ETX)
        moOut.Write(lbFrame, 0, lbFrame.Length)
        moOut.Flush()
    End Sub

    ' The answer to one request message: the message with its response and approval codes set.
    Private Function Answer(ByVal psMsg As String) As String
        Dim lnMsgLen As Integer = EDCNum("MsgLen", 144)
        Dim lnAmtPos As Integer = EDCNum("EDCAmountPos", 34), lnAmtLen As Integer = EDCNum("EDCAmountLen", 12)
        Dim lnApprPos As Integer = EDCNum("ApprCodePos", 58), lnApprLen As Integer = EDCNum("ApprCodeLen", 6)
        Dim lnRespPos As Integer = EDCNum("RespCodePos", 76), lnRespLen As Integer = EDCNum("RespCodeLen", 4)
        Dim lsReply As String = Left(psMsg & Space(lnMsgLen), Math.Max(lnMsgLen, psMsg.Length))
        Dim ldAmt As Decimal = Val(Mid(psMsg, lnAmtPos, lnAmtLen)) / 100
        Dim lsResp As String, lsAppr As String = ""
        Dim lsApprove As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EDCTerm.APPROVE")

        If ldAmt <= 0 Then
            lsResp = "13"
        ElseIf File.Exists(lsApprove) Then
            lsResp = ""
            lsAppr = Format(Now, "HHmmss")
        Else
            lsResp = "05"
        End If
        Mid(lsReply, lnRespPos, lnRespLen) = Right(StrDup(lnRespLen, "0") & lsResp, lnRespLen)
        Mid(lsReply, lnApprPos, lnApprLen) = Left(lsAppr & Space(lnApprLen), lnApprLen)
        Log("type " & Left(psMsg, 2) & " host " & Mid(psMsg, 3, 2) & " amount " & ldAmt & ": " & _
            If(lsResp = "", "approved " & lsAppr, "declined " & lsResp))
        Return lsReply
    End Function

    Sub Main()
        Dim lnByte As Integer, lnLRC As Integer
        Dim lsMsg As New StringBuilder
        Dim lsLast As String = ""

        moIn = Console.OpenStandardInput()
        moOut = Console.OpenStandardOutput()
        Log("ready")
        Do
            lnByte = moIn.ReadByte()
            Select Case lnByte
                Case -1
                    Exit Do
                Case NAK
                    ' The POS did not take the answer: send it again.
                    If lsLast <> "" Then Send(lsLast)
                Case STX
                    lsMsg.Clear()
                    lnLRC = 0
                    Do
                        lnByte = moIn.ReadByte()
                        If lnByte < 0 Then Exit Do
                        lnLRC = lnLRC Xor lnByte
                        If lnByte = ETX Then Exit Do
                        lsMsg.Append(ChrW(lnByte))
                    Loop
                    If lnByte < 0 Then Exit Do
                    If moIn.ReadByte() <> lnLRC Then
                        moOut.WriteByte(NAK)
                        moOut.Flush()
                        Log("bad LRC")
                        Continue Do
                    End If
                    moOut.WriteByte(ACK)
                    moOut.Flush()
                    lsLast = Answer(lsMsg.ToString())
                    Send(lsLast)
            End Select
        Loop
        Log("link closed")
    End Sub

End Module
