Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic

''' <summary>A first-commit form's grid, loaded and kept by the form's own code (fmXXParam, from the menu).</summary>
Public Class GridFormTests
    Public Sub New()
        TestDB.Open()
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal poForm As Control, ByVal psName As String) As T
        Return DirectCast(poForm.Controls.Find(psName, True).First(), T)
    End Function

    ''' <summary>
    ''' Runs pAction while a timer takes paSteps in turn, one a tick, on the modal form psForm (each
    ''' from the message loop), and confirms any other dialog, whose texts it returns; after the
    ''' last step it presses cmdExit.
    ''' </summary>
    Private Shared Function DriveForm(ByVal psForm As String, ByVal pAction As Action, ByVal ParamArray paSteps() As Action(Of Form)) As List(Of String)
        Dim loShown As New List(Of String)
        Dim lnStep As Integer = 0
        Dim loTimer As New Timer With {.Interval = 150}
        AddHandler loTimer.Tick,
            Sub()
                Dim loOpen = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal).ToList()
                Dim loOther = loOpen.FirstOrDefault(Function(f) f.Name <> psForm)
                Dim loForm = loOpen.FirstOrDefault(Function(f) f.Name = psForm)
                If loOther IsNot Nothing Then
                    loShown.Add(If(loOther.Controls.Find("lblMsg", True).FirstOrDefault()?.Text, loOther.Text))
                    Dim loOK As Button = TryCast(loOther.Controls.Find("cmdOK", True).FirstOrDefault(), Button)
                    If loOK Is Nothing Then
                        loOther.BeginInvoke(New Action(AddressOf loOther.Hide))
                    Else
                        loOther.BeginInvoke(New Action(AddressOf loOK.PerformClick))
                    End If
                ElseIf loForm IsNot Nothing Then
                    If lnStep < paSteps.Length Then
                        Dim loStep As Action(Of Form) = paSteps(lnStep)
                        lnStep += 1
                        loForm.BeginInvoke(New Action(Sub() loStep(loForm)))
                    Else
                        Dim loExit As Button = Ctl(Of Button)(loForm, "cmdExit")
                        loForm.BeginInvoke(New Action(AddressOf loExit.PerformClick))
                    End If
                End If
            End Sub
        loTimer.Start()
        Try
            pAction()
        Finally
            loTimer.Stop()
            loTimer.Dispose()
        End Try
        Assert.Equal(paSteps.Length, lnStep)
        Return loShown
    End Function

    ''' <summary>
    ''' fmXXParam as the menu opens it: the grid holds xxPARAM by ParamID; Next shows row 2 in the
    ''' fields; a parameter added through the form lands in the database and, reloaded from it, in a
    ''' new last row; Delete (confirmed) removes it from both.
    ''' </summary>
    <Fact>
    Public Sub XXParam_GridLoadsBrowsesAddsAndDeletes()
        Dim loForm As fmXXParam = DirectCast(TestDB.DefaultForm("fmXXParam"), fmXXParam)
        Dim loGrid As C1FlexGridClassic = Ctl(Of C1FlexGridClassic)(loForm, "fgList")
        Dim lsID As String = "TGRID" & Format(Now, "HHmmssfff")
        Dim lsShown As String = "", lsMsg As String = ""
        Dim loRows As New List(Of String())
        Dim lnAdded As Integer = 0
        Try
            Dim loShown = DriveForm("fmXXParam", AddressOf loForm.ShowForm,
                Sub(f)
                    For r As Integer = 0 To loGrid.Rows - 1
                        loRows.Add({CStr(loGrid.Item(r, 0)), CStr(loGrid.Item(r, 1)), CStr(loGrid.Item(r, 3))})
                    Next
                    Ctl(Of Button)(f, "cmdNext").PerformClick()
                    lsShown = Ctl(Of TextBox)(f, "txtParamID").Text
                    lsMsg = Ctl(Of Label)(f, "lblMsg").Text
                    Ctl(Of Button)(f, "cmdAddnew").PerformClick()
                    Ctl(Of TextBox)(f, "txtParamID").Text = lsID
                    Ctl(Of TextBox)(f, "txtParamName").Text = "測試參數"
                    Ctl(Of TextBox)(f, "txtParamValue").Text = "Y"
                    Ctl(Of Button)(f, "cmdExec").PerformClick()
                End Sub,
                Sub(f)
                    lnAdded = loGrid.Rows - 1
                    loRows.Add({CStr(loGrid.Item(lnAdded, 0)), CStr(loGrid.Item(lnAdded, 1)), CStr(loGrid.Item(lnAdded, 3)), CStr(loGrid.Item(lnAdded, 5))})
                    Ctl(Of Button)(f, "cmdDelete").PerformClick()
                End Sub)

            ' The only dialog was the delete confirmation (no error from the row change the delete makes).
            Assert.Equal({"確定要刪除本筆資料嗎"}, loShown)
            Dim loRs As FitsRS = goFC.Execute("select rno, paramid, paramvalue from xxparam order by paramid", 0)
            Dim n As Integer = 0
            Do While Not loRs.EOF
                n += 1
                Assert.Equal({CStr(loRs("RNo")), CStr(loRs("ParamID")), CStr(loRs("ParamValue"))}, loRows(n))
                loRs.MoveNext()
            Loop
            Assert.True(n > 1)
            Assert.Equal("參數代號", loRows(0)(1))
            Assert.Equal(loRows(2)(1), lsShown)
            Assert.Equal("第2/" & n & "筆資料", lsMsg)

            ' The added row came back from the database: its RNo and FileDate were never typed.
            Assert.Equal(n + 1, lnAdded)
            Dim loAdded As String() = loRows(n + 1)
            Assert.Equal(lsID, loAdded(1))
            Assert.Equal("Y", loAdded(2))
            Assert.True(CInt(loAdded(0)) > 0)
            Assert.True(IsDate(loAdded(3)), "建檔日期 (column 5) holds """ & loAdded(3) & """")
            Assert.True(goFC.ExecuteP("select rno from xxparam where paramid = ?", lsID).EOF, "still in xxPARAM")
            Assert.Equal(n + 1, loGrid.Rows)
        Finally
            goFC.ExecuteP("delete from xxparam where paramid = ?", lsID)
        End Try
    End Sub
End Class
