''' <summary>
''' The program's message box: the text and an OK button. A number as the second argument
''' closes it by itself after that many seconds; otherwise the second argument is the title.
''' ShowMsg is True when it was closed with OK (or by itself), False when the window was closed.
''' </summary>
Public Class frmMsg
    Private mnSeconds As Integer = 0
    Private mbOK As Boolean = False

    Public Function ShowMsg(ByVal psMsg As String, Optional ByVal pvTitle As Object = "", Optional ByVal pvBeep As Object = False) As Boolean
        On Error GoTo ErrorHandler
        lblMsg.Font = New Font(lblMsg.Font.FontFamily, 14.25!)
        ShowIt(psMsg, pvTitle, pvBeep)
        Return mbOK
ErrorHandler:
        ErrorSave("frmMsg.ShowMsg", psMsg)
    End Function

    ''' <summary>As ShowMsg, in a large font.</summary>
    Public Sub ShowMsgLF(ByVal psMsg As String, Optional ByVal pvTitle As Object = "", Optional ByVal pvBeep As Object = False)
        On Error GoTo ErrorHandler
        lblMsg.Font = New Font(lblMsg.Font.FontFamily, 24.0!, FontStyle.Bold)
        ShowIt(psMsg, pvTitle, pvBeep)
        Exit Sub
ErrorHandler:
        ErrorSave("frmMsg.ShowMsgLF", psMsg)
    End Sub

    Private Sub ShowIt(ByVal psMsg As String, ByVal pvTitle As Object, ByVal pvBeep As Object)
        lblMsg.Text = psMsg
        mnSeconds = 0
        Me.Text = _T("訊息", "")
        If IsNumeric(pvTitle) Then
            mnSeconds = CInt(pvTitle)
        ElseIf CStr(pvTitle) <> "" Then
            Me.Text = pvTitle
        End If
        If CStr(pvBeep) = "True" Or CStr(pvBeep) = "Y" Then Beep()
        mbOK = False
        Timer1.Enabled = mnSeconds > 0
        If Me.Visible Then Me.Hide()
        FitMsgToText(Me, lblMsg, 190)
        Me.ShowDialog()
        Timer1.Enabled = False
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        mbOK = True
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        mnSeconds -= 1
        If mnSeconds <= 0 Then
            mbOK = True
            Me.Close()
        End If
    End Sub
End Class
