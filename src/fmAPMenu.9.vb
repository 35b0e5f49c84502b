' Event handlers for a settings form: each button or checkbox opens a picker and stores the
' choice, passes a text box to ProcTxtParam for editing, forwards its Tag to MenuProc, or runs a
' hardware test. Choices are saved in one of two places: the registry through SaveSetting under
' the AP7 application name, or goFC.SetParamValue for parameters such as CustCheckType and
' MenuFontName. The pickers all follow one pattern: an frmCombo grid is cut back to its header row
' and filled with AddItem, then PickList hands back the chosen key, where "..." means free entry.
' The tests for the receipt printer, cash drawer, customer display and label printer read their
' type and port from this form's text boxes, and every handler with error trapping reports through
' bmBase.ErrorProc and leaves through a shared ExitProc.
Imports C1.Win.C1FlexGrid
Imports ADODB

Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the scale's serial port from an empty row, which clears it, COM1 to COM5, and "..."
    ''' for any other port typed through frmANumKey. The result is shown in txtWeightPort and
    ''' written to registry AP7/Weight/WeightPort.
    ''' </summary>
    Private Sub cmdWeightPort_Click(sender As Object, e As EventArgs) Handles cmdWeightPort.Click
        On Error GoTo ErrorHandler
        Dim v As String = ""
        Dim sKey As String = ""

        Dim fr As New frmCombo
        With fr
            ' Rows = 1 keeps only the header row so the list starts empty; column 0 is widened to
            ' nearly the grid's width and column 1 hidden because these rows have no description.
            .fgCode.Rows = 1
            .fgCode.ColWidth(0) = .fgCode.Width - 3
            .fgCode.ColHidden(1) = True

            .fgCode.AddItem("")
            .fgCode.AddItem("COM1")
            .fgCode.AddItem("COM2")
            .fgCode.AddItem("COM3")
            .fgCode.AddItem("COM4")
            .fgCode.AddItem("COM5")

            .fgCode.AddItem("...")
            ' PickList returns False on cancel, which leaves the stored port unchanged.
            If .PickList(sKey, "", "", "") = False Then Exit Sub

            If sKey = "..." Then
                ' The free-entry prompt overwrites sKey, and cancelling it exits before the save,
                ' so "..." itself is never stored.
                If frmANumKey.ShowInput2(sKey, "COM6/COM7/...", "") = False Then Exit Sub
            End If

            txtWeightPort.Text = sKey
            SaveSetting("AP7", "Weight", "WeightPort", sKey)
        End With
ExitProc:
        On Error Resume Next
        fr = Nothing
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdWeightPort_Click")
        Resume ExitProc
    End Sub
    ''' <summary>
    ''' Menu buttons carry their command in Tag, which MenuProc receives late-bound as Object.
    ''' </summary>
    Private Sub cmdBK0208_Click(sender As Object, e As EventArgs) Handles cmdBK0208.Click
        Call MenuProc(sender.Tag)
    End Sub

    ''' <summary>
    ''' ProcTxtParam does the editing for the given text box; cmdDiscountRound shows that the second
    ''' argument can carry explanatory text, and here it is empty.
    ''' </summary>
    Private Sub cmdMenuNoteRow_Click(sender As Object, e As EventArgs) Handles cmdMenuNoteRow.Click
        Call ProcTxtParam(txtMenuNoteRow, "", "")
    End Sub


    ''' <summary>
    ''' The sender itself is passed, so the checkbox control tells SetChkParam which setting
    ''' changed.
    ''' </summary>
    Private Sub chkPrintPackCopy_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintPackCopy.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    Private Sub cmdBakPath_Click(sender As Object, e As EventArgs) Handles cmdBakPath.Click
        Call ProcTxtParam(txtBakPath, "", "")
    End Sub

    Private Sub cmdCheckTblTime_Click(sender As Object, e As EventArgs) Handles cmdCheckTblTime.Click
        Call ProcTxtParam(txtCheckTblTime, "", "")
    End Sub

    ''' <summary>
    ''' Each row is code, tab, label, and PickList yields the code: empty clears, A and TFM are
    ''' fixed choices, and "..." falls back to ProcTxtParam so any other code can be typed. Direct
    ''' picks are saved with goFC.SetParamValue under CustCheckType.
    ''' </summary>
    Private Sub cmdCustCheckType_Click(sender As Object, e As EventArgs) Handles cmdCustCheckType.Click
        Dim v As String
        On Error GoTo ErrorHandler
        Dim fr As New frmCombo

        With fr
            .fgCode.Rows = 1
            .fgCode.AddItem("" & vbTab & _T("清除", ""))
            .fgCode.AddItem("A" & vbTab & _T("可快速新增會員", ""))
            .fgCode.AddItem("TFM" & vbTab & _T("Tagfans會員", ""))
            .fgCode.AddItem("..." & vbTab & _T("其它設定", ""))
            If .PickList(v, "", "", "") = False Then Exit Sub
            If v = "..." Then
                Call ProcTxtParam(txtCustCheckType, "", "")
            Else
                txtCustCheckType.Text = v
                goFC.SetParamValue("CustCheckType", v)
            End If
        End With
ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdCustCheckType_Click")
        Resume ExitProc
    End Sub

    Private Sub cmdDiscountRound_Click(sender As Object, e As EventArgs) Handles cmdDiscountRound.Click
        ' The prompt states that 1 always rounds down and 2 always rounds up, while the default
        ' rounds half up.
        Call ProcTxtParam(txtDiscountRound, _T("1:無條件捨去, 2:無條件進位 (預設4捨5入)", ""), "")
    End Sub

    Private Sub cmdPOHead_Click(sender As Object, e As EventArgs) Handles cmdPOHead.Click
        Call ProcTxtParam(txtPOHead, "", "")
    End Sub

    Private Sub cmdStoreViewRate_Click(sender As Object, e As EventArgs) Handles cmdStoreViewRate.Click
        Call ProcTxtParam(txtStoreViewRate, "", "")
    End Sub

    Private Sub cmdCustApp_Click(sender As Object, e As EventArgs) Handles cmdCustApp.Click
        Call ProcTxtParam(txtCustApp, "", "")
    End Sub

    Private Sub cmdServiceRate_Click(sender As Object, e As EventArgs) Handles cmdServiceRate.Click
        Call ProcTxtParam(txtServiceRate, "", "")
    End Sub

    Private Sub cmdWriteSlip_Click(sender As Object, e As EventArgs) Handles cmdWriteSlip.Click
        Call ProcTxtParam(txtWriteSlip, "", "")
    End Sub

    ''' <summary>
    ''' Chooses the bill printer target from a clear entry, "..." for a typed port or IP, a
    ''' suggested address and every device known to frmVSPBlank.vsp, then saves it to registry
    ''' AP7/KP/BillPrinter.
    ''' </summary>
    Private Sub cmdBillPrinter_Click(sender As Object, e As EventArgs) Handles cmdBillPrinter.Click
        Dim i As Object
        Dim sKey As String = ""
        Dim v As String = ""

        On Error GoTo ErrorHandler

        Dim fr As New frmCombo
        With fr
            .fgCode.Rows = 1
            .fgCode.ColWidth(0) = .fgCode.Width - 3
            .fgCode.ColHidden(1) = True
            .fgCode.AddItem(_T("清除", ""))
            .fgCode.AddItem(_T("...", ""))
            ' When bmBase.getIPHead returns a non-empty prefix, the suggestion is that prefix with
            ' ".61" appended; otherwise a fixed address is offered.
            sKey = bmBase.getIPHead()
            If sKey = "" Then
                .fgCode.AddItem("192.168.1.61")
            Else
                .fgCode.AddItem(sKey & ".61")
            End If

            ' Devices are indexed 0 to NDevices - 1, so when there are no devices this loop adds
            ' nothing.
            For i = 0 To frmVSPBlank.vsp.NDevices - 1
                .fgCode.AddItem(frmVSPBlank.vsp.Devices(i))
            Next i

            If .PickList(sKey, "", "", "") = False Then Exit Sub
            ' The localized clear label is mapped to an empty string, so choosing it erases the
            ' stored printer.
            If sKey = _T("清除", "") Then
                sKey = ""
            End If
            If sKey = "..." Then
                ' Cancelling free entry jumps to ExitProc, which skips the save.
                If frmANumKey.ShowInput2(sKey, _T("請輸入連接埠或IP", ""), "") = False Then GoTo ExitProc
            End If
            txtBillPrinter.Text = sKey
            SaveSetting("AP7", "KP", "BillPrinter", sKey)
        End With
ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdBillPrinter_Click")
        Resume ExitProc
    End Sub
    ''' <summary>
    ''' CheckedChanged saves the option under section AP03. In WinForms it fires before Click, so
    ''' the value is stored before chkStartPOS_Click ends the program.
    ''' </summary>
    Private Sub chkStartPOS_CheckedChanged(sender As Object, e As EventArgs) Handles chkStartPOS.CheckedChanged
        Call SetChkSetting(sender, "AP03")
    End Sub

    Private Sub chkStartPOS_Click(sender As Object, e As EventArgs) Handles chkStartPOS.Click
        On Error GoTo ErrorHandler
        Dim sMsg As String = ""
        Dim v As String = ""

        sMsg = _T("本選項調整後需重新登入, 系統將自動結束!", "")
        ' After this notice, End stops the whole application at once, so ExitProc is never reached
        ' and the changed option takes effect at the next sign-in.
        Call frmMsg.ShowMsg(sMsg, "", False)
        End
ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("chkStartPOS_Click")
        Resume ExitProc
    End Sub
    Private Sub chkModProd_Click(sender As Object, e As EventArgs) Handles chkModProd.Click
        ' The product panel's visibility always mirrors the checkbox.
        If chkModProd.Checked = True Then
            pnlProd.Visible = True
        Else
            pnlProd.Visible = False
        End If
    End Sub

    Private Sub chkVIP_Click(sender As Object, e As EventArgs) Handles chkModVIP.Click
        ' The VIP panel's visibility mirrors chkModVIP in the same way.
        If chkModVIP.Checked = True Then
            pnlVIP.Visible = True
        Else
            pnlVIP.Visible = False
        End If
    End Sub

    Private Sub cmdBatchKey_Click(sender As Object, e As EventArgs) Handles cmdBatchKey.Click
        Call ProcTxtParam(txtBatchKey, "", "")
    End Sub

    Private Sub lblDate_Click(sender As Object, e As EventArgs) Handles lblDate.Click

    End Sub

    Private Sub chkBKSendBHQ_Click(sender As Object, e As EventArgs) Handles chkBKSendBHQ.Click
        ' The send button is shown only while this option is checked.
        If chkBKSendBHQ.Checked = True Then
            cmdBKSendBHQ.Visible = True
        Else
            cmdBKSendBHQ.Visible = False
        End If
    End Sub

    Private Sub cmdCalcCashDrawerAmt_Click(sender As Object, e As EventArgs) Handles cmdCalcCashDrawerAmt.Click
        Call ProcTxtParam(txtCalcCashDrawerAmt, "", "")
    End Sub

    ''' <summary>
    ''' The FontDialog opens preset to Arial 12, and only the chosen family name is kept, so size
    ''' and style are discarded. Cancel leaves the old value untouched.
    ''' </summary>
    Private Sub cmdMenuFontName_Click(sender As Object, e As EventArgs) Handles cmdMenuFontName.Click
        On Error GoTo ErrorHandler
        Dim v As String = ""
        Dim sKey As String = ""
        Dim fd As New FontDialog
        fd.Font = New Font("Arial", 12)
        If fd.ShowDialog() <> DialogResult.Cancel _
            Then
            sKey = fd.Font.Name
            txtMenuFontName.Text = sKey
            goFC.SetParamValue("MenuFontName", sKey)

        End If

ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdMenuFontName_Click")
        Resume ExitProc
    End Sub
    Private Sub cmdBKPunch_Click(sender As Object, e As EventArgs) Handles cmdBKPunch.Click
        Call MenuProc(sender.Tag)
    End Sub

    ''' <summary>
    ''' Prints a sample bill with raw ESC/POS commands to the printer named in txtCPrinter: a CODE39
    ''' barcode, a title, eight items, totals, a greeting, a partial cut, and then, if the user
    ''' agrees, a QR code with a final cut.
    ''' </summary>
    Private Sub cmdTestTM88_Click(sender As Object, e As EventArgs) Handles cmdTestTM88.Click
        On Error GoTo ErrorHandler
        Dim sMsg As String = ""
        Dim v As String = ""
        Dim sPrinter As String = ""
        Dim hPrinter As IntPtr

        Dim i As Object
        Dim cmd As String

        Dim ID_TEXT As Object
        Dim ID As Object

        Dim c48 As Decimal = 1000
        Dim cAMT As Object
        Dim c16, c40 As Object
        Dim cServ As Decimal = 100
        Dim cDiscount As Decimal = 0
        Dim cNetAMT As Decimal = 1100

        Dim isDH As String = ""

        sPrinter = txtCPrinter.Text

        ' The button is hidden while printing so it cannot be clicked again, and DoEvents repaints
        ' before the printer calls. ExitProc shows it again after success, error or an early exit.
        cmdTestTM88.Visible = False
        DoEvents()

        ' Only exactly "Y" turns on double-height item lines; any other stored value counts as
        ' off.
        isDH = GetSetting("AP7", "KP", "EscP_DH", "")
        If isDH = "Y" Then
            isDH = "Y"
        Else
            isDH = ""
        End If

        ' EscP_Open fills hPrinter, every later command goes through that handle, and ExitProc
        ' closes it.
        Call bmBase.EscP_Open(sPrinter, hPrinter)

        '初始化印表機
        cmd = ChrW(27) & "@"
        Call bmBase.EscP_Text(hPrinter, cmd)

        ' ESC a 1 centres the output that follows.
        cmd = ChrW(27) & "a" & ChrW(1)
        Call bmBase.EscP_Text(hPrinter, cmd)

        ' GS h, GS w, GS H and GS f set the barcode height, module width, position of its readable
        ' text and that text's font, all before GS k prints it.
        cmd = ChrW(29) & "hP"
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = ChrW(29) & "w" & ChrW(1)
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = ChrW(29) & "H" & ChrW(2)
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = ChrW(29) & "f1"
        Call bmBase.EscP_Text(hPrinter, cmd)

        v = "001010201320"
        ' GS k with mode 4 prints v as CODE39, ended by a NUL character.
        cmd = ChrW(29) & "k" & ChrW(4) & v & ChrW(0)
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = "--------------------------------------" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = ChrW(27) & "a" & ChrW(1)
        Call bmBase.EscP_Text(hPrinter, cmd)

        ' ESC ! and FS ! select enlarged print for Latin and Chinese characters for the title, and
        ' both are set back to 0 right after it.
        cmd = ChrW(27) & "!0"
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = ChrW(28) & "!" & ChrW(12)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = "[結帳單]101桌" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = ChrW(27) & "!" & ChrW(0)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = ChrW(28) & "!" & ChrW(0)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = ChrW(27) & "a" & ChrW(0)
        Call bmBase.EscP_Text(hPrinter, cmd)
        ' frmTM88.EscSetSpace sends its spacing setup over the same handle before the body lines.
        frmTM88.EscSetSpace(hPrinter)

        cmd = "結帳單號: 170101-002 (測試)" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = "印單時間: " & FormatFS(Now(), "HH:mm") & "      桌次: 101-2" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = "  品名 x 數量                        金 額 " & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = "-----------------------------------------" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)

        ' With EscP_DH on, ESC ! 16 and FS ! 8 print the item lines double height; both are reset
        ' after the loop.
        If isDH = "Y" Then
            cmd = ChrW(27) & "!" & ChrW(16)
            Call bmBase.EscP_Text(hPrinter, cmd)
            cmd = ChrW(28) & "!" & ChrW(8)
            Call bmBase.EscP_Text(hPrinter, cmd)
        End If
        c16 = 0
        c40 = 0
        ' Item i costs 30 × i, so amounts run from 30 to 240 and add up to 1080, the 消費額 figure
        ' printed below. Item 8 gets a "-(大)" note to make a longer name, and each name ends in "
        ' x" & i as its quantity.
        For i = 1 To 8
            c16 = c16 + 1
            ID = "餐點第" & i & "項" & "ABCdef"
            ID_TEXT = ""
            If i < 8 Then
                ID_TEXT = ID_TEXT & ID
            Else
                Dim sNote As Object = "大"
                ID_TEXT = ID_TEXT & ID & "-(" & sNote & ")"
            End If
            ID_TEXT = ID_TEXT & " x" & i

            cAMT = 30 * i
            ' Names narrower than 30 by LenB fit on one line, padded to 30 and followed by a space
            ' and the amount right-aligned in 7. Longer names print their first 15 characters with
            ' the amount, then characters 16 to 30 on a second line. Example: i = 3 gives
            ' "餐點第3項ABCdef x3" with amount 90.
            If bmBase.LenB(ID_TEXT) < 30 Then
                cmd = FixLenLeft(ID_TEXT, 30)
                cmd = cmd & " " & FixLenRight(cAMT, 7) & vbCrLf
                Call bmBase.EscP_Text(hPrinter, cmd)
            Else
                cmd = LeftFS(ID_TEXT, 15)
                cmd = FixLenLeft(cmd, 30)
                cmd = cmd & " " & FixLenRight(cAMT, 7) & vbCrLf
                Call bmBase.EscP_Text(hPrinter, cmd)
                If Len(ID_TEXT) > 15 Then
                    cmd = Mid(ID_TEXT, 16, 15) & vbCrLf
                    Call bmBase.EscP_Text(hPrinter, cmd)
                End If
            End If
        Next i


        cmd = ChrW(27) & "!" & ChrW(0)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = ChrW(28) & "!" & ChrW(0)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = "-----------------------------------------" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)

        ' c16 was incremented once per item, so it reads 8.
        cmd = "共計" & CStr(c16) & "項" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)

        ' The totals are fixed: 1080 for the items, 120 service and 1200 net (1080 + 120), which
        ' replace the starting values given to c48, cServ and cNetAMT.
        c48 = 1080
        cmd = "消費額: " & FormatFS(c48, gAmtFmt) & "元" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)

        cServ = 120
        cmd = FormatFS(cServ, "#,##0") & "元 "
        cmd = "服務費: " & cmd & ChrW(10)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = ChrW(27) & "!0"
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = ChrW(28) & "!" & ChrW(12)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cNetAMT = 1200
        cmd = "[總金額: " & FormatFS(cNetAMT, gAmtFmt) & "元]"
        ' The total is right-aligned in 21 cells while enlarged print is on.
        cmd = FixLenRight(cmd, 21) & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = ChrW(27) & "!" & ChrW(12)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = ChrW(28) & "!" & ChrW(4)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = "<歡迎光臨>" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = ChrW(27) & "!" & ChrW(0)
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = ChrW(28) & "!" & ChrW(0)
        Call bmBase.EscP_Text(hPrinter, cmd)
        ' ESC d 4 feeds four lines and ESC i makes a partial cut, which ends the bill before the
        ' optional QR block.
        cmd = ChrW(27) & "d" & ChrW(4)
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = ChrW(27) & "i" & ChrW(1)
        Call bmBase.EscP_Text(hPrinter, cmd)


        sMsg = _T("是否印二維碼?", "")
        ' Answering No jumps to ExitProc, which only closes the printer, so the later feed and cut
        ' are not sent.
        If frmSure.ShowMsg(sMsg, "", "Y", _T("是", ""), _T("否", "")) = False Then GoTo ExitProc

        cmd = ChrW(27) & "a" & ChrW(1)
        Call bmBase.EscP_Text(hPrinter, cmd)

        cmd = "http://203.0.113.10/download/demo"
        ' ESC_QRCode_CMD builds raw bytes, so the QR command goes through EscP_Bytes rather than
        ' EscP_Text.
        Call bmBase.EscP_Bytes(hPrinter, EPSON_TM.ESC_QRCode_CMD(50, 6, 49, cmd))

        cmd = "----------------------------------------" & vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = vbCrLf
        Call bmBase.EscP_Text(hPrinter, cmd)
        cmd = ChrW(27) & "d" & ChrW(5)

        Call bmBase.EscP_Text(hPrinter, cmd)

        ' GS V B 0 feeds the paper and cuts after the QR block.
        cmd = ChrW(29) & "VB" & ChrW(0)
        Call bmBase.EscP_Text(hPrinter, cmd)
ExitProc:
        On Error Resume Next
        Call bmBase.EscP_Close(hPrinter)
        cmdTestTM88.Visible = True
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdTestTM88_Click")
        Resume ExitProc
    End Sub

    Private Sub cmdTestCashDrawer_Click(sender As Object, e As EventArgs) Handles cmdTestCashDrawer.Click
        On Error GoTo ErrorHandler
        Dim sMsg As String = ""
        Dim v As String = ""

        ' Drawer type and port are passed to OPENCASHDRAWER exactly as typed, without being saved.
        OPENCASHDRAWER(txtDrawerType.Text, txtDrawerPort.Text)
ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdTestCashDrawer_Click")
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Shows sample text on the customer display through DispCD, and after each step asks the user
    ''' to compare the display with the text shown in a message box.
    ''' </summary>
    Private Sub cmdTestCD_Click(sender As Object, e As EventArgs) Handles cmdTestCD.Click
        On Error GoTo ErrorHandler
        Dim sCDType As String
        Dim sCDPort As String
        Dim sShowText1, sShowText2, sShowText3 As String
        Dim sMsg As String = ""
        Dim v As String = ""

        sCDType = txtCDType.Text
        sCDPort = txtCDPort.Text

        ' LED8N gets two strings per call and an empty third, and is driven through a price, an
        ' "OFF" state and a cleared state.
        Select Case sCDType
            Case "LED8N"
                sShowText1 = "123.45"
                sShowText2 = _T("總價", "")
                '顯示在客戶端
                DispCD(sCDType, sCDPort, sShowText1, sShowText2, "")

                sMsg = _T("請核對顯示內容:", "") & vbCrLf &
                    sShowText1 & vbCrLf & sShowText2
                Call frmMsg.ShowMsg(sMsg, "", False)

                sShowText1 = "0.0"
                sShowText2 = "OFF"
                '顯示在客戶端
                DispCD(sCDType, sCDPort, sShowText1, sShowText2, "")

                sMsg = _T("請核對顯示內容=>off", "")
                Call frmMsg.ShowMsg(sMsg, "", False)

                sShowText1 = "0.0"
                sShowText2 = _T("", "")
                '顯示在客戶端
                DispCD(sCDType, sCDPort, sShowText1, sShowText2, "")

                ' The 單價 label goes only into the confirmation message; the display itself was
                ' sent an empty second text.
                sShowText2 = _T("單價", "")
                sMsg = _T("請核對顯示內容:", "") & vbCrLf &
                    sShowText1 & vbCrLf & sShowText2
                Call frmMsg.ShowMsg(sMsg, "", False)
            Case Else
                ' The first pattern fills each of the three lines with exactly 20 characters. The
                ' second sends money-style text whose third line, "Pay: ... Change: ...", is 29
                ' characters long.
                sShowText1 = "11111111111111111111"
                sShowText2 = "22222222222222222222"
                sShowText3 = "1234567890abcdefghij"
                '顯示在客戶端
                DispCD(sCDType, sCDPort, sShowText1, sShowText2, sShowText3)

                sMsg = _T("請核對顯示內容:", "") & vbCrLf &
                    sShowText1 & vbCrLf & sShowText2 & vbCrLf &
                    sShowText3
                Call frmMsg.ShowMsg(sMsg, "", False)

                sShowText1 = "Total:1,234,500"
                sShowText2 = "CashAmt:1,234,500"
                sShowText3 = "Pay: 1,300,000 Change: 65,500"
                '顯示在客戶端
                DispCD(sCDType, sCDPort, sShowText1, sShowText2, sShowText3)

                sMsg = _T("請核對顯示內容:", "") & vbCrLf &
                    sShowText1 & vbCrLf & sShowText2 & vbCrLf &
                    sShowText3
                Call frmMsg.ShowMsg(sMsg, "", False)
        End Select

ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdTestCD_Click")
        Resume ExitProc
    End Sub

    Private Sub cmdTestLabelPrinter_Click(sender As Object, e As EventArgs) Handles cmdTestLabelPrinter.Click
        On Error GoTo ErrorHandler
        Dim sErr As String = ""
        Dim sMsg As String = ""
        Dim v As String = ""
        Dim sPrinter As String
        Dim sLabelType As String
        Dim V2 As String
        ' The printer name and label type come straight from the form's text boxes.
        sPrinter = txtLabelPrinter.Text
        sLabelType = txtPrintLabel.Text


        Dim fr As New frmL90

        Select Case sLabelType
            ' WINP types print through frmL90's vsp document, so the device is set and StartDoc
            ' called here, while EndDoc and Close run in ExitProc, which is reached both normally
            ' and after an error.
            Case "WINP35", "WINP40", "WINP35DT"
                fr.vsp.Device = sPrinter
                fr.vsp.StartDoc()
        End Select

        v = _T("品項名稱", "")
        v2 = "1234567890"
        Select Case sLabelType
            Case "WINP35DT"
                fr.WINP35DT(3, _T("茉莉花綠茶", ""), 12, "", _T("少糖.少冰.少糖.正常糖.少糖.冰", ""), "168", 3, 0, _T("外帶", ""))
            Case "WINP35"
                fr.WINP35(3, _T("茉莉花綠茶", ""), 12, "", _T("少糖.少冰.少糖.正常糖.少糖.冰", ""), "168", 3, 0, _T("外帶", ""))
            Case "WINP40"
                fr.WINP40(3, _T("茉莉花綠茶", ""), 12, "", _T("少糖.少冰.少糖.正常糖.少糖.冰", ""), "168", 3, 0, _T("外帶", ""))
            ' The TDP routines take the printer name as their last argument and print on their
            ' own, without the vsp document.
            Case "TDP_35"
                v = _T("Code39品項", "")
                v2 = "01234567"
                TDP_35X25P(3, v, 39, v2, "line1 text ", "line2 text", "line3", "2010/09/01", "2010/09/30", sPrinter)
            Case "TDP_35B"
                v = _T("Code39品項", "")
                v2 = "01234567"
                TDP_35X25B(3, v, 39, v2, "line1 text ", "line2 text", "line3", "2010/09/01", "2010/09/30", sPrinter)

            Case "TDP_35C"
                v = _T("Code39品項", "")
                v2 = "01234567"
                TDP_35X25C(3, v, 39, v2, "line1 text ", "line2 text", "line3", sPrinter)
            Case "TDP_F40"
                v = _T("盒裝水果", "")
                v2 = "1000100256"
                TDP_F40(3, v, 256, v2, "line1 text ", "line2 text", sPrinter)
            Case "TDP_SY"
                v = _T("櫻桃鴨", "")
                v2 = "X000100256"
                TDP_SY(3, v, 120, v2, "製造:2017.10.18  有效:2017.10.30", "餐點隔餐勿食用", sPrinter)
            Case Else
                ' An unknown label type is only written to the log: nothing is printed and no
                ' message is shown.
                sErr = _T("不明標籤型別", "")
                WriteLog(sErr)
        End Select

ExitProc:
        On Error Resume Next
        Select Case sLabelType
            Case "WINP35", "WINP40", "WINP35DT"
                fr.vsp.EndDoc()
                fr.Close()
        End Select
        Exit Sub
ErrorHandler:
        Call bmBase.ErrorProc("cmdTestLabelPrinter_Click")
        Resume ExitProc
    End Sub

    Private Sub chkPrintCheckESC_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintCheckESC.CheckedChanged
        ' The KP section is passed for every ESC/POS printing checkbox.
        Call SetChkSetting(sender, "KP")
    End Sub

    Private Sub chkPrintOrderESC_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintOrderESC.CheckedChanged
        Call SetChkSetting(sender, "KP")
    End Sub

    Private Sub chkPrintOKESC_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintOKESC.CheckedChanged
        Call SetChkSetting(sender, "KP")
    End Sub

    Private Sub chkPrintOBESC_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintOBESC.CheckedChanged
        Call SetChkSetting(sender, "KP")
    End Sub

    Private Sub chkPrintPackESC_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintPackESC.CheckedChanged
        Call SetChkSetting(sender, "KP")
    End Sub

    ''' <summary>
    ''' chkEscP_DH passes section KP, the same section cmdTestTM88 reads EscP_DH from.
    ''' </summary>
    Private Sub chkEscP_DH_CheckedChanged(sender As Object, e As EventArgs) Handles chkEscP_DH.CheckedChanged
        Call SetChkSetting(sender, "KP")
    End Sub

    Private Sub chkNoBell_CheckedChanged(sender As Object, e As EventArgs) Handles chkNoBell.CheckedChanged
        Call SetChkSetting(sender, "KP")
    End Sub

    Private Sub chkDailyResetKPType_CheckedChanged(sender As Object, e As EventArgs) Handles chkDailyResetKPType.CheckedChanged
        ' The daily options go through SetChkParam rather than SetChkSetting.
        Call SetChkParam(sender)
    End Sub

    Private Sub chkDailyAutoShift_CheckedChanged(sender As Object, e As EventArgs) Handles chkDailyAutoShift.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    Private Sub chkDailyCheckShift_CheckedChanged(sender As Object, e As EventArgs) Handles chkDailyCheckShift.CheckedChanged
        Call SetChkParam(sender)
    End Sub

    Private Sub cmdBK0003_Click(sender As Object, e As EventArgs) Handles cmdBK0003.Click
        ' The command again comes from the button's Tag.
        Call MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0214_Click(sender As Object, e As EventArgs) Handles cmdBK0214.Click
        Call MenuProc(sender.Tag)
    End Sub

End Class
