''' <summary>
''' The login dialog: user ID and password, checked against ID_USER of the menu database. The
''' start, the POS log-out and the manager approval of a large bill open it through ShowLogin.
''' OK and Cancel end it with Close: a modal dialog is only hidden by that, kept for the next
''' ShowLogin, and the window beneath gets its input back (under Mono, Hide leaves it disabled).
''' </summary>
Public Class fmAPLogin
    Private moFC As FitsConnection
    Private mbOK As Boolean
    Private msPassword As String = ""

    ''' <summary>
    ''' Shows the dialog until a user logs in (True; gUserID, gGrpID and gUserPwd are then that
    ''' user's and psPassword the password typed) or it is cancelled (False, the globals kept).
    ''' The user ID starts as this PC's default user (registry AP7/SYS/DefUserID).
    ''' </summary>
    Public Function ShowLogin(ByVal poFC As FitsConnection, ByRef psPassword As String) As Boolean
        On Error GoTo ErrorHandler
        ShowLogin = False
        moFC = poFC
        mbOK = False
        msPassword = ""
        txtUserID.Text = GetSetting("AP7", "SYS", "DefUserID", "")
        txtPassword.Text = ""
        lblMsg.Text = ""
        If txtUserID.Text = "" Then Me.ActiveControl = txtUserID Else Me.ActiveControl = txtPassword
        Me.ShowDialog()
        If mbOK Then psPassword = msPassword
        ShowLogin = mbOK
        Exit Function
ErrorHandler:
        ErrorProc("fmAPLogin.ShowLogin")
    End Function

    ''' <summary>
    ''' Checks user psUserID (any letter case) with password psPassword on poFC's ID_USER: the
    ''' user must exist, the password's IDCryptB form must be the stored one (an empty stored
    ''' password takes an empty password), and the user must not be frozen on or before today.
    ''' On success sets gUserID, gGrpID and gUserPwd; otherwise psMsg says why.
    ''' </summary>
    Public Function CheckLogin(ByVal poFC As FitsConnection, ByVal psUserID As String, ByVal psPassword As String, ByRef psMsg As String) As Boolean
        On Error GoTo ErrorHandler
        CheckLogin = False
        psMsg = ""
        Dim loRS As FitsRS
        Dim loUser As ID_USER
        Dim lbPwdOK As Boolean

        psUserID = Trim(psUserID)
        If psUserID = "" Then
            psMsg = _T("請輸入人員代碼", "")
            Exit Function
        End If
        loRS = poFC.ExecuteP("SELECT * FROM ID_USER WHERE upper(UserID) = upper(?)", psUserID)
        If loRS.EOF Then
            psMsg = _T("人員代碼錯誤", "") & ":" & psUserID
            Exit Function
        End If
        loUser = New ID_USER(loRS)
        If loUser.UserPwd = "" Then
            lbPwdOK = (psPassword = "")
        Else
            lbPwdOK = (IDCryptB(psPassword) = loUser.UserPwd)
        End If
        If Not lbPwdOK Then
            psMsg = _T("密碼檢查錯誤", "")
            Exit Function
        End If
        If loUser.FreezeDate <> "" AndAlso IsDate(loUser.FreezeDate) Then
            If CVDate(loUser.FreezeDate) <= Today Then
                psMsg = _T("人員已停用", "") & ":" & loUser.UserID & " (" & loUser.FreezeDate & ")"
                Exit Function
            End If
        End If
        gUserID = loUser.UserID
        gGrpID = loUser.GrpID
        gUserPwd = loUser.UserPwd
        CheckLogin = True
        Exit Function
ErrorHandler:
        psMsg = Err.Description
        ErrorSave("fmAPLogin.CheckLogin", psUserID)
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo ErrorHandler
        Dim lsMsg As String = ""
        If CheckLogin(moFC, txtUserID.Text, txtPassword.Text, lsMsg) Then
            msPassword = txtPassword.Text
            txtPassword.Text = ""
            mbOK = True
            Me.Close()
        Else
            WriteLog("Login Fail: " & txtUserID.Text & " " & lsMsg)
            lblMsg.Text = lsMsg
            frmMsg.ShowMsg(lsMsg, "", False)
            txtPassword.Text = ""
            If Trim(txtUserID.Text) = "" Then txtUserID.Focus() Else txtPassword.Focus()
        End If
        Exit Sub
ErrorHandler:
        ErrorProc("fmAPLogin.cmdOK_Click")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        mbOK = False
        txtPassword.Text = ""
        Me.Close()
    End Sub

    ''' <summary>Enter in the user ID goes on to the password; Enter in the password presses OK.</summary>
    Private Sub txtUserID_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtUserID.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            txtPassword.Focus()
        End If
    End Sub

    Private Sub txtPassword_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPassword.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            cmdOK.PerformClick()
        End If
    End Sub
End Class
