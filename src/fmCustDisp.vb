''' <summary>
''' Shows three text lines on a customer-facing form, placed on the second monitor when more than
''' one exists, and passes each update on through fmCustDisp2L.ShowMsg. ClearForm starts a
''' one-second timer, and after enough ticks the labels are reset to a welcome line. Errors are
''' logged through ErrorSave or ErrorProc, and execution continues at the next statement.
''' </summary>
Public Class fmCustDisp
    Public Sub ShowMsg(ByVal psLine1 As String, ByVal psLine2 As String, ByVal psLine3 As String)
        On Error GoTo L1
        Dim lcCol As String = ""
        Dim lcSQL As String = ""
        lblLine1.Text = psLine1
        lblLine2.Text = psLine2
        lblLine3.Text = psLine3
        fmCustDisp2L.ShowMsg()

L0:     On Error Resume Next
        Exit Sub

L1:     ErrorSave("frmCustDisp_ShowMsg", "")
        Resume Next
    End Sub

    Private Sub initForm()
        On Error GoTo L1
        WriteLog("fmCustDisp.initForm")
        C1SizerLight1.Enabled = False

        StartPosition = FormStartPosition.Manual

        Dim mys As Screen
        ' Index 1 is the second monitor. With a single monitor, the form sits at the primary
        ' screen's top-left corner instead. Only the width is stretched, so the height stays as
        ' designed.
        If Screen.AllScreens.Length > 1 Then
            mys = Screen.AllScreens(1)
            Me.Top = mys.Bounds.Top
            Me.Left = mys.Bounds.Left
            Me.Width = mys.Bounds.Width
        Else
            mys = Screen.AllScreens(0)
            Me.Left = mys.Bounds.Left
            Me.Top = mys.Bounds.Top
            Me.Width = mys.Bounds.Width
        End If

        Me.Text = ""
        initCaption(Me, False)

        C1SizerLight1.Enabled = True
L0:     On Error Resume Next
        Exit Sub

L1:     ErrorProc("initForm")
        Resume Next
    End Sub


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        initForm()
    End Sub

    Public Sub ClearForm()
        On Error GoTo L1
        Me.Timer1.Interval = 1000
        Me.Timer1.Enabled = True
L0:     On Error Resume Next
        Exit Sub

L1:     ErrorSave("ClearForm", "")
        Resume Next
    End Sub

    ''' <summary>
    ''' Counts ticks across ClearForm calls and is reset only when the welcome text is shown.
    ''' </summary>
    Dim k%
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo L1
        k = k + 1
        ' With the 1000 ms interval, the reset happens on the fourth tick, about four seconds
        ' after ClearForm starts the timer.
        If k > 3 Then
            k = 0
            Me.Timer1.Enabled = False
            lblLine1.Text = _T("歡迎光臨", "")
            lblLine2.Text = ""
            lblLine3.Text = ""
            fmCustDisp2L.ShowMsg()
        End If
L0:     On Error Resume Next
        Exit Sub

L1:     ErrorSave("fmCustDsip.Timer", "")
        Resume Next
    End Sub
End Class
