''' <summary>
''' A message that does not wait for the user: ShowSplash shows the text and returns at once,
''' ShowHide takes it away. A number of seconds above 0 also hides it after that time, as frmMsg
''' does with its seconds.
''' </summary>
Public Class frmMsgNB
    Private mnSeconds As Integer = 0

    Public Sub ShowSplash(ByVal psMsg As String, Optional ByVal pnSeconds As Integer = 0)
        On Error GoTo ErrorHandler
        lblMsg.Text = psMsg
        mnSeconds = pnSeconds
        Timer1.Enabled = mnSeconds > 0
        Me.Show()
        ' Painted now: the caller goes on working before the message loop runs again.
        Me.Refresh()
        Exit Sub
ErrorHandler:
        ErrorSave("frmMsgNB.ShowSplash", psMsg)
    End Sub

    Public Sub ShowHide()
        Timer1.Enabled = False
        Me.Hide()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        mnSeconds -= 1
        If mnSeconds <= 0 Then ShowHide()
    End Sub
End Class
