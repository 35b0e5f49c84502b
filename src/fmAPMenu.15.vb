' Event handlers for a settings form that persist options as the user changes them. Most check
' boxes pass themselves to SetChkParam, or to SetChkSetting with a section name such as "WS" or
' "KP", so the storage logic lives in those shared helpers rather than here. The buttons either
' open a frmCombo pick list and save the choice with SaveSetting under the "AP7" key, or pass a
' text box to ProcTxtParam. Handlers with error trapping follow one pattern: On Error GoTo L1
' reports the failure through ErrorProc with the handler's name, then jumps back to L0 to leave
' quietly.
Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick a direct device type from a fixed list, shows it in txtDirectType and
    ''' saves it, so the text box and the saved setting stay in step.
    ''' </summary>
    Private Sub cmdDirectType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDirectType.Click
        On Error GoTo L1

        Dim ff As frmCombo, tstr As String = "", tstr2 As String = ""

        ff = New frmCombo
        ' The form grows by 100 and the grid fills it minus the bottom panel and a 40 margin. For
        ' example, a 400-high form becomes 500, and with a 60-high panel the grid gets 500 - 60 -
        ' 40 = 400.
        ff.Height = ff.Height + 100
        ff.fgCode.Height = ff.Height - ff.pnlBottom.Height - 40
        ' Rows is reset to 1 so the AddItem calls below append the choices after that single first
        ' row.
        ff.fgCode.Rows = 1
        ff.fgCode.ColWidth(0) = ff.fgCode.Width - 3
        ' Column 1 is hidden, so column 0, widened to the grid width minus 3, is the only visible
        ' column.
        ff.fgCode.ColHidden(1) = True
        ' A blank entry acts as the cancel choice: picking it stores an empty string, which clears
        ' the setting.
        ff.fgCode.AddItem("") '取消

        ff.fgCode.AddItem("聯信400X")

        ' When PickList returns False nothing was chosen, so the handler returns before touching
        ' the text box or the saved value.
        If ff.PickList(tstr, "", "", "") = False Then Return
        txtDirectType.Text = tstr
        SaveSetting("AP7", "IP", "DirectType", tstr)

