' Keeps the order grid fgTmp in step with the order totals and the customer display, and checks
' items against allowed ordering times. CalcTotal walks the grid rows after a change, writes the
' rounded sum to the subtotal labels and lblOrderAmt.Tag, then builds lines for the display type
' in gvCDType on port gvCDPort. AddOrderByCode resolves a code to a MENUITEM row and passes its
' TypeNo and name to AddOrderTmp. OrderTimeCheck returns True when today's weekday or the current
' time fits an item's allowed setting, or when the LYSL operator agrees to continue.
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    Private mvState As Integer

    Private Sub CalcTotal()
        On Error GoTo L1
        Dim lvTotalAmt As Decimal
        Dim lvDefAmt As Decimal
        Dim lvPrice As Decimal
        Dim lvSubTotalFS As Decimal
        Dim lvSubTotal As String
        Dim lvTitle, lvPrefix As String
        Dim lvItemMemo As String
        Dim lvItemCountH1 As Object   '已接單
        Dim lvItemCountL1 As Object   '刷退-已接單 or 已注單
        Dim lvCustDispLine1 As String
        Dim lvCustDispLine2 As String
        Dim lvCustDispLine3 As String
        Dim lvDispLine As String

        lvTotalAmt = 0
        lvDefAmt = 0
        lvSubTotalFS = 0
        lvPrice = 0

        ' Row 0 is skipped. Column 4 is the row amount and column 5 the unit price. For amounts
        ' 100 (price 50) and -20 (price -20), lvSubTotalFS is 80, lvTotalAmt 100 and lvDefAmt -20.
        For I As Integer = 1 To fgTmp.Rows - 1
            lvSubTotalFS = lvSubTotalFS + ValFS(fgTmp.Item(I, 4))

            lvPrice = ValFS(fgTmp.Item(I, 5))
            If lvPrice < 0 Then
                lvDefAmt = lvDefAmt + ValFS(fgTmp.Item(I, 4))
            Else
                lvTotalAmt = lvTotalAmt + ValFS(fgTmp.Item(I, 4))
            End If

            ' Column 7 holds the row status and column 3 the quantity. S1/SN and A1/T1/LI rows add
            ' nothing. HC, S2/SX and any other status add their quantity to lvItemCountL1 only
            ' when the price is not negative.
            If mvCountItem = "Y" Then '輸出總數量資訊
                Select Case fgTmp.Item(I, 7)
                    Case "HC"     '已接單-刷退
                        lvItemCountH1 = lvItemCountH1 + Val(fgTmp.Item(I, 3))
                        If Val(fgTmp.Item(I, 5)) >= 0 Then lvItemCountL1 = lvItemCountL1 + Val(fgTmp.Item(I, 3)) '已注單
                    Case "S1", "SN" '未接單
                    Case "S2", "SX" '已接單
                        If Val(fgTmp.Item(I, 5)) >= 0 Then lvItemCountL1 = lvItemCountL1 + Val(fgTmp.Item(I, 3)) '已注單
                    Case "A1", "T1", "LI" '已取消
                    Case Else
                        If ValFS(fgTmp.Item(I, 5)) >= 0 Then lvItemCountL1 = lvItemCountL1 + ValFS(fgTmp.Item(I, 3)) '已注單
                End Select
            End If
