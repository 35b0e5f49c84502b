REM 採購單據明細
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    '秤重




    Public Function getWeightScale(ByRef pdPrice As Decimal, _
                                    ByRef psItemNote As String, _
                                    ByRef pdWeight As Decimal, ByRef psPriceCap As String) As Boolean
        ' pdPrice enters as the unit price and leaves as the rounded total for the weighed amount;
        ' psItemNote receives a weight-and-unit text; pdWeight is assigned only on the DI-166
        ' path, so other scale types leave the caller's value as it was.
        Dim sBuf As String = "", sReturn As String = ""
        Dim sRecv As String
        Dim sData As String = ""
        Dim sPriceCap As String, sData2 As String = "", sData3 As String = "", sWeight As String = ""
        Dim vPrice As Decimal, intPortHandle As IntPtr
        ' The result starts False and becomes True only at the end of the Select, so every GoTo
        ' closePort reports failure while still closing the port.
        getWeightScale = False
        ' Any runtime error jumps to errHandle, which logs the current sBuf and resumes at
        ' closePort, so the port is closed and False is returned.
        On Error GoTo errHandle
        Dim vWeight As Decimal, bShowMsg As Boolean

        ' With no port configured, nothing is opened and the function returns False.
        If msWeightPort = "" Then
            GoTo closePort
        End If

        ' The working unit caption starts as the caller's; DI-166 parsing may change it, XMU
        ' replaces it from the frame, and AE3-30 uses it to choose a unit conversion.
        sPriceCap = psPriceCap
        ' Each scale type opens the port with its own settings, polls until it gets a usable
        ' frame, extracts a weight, and multiplies it by the incoming unit price; an unknown or
        ' empty type returns False.
        Select Case msWeightType
            Case ""
                GoTo closePort
            Case "DI-166"
                bShowMsg = False
                ' DI-166 opens with 19200 and 300 where every other type uses 9600 and 1000.
                If Not PortOpen(msWeightPort, intPortHandle, 19200, 0, 300, 8) Then '連接失敗
                    sBuf = _T("連接秤重機失敗", "") & msWeightPort
                    WriteLog(sBuf)
                    GoTo closePort
                End If
                ' The outer Do makes at most two rounds: up to 25 reads first, then, after one
                ' message to the user, up to 3 more; a second zero weight leaves the loop and
                ' reports that no data was read.
                Dim iLen As Integer, iRetry As Integer, iRead As Integer
                iLen = FGTMP_Price2Cap
                iRetry = 25
                Do
                    For j = 1 To iRetry
                        ' A failed read is only logged; the parser still runs on whatever sRecv
                        ' holds.
                        If Not PortRead(intPortHandle, sRecv, iLen, iRead) Then
                            WriteLog("getWeightScale Error:" & HexDump(sRecv, 10))
                        End If
                        ' On failure the parser returns its reason in sBuf; for "ERRORDATA" the
                        ' expected read length is reset to its starting value before the next
                        ' attempt.
                        If Not parse_DI166Buf(sRecv, vWeight, sPriceCap, sBuf) Then
                            If sBuf = "ERRORDATA" Then
                                iLen = FGTMP_Price2Cap
                            End If
                            sBuf = "parse_DI-166 Error:" & sBuf
                            WriteLog(sBuf)
                        Else
                            Exit For
                        End If
                        ' The 0.2 second pause comes only after a failed parse, because a good
                        ' parse leaves the For first.
                        Pause(0.2)
                    Next j
                    ' vWeight keeps the last successfully parsed value across both rounds, so a
                    ' parse that yields zero counts the same as no data.
                    If vWeight = 0 Then
                        If Not bShowMsg Then
                            sBuf = "單價:" & pdPrice & ", 單位:" & sPriceCap
                            sBuf = sBuf & vbCrLf & _T("重量重讀,請按離開", "")
                            frmMsg.ShowMsg(sBuf, "", False)
                            bShowMsg = True
                            iRetry = 3
                        Else
                            Exit Do
                        End If
                    Else
                        GoTo gotData
                    End If
                Loop
                sBuf = _T("沒有讀取到資料", "")
                frmMsg.ShowMsg(sBuf, "", False)
                GoTo closePort

