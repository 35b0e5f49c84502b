Imports System.IO
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the two databases the way the start does, from DAT/AP7.ini, once for all tests, and
''' answers the program's modal dialogs.
''' </summary>
Public Module TestDB
    Private mbOpen As Boolean = False

    Public Sub Open()
        If mbOpen Then Return
        Dim lsIni As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "DAT", "AP7.ini")
        Dim lsCnt As String = "", lsMenu As String = ""
        For Each lsLine As String In File.ReadAllLines(lsIni)
            If lsLine.StartsWith("GCNT=") Then lsCnt = lsLine.Substring(5)
            If lsLine.StartsWith("GCNTMENU=") Then lsMenu = lsLine.Substring(9)
        Next
        gWorkDir = Path.Combine(Path.GetTempPath(), "velroren-tests")
        Directory.CreateDirectory(gWorkDir)
        Assert.True(ConnectADO(lsCnt, gCnt, 10))
        goFC = New FitsConnection(gCnt, lsCnt)
        Dim loMenu As ADODB.Connection = Nothing
        Assert.True(ConnectADO(lsMenu, loMenu, 10))
        goFC_IDMENU = New FitsConnection(loMenu, lsMenu)
        mbOpen = True
    End Sub

    ''' <summary>
    ''' Runs pAction while a timer presses the default button of each program dialog that opens
    ''' (or hides it); returns the texts the dialogs showed.
    ''' </summary>
    Public Function Answer(ByVal pAction As Action, Optional ByVal pbYes As Boolean = True) As List(Of String)
        Dim loTexts As New List(Of String)
        Dim loTimer As New Timer With {.Interval = 100}
        AddHandler loTimer.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If Not f.Visible OrElse Not f.Modal Then Continue For
                                         Dim lbl = f.Controls.Find("lblMsg", True).FirstOrDefault()
                                         loTexts.Add(If(lbl Is Nothing, f.Text, lbl.Text))
                                         Dim btn = f.Controls.Find(If(pbYes, "cmdOK", "cmdCancel"), True).FirstOrDefault()
                                         If TypeOf btn Is Button Then DirectCast(btn, Button).PerformClick() Else f.Hide()
                                     Next
                                 End Sub
        loTimer.Start()
        Try
            pAction()
        Finally
            loTimer.Stop()
            loTimer.Dispose()
        End Try
        Return loTexts
    End Function
End Module
