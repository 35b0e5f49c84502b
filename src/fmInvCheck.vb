''' <summary>
''' The paper invoice roll change. A roll holds 250 invoices, so when the next number begins a new
''' roll (it ends in 000, 250, 500 or 750) the cashier confirms the first number printed on the new
''' roll, or types it when the new roll does not continue the old one; it becomes BK3\IP\NextInvNo.
''' </summary>
Public Class fmInvCheck
    Private msNextInvNo As String = ""
    Private mbOK As Boolean = False

    ''' <summary>
    ''' Shows the next number psNextInvNo for the new roll. True when the cashier confirmed it or set
    ''' another number; False when cancelled (NextInvNo stays).
    ''' </summary>
    Public Function SetNextInvNo(ByVal psNextInvNo As String) As Boolean
        On Error GoTo ErrorHandler
        msNextInvNo = psNextInvNo & ""
        mbOK = False
        lblMsg.Text = _T("發票換卷", "") & vbCrLf & _T("下一張發票號碼:", "") & msNextInvNo & vbCrLf & _T("請核對新發票紙卷的第一張號碼", "")
        txtInvNo.Text = msNextInvNo
        txtInvNo.SelectAll()
        If Me.Visible Then Me.Hide()
        Me.ShowDialog()
        SetNextInvNo = mbOK
        Exit Function
ErrorHandler:
        ErrorProc("fmInvCheck.SetNextInvNo")
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo ErrorHandler
        Dim lsInvNo As String
        lsInvNo = UCase(Trim(txtInvNo.Text))
        If Not lsInvNo Like "[A-Z][A-Z]########" Then
            frmMsg.ShowMsg(_T("發票號碼需為2碼英文字軌加8碼數字", "") & ":" & lsInvNo, "", False)
            txtInvNo.Focus()
            Exit Sub
        End If
        If lsInvNo <> msNextInvNo Then
            SaveSetting("BK3", "IP", "NextInvNo", lsInvNo)
            vMsg = _T("發票換卷, 下一張發票號碼:", "") & msNextInvNo & " => " & lsInvNo
            WriteLog("fmInvCheck:" & vMsg)
            WriteAPLog(App.EXEName, _T("發票換卷", ""), vMsg)
        End If
        mbOK = True
        Me.Hide()
        Exit Sub
ErrorHandler:
        ErrorProc("fmInvCheck.cmdOK_Click")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        mbOK = False
        Me.Hide()
    End Sub
End Class
