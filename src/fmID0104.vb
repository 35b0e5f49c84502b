' Searches the application log table xxAPLog and shows matching rows in the fgList grid. The
' constructor builds the controls first and then calls initForm, which sets the grid header and
' the fixed list of program codes. cmdOK_Click joins the filled-in filter boxes into one WHERE
' clause, loads the grid from it and switches to the results tab. The date boxes are filled by
' double-clicking, or by the previous and next buttons, which set both boxes to one whole calendar
' month. Double-clicking the date or mode label opens the log file or error file as text.
Imports System.IO
Imports System.Reflection.Assembly
Imports ADODB

Public Class fmID0104
    Dim mvFormMode As Object
    Dim mvQuerySQL As Object
    Private Sub initForm()
        On Error GoTo ErrorHandler
        ' The sizer stays off while setup runs; the handler resumes at the next statement, so it
        ' is still switched back on after a failed step.
        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()

        Dim myToolTip As New ToolTip
        ' The tooltip shows App.UpdateDate; clicking the label adds a second tooltip that shows
        ' the executable's creation time.
        myToolTip.SetToolTip(lblProgID, App.UpdateDate)
        Me.Text = ""

        initCaption(Me, False)
        lblDate.Text = Format(Date.Now, gCalendar)
        lblMode.Text = gUserID
        Timer1.Interval = 1000
        ' initForm leaves the timer off; while it runs, each tick replaces the user ID in lblMode
        ' with the clock time.
        Timer1.Enabled = False

        'for Frame Grid
        FGSetHeader(Me.fgList, _T("記錄序號|作業人員|作業電腦|程式代號|作業別| 記  錄  訊  息 |說明|建檔日期", ""))
        ' Only the header row is kept; cmdOK_Click later reads a row count below 2 as "nothing
        ' found".
        fgList.Rows = 1

        '加入作業程式
        cboProgID.Items.Add("AP03")
        ' These codes are matched exactly by cmdOK_Click (ProgID =), while the other text filters
        ' use LIKE.
        cboProgID.Items.Add("AP103")
        cboProgID.Items.Add("AP208")
        cboProgID.Items.Add("AP209")
        cboProgID.Items.Add("AP215")
        cboProgID.Items.Add("AP217")
        cboProgID.Items.Add("AP220")
        cboProgID.Items.Add("AP401")
        cboProgID.Items.Add("AP403")

        Me.Cursor = Cursors.Default
        DoEvents()
        C1SizerLight1.Enabled = True
        Exit Sub
ErrorHandler:
        ErrorProc("initForm")
        ' Each handler reports through ErrorProc; most then resume at the statement after the one
        ' that failed.
        Resume Next
    End Sub
    Private Sub lblDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo ErrorHandler
        Dim vMsg As String = ""
        Dim vAns As String = ""
        ' If the log file is missing, lblMsg shows its path instead of raising an error.
        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            vMsg = _T("沒找到檔案:", "") & gLOGFile
            DisplblMsg(lblMsg, vMsg, 0)
        End If
        Exit Sub
ErrorHandler:
        ErrorProc("lblDate_DoubleClick")
        Resume Next
    End Sub
    Private Sub lblMode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo ErrorHandler
        Dim vMsg As String = ""
        Dim vAns As String = ""
        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)
        Else
            vMsg = _T("沒找到檔案:", "") & gERRFile
            DisplblMsg(lblMsg, vMsg, 0)
        End If
        Exit Sub
ErrorHandler:
        ErrorProc("lblMode_DoubleClick")
        Resume Next
    End Sub
    Private Sub writeFG(ByVal psType As String, ByVal psMessage As String)
        On Error GoTo ErrorHandler
        Dim vMsg As String
        ' Passing "-" for both arguments clears the grid back to its header row and writes nothing
        ' to the log.
        If psType = "-" And psMessage = "-" Then
            fgList.Rows = 1
            Exit Sub
        End If
        ' Each tab starts a new grid cell, so the row is timestamp, type and message; the same
        ' text goes to WriteLog as "type:message".
        vMsg = Format(Now, "yyyy-MM-dd HH:mm:ss") & vbTab & psType & vbTab & psMessage
        fgList.AddItem(vMsg)
        WriteLog(psType & ":" & psMessage)
        Exit Sub
