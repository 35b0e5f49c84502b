''' <summary>
''' The program's yes/no question: the text with a yes button (cmdOK) and a no button (cmdCancel).
''' The third argument names the button that Enter presses: True or "Y" for yes, False or "N" for
''' no. Y and N replace the button captions when given.
''' </summary>
Public Class frmSure
    Private mbYes As Boolean = False

    Public Function ShowMsg(ByVal psMsg As String, Optional ByVal psTitle As String = "", Optional ByVal pvDefault As Object = True, _
                            Optional ByVal Y As String = "", Optional ByVal N As String = "") As Boolean
        On Error GoTo ErrorHandler
        ShowMsg = False
        lblMsg.Text = psMsg
        Me.Text = _T("確認", "")
        If psTitle <> "" Then Me.Text = psTitle
        cmdOK.Text = _T("確定", "")
        If Y <> "" Then cmdOK.Text = Y
        cmdCancel.Text = _T("取消", "")
        If N <> "" Then cmdCancel.Text = N
        ' The default button takes Enter and the focus; Esc always answers no.
        If CStr(pvDefault) = "False" Or UCase(CStr(pvDefault)) = "N" Then
            Me.AcceptButton = cmdCancel
        Else
            Me.AcceptButton = cmdOK
        End If
        Me.ActiveControl = CType(Me.AcceptButton, Control)
        mbYes = False
        If Me.Visible Then Me.Hide()
        FitMsgToText(Me, lblMsg, 190)
        Me.ShowDialog()
        ShowMsg = mbYes
        Exit Function
ErrorHandler:
        ErrorSave("frmSure.ShowMsg", psMsg)
    End Function

    ''' <summary>As ShowMsg with yes as the default button; empty captions keep 確定/取消.</summary>
    Public Function Sure(ByVal psMsg As String, Optional ByVal psTitle As String = "", Optional ByVal Y As String = "", Optional ByVal N As String = "") As Boolean
        Sure = ShowMsg(psMsg, psTitle, True, Y, N)
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        mbYes = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        mbYes = False
        Me.Close()
    End Sub
End Class
