Imports System.IO
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the two databases as the start does (src/My/MyApplication.vb), from DAT/AP7.ini, once for all tests, and
''' answers the program's modal dialogs.
''' </summary>
Public Module TestDB
    Private mbOpen As Boolean = False

    Public Sub Open()
        If mbOpen Then Return
        gWorkDir = Path.Combine(Path.GetTempPath(), "velroren-tests")
        Directory.CreateDirectory(gWorkDir)
        InitGlobal("AP7.ini", "")
        gIDMENUCNTSTR = getIni("PARAM", "GCNTMENU")
        gCntStr = getIni("PARAM", "GCNT")
        gBK35EXEPATH = "C:\BK35\EXE" ' as the start sets it for an ini with GCNT
        Dim loMenu As ADODB.Connection = Nothing
        Assert.True(ConnectADO(gIDMENUCNTSTR, loMenu, 10))
        goFC_IDMENU = New FitsConnection(loMenu, gIDMENUCNTSTR)
        Assert.True(ConnectADO(gCntStr, gCnt, 10))
        SetDBType(gCntStr)
        goFC = New FitsConnection(gCnt, gCntStr)
        initBK3()
        mbOpen = True
    End Sub

    ''' <summary>Removes the check psCheckNo that a test's sale saved, with its order ("" = none).</summary>
    Public Sub DeleteCheck(ByVal psCheckNo As String)
        If psCheckNo = "" Then Return
        goFC.ExecuteP("delete from orderi where refcheckno = ?", psCheckNo)
        goFC.ExecuteP("delete from orderh where checkno = ?", psCheckNo)
        goFC.ExecuteP("delete from ocheck where checkno = ?", psCheckNo)
    End Sub

    ''' <summary>The program's default instance of form psName (My.Forms.psName), as its own code uses it.</summary>
    Public Function DefaultForm(ByVal psName As String) As Form
        Dim loMy As Type = GetType(FitsConnection).Assembly.GetType("VELROREN.My.MyProject")
        Dim loForms As Object = loMy.GetProperty("Forms", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Return DirectCast(loForms.GetType().GetProperty(psName).GetValue(loForms), Form)
    End Function

    ''' <summary>
    ''' Runs pAction while a timer presses the default button of each program dialog that opens
    ''' (or hides it); returns the texts the dialogs showed.
    ''' </summary>
    Public Function Answer(ByVal pAction As Action, Optional ByVal pbYes As Boolean = True) As List(Of String)
        Dim loTexts As New List(Of String)
        Dim loSeen As New HashSet(Of Form)
        Dim loTimer As New Timer With {.Interval = 100}
        AddHandler loTimer.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If Not f.Visible OrElse Not f.Modal OrElse loSeen.Add(f) Then Continue For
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
