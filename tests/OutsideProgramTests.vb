Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The outside programs the menu starts (the modules, InvPost.exe) and the FTP update, through the
''' program's own code, with the stand-ins in the program folder.
''' </summary>
Public Class OutsideProgramTests
    Public Sub New()
        TestDB.Open()
    End Sub

    ' Raises the Click of a button on a form that is not shown (PerformClick needs it visible).
    Private Shared Sub ClickHidden(ByVal poButton As Button)
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(poButton, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' 桌號區別設定 on the menu as ADMIN: the seeded right enables it, MenuProc starts the module
    ''' AP101.exe from the program folder, lists it in fgProc, and the module finds the SYS\ID
    ''' values the menu wrote for it.
    ''' </summary>
    <Fact>
    Public Sub MenuButton_StartsModuleWithSession()
        Dim lsUserID As String = gUserID, lsGrpID As String = gGrpID
        Dim loMenu As Form = Nothing
        Dim lsLog As String = Path.Combine(gWorkDir, "APModule.LOG")
        Dim lsWorkDir As String = GetSetting("SYS", "AP7", "WorkDir", "")
        Try
            gUserID = "ADMIN" : gGrpID = "ADMIN" : gAP7Path = App.Path
            SaveSetting("SYS", "AP7", "WorkDir", gWorkDir)
            File.Delete(lsLog)
            Dim loButton As Button = Nothing
            Drive(Sub()
                      loMenu = TestDB.DefaultForm("fmAPMenu")
                      loButton = DirectCast(loMenu.Controls.Find("cmdBK0101", True).First(), Button)
                      Assert.True(loButton.Enabled)
                      ClickHidden(loButton)
                  End Sub)
            Dim loProc As Object = loMenu.Controls.Find("fgProc", True).First()
            Assert.True(CInt(loProc.TextMatrix(loProc.Rows - 1, 1)) > 0)
            For i As Integer = 1 To 100
                If File.Exists(lsLog) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Dim lsLine As String = File.ReadAllText(lsLog)
            Assert.Contains("AP101.exe Args= ", lsLine)
            Assert.Contains("APID=AP7 GrpID=ADMIN UserID=ADMIN", lsLine)
        Finally
            If loMenu IsNot Nothing Then loMenu.Dispose()
            gUserID = lsUserID : gGrpID = lsGrpID
            SaveSetting("SYS", "AP7", "WorkDir", lsWorkDir)
        End Try
    End Sub
End Class
