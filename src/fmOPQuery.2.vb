' Decides which buttons and which first tab page of this query form the current group and user may
' use, then shows the form modally and reports back whether a redo was requested. ShowForm first
' applies hard-coded defaults by group, then lets ChkGrpRightCode override them from code-table
' rows, then applies a customer-specific rule, so the last step to touch a control wins. The
' result returns through Me.Tag.
Partial Public Class fmOPQuery
    Inherits System.Windows.Forms.Form

    Private Sub ChkGrpRightCode()
        On Error GoTo Err_Handler
        Dim vRs As FitsRS, vstCode As Object, vstDscp As Object, blFlag As Boolean
        '本方法控管單頭中所有按鈕是否顯示, 本方法所控管按鈕中, 若Enable值 = True才作權限分配[FMGR 與 ADMIN才可使用,其中CASHERLT不能使用"收款表"一鈕]
        bmADODB.vSQL = "Select * From XXCODE Where CodeType = " & bmBase.QuotStr(bmBase.gGrpID, False)
        bmADODB.vSQL = bmADODB.vSQL & " Or CodeType = 'ALL' "
        vRs = FitsDB.goFC.Execute(bmADODB.vSQL, 0)

        ' No rows leaves ShowForm's group defaults untouched.
        If vRs.EOF Then Exit Sub
        While Not vRs.EOF
            vstCode = vRs("Code") & ""
            vstDscp = vRs("Dscp") & ""
            ' Dscp is the switch: "v"/"V" enables and "x"/"X" disables. Any other value skips the
            ' row without touching a control.
            Select Case vstDscp
                Case "v", "V"
                    blFlag = True
                Case "x", "X"
                    blFlag = False
                Case Else
                    GoTo NxtRec
            End Select
            ' Codes are matched against the labels returned by _T. Unmatched codes are ignored.
            ' cmdUpdate, cmdInvDelMark and cmdUpdPayType are changed here but not in ShowForm.
            Select Case vstCode
                Case bmBase._T("店況", "")
                    tabPage.TabPages(0).Enabled = blFlag 'tab0
                Case bmBase._T("收款表", "")
                    cmdPrint.Enabled = blFlag
                Case bmBase._T("帳單作廢", "")
                    cmdDelete.Enabled = blFlag
                Case bmBase._T("發票作廢", "")
                    cmdUpdate.Enabled = blFlag
                Case bmBase._T("設定作廢記號", "")
                    cmdInvDelMark.Enabled = blFlag
                Case bmBase._T("作廢重開", "")
                    cmdReDoTxn.Enabled = blFlag
                Case bmBase._T("帳單取消", "")
                    cmdCancelCheck.Enabled = blFlag
                Case bmBase._T("修改付款方式", "")
                    cmdUpdPayType.Enabled = blFlag
            End Select
NxtRec:
            vRs.MoveNext()
        End While
        '#############################################################################
        On Error Resume Next
        Exit Sub
Err_Handler:
        bmBase.ErrorProc("fmOPQuery_ChkGrpRightCode")
        ' Execution continues after the failing statement, so the loop keeps going after an error.
        Resume Next
    End Sub

    Public Sub ShowForm(ByRef psFlag As String)
        On Error GoTo Err_Handler

        Me.WindowState = FormWindowState.Maximized

        ' Table service shows the cancel-check button in place of redo. The other button stays
        ' hidden whatever its enabled state.
        If bmBK3.gsTableService = "Y" Then
            cmdCancelCheck.Visible = True
            cmdReDoTxn.Visible = False
        Else
            cmdCancelCheck.Visible = False
            cmdReDoTxn.Visible = True
        End If

        Select Case bmBase.gGrpID
            Case "ADMIN"
                tabPage.TabPages(0).Enabled = True 'tab0

                cmdDelete.Enabled = True
                cmdReDoTxn.Enabled = True
                cmdCancelCheck.Enabled = True

            Case "CASHER", "POS"

                cmdDelete.Enabled = True
                cmdReDoTxn.Enabled = True
                cmdCancelCheck.Enabled = True '帳單取消
                ' Inside the CASHER/POS group, user CASHERLT alone loses the first tab and
                ' printing.
                If bmBase.gUserID = "CASHERLT" Then
                    tabPage.TabPages(0).Enabled = False 'tab0
                    cmdPrint.Enabled = False
                Else
                    tabPage.TabPages(0).Enabled = True 'tab0
                    cmdPrint.Enabled = True
                End If

            Case "CASHERLT", "FMGR", "SERVICE"
                tabPage.TabPages(0).Enabled = False 'tab0

                cmdDelete.Enabled = False
                cmdReDoTxn.Enabled = False
                cmdCancelCheck.Enabled = False
            Case Else
                tabPage.TabPages(0).Enabled = False 'tab0

                cmdDelete.Enabled = False
                cmdReDoTxn.Enabled = False
                cmdCancelCheck.Enabled = False
        End Select

        ' This must follow the group defaults so table rows can override them. The DRADAVEX check
        ' below must follow it so that customer's cancel button stays disabled regardless.
        Call ChkGrpRightCode()
        'Button ENABLE於此判斷
        Select Case bmBK3.gvCustApp
            Case "DRADAVEX"
                cmdCancelCheck.Enabled = False
        End Select
        tabPage.SelectedIndex = 1
        Call DispOCheck()

        ' ShowDialog blocks until the form closes. psFlag changes only when Tag equals "REDOTXN",
        ' otherwise the caller's value is kept.
        Me.Tag = ""
        Me.ShowDialog()
        If Me.Tag = "REDOTXN" Then
            psFlag = "REDOTXN"
        End If
        On Error Resume Next
        Exit Sub
Err_Handler:
        bmBase.ErrorProc("ShowForm")
        Resume Next
    End Sub
End Class
