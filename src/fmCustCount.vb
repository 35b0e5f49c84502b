''' <summary>
''' Guest counts of an order: the total (ORDERH.CustTotal) and four group counts (CustCount01 to
''' 04). The caller fills the boxes before InputCustCount and reads the group boxes afterwards.
''' </summary>
Public Class fmCustCount

    Private mbOK As Boolean

    ''' <summary>
    ''' Shows the counts put in the boxes and lets the cashier change them. True when confirmed:
    ''' piCustCount then holds the total, which is the sum of the groups when any group is set.
    ''' </summary>
    Public Function InputCustCount(ByRef piCustCount As Integer) As Boolean
        On Error GoTo L1
        InputCustCount = False
        mbOK = False
        lblMsg.Text = _T("請輸入客數", "")
        Me.ShowDialog()
        ' Closing with the exit button leaves mbOK False and piCustCount unchanged.
        If mbOK = False Then Exit Function
        piCustCount = ValFS(txtCustCount.Text)
        InputCustCount = True
L0:
        Exit Function
L1:
        ErrorProc("InputCustCount")
        Resume L0
    End Function

    ''' <summary>Puts the sum of the four groups in the total box when any group is above 0.</summary>
    Private Sub SumCustCount()
        Dim liSum As Integer
        liSum = ValFS(txtCustCount1.Text) + ValFS(txtCustCount2.Text) + ValFS(txtCustCount3.Text) + ValFS(txtCustCount4.Text)
        If liSum > 0 Then txtCustCount.Text = liSum
    End Sub

    Private Sub initForm()
        On Error GoTo L1
        initCaption(Me, False)
        Me.CenterToScreen()
        Me.Cursor = System.Windows.Forms.Cursors.Default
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

    ' A box is filled from the keypad; the label beside it is the prompt.
    Private Sub txtCustCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustCount.Click, txtCustCount1.Click, txtCustCount2.Click, txtCustCount3.Click, txtCustCount4.Click
        On Error GoTo L1
        Dim loText As TextBox = TryCast(sender, TextBox)
        Dim lsPrompt As String = ""
        Dim ss As String = ""

        Select Case loText.Name
            Case "txtCustCount"
                lsPrompt = lblCustCount.Text
            Case "txtCustCount1"
                lsPrompt = lblCustCount1.Text
            Case "txtCustCount2"
                lsPrompt = lblCustCount2.Text
            Case "txtCustCount3"
                lsPrompt = lblCustCount3.Text
            Case "txtCustCount4"
                lsPrompt = lblCustCount4.Text
        End Select
        If frmNumKey.ShowInput(ss, lsPrompt, loText.Text) = False Then Exit Sub
        If ss = "" Then Exit Sub
        If ValFS(ss) < 0 Or ValFS(ss) > 999 Then
            lblMsg.Text = _T("輸入值錯誤", "")
            Exit Sub
        End If
        loText.Text = ValFS(ss)
        ' A changed group count changes the total; a typed total stands while the groups are 0.
        If loText IsNot txtCustCount Then SumCustCount()
L0:
        Exit Sub
L1:
        ErrorProc("txtCustCount_Click")
        Resume L0
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo L1
        SumCustCount()
        ' The same 1 to 999 range as the keypad entry on the POS screen.
        If ValFS(txtCustCount.Text) <= 0 Or ValFS(txtCustCount.Text) > 999 Then
            lblMsg.Text = _T("輸入值錯誤", "")
            Exit Sub
        End If
        mbOK = True
        ' Setting DialogResult hides the form as Hide does; under Mono it also enables the calling
        ' form again, which Hide leaves disabled.
        Me.DialogResult = DialogResult.OK
L0:
        Exit Sub
L1:
        ErrorProc("cmdOK_Click")
        Resume L0
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' The form is hidden, not closed, so the caller can still read the boxes of the same instance.
        mbOK = False
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
