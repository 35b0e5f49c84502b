Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic

''' <summary>The menu's 本機設定 page saves this PC's devices; the start reads them back.</summary>
Public Class MenuSettingTests
    Public Sub New()
        TestDB.Open()
    End Sub

    <Fact>
    Public Sub CustomerDisplayPort_SavedOnTheMenu_IsReadAtStart()
        ' The current port is kept so it can be restored afterwards; an empty result means no
        ' setting existed.
        Dim lsOld As String = GetSetting("AP7", "CD", "CDPort", "")
        Dim lsGrp As String = gGrpID
        Try
            ' The menu is opened as the ADMIN group; the previous group is put back in Finally.
            gGrpID = "ADMIN"
            Drive(Sub() DirectCast(TestDB.DefaultForm("fmAPMenu"), Object).ShowForm(),
                  Function(f)
                      Select Case f.Name
                          Case "fmAPMenu"
                              ' Tab index 1 is the 本機設定 page holding cmdCDPort.
                              DirectCast(Ctl(f, "tabPage"), C1.Win.C1Command.C1DockingTab).SelectedIndex = 1
                              Press(f, "cmdCDPort")
                              f.Hide()
                          Case "frmCombo"
                              Dim loGrid = DirectCast(Ctl(f, "fgCode"), C1FlexGridClassic)
                              ' The COM3 row is found from row 1 in column 0 and confirmed with
                              ' cmdOK.
                              loGrid.Row = loGrid.FindRow("COM3", 1, 0)
                              Press(f, "cmdOK")
                          Case Else
                              Return False
                      End Select
                      Return True
                  End Function)
            ' initBK3 re-reads the saved settings, so gvCDPort must now be COM3.
            initBK3()
            Assert.Equal("COM3", gvCDPort)
        Finally
            gGrpID = lsGrp
            ' A setting that did not exist before is deleted, otherwise the old value is written
            ' back; initBK3 then reloads the restored value.
            If lsOld = "" Then DeleteSetting("AP7", "CD", "CDPort") Else SaveSetting("AP7", "CD", "CDPort", lsOld)
            initBK3()
        End Try
    End Sub
End Class
