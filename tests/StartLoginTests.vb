Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The login rules through fmAPLogin.ShowLogin, as the start (My/MyApplication.vb) and the POS
''' log-out (fmAP03.cmdLogOut) call it, with the dialog's boxes and buttons driven by a timer.
''' </summary>
Public Class StartLoginTests
    Public Sub New()
        TestDB.Open()
    End Sub

    ''' <summary>
    ''' A user of group psGrpID with password psPwd, written through ID_USER as fmGroupRight's
    ''' cmdAddUser, cmdSetPwd and (with pbFrozen) cmdFreeze do.
    ''' </summary>
    Private Function NewUser(ByVal psGrpID As String, ByVal psPwd As String, ByVal pbFrozen As Boolean) As ID_USER
        Dim loUser As New ID_USER()
        loUser.GrpID = psGrpID
        loUser.UserID = "T" & Format(Now, "HHmmssfff")
        loUser.UserName = loUser.UserID
        Assert.True(loUser.Save(goFC_IDMENU))
        loUser.UserPwd = IDCryptB(psPwd)
        loUser.PwdUpdDate = FormatFS(Now(), "yyyy/MM/dd")
        If pbFrozen Then loUser.FreezeDate = FormatFS(Now(), "YYYY/MM/DD")
        Assert.True(loUser.Save(goFC_IDMENU))
        Return loUser
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal poForm As Control, ByVal psName As String) As T
        Return DirectCast(poForm.Controls.Find(psName, True).First(), T)
    End Function

    ' Presses the button (or else cmdExit, or hides the form) from the message loop, not inside the
    ' timer's tick.
    Private Shared Sub Press(ByVal poForm As Form, ByVal psButton As String)
        Dim loButton As Button = TryCast(poForm.Controls.Find(psButton, True).FirstOrDefault(), Button)
        If loButton Is Nothing Then loButton = TryCast(poForm.Controls.Find("cmdExit", True).FirstOrDefault(), Button)
        If loButton Is Nothing Then
            poForm.BeginInvoke(New Action(AddressOf poForm.Hide))
        Else
            poForm.BeginInvoke(New Action(AddressOf loButton.PerformClick))
        End If
    End Sub

    ''' <summary>
    ''' Runs pAction while a timer answers the login dialog with the "user|password" pairs of
    ''' paTries in turn (OK each time), then Cancel; each other dialog shown on the way is
    ''' confirmed (or left) and its text returned.
    ''' </summary>
    Private Function DriveLogin(ByVal pAction As Action, ByVal ParamArray paTries() As String) As List(Of String)
        Dim loShown As New List(Of String)
        Dim lnTry As Integer = 0
        Dim loSeen As New HashSet(Of Form)
        Dim loTimer As New Timer With {.Interval = 150}
        AddHandler loTimer.Tick,
            Sub()
                Dim loOpen = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal).ToList()
                ' As in PosDrive.Drive, a dialog is answered from a later tick than the one that first saw it.
                If loOpen.Where(Function(f) loSeen.Add(f)).ToList().Count > 0 Then Return
                Dim loMsg = loOpen.FirstOrDefault(Function(f) Not TypeOf f Is fmAPLogin)
                If loMsg IsNot Nothing Then
                    loShown.Add(If(loMsg.Controls.Find("lblMsg", True).FirstOrDefault()?.Text, loMsg.Text))
                    Press(loMsg, "cmdOK")
                    Return
                End If
                Dim loLogin = loOpen.FirstOrDefault()
                If loLogin Is Nothing Then Return
                If lnTry < paTries.Length Then
                    Ctl(Of TextBox)(loLogin, "txtUserID").Text = Split(paTries(lnTry), "|")(0)
                    Ctl(Of TextBox)(loLogin, "txtPassword").Text = Split(paTries(lnTry), "|")(1)
                    lnTry += 1
                    Press(loLogin, "cmdOK")
                Else
                    Press(loLogin, "cmdCancel")
                End If
            End Sub
        loTimer.Start()
        Try
            pAction()
        Finally
            loTimer.Stop()
            loTimer.Dispose()
        End Try
        Assert.Equal(paTries.Length, lnTry)
        Return loShown
    End Function

    ''' <summary>
    ''' The start's login: a frozen user and a wrong password are refused with the code's
    ''' messages (and logged), Cancel then gives False with the globals kept; the right password
    ''' logs in, the user ID in any case; a freeze date still ahead does not stop the user.
    ''' </summary>
    <Fact>
    Public Sub ShowLogin_RightWrongAndFrozen()
        Dim lsUserID As String = gUserID, lsGrpID As String = gGrpID, lsUserPwd As String = gUserPwd
        Dim loLogin As fmAPLogin = DirectCast(TestDB.DefaultForm("fmAPLogin"), fmAPLogin)
        Dim loUser As ID_USER = NewUser("TESTGRP", "5678", True)
        Dim lbOK As Boolean = True
        Dim lsPwd As String = ""
        Try
            gUserID = "" : gGrpID = ""
            Dim loShown = DriveLogin(Sub() lbOK = loLogin.ShowLogin(goFC_IDMENU, lsPwd), loUser.UserID & "|5678", "ADMIN|0000")
            Assert.False(lbOK)
            Assert.Equal("", lsPwd)
            Assert.Equal("", gUserID)
            Assert.Equal(2, loShown.Count)
            Assert.StartsWith("人員已停用:" & loUser.UserID, loShown(0))
            Assert.Equal("密碼檢查錯誤", loShown(1))
            Dim lsLog As String = File.ReadAllText(gLOGFile)
            Assert.Contains("Login Fail: " & loUser.UserID & " 人員已停用", lsLog)
            Assert.Contains("Login Fail: ADMIN 密碼檢查錯誤", lsLog)

            loShown = DriveLogin(Sub() lbOK = loLogin.ShowLogin(goFC_IDMENU, lsPwd), "admin|1234")
            Assert.True(lbOK)
            Assert.Empty(loShown)
            Assert.Equal("1234", lsPwd)
            Assert.Equal("ADMIN", gUserID)
            Assert.Equal("ADMIN", gGrpID)
            Assert.Equal(IDCryptB("1234"), gUserPwd)

            loUser.FreezeDate = FormatFS(Now.AddDays(1), "YYYY/MM/DD")
            Assert.True(loUser.Save(goFC_IDMENU))
            loShown = DriveLogin(Sub() lbOK = loLogin.ShowLogin(goFC_IDMENU, lsPwd), loUser.UserID & "|5678")
            Assert.True(lbOK)
            Assert.Empty(loShown)
            Assert.Equal(loUser.UserID, gUserID)
            Assert.Equal("TESTGRP", gGrpID)
        Finally
            goFC_IDMENU.DelByRNo("id_user", loUser.RNo)
            gUserID = lsUserID : gGrpID = lsGrpID : gUserPwd = lsUserPwd
        End Try
    End Sub

    ''' <summary>
    ''' The POS log-out: the next user's login replaces the user shown on fmAP03 and the rights of
    ''' the old group (a SERVICE user may not take payments); logging back in as ADMIN restores them.
    ''' </summary>
    <Fact>
    Public Sub PosLogOut_SwitchesUserAndRights()
        Dim lsUserID As String = gUserID, lsGrpID As String = gGrpID, lsUserPwd As String = gUserPwd
        Dim loPOS As Form = Nothing
        Dim loUser As ID_USER = NewUser("SERVICE", "4321", False)
        Try
            ' The POS screen as the program keeps it; on opening it may ask for a table on the map (left).
            DriveLogin(Sub() loPOS = TestDB.DefaultForm("fmAP03"))
            Dim loLogOut As Button = Ctl(Of Button)(loPOS, "cmdLogOut")
            Dim loCheck As Button = Ctl(Of Button)(loPOS, "cmdCheck")
            DriveLogin(Sub() ClickHidden(loLogOut), loUser.UserID & "|4321")
            Assert.Equal(loUser.UserID, Ctl(Of Label)(loPOS, "lblUserID").Text)
            Assert.Equal("SERVICE", gGrpID)
            Assert.False(loCheck.Enabled)

            DriveLogin(Sub() ClickHidden(loLogOut), "ADMIN|1234")
            Assert.Equal("ADMIN", Ctl(Of Label)(loPOS, "lblUserID").Text)
            Assert.True(loCheck.Enabled)
        Finally
            ' The next test that needs the POS screen gets a fresh one.
            If loPOS IsNot Nothing Then loPOS.Dispose()
            goFC_IDMENU.DelByRNo("id_user", loUser.RNo)
            gUserID = lsUserID : gGrpID = lsGrpID : gUserPwd = lsUserPwd
        End Try
    End Sub
End Class
