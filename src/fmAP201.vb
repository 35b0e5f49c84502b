''' <summary>
''' 設定營業日: sets the business date (xxPARAM OPDATE) through bmBK3.AutoUpdOPDate, as the
''' start does when the date has passed, and then the program's gOPDate and gvNoByDate.
''' </summary>
Public Class fmAP201

    Private msOPDate As String      ' 目前的營業日

    ''' <summary>Shows the business date and the computer's date and lets the user set a new business date.</summary>
    Public Sub ShowForm()
        On Error GoTo L1
        Dim lsValue As String = ""

        ' The saved parameter is the business date; gOPDate is what this program read at start.
        If goFC.GetParamValue("OPDATE", lsValue) = True And lsValue <> "" Then
            msOPDate = FormatFS(lsValue, gCalendar)
        Else
            msOPDate = gOPDate
        End If
        lblOPDate.Text = _T("系統營業日: ", "") & msOPDate
        lblToday.Text = _T("電腦日期: ", "") & FormatFS(Now, gCalendar)
        dtpOPDate.Value = Today
        lblMsg.Text = ""
        Me.ShowDialog()
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmAP201_ShowForm")
        Resume L0
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo L1
        Dim lsNewDate As String
        Dim lsMsg As String = ""

        lsNewDate = FormatFS(dtpOPDate.Value, gCalendar)
        If lsNewDate = msOPDate Then
            lblMsg.Text = _T("營業日未變更", "")
            Exit Sub
        End If
        lsMsg = _T("系統營業日: ", "") & msOPDate & vbCrLf & _T("確定要改為: ", "") & lsNewDate & " ?"
        If frmSure.ShowMsg(lsMsg, "", True) = False Then Exit Sub

        If bmBK3.AutoUpdOPDate(msOPDate, lsNewDate, lsMsg) = False Then
            frmMsg.ShowMsg(lsMsg, "", False)
            WriteAPLog(App.EXEName, "調整營業日", lsMsg, Nothing)
            Exit Sub
        End If
        ' As the start does after AutoUpdOPDate: the date and its yyyyMMdd key for numbering.
        gOPDate = lsNewDate
        gvNoByDate = Mid(gOPDate, 1, 4) & Mid(gOPDate, 6, 2) & Mid(gOPDate, 9, 2)
        msOPDate = lsNewDate
        lsMsg = _T("系統營業日已改為:", "") & lsNewDate
        frmMsg.ShowMsg(lsMsg, "", False)
        ' Setting DialogResult hides the form as Hide does; under Mono it also enables the calling
        ' form again, which Hide leaves disabled.
        Me.DialogResult = DialogResult.OK
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmAP201_cmdOK_Click")
        Resume L0
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub initForm()
        On Error GoTo L1
        initCaption(Me, False)
        Me.CenterToScreen()
        Me.Cursor = Cursors.Default
L0:
        Exit Sub
L1:
        ErrorProc("InitForm")
        Resume L0
    End Sub

    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()
    End Sub

End Class
