' Prints item labels for the rows of the fgTmp order grid and holds an order so it can be taken up
' again later. PrintLabel reads the grid twice. The first pass totals the labels to be printed.
' The second pass sends each qualifying row, with its trailing A1/T1 add-on rows folded in, to the
' frmL90 routine chosen by mvLabelPrintType. cmdHold_Click branches on mvTblHold: in "P" mode it
' loads or writes a purchase order, and otherwise it saves or restores the grid as a comma text
' file, passing the work to HoldTableService when table service is on. The hold file name is built
' the same way in all three places that write or read it, so a change to it must be made in each.
Imports System.IO
Imports System.Text
Imports System.Math
Imports ADODB

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' piSeqNo is the check number printed on each label. Passing 0 turns off the take-out filter
    ''' and, for gvCustApp "LDYR", also lets K-department rows print. Rows with a nonzero FGTMP_RNo
    ''' value are skipped in both passes.
    ''' </summary>
    Private Sub PrintLabel(ByVal piSeqNo As Integer)
        On Error GoTo ErrHand
        Dim ff As frmL90
        '	19.09.2019 因為有人反應, 外賣確有需要印標籤
        Dim mlPrintLabelTakeOut As Boolean = False
        ' The take-out filter is on only when mvPrintLabelTakeOut is "Y" and the table group
        ' equals the _T text for "內用". Then only rows whose item note contains the "外帶" text get
        ' labels, in both passes.
        If mvPrintLabelTakeOut = "Y" Then
            If mvTblGroup = _T("內用", "") Then
                mlPrintLabelTakeOut = True
            End If
        End If
        If piSeqNo = 0 Then mlPrintLabelTakeOut = False

        Dim sMsg As String
        If fgTmp.Rows > 1 Then
            Dim sLabelPrinter As String
            sLabelPrinter = GetSetting("AP7", "KP", "LabelPrinter", "")
            Dim s01 As String
            s01 = ""
            ' When s01 is "Y", rows whose department code starts with K are labelled as well as
            ' the configured departments. It also picks the suffix of the no-items message.
            If msPrintLabel_K = "Y" Then
                s01 = "Y"
            Else
                s01 = "N"
            End If
            If piSeqNo = 0 Then
                If gvCustApp = "LDYR" Then
                    s01 = "Y"
                End If
            End If
            Dim siCount As Integer
            siCount = 0
            Dim siCount2 As Integer
            siCount2 = 0
            Dim iRNo As Integer
            Dim sTblName As String
            Dim XC As Integer
            ' The first pass adds the column 3 quantity of each qualifying main row into siCount.
            ' Rows typed A1 or T1 in column 7 are left out here because they print on their main
            ' row's label.
            For XC = 1 To fgTmp.Rows - 1
                Dim sPrintLabelDept As String, sRemark As String, s03 As String
                Dim sL As Decimal
                sPrintLabelDept = fgTmp(XC, 9)
                sL = ValFS(fgTmp(XC, 3))
                s03 = fgTmp(XC, 7)
                sRemark = fgTmp(XC, FGTMP_ItemNote)
                iRNo = ValFS(fgTmp(XC, FGTMP_RNo))
                If iRNo = 0 Then
                    Select Case s03
                        Case "A1"
                        Case "T1"
                        Case Else
                            If mlPrintLabelTakeOut Then
                                If InStr(sRemark, _T("外帶", "")) <= 0 Then Continue For
                            End If
                            If sL > 0 Then
                                ' "/" means there is no explicit list: departments starting with B
                                ' or L always count, and K counts only when s01 is "Y". Otherwise
                                ' msPrintLabelDept is a slash-terminated list, matched as a
                                ' case-insensitive substring, so department "B1" matches when the
                                ' list contains "B1/".
                                If msPrintLabelDept = "/" Then
                                    Select Case LeftFS(sPrintLabelDept, 1)
                                        Case "B", "L"
                                            ' siCount is an Integer and sL is a Decimal, so each
                                            ' sum is rounded to a whole number when it is stored.
                                            siCount += sL
                                        Case "K"
                                            If s01 = "Y" Then
                                                siCount += sL
                                            End If
                                    End Select
                                Else
                                    If InStr(msPrintLabelDept, sPrintLabelDept & "/", CompareMethod.Text) > 0 Then
                                        siCount += sL
                                    ElseIf s01 = "Y" And LeftFS(sPrintLabelDept, 1) = "K" Then
                                        siCount += sL
                                    End If
                                End If
                            End If
                    End Select
                End If
            Next
            ' If nothing qualifies, the message is logged and shown and no printer is opened. The
            ' suffix names the department letters that were in scope.
            If siCount <= 0 Then
                sMsg = _T("沒有需要列印標籤項目", "")
                If s01 = "Y" Then
                    sMsg = sMsg & "(B/L/K)"
                Else
                    sMsg = sMsg & "(B/L)"
                End If
                WriteLog(sMsg)
                DisplblMsg(lblMsg, sMsg, 0)
            Else
                ff = New frmL90
                Select Case mvLabelPrintType
                    ' These four types need the Windows printer named in the registry setting
                    ' AP7/KP/LabelPrinter. If that setting is empty or the printer is not
                    ' installed, the routine exits before StartDoc. Margins are zeroed so the
                    ' frmL90 routine controls the label layout.
                    Case "WINP35", "WINP40", "WINP35DT", "XBTP40"
                        If sLabelPrinter = "" Then
                            sMsg = _T("標籤印表機未設定", "")
                            WriteLog(sMsg)
                            frmMsg.ShowMsg(sMsg, "", False)
                            GoTo ExitSub
                        ElseIf IsPrinterInstalled(sLabelPrinter) = False Then
                            sMsg = _T("標籤印表機未安裝:", "") & sLabelPrinter
                            WriteLog(sMsg)
                            frmMsg.ShowMsg(sMsg, "", False)
                            GoTo ExitSub
                        End If
                        With ff.vsp
                            .Device = sLabelPrinter
                            .MarginBottom = 0
                            .MarginTop = 0
                            .MarginLeft = 0
                            .MarginRight = 0
                            .FontBold = False
                            .StartDoc()
                        End With
                    ' An empty print type exits without printing. Any other unlisted type still
                    ' runs the second pass, but none of its print calls match.
                    Case ""
                        GoTo ExitSub
                End Select
                Dim sSeqNo As String
                ' The check number is padded to three digits, so 7 becomes "007". With
                ' gvHideCheckNo "Y" it is replaced by the current hour and minute plus its last
                ' digit, so 7 at 14:05 prints as "14057".
                sSeqNo = FormatFS(piSeqNo, "000")
                Dim sTotal
                sTotal = cmdCustTotal.Tag
                If gvHideCheckNo = "Y" Then
                    sSeqNo = Format(Now, "HHmm") & RightFS(sSeqNo, 1)
                End If
                sTblName = msTblName
                ' The second pass applies the same department and take-out tests as the first,
                ' then prints each row that passes.
                For XC = 1 To fgTmp.Rows - 1
                    Dim sPrintLabelDept As String, s02 As String, s03 As String
                    Dim sL As Decimal
                    sPrintLabelDept = fgTmp(XC, 9)
                    s02 = fgTmp(XC, 1)
                    iRNo = ValFS(fgTmp(XC, FGTMP_RNo))
                    If iRNo Then Continue For
                    If msPrintLabelDept = "/" Then
                        Select Case LeftFS(sPrintLabelDept, 1)
                            Case "B"
                            Case "L"
                            Case "K"
                                If s01 = "Y" Then
                                Else
                                    Continue For
                                End If
                            Case Else
                                Continue For
                        End Select
                    Else
                        If InStr(msPrintLabelDept, sPrintLabelDept & "/", CompareMethod.Text) <= 0 Then
                            If s01 = "Y" And LeftFS(sPrintLabelDept, 1) = "K" Then
                            Else
                                Continue For
                            End If
                        End If
                    End If
                    Dim sL2 As Decimal
                    Dim sMsg2 As String
                    Dim s04 As String
                    Dim sItemCode As String, sRemark As String
                    Dim nQty
                    Dim XC2
                    sItemCode = fgTmp(XC, Fgtmp_ItemCode)
                    s04 = fgTmp(XC, 2)
                    sMsg2 = fgTmp(XC, FGTMP_ItemNote)
                    sL2 = ValFS(fgTmp(XC, 5))
                    sL = ValFS(fgTmp(XC, 3))
                    sRemark = fgTmp(XC, FGTMP_MenuRemark)
                    If mlPrintLabelTakeOut Then
                        If InStr(sMsg2, _T("外帶", "")) <= 0 Then Continue For
                    End If
                    nQty = 0
                    ' Each following A1/T1 row is folded into this label. It adds "-name" to the
                    ' note, plus "x" and its quantity when that is above 1, and adds its column 4
                    ' value to sL2. XC is advanced past it so the outer loop does not visit it
                    ' again. For example, note "N" followed by add-on "P" with quantity 2 and
                    ' column 4 value 10 gives "N-Px2", and sL2 rises by 10. The scan stops at the
                    ' first row that is not an add-on.
                    For XC2 = XC + 1 To fgTmp.Rows - 1
                        s03 = fgTmp(XC2, 7)
                        Select Case s03
                            Case "A1", "T1"
                                sMsg2 = sMsg2 + "-" + fgTmp(XC2, 1)
                                If ValFS(fgTmp(XC2, 3)) > 1 Then
                                    sMsg2 = sMsg2 & "x" & fgTmp(XC2, 3)
                                End If
                                nQty += ValFS(fgTmp(XC2, 4))
                                XC += 1
                            Case Else
                                Exit For
                        End Select
                    Next
                    sL2 = sL2 + nQty
                    ' siCount is the run total and siCount2 is the number of labels printed before
                    ' this row. For rows of quantity 2 and 1, the calls receive 3/0 and then 3/2,
                    ' because siCount2 is raised only after each call.
                    Select Case mvLabelPrintType
                        Case "WINP35"
                            ff.WINP35(sL, s02, sL2, s04, sMsg2, sSeqNo, siCount, siCount2, sTblName)
                            siCount2 += Val(sL)
                        Case "WINP40"
                            ff.WINP40(sL, s02, sL2, s04, sMsg2, sSeqNo, siCount, siCount2, sTblName)
                            siCount2 += Val(sL)
                        Case "WINP35DT"
                            ff.WINP35DT(sL, s02, sL2, s04, sMsg2, sSeqNo, siCount, siCount2, sTblName)
                            siCount2 += Val(sL)
                        Case "XBTP40"
                            ff.XBTP40(sL, s02, sL2, s04, sMsg2, sSeqNo, siCount, siCount2, sTblName)
                            siCount2 += Val(sL)
                    End Select
                Next
            End If
        End If
' Every exit path runs this cleanup. EndDoc and Close run only for the four printer types, and
' errors during cleanup are ignored.
ExitSub:
        On Error Resume Next
        Select Case mvLabelPrintType
            Case "WINP35", "WINP35DT", "WINP40", "XBTP40"
                ff.vsp.EndDoc()
                ff.Close()
            Case Else
        End Select
        Exit Sub
ErrHand:
        ' The error is reported under the POS id, and control then goes to the cleanup.
        ErrorProc(gPOSID & "_PrintLabel")
        GoTo ExitSub
        Resume Next
    End Sub

    Private Sub cmdHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHold.Click
        On Error GoTo ErrHand
        Dim sMsg As String
        sMsg = ""
        Dim sTblName As String
        sTblName = ""
        ' The button is hidden and DoEvents repaints the form, so it cannot be clicked while the
        ' hold runs. ExitSub shows it again on every path.
        sender.visible = False
        DoEvents()

        Select Case mvTblHold
            ' "P" mode works with purchase orders. An empty grid means recall: the user picks a
            ' receive date and then a PO, which is loaded into the grid and remembered in
            ' mvPO_PICK and cmdHold.Tag, and Timer1 is stopped.
            Case "P"
                If fgTmp.Rows <= 1 Then
                    Dim PO_NO As String
                    If frmDate.PickDate("", "") = False Then
                        GoTo ExitSub
                    End If
                    Dim RcvDate As String
                    RcvDate = frmDate.DatePicked
                    If fmPickPO.ShowPick(RcvDate, PO_NO) Then
                    Else
                        GoTo ExitSub
                    End If
                    If AddOrderPO_2fgTmp(PO_NO) = False Then
                        GoTo ExitSub
                    End If
                    mvPO_PICK = PO_NO
                    cmdHold.Tag = PO_NO
                    Timer1.Enabled = False
                Else
                    ' An empty Tag means the grid holds a new order. It needs a receive date no
                    ' earlier than today and is written through HoldToPO with that date. A set Tag
                    ' means a recalled PO is written back by its number, after which the
                    ' remembered PO is cleared.
                    If cmdHold.Tag = "" Then
                        Dim RcvDate As String
                        If frmDate.PickDate("", "") = False Then
                            GoTo ExitSub
                        End If
                        RcvDate = frmDate.DatePicked
                        If CVDate(RcvDate) < Today Then
                            sMsg = _T("日期錯誤", "")
                            frmMsg.ShowMsg(sMsg, "", False)
                            GoTo ExitSub
                        End If
                        If HoldToPO(RcvDate, "") = False Then
                            sMsg = _T("", "")
                            WriteLog(sMsg)
                            GoTo ExitSub
                        End If
                    Else
                        If HoldToPO("", cmdHold.Tag) = False Then
                            sMsg = _T("", "")
                            WriteLog(sMsg)
                            GoTo ExitSub
                        End If
                        cmdHold.Tag = ""
                        mvPO_PICK = ""
                    End If
                    ' With table service on, the table's status is cleared and the form is hidden
                    ' once the PO has been written.
                    If gsTableService = "Y" Then
                        fmTblInfo.ClearTblStatus(msTblName)
                        Timer1.Enabled = False
                        Me.Hide()
                    End If
                End If
            Case Else
                If gsTableService = "Y" Then
                    HoldTableService()
                Else
                    ' An empty grid restores a held order from its text file, and the file is
                    ' deleted after loading. A filled grid is saved under a chosen name,
                    ' optionally printed, and then cleared.
                    If fgTmp.Rows <= 1 Then
                        If fmPickTblHold.PickItem(sTblName) = False Then
                            GoTo ExitSub
                        End If
                        Dim sInFile As String
                        '13.12.2018 Logdeleter
                        sInFile = App.Path & "\HT" & RightFS(gvNoByDate, 6) & "_" & sTblName & ".txt"
                        fgTmp.LoadGrid(sInFile, C1.Win.C1FlexGrid.FileFormatEnum.TextComma, C1.Win.C1FlexGrid.FileFlags.None, Encoding.Default)
                        File.Delete(sInFile)
                    Else
                        If fmPickTblHold.ShowSave(sTblName) = False Then
                            GoTo ExitSub
                        End If
                        Dim sOutFile As String
                        '13.12.2018 Logdeleter
                        sOutFile = App.Path & "\HT" & RightFS(gvNoByDate, 6) & "_" & sTblName & ".txt"
                        fgTmp.SaveGrid(sOutFile, C1.Win.C1FlexGrid.FileFormatEnum.TextComma, C1.Win.C1FlexGrid.FileFlags.None, Encoding.Default)
                        Dim sCustApp As String
                        sCustApp = ""
                        ' For gvCustApp "CYT", an extra input is requested and passed to the
                        ' pre-order slip, which is then printed twice. Cancelling the input leaves
                        ' it empty.
                        If gvCustApp = "CYT" Then
                            If frmANumKey.ShowInput(sCustApp, "") = False Then
                                sCustApp = ""
                            End If
                        End If
                        If mvTblHoldPrint = "Y" Then
                            PrintPreOrder(sTblName, sCustApp)
                            If gvCustApp = "CYT" Then
                                PrintPreOrder(sTblName, sCustApp)
                            End If
                        End If
                        fgTmp.Rows = 1
                        frmMsg.ShowMsg(sTblName, "", False)
                    End If
                    ' Totals are recomputed after either a load or a clear.
                    CalcTotal()
                End If
        End Select
ExitSub:
        On Error Resume Next
        sender.visible = True
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_cmdHold_Click")
        GoTo ExitSub
        Resume Next
    End Sub


    ''' <summary>
    ''' Holds the current table's order: it saves the grid to the hold file, clears the table's
    ''' status, stops Timer1 and hides the form. An empty grid stops here with a message.
    ''' </summary>
    Private Sub HoldTableService()
        On Error GoTo ErrHand
        Dim sMsg As String
        sMsg = ""
        Dim sTblName As String
        sTblName = ""
        Dim iI As Integer
        Dim iTblSeq As Integer
        If fgTmp.Rows <= 1 Then
            sMsg = _T("還沒有點菜, 保留什麼呢?", "")
            DisplblMsg(lblMsg, sMsg, 0)
            GoTo ExitSub
        End If
        '在ORDERH建立TBLSEQ
        Dim rd As New ORDERH

        ' Tables whose name starts with the _T text for "預點" get a numbered sequence. Only the
        ' first hold, while miTblSeq is still 0, takes a number and writes an ORDERH header keyed
        ' as name-sequence. Later holds skip that and only reprint the pre-order slip.
        If LeftFS(msTblName, 2) = _T("預點", "") Then
            If miTblSeq = 0 Then
                If GetTblSeq(gvNoByDate, msAreaNo, msTblNo, msTblName, iTblSeq) = False Then
                    sMsg = _T("取號錯誤", "") & ":" & msAreaNo & "/" & msTblNo & "/" & msTblName
                    WriteAPLog(App.EXEName, "HoldTableService", sMsg, Nothing)
                    frmMsg.ShowMsg(sMsg, "", False)
                    GoTo ExitSub
                End If
                miTblSeq = iTblSeq
                rd.OrderPID = msTblName & "-" & miTblSeq
                rd.TblSeq = miTblSeq
                rd.OrderDate = gOPDate
                rd.AreaNo = Val(msAreaNo)
                rd.TblNo = Val(msTblNo)
                rd.TblName = msTblName
                rd.TblSeq = miTblSeq
                rd.OrderAmt = lblOrderAmt.Tag
                rd.CustTotal = cmdCustTotal.Tag
                rd.CustCount01 = mvCustCount01
                rd.CustCount02 = mvCustCount02
                rd.CustCount03 = mvCustCount03
                rd.CustCount04 = mvCustCount04
                rd.Remark = _T("暫保留", "")
                rd.StoreID = gStoreID
                rd.UserID = gUserID
                rd.POSID = gPOSID
                rd.AddNew(goFC)
                ' SeqCount is raised only for a table row whose SeqCount is not negative. If the
                ' update does not change exactly one row, this is shown and logged, but the hold
                ' still continues.
                vSQL = "UPDATE TBLINFO SET SeqCount = SeqCount + 1"
                vSQL = vSQL & " WHERE TblName = " & QuotStr(msTblName, False)
                vSQL = vSQL & " And SeqCount >= 0 "
                goFC.Execute(vSQL, iI)
                If iI <> 1 Then
                    sMsg = _T("更新桌次輪序失敗", "")
                    DisplblMsg(lblMsg, sMsg, 0)
                    WriteLog("HoldTableService" & sMsg)
                End If
            End If
            WriteLog("HoldTableService:PrintPreOrder")
            PrintPreOrder(msTblName & "-" & miTblSeq, "")
        Else
            Dim sRemark As String
            If lblTitle.Tag = "" Then
                sRemark = _T("暫保留", "")
            Else
                sRemark = lblTitle.Tag
            End If
            ' Other tables are marked as held by setting SeqCount to -1, with the title tag or the
            ' default text as the remark. The SeqCount = 0 condition leaves tables that are
            ' already held or sequenced unchanged.
            vSQL = " Update TblINFO SET SeqCount = -1 "
            vSQL = vSQL & " , Remark = " & QuotStr(sRemark, False)
            vSQL = vSQL & " Where AreaNo = " & Val(msAreaNo)
            vSQL = vSQL & " And TblNo = " & Val(msTblNo)
            vSQL = vSQL & " And SeqCount = 0  "
            goFC.Execute(vSQL, 0)
        End If
        Dim sOutFile As String
        '13.12.2018 Logdeleter
        sOutFile = App.Path & "\HT" & RightFS(gvNoByDate, 6) & "_" & msTblName & ".txt"
        ' The file name matches the HT naming used in cmdHold_Click. The grid is then emptied for
        ' the next order.
        fgTmp.SaveGrid(sOutFile, C1.Win.C1FlexGrid.FileFormatEnum.TextComma, C1.Win.C1FlexGrid.FileFlags.None, Encoding.Default)
        fgTmp.Rows = 1
        ' The status is cleared only for the row matching both AreaNo and TblName.
        vSQL = "Update tblinfo set status = '' "
        vSQL = vSQL & " Where AreaNo = " & Val(msAreaNo)
        vSQL = vSQL & "   And TblName = " & QuotStr(msTblName, False)
        goFC.Execute(vSQL, 0)
        Timer1.Enabled = False
        Me.Hide()
ExitSub:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(gPOSID & "_HoldTableService")
        GoTo ExitSub
        Resume Next
    End Sub
End Class