ErrorHandler:
        ErrorProc("writeFG")
        Resume Next
    End Sub
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' The form is hidden, not closed, so its filters and results remain for the next time it
        ' is shown.
        Me.Hide()
    End Sub
    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim vNow As String = Format(Now, "HH:mm:ss")
        lblMode.Text = vNow
    End Sub

    Private Sub cmdViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrorHandler
        Dim vPath As String = Application.StartupPath
        Exit Sub
ErrorHandler:
        ErrorProc("cmdViewLog_Click")
        Resume Next
    End Sub

    Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo ErrorHandler
        Dim oFileInfo As FileInfo
        Dim vPath As String = Application.StartupPath
        ' The path is the startup folder plus the running assembly's file name, and the tooltip
        ' shows that file's creation time.
        Dim vFile As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim vFileName As String = Path.GetFileName(vFile)
        oFileInfo = My.Computer.FileSystem.GetFileInfo(vPath & "\" & vFileName)
        Dim xx As Object = oFileInfo.CreationTime

        ' Static keeps one tooltip object across clicks, so repeated clicks reuse it instead of
        ' creating a new one each time.
        Static myToolTip As New ToolTip
        myToolTip.SetToolTip(lblProgID, xx)
        Exit Sub
ErrorHandler:
        ErrorProc("lblProgID_Click")
        Resume Next
    End Sub
    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub cmdViewLog_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because initForm sets properties on the controls it
    ''' creates.
    ''' </summary>
    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()
        initForm()
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo ErrorHandler
        Dim vAns As String = ""
        Dim vMsg As String = ""
        Dim oRS As FitsRS
        lblMsg.Text = ""
        ' "1 = 1" lets every filter start with " And" no matter which boxes are filled. With only
        ' user "AB" and program "AP103" filled in, the clause becomes Where 1 = 1 And UserID like
        ' 'AB' plus gWildCard, followed by And ProgID = 'AP103'.
        Dim xStr As Object = " Where  1 = 1 "
        If Trim(txtUserID.Text) <> "" Then
            ' User ID gets gWildCard only after the text, so it matches from the start of the
            ' value; the other text filters add % on both sides to match anywhere.
            xStr = xStr & " And UserID like " & QuotStr(txtUserID.Text & gWildCard, False)
        End If
        If Trim(cboProgID.Text) <> "" Then
            xStr = xStr & " And ProgID = " & QuotStr(cboProgID.Text, False)
        End If
        If Trim(txtActionID.Text) <> "" Then
            xStr = xStr & " And ActionID like " & QuotStr("%" & txtActionID.Text & "%", False)
        End If
        If Trim(txtDateB.Text) <> "" Then
            xStr = xStr & " And FileDate >= " & FitsDB.goFC.QuotDate(txtDateB.Text)
        End If
        If Trim(txtDateE.Text) <> "" Then
            ' The end date is extended to 23:59:59 so that rows stamped later on the end day
            ' itself still match.
            xStr = xStr & " And FileDate <= " & FitsDB.goFC.QuotDate(txtDateE.Text & " 23:59:59")
        End If
        If Trim(txtLogMsg.Text) <> "" Then
            xStr = xStr & " And LogMsg like " & QuotStr("%" & txtLogMsg.Text & "%", False)
        End If
        If Trim(txtRemark.Text) <> "" Then
            xStr = xStr & " And Remark like " & QuotStr("%" & txtRemark.Text & "%", False)
        End If
        vSQL = "Select * "
        vSQL = vSQL & "From xxAPLog "
        vSQL = vSQL & xStr

        FGLoad(fgList, vSQL)
        oRS = FitsDB.goFC.Execute(vSQL, 0)
        ' Two or more rows means at least one data row under the header.
        If fgList.Rows < 2 Then
            vMsg = _T("找不到資料", "")
            frmMsg.ShowMsg(vMsg, "", False)
        Else
            ' Columns are sized to fit the loaded data, and tab index 1 is brought forward to show
            ' the results.
            fgList.AutoSize(0, fgList.Cols - 1)
            TabPage.SelectedIndex = 1
        End If
        Exit Sub
ErrorHandler:
        ErrorProc("cmdOK_Click")
        ' Unlike the other handlers, this one exits instead of resuming, so a failure while
        ' building or running the query stops the search.
        Exit Sub
    End Sub

    Private Sub txtDateE_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDateE.DoubleClick
        On Error GoTo ErrorHandler
        Dim vAns As String = ""
        Dim vMsg As String = ""
        ' If the picker returns False, the end date keeps its old text.
        If frmDate.PickDate("", "") = False Then
            Exit Sub
        Else
            txtDateE.Text = frmDate.DatePicked
        End If
        Exit Sub
ErrorHandler:
        ErrorProc("txtDateE_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtDateE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDateE.TextChanged

    End Sub

    Private Sub txtDateB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDateB.DoubleClick
        On Error GoTo ErrorHandler
        Dim vAns As String = ""
        Dim vMsg As String = ""
        If frmDate.PickDate("", "") = False Then
            Exit Sub
        Else
            txtDateB.Text = frmDate.DatePicked
        End If
        Exit Sub
ErrorHandler:
        ErrorProc("txtDateB_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtDateB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDateB.TextChanged

    End Sub

    Private Sub imgPrevB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgPrevB.Click
        On Error GoTo ErrorHandler
        Dim vAns As String = ""
        Dim vMsg As String = ""
        ' The first eight characters of the begin date plus "01" give the first day of its month,
        ' for a begin date in yyyy/MM/dd form.
        Dim vDate As String = LeftFS(txtDateB.Text, 8) & "01"
        Dim ddtNewDate As DateTime
        ' Going back one month gives the new begin date. Adding a month and then subtracting a day
        ' gives that month's last day, so a begin date in May sets the range to 1 April through 30
        ' April.
        ddtNewDate = DateAdd("m", -1, vDate)
        txtDateB.Text = FormatFS(ddtNewDate, gCalendar)
        ddtNewDate = DateAdd("m", +1, ddtNewDate)
        ddtNewDate = DateAdd("d", -1, ddtNewDate)
        txtDateE.Text = FormatFS(ddtNewDate, gCalendar)
        Exit Sub
ErrorHandler:
        ErrorProc("imgPrevB_Click")
        Resume Next
    End Sub

    Private Sub imgNextB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNextB.Click
        On Error GoTo ErrorHandler
        Dim vAns As String = ""
        Dim vMsg As String = ""
        Dim vDate As String = LeftFS(txtDateB.Text, 8) & "01"
        Dim vNewDate As String
        ' This works like the previous-month button but goes forward one month, so a begin date in
        ' May sets the range to 1 June through 30 June.
        vNewDate = DateAdd("m", 1, vDate)
        txtDateB.Text = FormatFS(vNewDate, gCalendar)
        vNewDate = DateAdd("m", +1, vNewDate)
        vNewDate = DateAdd("d", -1, vNewDate)
        txtDateE.Text = FormatFS(vNewDate, gCalendar)
        Exit Sub
ErrorHandler:
        ErrorProc("imgNextB_Click")
        Resume Next
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        On Error GoTo ErrorHandler
        Dim vAns As String = ""
        Dim vMsg As String = ""
        ' The two date boxes are not cleared, so the date range stays in effect for the next
        ' search.
        txtUserID.Text = ""
        cboProgID.Text = ""
        txtActionID.Text = ""
        txtLogMsg.Text = ""
        txtRemark.Text = ""
        txtProgID.Text = ""
        Exit Sub
ErrorHandler:
        ErrorProc("cmdClear_Click")
        Resume Next
    End Sub

    Private Sub txtUserID_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserID.DoubleClick
        On Error GoTo ErrorHandler
        Dim frmComboR As New frmCombo
        Dim psToday As String
        Dim psAnswer As String = ""
        Dim psMsg As String = ""

        ' Only users with log rows in the last 100 days appear in the picker, and each is listed
        ' once.
        psToday = Format(DateAdd("d", -100, Date.Today), gCalendar)
        vSQL = "Select Distinct UserID From xxAPLog"
        vSQL = vSQL & " Where FileDate > " & FitsDB.goFC.QuotDate(psToday)
        ' The chosen value comes back in psMsg; if the picker returns False, the user ID box is
        ' left as it was.
        If frmComboR.PickSQL(vSQL, psMsg, "", "", "") = False Then
            Exit Sub
        End If
        txtUserID.Text = psMsg
        Exit Sub
ErrorHandler:
        ErrorProc("txtUserID_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtUserID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserID.TextChanged

    End Sub

    Private Sub fgList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgList.Click

    End Sub
End Class
