Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic

''' <summary>The user groups on fmGroupRight (the menu's 群組權限): added, shown on the cashier function page, renamed.</summary>
Public Class GroupRightTests
    Public Sub New()
        TestDB.Open()
    End Sub

    ''' <summary>Answers the group ID prompt with psID, or cancels it when psID is Nothing.</summary>
    Private Function AnswerID(ByVal f As Form, ByVal psID As String) As Boolean
        ' Only the group ID keypad frmANumKey is answered; any other form returns False.
        If f.Name <> "frmANumKey" Then Return False
        If psID Is Nothing Then Press(f, "cmdCancel") : Return True
        Ctl(f, "txtInput").Text = psID
        Press(f, "cmdOK")
        Return True
    End Function

    ''' <summary>Types psText into cell (pnRow, 0) of the grid and commits it, as its cell editor does.</summary>
    Private Sub EditCell(ByVal poGrid As C1FlexGridClassic, ByVal pnRow As Integer, ByVal psText As String)
        ' StartEdit and EndEditing are not public on C1FlexGridClassic, so they are reached
        ' through reflection with NonPublic and Instance.
        Dim lnFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' Row and Col are set first because StartEdit opens the editor on the current cell.
        poGrid.Row = pnRow
        poGrid.Col = 0
        GetType(C1FlexGridClassic).GetMethod("StartEdit", lnFlags).Invoke(poGrid, {Nothing})
        poGrid.EditText = psText
        GetType(C1FlexGridClassic).GetMethod("EndEditing", lnFlags).Invoke(poGrid, {True})
    End Sub

    <Fact>
    Public Sub Group_CancelledAddSavesNothing_AddedGroupIsOnTheFunctionPage_RenamedKeepsItsUsersAndMarks()
        Dim loForm As Form = TestDB.DefaultForm("fmGroupRight")
        Try
            loForm.Show()
            Application.DoEvents()
            ' The group count is taken before the cancelled add, so the next assert can show the
            ' cancel wrote no row.
            Dim lnGroups As Integer = CInt(goFC_IDMENU.ExecuteP("select count(*) from id_grp")(0))
            Drive(Sub() DirectCast(Ctl(loForm, "cmdAddGrp"), Button).PerformClick(), Function(f) AnswerID(f, Nothing))
            Assert.Equal(lnGroups, CInt(goFC_IDMENU.ExecuteP("select count(*) from id_grp")(0)))

            Drive(Sub() DirectCast(Ctl(loForm, "cmdAddGrp"), Button).PerformClick(), Function(f) AnswerID(f, "TG1"))
            Dim loTab = DirectCast(Ctl(loForm, "tabPage"), C1.Win.C1Command.C1DockingTab)
            ' Page index 2 holds cboGroup, which must show the group just added.
            loTab.SelectedIndex = 2
            Assert.Equal("TG1", Ctl(loForm, "cboGroup").Text)
            loTab.SelectedIndex = 0

            ' Rows that refer to TG1 in id_user, id_right and xxcode's codetype, so the rename
            ' below has something to carry over in each table.
            goFC_IDMENU.ExecuteP("insert into id_user (grpid, userid, username) values ('TG1', 'TU1', 'TU1')")
            goFC_IDMENU.ExecuteP("insert into id_right (grpid, apid, progid) values ('TG1', 'BK', 'AP03')")
            goFC.ExecuteP("insert into xxcode (codetype, code, dscp) values ('TG1', '查詢', 'V')")
            Dim fg = DirectCast(Ctl(loForm, "fgGrp"), C1FlexGridClassic)
            ' FindRow searches column 0 from row 1 for TG1. Typing TG2 there must move the user,
            ' the right and the code rows to TG2.
            EditCell(fg, fg.FindRow("TG1", 1, 0), "TG2")
            Assert.Equal("TG2", CStr(goFC_IDMENU.ExecuteP("select grpid from id_user where userid = 'TU1'")(0)))
            Assert.Equal("TG2", CStr(goFC_IDMENU.ExecuteP("select grpid from id_right where progid = 'AP03' and apid = 'BK' and grpid like 'TG%'")(0)))
            Assert.Equal("TG2", CStr(goFC.ExecuteP("select codetype from xxcode where code = '查詢' and codetype like 'TG%'")(0)))
        Finally
            loForm.Close()
            goFC_IDMENU.ExecuteP("delete from id_user where grpid like 'TG%'")
            goFC_IDMENU.ExecuteP("delete from id_right where grpid like 'TG%'")
            ' The 'TG%' patterns match both TG1 and TG2, so cleanup works whether or not the
            ' rename ran; rows with an empty grpid are removed too.
            goFC_IDMENU.ExecuteP("delete from id_grp where grpid like 'TG%' or grpid = ''")
            goFC.ExecuteP("delete from xxcode where codetype like 'TG%'")
        End Try
    End Sub
End Class