L_Next:
        Next

        ' The Tag keeps the rounded number, while both labels show it formatted with gAmtFmt.
        lvSubTotalFS = TrimAmtFS(lvSubTotalFS)
        Me.lblOrderAmt.Tag = lvSubTotalFS
        Me.lblSubTotal.Text = Format(lvSubTotalFS, gAmtFmt)
        Me.lblOrderAmt.Text = Format(lvSubTotalFS, gAmtFmt)         'No Defamt
        If lvItemCountL1 > 0 Then '已注單
            ' The average uses only the integer part, so a subtotal of 250 over 3 items shows 83.
            Me.lblMsg.Text = _T("數量", "") & ": " & lvItemCountL1 & "  (" & _T("均價", "") & ":" & Int(lvSubTotalFS / lvItemCountL1) & ")"
            Me.lblMode.Text = _T("數量", "") & ": " & lvItemCountL1
        End If

        ' With only the header row left, the screen display is blanked and mvPO_PICK and fvPO_UBNo
        ' are reset before jumping to the exit.
        If fgTmp.Rows <= 1 Then
            If gvCDType = "SCREEN" Then fmCustDisp.ShowMsg("", "", "")
            mvPO_PICK = ""
            fvPO_UBNo = ""
            GoTo L0
        End If

        If gvCDPort <> "" Then
            '=== Customer Display ===
            lvCustDispLine1 = ""
            lvCustDispLine2 = IDMsg("Total", "", "", "") & ": "
            ' Uses the selected row: column 3 is the quantity shown after "X", column 4 the
            ' subtotal, column 5 the price. SCREEN and WD304 also cut the column 1 text to the
            ' width given by their FGTMP constant.
            If fgTmp.Row > 0 Then
                lvTitle = fgTmp.Item(fgTmp.Row, 3)
                lvSubTotal = fgTmp.Item(fgTmp.Row, 4)
                lvPrefix = fgTmp.Item(fgTmp.Row, 5)
                Select Case gvCDType
                    Case "SCREEN" '總單時:料理名稱
                        lvItemMemo = fgTmp.Item(fgTmp.Row, 1)
                        lvCustDispLine1 = LeftFS(lvItemMemo, FGTMP_MenuRemark) & " X" & lvTitle & " = " & lvSubTotal
                        lvCustDispLine2 = lvCustDispLine2 & Me.lblOrderAmt.Text
                        ' SCREEN gets this message at once; the SCREEN block further down then
                        ' rebuilds all three lines and shows them again.
                        fmCustDisp.ShowMsg(lvCustDispLine1, lvCustDispLine2, lvCustDispLine3)
                    Case "WD304" '客顯==
                        lvItemMemo = fgTmp.Item(fgTmp.Row, 1)
                        lvCustDispLine1 = LeftFS(lvItemMemo, FGTMP_ItemNote) & " X" & lvTitle & " = " & lvSubTotal
                        lvCustDispLine2 = lvCustDispLine2 & Me.lblOrderAmt.Text
                    Case "CD7110" '淡青  ==
                        lvCustDispLine1 = "Qx" & lvTitle & " =" & lvSubTotal
                        lvCustDispLine2 = lvCustDispLine2 & Me.lblOrderAmt.Text
                    Case "PD7220" '新哲盟 ===
                        '品項-數量(無X)-小計無=
                        lvCustDispLine1 = lvPrefix + "x" + lvTitle + "=" + lvSubTotal
                        lvCustDispLine2 = lvCustDispLine2 + Me.lblOrderAmt.Text
                    Case "LED8N"
                        lvCustDispLine1 = lvPrefix
                        lvCustDispLine2 = _T("單價", "")
                    Case Else
                        lvCustDispLine1 = lvPrefix + " X " + lvTitle + "  = " + lvSubTotal
                        lvCustDispLine2 = lvCustDispLine2 + Me.lblOrderAmt.Text
                End Select
            End If
            DispCD(gvCDType, gvCDPort, lvCustDispLine1, lvCustDispLine2, "")
        End If

        If gvCDType = "SCREEN" Then
            '----輸出上一筆 ----
            For I As Integer = fgTmp.Rows - 1 To fgTmp.Rows - 2 Step -1
                lvTitle = fgTmp.Item(I, 3)
                lvSubTotal = fgTmp.Item(I, 4)
                lvPrefix = fgTmp.Item(I, 5)
                lvItemMemo = fgTmp.Item(I, 1)
                lvDispLine = ""
                If I > 0 Then
                    ' Format pads the row index to two digits, so row 2 becomes "02".
                    lvDispLine = Format(I, "00") & ". " & lvItemMemo & " -> " & lvPrefix & _T("元 x ", "") & lvTitle & "  = " & lvSubTotal
                    If lvCustDispLine2 = "" Then
                        lvCustDispLine2 = lvDispLine
                    Else
                        lvCustDispLine1 = lvDispLine
                    End If
                End If
            Next
            '*** 合計 ***
            If fgTmp.Rows > 1 Then lvCustDispLine3 = _T("合計: ", "") & Me.lblSubTotal.Text
            If lvCustDispLine1 = "" Then
                lvCustDispLine1 = lvCustDispLine2
                lvCustDispLine2 = ""
            End If
            fmCustDisp.ShowMsg(lvCustDispLine1, lvCustDispLine2, lvCustDispLine3)
        End If

L0:
        ' Common exit: it returns focus to the grid and ignores any error from doing so. The L1
        ' handler logs the error under gPOSID and then comes back here.
        On Error Resume Next
        Me.fgTmp.Focus()
        Exit Sub
L1:
        ErrorProc(gPOSID & "_CalcTotal")
        GoTo L0
        Resume Next
    End Sub
