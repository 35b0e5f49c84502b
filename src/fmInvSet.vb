''' <summary>
''' Modal dialog that lets the user overwrite an invoice amount after a confirmation prompt and
''' numeric keypad entry. ShowForm resets the result flag, shows the stored next invoice number,
''' opens the dialog modally and returns whether OK was pressed.
''' </summary>
Public Class fmInvSet
    ''' <summary>
    ''' Result flag: OK sets it True, Exit sets it False, and ShowForm reads it after the dialog
    ''' closes.
    ''' </summary>
    Dim mbOK As Boolean = False

    Private Sub initForm()
        On Error GoTo L1
        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Call DoEvents()
        Call initCaption(Me, False)
        Me.Cursor = Cursors.Default
        Call DoEvents()
        C1SizerLight1.Enabled = True
L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("initForm")
        Resume Next
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next

        mbOK = False
        Me.Hide()
    End Sub

    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Call initForm()
    End Sub

    Private Sub cmdSetInvAmt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetInvAmt.Click
        On Error GoTo L1

        Dim cMsg As String = "確定要修改本張發票的金額嗎? 請確認"

        ' Declining the confirmation jumps to L0 and leaves the amount unchanged.
        If Not frmSure.ShowMsg(cMsg, "", True) Then
            GoTo L0
        End If
        Dim cAmt
        ' The textbox changes only when the keypad input is accepted.
        If frmNumKey.ShowInput(cAmt, "請輸入發票金額", "") Then
            txtInvAmt.Text = cAmt
        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdSetInvAmt_Click")
        Resume Next
    End Sub 'cmdSetInvAmt_Click

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo L1
        ' A log entry is written only when an amount was entered.
        If txtInvAmt.Text <> "" Then
            Dim cMsg$
            cMsg = "修改電子發票的金額:" & txtInvAmt.Text
            Call WriteLog(cMsg)
        End If
        mbOK = True
        Me.Hide()
L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdOK_Click")
        Resume Next
    End Sub

    Public Function ShowForm() As Boolean
        On Error GoTo L1
        ShowForm = False
        ' Resetting the flag here makes closing the window without pressing OK return False.
        mbOK = False
        Call CCenterForm(Me)
        ' Shows an empty label when no value is stored.
        lblNextInvNo.Text = GetSetting("BK3", "IP", "NextInvNo", "")
        Call ShowDialog()
        ShowForm = mbOK
L0:
        On Error Resume Next
        Exit Function
L1:
        Call ErrorProc("fmInvSet_ShowForm")
        Resume Next
    End Function

End Class