' This label is reached only by the GoTo from the polling loop once a nonzero weight is read.
gotData:
                If True Then
                    PortClose(intPortHandle)

                    pdWeight = vWeight
                    WriteLog("getWeightScale dWeight:" & vWeight)
                    vPrice = vWeight * pdPrice
                    ' Int(x + 0.5) rounds half up for positive totals: weight 1.25 at price 37
                    ' gives 46.25, which becomes 46; weight 1.5 at price 35 gives 52.5, which
                    ' becomes 53.
                    pdPrice = Int(vPrice + 0.5)
                    ' The note is the weight followed by the unit caption, which the parser may
                    ' have changed.
                    psItemNote = Trim(CStr(vWeight)) & sPriceCap
                    My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)
                End If
            Case "XMU"
                If Not PortOpen(msWeightPort, intPortHandle, 9600, 0, 1000, 8) Then '連接失敗
                    sBuf = _T("連接秤重機失敗", "") & msWeightPort
                    WriteLog(sBuf)
                    GoTo closePort
                End If

                ' XMU polls up to 10 times at 0.1 second intervals; a frame qualifies only when
                ' characters 1 and 9 are spaces, and it is accepted once the same qualifying frame
                ' arrives twice in a row.
                For i = 1 To 10
                    Pause(0.1)
                    If Not PortRead(intPortHandle, sRecv, FGTMP_AvailQty, 0) Then
                        WriteLog("getWeightScale Error:" & HexDump(sRecv, 10))
                    Else
                        WriteLog("getWeightScale data:" & HexDump(sRecv, 10))
                    End If
                    ' CR-LF pairs are removed so that line endings do not make two identical
                    ' readings compare unequal.
                    sRecv = Replace(sRecv, vbCrLf, "")
                    If Mid(sRecv, 1, 1) = " " And Mid(sRecv, 9, 1) = " " Then
                        If sRecv = sData3 Then
                            sData2 = sRecv
                            Exit For
                        End If
                        sData3 = sRecv
                    End If
                Next
                PortClose(intPortHandle)
                '0030040100-01   0.011
                If sData2 = "" Then
                    WriteLog("getWeightScale Time-Out")
                    GoTo closePort
                End If
                ' The weight is the 7 characters after the leading space, trimmed.
                sWeight = Mid(sData2, 2, 7)
                sWeight = Trim(sWeight)
                WriteLog("getWeightScale sWeight:" & sWeight)
                WriteLog("============================")
                WriteLog("getWeightScale pdPrice:" & pdPrice)
                ' The unit caption is read from the frame itself, replacing the caption passed in.
                sPriceCap = Mid(sData2, FGTMP_ItemNote, 2)
                vWeight = ValFS(sWeight)
                vPrice = vWeight * pdPrice
                WriteLog("getWeightScale vWeight:" & vWeight)
                WriteLog("getWeightScale vPrice:" & vPrice)

                pdPrice = Int(vPrice + 0.5)
                WriteLog("getWeightScale pdPrice:" & pdPrice)

                psItemNote = Trim(sWeight) & sPriceCap
            Case "AM3"
                If Not PortOpen(msWeightPort, intPortHandle, 9600, 0, 1000, 8) Then '連接失敗
                    sBuf = _T("連接秤重機失敗", "") & msWeightPort
                    WriteLog(sBuf)
                    GoTo closePort
                End If
                sBuf = msWeightType & ", Port=" & msWeightPort
                WriteLog(sBuf)

                Dim vPos As Integer
                sWeight = ""
                ' AM3 makes up to 5 reads with no pause and takes the first frame whose "+" falls
                ' before position FGTMP_ServType.
                For i = 1 To 5
                    If Not PortRead(intPortHandle, sRecv, 30, 0) Then
                        WriteLog("getWeightScale Error:" & HexDump(sRecv, 10))
                    End If
                    WriteLog("get:" & sRecv)
                    vPos = InStr(1, sRecv, "+")
                    If vPos > 0 And vPos < FGTMP_ServType Then
                        ' The note keeps one more character than the weight: for "+ 12.345kg", the
                        ' weight is "12.345" and the note is "12.345k".
                        psItemNote = Trim(Mid(sRecv, vPos + 1, 8))
                        sWeight = Trim(Mid(sRecv, vPos + 1, 7))
                        Exit For
                    End If
                Next
                PortClose(intPortHandle)
                If sWeight = "" Then
                    sBuf = _T("沒有取到資料, 請重試", "")
                    frmMsg.ShowMsg(sBuf, "", False)
                    GoTo closePort
                End If
                vWeight = ValFS(sWeight)
                ' A zero weight returns False without any message and leaves pdPrice unchanged.
                If vWeight = 0 Then
                    GoTo closePort
                End If
                vPrice = vWeight * pdPrice
                pdPrice = Int(vPrice + 0.5)
            Case "ACS-V1"
                If Not PortOpen(msWeightPort, intPortHandle, 9600, 0, 1000, 8) Then '連接失敗
                    sBuf = _T("連接秤重機失敗", "") & msWeightPort
                    WriteLog(sBuf)
                    frmMsg.ShowMsg(sBuf, "", False)
                    GoTo closePort
                End If
                ' ACS-V1 sends a single control character before each read, waits 0.1 seconds,
                ' then reads 37 characters, for up to FGTMP_Price2Cap attempts.
                For l = 1 To FGTMP_Price2Cap
                    sRecv = Chr(18)
                    If Not PortPut(intPortHandle, sRecv) Then
                        WriteLog("getWeightScale PortPut Error:" & HexDump(sRecv, 10))
                    End If
                    Pause(0.1)
                    If Not PortRead(intPortHandle, sRecv, 37, 0) Then
                        WriteLog("getWeightScale Error:" & HexDump(sRecv, 10))
                    Else
                        WriteLog("getWeightScale data:" & sRecv)
                    End If
                    WriteLog("sBuf Length:" & sRecv.Length)

                    Dim iPos As Integer
                    ' The reading is the 9 characters after the first "S"; polling stops once
                    ' characters 3 to 7 differ from "0.000", so for "  0.000kg" it keeps going.
                    iPos = InStr(sRecv, "S")
                    If iPos < 1 Then
                        ' A frame without "S" clears only sData, so sData2 still holds the last
                        ' "S" frame seen, even a zero one, when the loop ends.
                        sData = ""
                    Else
                        sData2 = Mid(sRecv, iPos + 1, 9)
                        WriteLog("sData:" & sData2)
                        If Mid(sData2, 3, 5) <> "0.000" Then
                            Exit For
                        End If
                    End If

                Next

                PortClose(intPortHandle)

                ' The weight is the first 7 characters of the reading, and the note is the full
                ' 9-character reading.
                sWeight = LeftFS(sData2, 7)
                psItemNote = sData2

                ' sWeight is empty only if no frame ever contained "S".
                If sWeight = "" Then
                    WriteLog("getWeightScale Time-Out")
                    GoTo closePort
                End If

                vWeight = ValFS(sWeight)
                vPrice = vWeight * pdPrice
                pdPrice = Int(vPrice + 0.5)


            Case "AWH3"
                If Not PortOpen(msWeightPort, intPortHandle, 9600, 0, 1000, 8) Then '連接失敗
                    sBuf = _T("連接秤重機失敗", "") & msWeightPort
                    WriteLog(sBuf)
                    frmMsg.ShowMsg(sBuf, "", False)
                    GoTo closePort
                End If

                Dim iPos1 As Integer, iPos2 As Integer, lWeight As Decimal
                For vi = 1 To FGTMP_Price2Cap
                    Pause(0.1)
                    '0.001g     0.000g  +000.000g   +000.000g           5mg  003.294g
                    '+000.000g   0.007g  000.000g    +000.000g  +000.000g   +000.000g           5mg  003.297g
                    'DG0000000

                    If Not PortRead(intPortHandle, sRecv, FGTMP_Price2, 0) Then
                        WriteLog("getWeightScale Error:" & HexDump(sRecv, 10))
                    Else
                        WriteLog("getWeightScale data:" & sRecv)
                    End If
                    sRecv = Replace(sRecv, vbCrLf, "")
                    ' iPos2 is the first "+" and iPos1 the first "g"; the weight lies between
                    ' them.
                    iPos2 = InStr(sRecv, "+")
                    iPos1 = InStr(sRecv, "g")
                    ' When a "g" comes before the first "+", the "g" after that "+" is used. A
                    ' frame is kept only when the same frame arrives twice in a row.
                    If iPos2 > iPos1 Then
                        iPos1 = InStr(iPos2, sRecv, "g")
                    End If
                    ' A frame that does not match its predecessor is moved to sData3 and sData2 is
                    ' cleared, so sData2 is non-empty after the loop only when a repeat occurred.
                    If iPos2 > 0 And iPos1 > 0 Then
                        sData2 = sRecv
                        If sData2 = sData3 Then
                            Exit For
                        End If
                        sData3 = sData2
                        sData2 = ""
                    End If
                Next

                PortClose(intPortHandle)
                If sData2 = "" Then
                    WriteLog("getWeightScale Time-Out")
                    GoTo closePort
                End If

                ' For "+000.250g", iPos2 is 1 and iPos1 is 9, so Mid takes 7 characters from
                ' position 2, giving "000.250", or 0.25.
                sWeight = Mid(sData2, iPos2 + 1, iPos1 - iPos2 - 1)
                sWeight = Trim(sWeight)

                WriteLog("getWeightScale sWeight:" & sWeight)
                WriteLog("============================")
                WriteLog("getWeightScale pdPrice:" & pdPrice)

                lWeight = ValFS(sWeight)
                vPrice = lWeight * pdPrice

                WriteLog("getWeightScale vWeight:" & lWeight)
                WriteLog("getWeightScale vPrice:" & vPrice)

                pdPrice = Int(vPrice + 0.5)

                WriteLog("getWeightScale pdPrice:" & pdPrice)
                ' The unit is always grams here, whatever caption the caller passed.
                psItemNote = Trim(sWeight) & "g"
            Case "AE3-30A"
                If Not PortOpen(msWeightPort, intPortHandle, 9600, 0, 1000, 8) Then '連接失敗
                    sBuf = _T("連接秤重機失敗", "") & msWeightPort
                    WriteLog(sBuf)
                    GoTo closePort
                End If
                For i = 1 To FGTMP_Price2Cap
                    Pause(0.1)
                    ' AE3-30A reads 9 characters per poll and strips CR-LF, LF and CR in turn, so
                    ' any line-ending style compares cleanly.
                    If Not PortRead(intPortHandle, sRecv, 9, 0) Then
                        WriteLog("getWeightScale Error:" & HexDump(sRecv, 10))
                    Else
                        WriteLog("getWeightScale data:" & HexDump(sRecv, 10))
                    End If
                    sRecv = Replace(sRecv, vbCrLf, "")
                    sRecv = Replace(sRecv, vbLf, "")
                    sRecv = Replace(sRecv, vbCr, "")
                    sData2 = sRecv
                    ' Polling stops only when the same non-empty reading arrives twice in a row.
                    If sData2 <> "" And sData2 = sData3 Then
                        Exit For
                    End If
                    sData3 = sData2
                Next
                PortClose(intPortHandle)
                ' sData2 keeps the last reading even when no repeat occurred, so it is empty only
                ' if the final read returned nothing.
                If sData2 = "" Then
                    WriteLog("getWeightScale Time-Out")
                    GoTo closePort
                End If
                sWeight = sData2
                sWeight = Trim(sWeight)
                WriteLog("getWeightScale sWeight:" & sWeight)
                WriteLog("============================")
                WriteLog("getWeightScale pdPrice:" & pdPrice)
                vWeight = ValFS(sWeight)
                vPrice = vWeight * pdPrice
                WriteLog("getWeightScale vWeight:" & vWeight)
                WriteLog("getWeightScale vPrice:" & vPrice)

                pdPrice = Int(vPrice + 0.5)
                WriteLog("getWeightScale pdPrice:" & pdPrice)
                ' The note always uses kg, ignoring the caller's caption.
                psItemNote = Trim(sWeight) & "kg"
            Case "AE3-30"
                If Not PortOpen(msWeightPort, intPortHandle, 9600, 0, 1000, 8) Then '連接失敗
                    sBuf = _T("連接秤重機失敗", "") & msWeightPort
                    WriteLog(sBuf)
                    frmMsg.ShowMsg(sBuf, "", False)
                    GoTo closePort
                End If

                Dim iPos3 As Integer
                ' AE3-30 makes up to 5 reads; a frame starting with "+" is taken whole, otherwise
                ' a reading split across two reads is rebuilt, and acceptance again needs the same
                ' value twice in a row.
                For vi = 1 To 5
                    If Not PortRead(intPortHandle, sRecv, 30, 0) Then
                        WriteLog("getWeightScale Error:" & HexDump(sRecv, 10))
                    Else
                        WriteLog("getWeightScale data:" & sRecv)
                    End If
                    If Mid(sRecv, 1, 1) = "+" Then
                        sData2 = sRecv
                        If sData2 = sData3 Then
                            Exit For
                        End If
                        sData3 = sData2
                    Else
                        iPos3 = InStr(sRecv, "+")
                        If iPos3 < 1 Then
                            sData = ""
                        Else
                            If sData = "" Then
                                sData = Mid(sRecv, iPos3)
                            Else
                                ' The text from "+" in one read is joined with the text before "+"
                                ' in the next: "x+0.15" followed by "0kg+..." gives "+0.150kg".
                                sData2 = sData & Mid(sRecv, 1, iPos3 - 1)
                                sData = ""
                                If sData2 = sData3 Then
                                    Exit For
                                End If
                                sData3 = sData2
                            End If
                        End If
                    End If

                Next

                PortClose(intPortHandle)
                If sData2 = "" Then
                    WriteLog("getWeightScale Time-Out")
                    GoTo closePort
                End If
                WriteLog("讀取秤重:" & sData2)

                Dim sNum() As String
                ' Only the first CR-LF-separated line is used, and Mid(..., 2) drops its leading
                ' "+".
                sNum = Split(sData2, vbCrLf)
                If sPriceCap = "兩" Then
                    ' A tael is 0.0375 kg, rounded as for 斤; a reading of 0.15 becomes 4.
                    vWeight = Int(Val(Mid(sNum(0), 2)) / 0.0375 * 100 + 0.5) / 100
                ElseIf sPriceCap = "斤" Then
                    ' A catty is 0.6 kg, rounded to two decimals: 1.0 kg / 0.6 = 1.6667, times 100
                    ' plus 0.5 gives 167.17, Int gives 167, so the result is 1.67.
                    vWeight = Int(Val(Mid(sNum(0), 2)) / 0.6 * 100 + 0.5) / 100
                Else
                    ' Any other caption uses the kilogram value unconverted.
                    vWeight = Val(Mid(sNum(0), 2))
                End If
                Dim vPrice2 As Decimal
                ' The unit price is passed through Val before multiplying by the converted weight,
                ' then rounded half up.
                vPrice2 = Val(pdPrice)
                pdPrice = vWeight * vPrice2
                pdPrice = Int(pdPrice + 0.5)
                ' With no caption the note is the raw reading plus "kg"; otherwise it is the
                ' converted weight plus the caption.
                If sPriceCap = "" Then
                    psItemNote = sNum(0) & "kg"
                Else
                    psItemNote = vWeight & sPriceCap
                End If
            Case Else
                GoTo closePort
        End Select

        ' Reached only by cases that finish their Select branch without jumping to closePort.
        getWeightScale = True
closePort:
        ' Errors from closing are ignored so cleanup cannot re-enter the handler; paths that
        ' already closed the port call PortClose a second time here.
        On Error Resume Next
        PortClose(intPortHandle)

        Exit Function
errHandle:
        ' The error is saved under a key built from gPOSID and the method name, along with the
        ' last status text in sBuf.
        ErrorSave(gPOSID & "_fmAP03_getWeightScale:" & sBuf, "")
        ' Resume clears the error state and jumps to cleanup, so the port is closed and the
        ' function returns False.
        Resume closePort
        Resume Next

    End Function

End Class