#Region "快速點單用"


    Private Sub AddOrderByCode(ByVal psItemCode As String)
        On Error GoTo L1
        Dim lrs As FitsRS
        Dim lvITEM1, lvItemNo, lvItemName As String
        Select Case gvCustApp
            Case "YLERP"
                ' For YLERP the code must be at least FGTMP_RNo characters long, and only its
                ' first six characters are used for the lookup. The full code is still passed to
                ' AddOrderTmp.
                If Len(psItemCode) < FGTMP_RNo Then    '23
                    lvITEM1 = "條碼格式錯誤. 需23碼以上"
                    DisplblMsg(Me.lblMsg, lvITEM1, 0)
                    GoTo L0
                End If
                lvItemNo = Mid(psItemCode, 1, 6)
            Case Else
                lvItemNo = psItemCode
        End Select

        FitsDB.goFC.SQL = "SELECT i.*  From MENUITEM i " _
                        + " WHERE i.ItemCode = " & QuotStr(lvItemNo, False)
        lrs = FitsDB.goFC.Execute("", 0)
        If lrs.EOF Then
            lvITEM1 = _T("找不到對應品項", "") & vbCrLf & _T("代碼", "") + ":" & lvItemNo
            frmMsg.ShowMsg(lvITEM1, "", False)
        Else
            ' TypeNo is converted with Val before it is passed on as the item number.
            lvItemNo = lrs("TypeNo")
            lvItemName = lrs("ItemName")
            AddOrderTmp(Val(lvItemNo), lvItemName, psItemCode)
        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc(gPOSID & "_AddOrderByCode")
        GoTo L0
        Resume Next
    End Sub

    Public Function OrderTimeCheck(ByVal psAvailTime As String)
        On Error GoTo L1
        Dim I As Object
        Dim lvOk As Boolean
        Dim lvSTime, lvETime As String
        Dim lvStr, lvNewTime As String
        Dim lvArr() As String
        Dim lvMsg, lvMsg1 As String

        ' Starts at False. Only a match or the LYSL operator's confirmation sets it to True.
        OrderTimeCheck = False
        lvMsg = ""
        lvMsg1 = ""
        ' A "[DC]" prefix means the rest is a list of weekday digits. Weekday with Monday as the
        ' first day gives 1 for Monday through 7 for Sunday, so "[DC]135" allows Monday, Wednesday
        ' and Friday.
        If LeftFS(psAvailTime, 4) = "[DC]" Then
            lvMsg = Mid(psAvailTime, 5)
            lvStr = Weekday(gOPDate, FirstDayOfWeek.Monday)
            If InStr(1, lvMsg, lvStr) < 1 Then
                If gvCustApp = "LYSL" Then
                    lvMsg = "超過可點時間或日期, 是否要繼續 ?"  '先跳出時間警告窗
                    If Not frmSure.ShowMsg(lvMsg, "", True) Then GoTo L0
                    OrderTimeCheck = True
                Else
                    lvMsg = "本品項可點日期:" & psAvailTime & vbCrLf & "請檢查設定."
                    frmMsg.ShowMsg(lvMsg, "", False)
                End If
            Else
                OrderTimeCheck = True
            End If
        Else
            ' "/" is used as the separator only when it appears after the first character;
            ' otherwise entries are split on commas.
            If InStr(1, psAvailTime, "/", CompareMethod.Text) > 1 Then
                lvArr = Split(psAvailTime, "/")
            Else
                lvArr = Split(psAvailTime, ",")
            End If
            lvNewTime = FormatFS(Now, "hhmm")
            lvOk = False
            For I = 0 To UBound(lvArr)
                ' Each entry must be exactly nine characters. The first four are the start time
                ' and the last four the end time, as hhmm, and the middle character is ignored. A
                ' bad entry shows a message, and checking moves on to the next entry.
                If Len(lvArr(I)) <> 9 Then
                    lvMsg = _T("可點時間設定錯誤:", "") & lvArr(I)
                    frmMsg.ShowMsg(lvMsg, "", False)
                    GoTo L_Next
                End If
                lvSTime = LeftFS(lvArr(I), 4)
                lvETime = RightFS(lvArr(I), 4)
                ' The four-digit strings compare in clock order. When start is before end, both
                ' ends of the window are inclusive. Otherwise the window wraps past midnight:
                ' "2200-0200" accepts 2300 and 0100 but rejects 1200.
                If lvSTime < lvETime Then
                    If lvNewTime < lvSTime Or lvNewTime > lvETime Then GoTo L_Next
                    lvOk = True
                    Exit For
                Else
                    If (lvNewTime < lvSTime) And (lvNewTime > lvETime) Then
                        GoTo L_Next
                    End If
                    lvOk = True
                    Exit For
                End If
L_Next:
            Next
            ' LYSL asks whether to continue and returns True on confirmation. Every other app
            ' shows the allowed times and returns False.
            If lvOk = False Then
                If gvCustApp = "LYSL" Then
                    lvMsg = "超過可點時間或日期, 是否要繼續 ?"  '先跳出時間警告窗
                    If Not frmSure.ShowMsg(lvMsg, "", True) Then GoTo L0
                    OrderTimeCheck = True
                Else
                    lvMsg = _T("本品項可點時段:", "") & psAvailTime & vbCrLf & _T("請檢查時間", "")
                    frmMsg.ShowMsg(lvMsg, "", False)
                End If
            Else
                OrderTimeCheck = True
            End If
        End If

L0:
        On Error Resume Next
        Exit Function
L1:
        ErrorProc(gPOSID & "_OrderTimeCheck")
        GoTo L0
        Resume Next
    End Function

#End Region
End Class
