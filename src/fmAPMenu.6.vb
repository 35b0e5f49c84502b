' Handles the fmAPMenu setup buttons and checkboxes that choose device types, ports, printers and
' text parameters, and stores each choice. Most handlers fill a new frmCombo grid with fixed
' choices or with the device names from frmVSPBlank.vsp. They call PickList, copy the picked value
' into a matching text box and write it with SaveSetting under application "AP7". A picked "..."
' opens free input through frmANumKey.ShowInput2, and the clear entry is saved as an empty string.
' Text parameters and checkboxes are sent to goFC.SetParamValue and SetChkParam instead.
Imports C1.Win.C1FlexGrid
Imports ADODB

Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses a printer for the CPrinter setting from the installed device list, with a clear
    ''' entry at the top. The choice is written under both the AP7 and BK3 application keys, so both
    ''' read the same value.
    ''' </summary>
    Private Sub cmdCPrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCPrinter.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim vCol As Object, sPort As String
        Dim vTitle As String = "", sText As String = ""
        sPort = ""
        frm = New frmCombo
        ' Rows = 1 keeps only the first grid row, so each AddItem row comes after it.
        frm.fgCode.Rows = 1
        With frm.fgCode
            .Rows = 1
            ' Column 0 is widened to almost the whole grid and column 1 is hidden, because these
            ' entries have a single value and no description.
            .ColWidth(0) = frm.fgCode.Width - 3
            .ColHidden(1) = True
            .AddItem(_T("清除"))
            ' NDevices is a count, so the loop runs from 0 to count-1. With no devices, only the
            ' clear row is offered.
            For vCol = 0 To frmVSPBlank.vsp.NDevices - 1
                .AddItem(frmVSPBlank.vsp.Devices(vCol))
            Next
        End With
        ' When PickList returns False, the handler ends before saving, so the text box and the
        ' stored setting stay as they were.
        If frm.PickList(sPort, vTitle) = False Then Exit Sub
        ' The clear row becomes an empty string, and that is what is shown and saved.
        If sPort = _T("清除") Then sPort = ""
        txtCPrinter.Text = sPort
        SaveSetting("AP7", "KP", "CPrinter", sPort)
        SaveSetting("BK3", "KP", "CPrinter", sPort)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdCPrinter_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Writes who opened the rights setup (gPOSID/gUserID) through both WriteLog and WriteAPLog,
    ''' then shows fmGroupRight modally.
    ''' </summary>
    Private Sub cmdGroupRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupRight.Click
        On Error GoTo ErrHandler
        Dim sLog As String = "", sKey As String = ""
        sLog = _T("權限設定") & ":" & gPOSID & "/" & gUserID
        WriteLog(sLog)
        WriteAPLog(App.EXEName, "APMENU", sLog)
        fmGroupRight.ShowDialog()
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdGroupRight_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Each row has a code and a description separated by a tab. The first row has an empty code,
    ''' so picking it stores "".
    ''' </summary>
    Private Sub cmdDrawerType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawerType.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim sTitle As String = "", sText As String = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        With frm.fgCode
            .AddItem(vbTab & _T("清除"))
            .AddItem("EPSON" & vbTab & _T("Epson指令"))
            .AddItem("STAR" & vbTab & _T("STAR指令"))
            .AddItem("WINDRV" & vbTab & _T("TM印表機控制"))
        End With
        If frm.PickList(sText, sTitle) = False Then Exit Sub
        txtDrawerType.Text = sText
        ' Saved as DrawerType in section WS. cmdDrawerPort_Click reads txtDrawerType.Text to
        ' decide which port list to show.
        SaveSetting("AP7", "WS", "DrawerType", sText)
ErrExit:
        On Error Resume Next
        frm = Nothing
        Exit Sub
ErrHandler:
        ErrorProc("cmdDrawerType_Click")
        Resume ErrExit
    End Sub
    Private Sub cmdDrawerPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawerPort.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim vCol As Object, sText As String = ""
        Dim sTitle As String = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        ' UCase makes the test case-insensitive. Only WINDRV lists installed devices; every other
        ' type gets the fixed port names.
        If UCase(txtDrawerType.Text) = "WINDRV" Then
            With frm.fgCode
                .ColWidth(0) = frm.fgCode.Width - 3
                .ColHidden(1) = True
                .AddItem(_T("清除"))
                For vCol = 0 To frmVSPBlank.vsp.NDevices - 1
                    .AddItem(frmVSPBlank.vsp.Devices(vCol))
                Next
                ' Jumps to ErrExit rather than exiting, so frm is still released on cancel.
                If frm.PickList(sText, sTitle) = False Then GoTo ErrExit
                If sText = _T("清除") Then sText = ""
            End With
        Else
            With frm.fgCode
                .ColWidth(0) = frm.fgCode.Width - 3
                .ColHidden(1) = True
                ' The blank row stands for no port and is saved as "".
                .AddItem("")
                .AddItem("LPT1")
                .AddItem("COM1")
                .AddItem("COM2")
                .AddItem("COM3")
                .AddItem("COM4")
                .AddItem("COM5")
                .AddItem("...")
            End With
            If frm.PickList(sText, sTitle) = False Then GoTo ErrExit
            ' "..." lets the user type a port that is not listed, such as COM6. The typed text
            ' then becomes sText, and cancelling the input leaves the setting unchanged.
            If sText = "..." Then
                If frmANumKey.ShowInput2(sText, "COM6/COM7/...") = False Then GoTo ErrExit
            End If
        End If
        txtDrawerPort.Text = sText
        SaveSetting("AP7", "WS", "DrawerPort", sText)
ErrExit:
        On Error Resume Next
        frm = Nothing
        Exit Sub
ErrHandler:
        ErrorProc("cmdDrawerPort_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Stores CDtype in section CD from a fixed list of model codes, with a blank row for none.
    ''' </summary>
    Private Sub cmdCDType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCDType.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim sTitle As String = "", sText As String = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        With frm.fgCode
            .ColWidth(0) = frm.fgCode.Width - 3
            .ColHidden(1) = True
            .AddItem("")
            .AddItem("SCREEN")
            .AddItem("SCREENFS")
            .AddItem("D110")
            .AddItem("WD304")
            .AddItem("Noritake")
            .AddItem("CD8240")
            .AddItem("PD7120")
            .AddItem("PD7220")
            .AddItem("D300")
            .AddItem("CD7110")
            .AddItem("LED8N")
        End With
        If frm.PickList(sText, sTitle) = False Then Exit Sub
        txtCDType.Text = sText
        SaveSetting("AP7", "CD", "CDtype", sText)