' L0 is the common exit: errors are suppressed so leaving cannot raise again. L1 reports through
' ErrorProc and then joins L0.
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdDirectType_Click")
        GoTo L0
        Resume Next
    End Sub

    Private Sub chkTblHoldPrint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTblHoldPrint.CheckedChanged
        SetChkParam(sender)

    End Sub

    Private Sub cmdLoadAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadAP.Click
        On Error GoTo L1

        fmLoadAP.ShowForm()

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdLoadAP_Click")
        GoTo L0
        Resume Next
    End Sub

    Private Sub chkCountItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCountItem.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkPrintOrderOpenCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintOrderOpenCode.CheckedChanged
        SetChkParam(sender)

    End Sub

    Private Sub chkPrintKListTotal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintKListTotal.CheckedChanged
        SetChkParam(sender)

    End Sub

    Private Sub chkPrintKListWithAmt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintKListWithAmt.CheckedChanged
        SetChkParam(sender)

    End Sub
    ''' <summary>
    ''' Besides saving the flag, this keeps cmdBKPunch visible only while the box is checked.
    ''' </summary>
    Private Sub chkBKPunch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBKPunch.CheckedChanged
        SetChkParam(sender)
        If chkBKPunch.Checked = True Then
            cmdBKPunch.Visible = True
        Else
            cmdBKPunch.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' These boxes go through SetChkSetting with the "WS" section instead of SetChkParam.
    ''' </summary>
    Private Sub chkNoBillCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoBillCheck.CheckedChanged
        SetChkSetting(sender, "WS")

    End Sub

    Private Sub chkLocalPOS02Mode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLocalPOS02Mode.CheckedChanged
        SetChkSetting(sender, "WS")

    End Sub

    Private Sub chkNoCashCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoCashCheck.CheckedChanged
        SetChkParam(sender)

    End Sub

    Private Sub chkLocalPrintCheckOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLocalPrintCheckOFF.CheckedChanged
        SetChkSetting(sender, "WS")
    End Sub


    Private Sub chkCalcPromoType2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCalcPromoType2.CheckedChanged
        SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Builds a printer pick list of two fixed entries followed by every device that
    ''' frmVSPBlank.vsp reports, then saves the choice as the to-go printer.
    ''' </summary>
    Private Sub cmdToGoPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdToGoPrinter.Click
        Dim ff As New frmCombo, tstr As String, tstr2 As String, i As Object

        ff.fgCode.Rows = 1
        ff.fgCode.ColWidth(0) = ff.fgCode.Width - 3
        ff.fgCode.ColHidden(1) = True
        ' The first two rows are sentinels, a clear entry and "...", which are checked for below
        ' after the pick.
        ff.fgCode.AddItem(_T("清除", ""))
        ff.fgCode.AddItem(_T("...", ""))

        ' Devices are indexed from 0 to NDevices - 1. When NDevices is 0 the loop adds nothing,
        ' and only the two sentinels are offered.
        For i = 0 To frmVSPBlank.vsp.NDevices - 1
            ff.fgCode.AddItem(frmVSPBlank.vsp.Devices(i))
        Next

        If ff.PickList(tstr, "", "", "") = False Then Return

        ' The text is compared with the same _T result that was used to add the row, so choosing
        ' the clear entry saves an empty string.
        If tstr = _T("清除", "") Then
            tstr = ""
        End If

        ' "..." asks for a port or IP by hand. Cancelling that input returns without saving
        ' anything.
        If tstr = "..." Then
            If frmANumKey.ShowInput2(tstr, _T("請輸入連接埠或IP", ""), "") = False Then Return
        End If

        txtToGoPrinter.Text = tstr
        ' The value is saved in the "KP" section under "ToGoPrinter", and txtToGoPrinter is set
        ' just above with the same string.
        SaveSetting("AP7", "KP", "ToGoPrinter", tstr)

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdToGoPrinter_Click")
        GoTo L0
        Resume Next
    End Sub

    Private Sub chkShowTableAmt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowTableAmt.CheckedChanged
        SetChkParam(sender)

    End Sub

    Private Sub chkUsePayExt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUsePayExt.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkInvLoginCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvLoginCheck.CheckedChanged
        SetChkParam(sender)

    End Sub

    Private Sub chkPrintCheckDeductPay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintCheckDeductPay.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub cmdFgTmpFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFgTmpFontSize.Click
        ProcTxtParam(txtFgTmpFontSize, "", "")

    End Sub

    ''' <summary>
    ''' Loads the "AreaPayType" code set into the code grid and shows the user how its columns are
    ''' meant to be filled.
    ''' </summary>
    Private Sub cmdCode_AreaPayType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCode_AreaPayType.Click
        On Error GoTo L1
        Dim tstr As String = "", tstr2 As String = ""
        Dim CodeID As String

        CodeID = "AreaPayType"
        xxCodeQry(CodeID)
        ' The same code ID is kept in cmdQryCode.Tag next to the query that was just run, so the
        ' two always refer to the same code set.
        cmdQryCode.Tag = CodeID

        ' The hint says the description column holds the area number and the code column holds the
        ' matching payment code.
        tstr = _T("說明欄位為要設的區號, 代碼欄設對應的付款代碼(ex: 1/2..", "")

        DisplblMsg(lblMsg, tstr, 0)

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdCode_AreaPayType_Click")
        GoTo L0
        Resume Next
    End Sub


    Private Sub chkProdAPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProdAPP.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkPrintOrderNoNeg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintOrderNoNeg.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkInvESetAmt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvESetAmt.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub txtNoInvPayType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNoInvPayType.TextChanged

    End Sub

    Private Sub txtInvHeadSkip_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInvHeadSkip.TextChanged

    End Sub

    Private Sub chkPrintOrderSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintOrderSort.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub cmdTKAPID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTKAPID.Click
        ProcTxtParam(txtTKAPID, "", "")
    End Sub

    Private Sub chkPrintCheckHRemark_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintCheckHRemark.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkChangeMsgLF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChangeMsgLF.CheckedChanged
        SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' This option is stored through SetChkSetting in the "KP" section, not the "WS" section used
    ''' by the settings above.
    ''' </summary>
    Private Sub chkNoServType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoServType.CheckedChanged
        SetChkSetting(sender, "KP")
    End Sub

    Private Sub chkAP209MAX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAP209MAX.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkPrintCheckGroupND_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintCheckGroupND.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkPrintCheckVipName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintCheckVipName.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkShiftReportCashCount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShiftReportCashCount.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub cmdCheckAlertAmt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAlertAmt.Click
        ProcTxtParam(txtCheckAlertAmt, "", "")
    End Sub

    Private Sub chkNoPreviewDR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoPreviewDR.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkNoPreviewSR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoPreviewSR.CheckedChanged
        SetChkParam(sender)
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to chkInvE_NoList2, so that box is the sender passed
    ''' to SetChkParam.
    ''' </summary>
    Private Sub chkInvE_CardList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvE_NoList2.CheckedChanged
        SetChkParam(sender)
    End Sub

    Private Sub chkPrintLabelOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintLabelOFF.CheckedChanged
        SetChkParam(sender)
    End Sub
End Class