ErrExit:
        On Error Resume Next
        frm = Nothing
        Exit Sub
ErrHandler:
        ErrorProc("cmdCDType_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Offers a port or address choice and returns True with psPort set only when a value is
    ''' chosen. On cancel, psPort is not assigned. An empty psTitle uses the default caption.
    ''' </summary>
    Private Function PickCOMPORT(ByRef psPort As String, Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim sIP As String = ""
        Dim sTitle As String = ""
        ' Set first, so the error path and early exits return False.
        PickCOMPORT = False
        sTitle = ""
        frm = New frmCombo
        If psTitle = "" Then
            frm.Text = _T("請選擇連接埠或IP")
        Else
            frm.Text = psTitle
        End If
        frm.fgCode.Rows = 1
        With frm.fgCode
            ' Row 0 holds the column heading; the choices follow it.
            .Item(0, 0) = _T("連接埠")
            .ColWidth(0) = frm.fgCode.Width - 3
            .ColHidden(1) = True
            .AddItem("")
            .AddItem("COM1")
            .AddItem("COM2")
            sIP = getIPHead()
            If sIP = "" Then
                .AddItem("192.168.1.69")
            Else
                .AddItem(sIP & ".69")
            End If
            ' "NIP" is a literal choice and is returned unchanged.
            .AddItem("NIP")
            .AddItem("...")
        End With
        ' sIP is reused to receive the picked value.
        If frm.PickList(sIP, sTitle) = False Then Exit Function
        If sIP = "..." Then
            ' GoTo ErrExit leaves the function with the False set earlier.
            If frmANumKey.ShowInput2(sIP, "COM6/COM7/IP...") = False Then GoTo ErrExit
        End If
        psPort = sIP
        PickCOMPORT = True
ErrExit:
        On Error Resume Next
        frm = Nothing
        Exit Function
ErrHandler:
        ErrorProc("PickCOMPORT")
        Resume ErrExit
    End Function
    ''' <summary>
    ''' Stores CDPort in section CD, using the same fixed port list as the drawer port without LPT1.
    ''' "..." again opens free input.
    ''' </summary>
    Private Sub cmdCDPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCDPort.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim sTitle As String = "", sText As String = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        With frm.fgCode
            .ColWidth(0) = frm.fgCode.Width - 3
            .ColHidden(1) = True
            .AddItem("")
            .AddItem("COM1")
            .AddItem("COM2")
            .AddItem("COM3")
            .AddItem("COM4")
            .AddItem("COM5")
            .AddItem("...")
        End With
        If frm.PickList(sText, sTitle) = False Then Exit Sub
        If sText = "..." Then
            If frmANumKey.ShowInput2(sText, "COM6/COM7/...") = False Then GoTo ErrExit
        End If
        txtCDPort.Text = sText
        SaveSetting("AP7", "CD", "CDPort", sText)
ErrExit:
        On Error Resume Next
        frm = Nothing
        Exit Sub
ErrHandler:
        ErrorProc("cmdCDPort_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Offers a code and a description per row; the first row has an empty code and clears the
    ''' setting. The code is saved as PrintOrder in section KP.
    ''' </summary>
    Private Sub cmdPrintOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim sTitle As String = "", sText As String = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        With frm.fgCode
            .AddItem("" & vbTab & _T("清除"))
            .AddItem("TM-88S1" & vbTab & _T("EpsonTM簡式"))
            .AddItem("LPT1" & vbTab & _T("快速帳單"))
        End With
        If frm.PickList(sText, sTitle) = False Then Exit Sub
        txtPrintOrder.Text = sText
        SaveSetting("AP7", "KP", "PrintOrder", sText)
ErrExit:
        On Error Resume Next
        frm = Nothing
        Exit Sub
ErrHandler:
        ErrorProc("cmdPrintOrder_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Lists the clear entry, "...", a suggested network address ending in .61 built as in
    ''' PickCOMPORT, and then the installed devices. The result is saved as OrderPrinter.
    ''' </summary>
    Private Sub cmdOPrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOrderPrinter.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim vCol As Object, sPort As String = "", sIP As String = ""
        Dim sTitle As String = ""
        sPort = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        With frm.fgCode
            .ColWidth(0) = frm.fgCode.Width - 3
            .ColHidden(1) = True
            .AddItem(_T("清除"))
            .AddItem(_T("..."))
            sIP = getIPHead()
            If sIP = "" Then
                .AddItem("192.168.1.61")
            Else
                .AddItem(sIP & ".61")
            End If
            For vCol = 0 To frmVSPBlank.vsp.NDevices - 1
                .AddItem(frmVSPBlank.vsp.Devices(vCol))
            Next
        End With
        If frm.PickList(sPort, sTitle) = False Then Exit Sub
        ' The clear test runs before the "..." test; a cleared value is "" and cannot match "...".
        If sPort = _T("清除") Then sPort = ""
        If sPort = "..." Then
            If frmANumKey.ShowInput2(sPort, _T("請輸入連接埠或IP")) = False Then GoTo ErrExit
        End If
        txtOrderPrinter.Text = sPort
        SaveSetting("AP7", "KP", "OrderPrinter", sPort)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdOPrinter_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Cols = 2 holds the format code and its description. There is no clear row, so this button
    ''' cannot blank the PrintLabel setting.
    ''' </summary>
    Private Sub cmdPrintLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintLabel.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim sTitle As String = "", sText As String = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        frm.fgCode.Cols = 2
        With frm.fgCode
            .AddItem("WINP35" & vbTab & _T("35x25mm標籤"))
            .AddItem("WINP35DT" & vbTab & _T("35x25mm(日期時間)"))
            .AddItem("WINP40" & vbTab & _T("40x25mm標籤"))
            .AddItem("XBTP40" & vbTab & _T("40x25茶飲標籤"))
            .AddItem("TDP_35" & vbTab & "35mm[生產條碼]")
            .AddItem("TDP_35B" & vbTab & "35mm[生產條碼]3行說明")
            .AddItem("TDP_35C" & vbTab & "35mm[生產條碼]2行說明")
            .AddItem("TDP_F40" & vbTab & "40mm[Fruit條碼]")
        End With
        If frm.PickList(sText, sTitle) = False Then Exit Sub
        txtPrintLabel.Text = sText
        SaveSetting("AP7", "KP", "PrintLabel", sText)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdPrintLabel_Click")
        Resume ErrExit
    End Sub
    Private Sub cmdLabelPrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLabelPrinter.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim vCol As Object, sPort As String = "", sIP As String = ""
        Dim sTitle As String = "", sText As String = ""
        sPort = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        With frm.fgCode
            .ColWidth(0) = frm.fgCode.Width - 3
            .ColHidden(1) = True
            .AddItem(_T("清除"))
            For vCol = 0 To frmVSPBlank.vsp.NDevices - 1
                .AddItem(frmVSPBlank.vsp.Devices(vCol))
            Next
        End With
        If frm.PickList(sPort, sTitle) = False Then Exit Sub
        If sPort = _T("清除") Then sPort = ""
        txtLabelPrinter.Text = sPort
        SaveSetting("AP7", "KP", "LabelPrinter", sPort)
        ' When a printer is chosen and no label format is set yet, WINP35 is also stored, so a new
        ' label printer starts with a format. Clearing the printer leaves the format unchanged.
        If sPort <> "" Then
            If txtPrintLabel.Text = "" Then
                txtPrintLabel.Text = "WINP35"
                SaveSetting("AP7", "KP", "PrintLabel", "WINP35")
            End If
        End If
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdLabelPrinter_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Same list and input handling as the order printer, saved as PackPrinter in section KP.
    ''' </summary>
    Private Sub cmdPackPrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPackPrinter.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim vCol As Object, sPort As String = "", sIP As String = ""
        Dim sTitle As String = "", sText As String = ""
        sPort = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        With frm.fgCode
            .ColWidth(0) = frm.fgCode.Width - 3
            .ColHidden(1) = True
            .AddItem(_T("清除"))
            .AddItem(_T("..."))
            sIP = getIPHead()
            If sIP = "" Then
                .AddItem("192.168.1.61")
            Else
                .AddItem(sIP & ".61")
            End If
            For vCol = 0 To frmVSPBlank.vsp.NDevices - 1
                .AddItem(frmVSPBlank.vsp.Devices(vCol))
            Next
        End With
        If frm.PickList(sPort, sTitle) = False Then Exit Sub
        If sPort = _T("清除") Then sPort = ""
        If sPort = "..." Then
            If frmANumKey.ShowInput2(sPort, _T("請輸入連接埠或IP")) = False Then GoTo ErrExit
        End If
        txtPackPrinter.Text = sPort
        ' Stored even when empty, so the clear entry removes a previous pack printer.
        SaveSetting("AP7", "KP", "PackPrinter", sPort)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdPackPrinter_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Same choices as the order printer, saved as OK_Printer. ElseIf is enough because the clear
    ''' and "..." cases cannot both hold.
    ''' </summary>
    Private Sub cmdOPrinter2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK_Printer.Click
        On Error GoTo ErrHandler
        Dim frm As frmCombo
        Dim vCol As Object, sPort As String = "", sIP As String = ""
        Dim sTitle As String = "", sText As String = ""
        sPort = ""
        sTitle = ""
        frm = New frmCombo
        frm.fgCode.Rows = 1
        With frm.fgCode
            .ColWidth(0) = frm.fgCode.Width - 3
            .ColHidden(1) = True
            .AddItem(_T("清除"))
            .AddItem(_T("..."))
            sIP = getIPHead()
            If sIP = "" Then
                .AddItem("192.168.1.61")
            Else
                .AddItem(sIP & ".61")
            End If
            For vCol = 0 To frmVSPBlank.vsp.NDevices - 1
                .AddItem(frmVSPBlank.vsp.Devices(vCol))
            Next
        End With
        If frm.PickList(sPort, sTitle) = False Then Exit Sub
        ' The clear entry maps to "" before saving.
        If sPort = _T("清除") Then
            sPort = ""
        ElseIf sPort = "..." Then
            If frmANumKey.ShowInput2(sPort, _T("請輸入連接埠或IP")) = False Then GoTo ErrExit
        End If
        txtOK_Printer.Text = sPort
        SaveSetting("AP7", "KP", "OK_Printer", sPort)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdOPrinter2_Click")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Passes the checkbox that raised the event to SetChkParam. CType raises an error if sender is
    ''' not a CheckBox, and ErrorProc then reports it.
    ''' </summary>
    Private Sub chkPrintCheckCopy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintCheckCopy.CheckedChanged
        On Error GoTo ErrHandler
        Dim sLog As String = "", sKey As String = ""
        SetChkParam(CType(sender, CheckBox))
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("chkPrintCheckCopy_CheckedChanged")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Asks for a text value and stores it under the parameter named by the text box name without
    ''' its first three characters. For example, txtAP7CID gives AP7CID. psPrompt and psDefault are
    ''' passed straight to ShowInput2.
    ''' </summary>
    Sub ProcTxtParam(ByVal objTxt As TextBox, Optional ByVal psPrompt As String = "", Optional ByVal psDefault As String = "")
        On Error GoTo ErrHandler
        Dim sMsg As String = "", sName As String = "", sText As String = ""
        ' On cancel, neither the text box nor the parameter is changed.
        If frmANumKey.ShowInput2(sText, psPrompt, psDefault) = False Then Exit Sub
        sName = Mid(objTxt.Name, 4)
        Select Case sName
            Case "AP7CID"
                ' Only the length is tested here. Any other length shows the message and stores
                ' nothing.
                If Len(sText) <> 8 Then
                    sMsg = _T("必需為8碼數字")
                    frmMsg.ShowMsg(sMsg)
                    GoTo ErrExit
                End If
                ' These names also update the matching global values, so the new value is used at
                ' once. Other names are only saved.
                gsAP7CID = sText
            Case "CashDrawerPassword"
                gvCashDrawerPassword = sText
            Case "ReturnPassword"
                gvReturnPassword = sText
        End Select
        ' The text box is updated before goFC.SetParamValue stores the value under sName.
        objTxt.Text = sText
        goFC.SetParamValue(sName, sText)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("ProcTxtParam")
        Resume ErrExit
    End Sub
    ''' <summary>
    ''' Has no handler of its own, unlike chkPrintCheckCopy_CheckedChanged, so any error in
    ''' SetChkParam is handled there or raised to the caller.
    ''' </summary>
    Private Sub chkPrintCheckSkip_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintCheckSkip.CheckedChanged
        SetChkParam(CType(sender, CheckBox))
    End Sub
    Private Sub chkPrintCheckSort_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintCheckSort.CheckedChanged
        SetChkParam(CType(sender, CheckBox))
    End Sub
    Private Sub chkPrintOrderCopy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintOrderCopy.CheckedChanged
        SetChkParam(CType(sender, CheckBox))
    End Sub
    ''' <summary>
    ''' Builds the prompt from the clicked button's caption through the late-bound sender.Text. The
    ''' entered text is shown in txtInvHead0 and stored as parameter InvHead0.
    ''' </summary>
    Private Sub cmdInvHead0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInvHead0.Click
        On Error GoTo ErrHandler
        Dim sMsg As String = "", sText As String = ""
        If frmANumKey.ShowInput2(sText, _T("請輸入") & sender.Text) = False Then Exit Sub
        txtInvHead0.Text = sText
        goFC.SetParamValue("InvHead0", sText)
ErrExit:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdInvHead0_Click")
        Resume ErrExit
    End Sub
End Class
