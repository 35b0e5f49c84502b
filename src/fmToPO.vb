''' <summary>
''' Collects the pickup or delivery details of an order in a modal dialog: ship date, time and term,
''' customer and member number, two phone numbers, address and remark. A caller runs ShowSave, which
''' clears the page, pre-fills the customer from the Cust table, shows the form and returns True
''' only if cmdOK_Click got past DataCheck. The form is hidden rather than closed, so its text boxes
''' can still be read once ShowSave returns. Most buttons open an input or picker dialog and copy
''' the answer into one text box. When Zip3.mdb is found, mCntZIP backs three double-click pickers
''' that fill the ZIP, city and area boxes, and DataCheck folds those into txtShipAddr.
''' </summary>
Public Class fmToPO
    ''' <summary>
    ''' Connection to Zip3.mdb in the application folder; stays Nothing when the file is absent or
    ''' when LLID is "GB", since it is then never assigned.
    ''' </summary>
    Dim mCntZIP As FitsConnection
    ''' <summary>
    ''' True only when mCntZIP was opened; when False, initForm hides the city and area boxes and
    ''' stretches txtShipAddr over them.
    ''' </summary>
    Dim mbUseZIP As Boolean
    ''' <summary>
    ''' Reset by ShowSave before each showing and set only by cmdOK_Click after DataCheck passes;
    ''' ShowSave's result comes from it.
    ''' </summary>
    Dim mbOK As Boolean

    ''' <summary>
    ''' Runs from the constructor once the designer has built the controls; the sizer is disabled
    ''' while controls are moved and hidden, and the wait cursor shows meanwhile.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo L1
        Me.C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor : DoEvents()

        Dim tooltip As New ToolTip()
        Call tooltip.SetToolTip(Me.lblProgID, VELROREN.App.UpdateDate)

        ' One-second ticks drive Timer1_Tick, which keeps the clock in lblMode current.
        Me.Timer1.Interval = 1000
        Me.Timer1.Enabled = True

        Dim fileName As String
        Call initCaption(Me, False)

        ' With LLID "GB" the ZIP database is not opened at all, so mbUseZIP stays False and the
        ' layout below drops the city and area boxes.
        If LLID = "GB" Then
            mbUseZIP = False
            GoTo L10
        End If
        fileName = VELROREN.App.Path & "\Zip3.mdb"
        ' A Jet OLE DB connection string points at the Access file; a missing file leaves mCntZIP
        ' Nothing and mbUseZIP False.
        If FileExists(fileName) Then
            mCntZIP = New FitsConnection("Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & fileName)
        Else
            mCntZIP = Nothing
        End If

        If IsNothing(mCntZIP) Then
            mbUseZIP = False
        Else
            mbUseZIP = True
        End If

L10:
        ' txtShipAddr moves to the left edge of txtShipAddr1 and grows by the widths of both
        ' hidden boxes, so no empty space is left where they were.
        If mbUseZIP = False Then
            Me.txtShipAddr.Left = Me.txtShipAddr1.Left
            Me.txtShipAddr.Width += Me.txtShipAddr1.Width + Me.txtShipAddr2.Width
            Me.txtShipAddr1.Visible = False
            Me.txtShipAddr2.Visible = False
        End If

        Me.lblDate.Text = Format(DateTime.Now, gCalendar)
        Me.lblProgID.Text = "ToPo"

        Me.TabPage.TabPages(1).TabVisible = False

        Me.Cursor = Cursors.Default : DoEvents()
        Me.C1SizerLight1.Enabled = True
L0:
        On Error Resume Next
        Exit Sub
L1:
        ' Any run-time error is handed to ErrorProc with the routine's name, then the method
        ' leaves through L0; the Resume Next after it is never reached. Most handlers below use
        ' the same layout.
        Call ErrorProc("initForm") : GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' psTblName is matched against CustNo or CustName first; if no row matches, psCustNo is tried
    ''' as an exact CustNo; if that fails too, psTblName itself becomes the customer name. pbNoAddr
    ''' picks the default ship term and hides pnlAddr, which also turns off DataCheck's
    ''' mobile-number check. Returns True only when the user confirmed with cmdOK.
    ''' </summary>
    Public Function ShowSave(ByVal psShipDate As String, ByVal psTblName As String, ByVal psCustNo As String,
                             Optional ByVal pbNoAddr As Boolean = False) As Boolean
        On Error GoTo L1
        Dim rs As FitsRS
        Dim lsShipAddr As String = ""
        Dim lsShipZIP As String = ""
        ShowSave = False
        Me.mbOK = False
        ' Runs before any pre-fill so the values set below are not wiped by it.
        Call ClearForm(Me.pag1)
        Me.txtShipDate.Text = psShipDate
        If pbNoAddr Then
            Me.txtShipTerm.Text = _T("外帶", "")
        Else
            Me.txtShipTerm.Text = _T("自取", "")
        End If


        ' An empty psTblName skips both lookups, leaving the customer fields as ClearForm left
        ' them.
        If psTblName = "" Then
            GoTo L10
        End If

        vSQL = "Select * From Cust "
        vSQL &= " where ( CustNo = " & QuotStr(psTblName, False) & " "
        vSQL &= " or CustName = " & QuotStr(psTblName, False) & ")"
        rs = goFC.Execute(vSQL, 0)
        If rs.EOF Then
            vSQL = "Select * From Cust "
            ' The CustNo <> '' condition keeps an empty psCustNo from matching a customer row
            ' stored with a blank number.
            vSQL &= " where CustNo <> '' and CustNo = " & QuotStr(psCustNo, False)
            rs = goFC.Execute(vSQL, 0)
            If rs.EOF Then
                Me.txtCustName.Text = psTblName
                GoTo L10
            Else
                Me.txtCustName.Text = rs!custName & ""
                Me.txtVIPNo.Text = rs!CustNo
                Me.txtTEL1.Text = rs!TEL1
                Me.txtTEL2.Text = rs!Mobile
                ' The address is Zip, BillAddr1 and BillAddr2 joined with no separator; only this
                ' fallback branch also copies Remark1 into txtRemark.
                Me.txtShipAddr.Text = rs!Zip & rs!BillAddr1 & rs!BillAddr2
                Me.txtRemark.Text = rs!Remark1 & ""
            End If
        Else
            Me.txtCustName.Text = rs!custName & ""
            Me.txtVIPNo.Text = rs!CustNo
            Me.txtTEL1.Text = rs!TEL1
            Me.txtTEL2.Text = rs!Mobile
            Me.txtShipAddr.Text = rs!Zip & rs!BillAddr1 & rs!BillAddr2
        End If

L10:
        If pbNoAddr Then
            Me.pnlAddr.Visible = False
        Else
            Me.pnlAddr.Visible = True
        End If
        ' ShowDialog blocks until cmdOK_Click or cmdExit_Click hides the form; any other way of
        ' closing also leaves mbOK False.
        Me.ShowDialog()

        If Me.mbOK = False Then
            GoTo L0
        Else
            ShowSave = True
        End If

L0:
        On Error Resume Next
        Exit Function
L1:
        Call ErrorProc("ShowSave") : GoTo L0
        Resume Next
    End Function

    ''' <summary>
    ''' Appends a row of time, type and message, separated by tabs, to fgList and writes
    ''' "type:message" to the log. Passing "-" for both arguments instead cuts fgList back to one
    ''' row and logs nothing.
    ''' </summary>
    Private Sub writeFG(ByVal psType As String, ByVal psMessage As String)


        On Error GoTo L1
        If psType = "-" And psMessage = "-" Then
            Me.fgList.Rows = 1
            GoTo L0
        End If

        Dim lsMessage As String
        lsMessage = Format(Now(), "yyyy-MM-dd HH:mm:ss") & vbTab & psType & vbTab & psMessage
        Me.fgList.AddItem(lsMessage)

        Call WriteLog(psType & ":" & psMessage)
L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("writeFG") : GoTo L0
        Resume Next
    End Sub

    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Shows the current time in lblMode once a second, e.g. 14:05:09.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim ltNow As String = Format(Now, "HH:mm:ss")
        lblMode.Text = ltNow
    End Sub


    Private Sub cmdViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1
        Dim startupPath As String = System.Windows.Forms.Application.StartupPath

L0:
        On Error Resume Next
        Exit Sub

L1:
        Call ErrorProc("cmdViewLog_Click") : GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows the executable file's creation time as a tooltip on lblProgID. Being Static, the
    ''' ToolTip is created on the first click and reused on later ones, so repeated clicks do not
    ''' stack new tooltip components.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo L1
        Dim startupPath As String = System.Windows.Forms.Application.StartupPath
        Dim executablePath As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim executableName As String = System.IO.Path.GetFileName(executablePath)


        ' The path is rebuilt from the startup folder plus the running assembly's file name.
        Dim myFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(startupPath & "\" & executableName)
        Dim res As Object = myFileInfo.CreationTime

        Static tooltip As New ToolTip()

        Call tooltip.SetToolTip(Me.lblProgID, res)
L0:
        On Error Resume Next
        Exit Sub

L1:
        Call ErrorProc("lblProgID_Click") : GoTo L0
        Resume Next
    End Sub

    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdViewLog_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' initForm must follow InitializeComponent because it moves, resizes and hides controls the
    ''' designer creates.
    ''' </summary>
    Sub New()
        MyBase.New()

        '此為設計工具所需的呼叫。
        InitializeComponent()
        '在 InitializeComponent() 呼叫之後加入任何初始設定
        Call initForm()
    End Sub

    ''' <summary>
    ''' A cancelled keypad entry leaves txtTEL1 unchanged; the same holds for the other input
    ''' buttons below.
    ''' </summary>
    Private Sub cmdTEL1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTEL1.Click
        On Error GoTo L1
        Dim Title As String = ""
        Dim loInput As String = ""

        If Not frmNumKey.ShowInput(loInput, _T("請輸入聯絡電話", ""), "") Then
            GoTo L0
        End If
        Me.txtTEL1.Text = loInput

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdTEL1_Click") : GoTo L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Fills txtTEL2, the mobile number that DataCheck demands whenever pnlAddr is visible.
    ''' </summary>
    Private Sub cmdTEL2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTEL2.Click
        On Error GoTo L1
        Dim Title As String = ""
        Dim loInput As String = ""

        If Not frmNumKey.ShowInput(loInput, _T("請輸入手機號碼", ""), "") Then
            GoTo L0
        End If
        Me.txtTEL2.Text = loInput

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdTEL2_Click") : GoTo L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Searches Cust with one entry matched as a substring of name, Tel1, Tel2, mobile, ID number
    ''' or customer number, lets the user pick a row, then reloads that customer by exact CustNo.
    ''' Entries longer than 20 characters are refused before any query runs.
    ''' </summary>
    Private Sub cmdVIPNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVIPNo.Click
        On Error GoTo L1
        Dim rs As FitsRS
        Dim Title As String = ""
        Dim ls1 As String = ""
        Dim ls As String

        Title = _T("請輸入會員編號. (或查詢條件) ", "")
        If frmANumKey.ShowInput2(ls, Title, "") = False Then
            GoTo L0
        End If
        If Len(ls) > 20 Then
            Title = _T("最多輸入20碼", "")
            frmMsg.ShowMsg(Title, "", False)
            GoTo L0
        End If

        ' Wrapping in % turns each LIKE into a contains match; input 0912 becomes %0912%, and the
        ' not-found message shows it with the % signs.
        ls = "%" & ls & "%"

        vSQL = "Select CustNo, CustName, Tel1, Mobile, IDNo "
        vSQL &= " From Cust"
        vSQL &= " Where CustName Like " & QuotStr(ls, False)
        vSQL &= "   or Tel1 Like " & QuotStr(ls, False)
        vSQL &= "   or Tel2 Like " & QuotStr(ls, False)
        vSQL &= "   or Mobile Like " & QuotStr(ls, False)
        vSQL &= "   or IDNo Like " & QuotStr(ls, False)
        vSQL &= "   or CustNo Like " & QuotStr(ls, False)
        vSQL &= " Order By CustNo "
        rs = goFC.Execute(vSQL, 0)

        If rs.EOF Then
            Title = _T("沒有找到符合查詢條件(", "") & ls & _T(")的資料", "")
            Call frmMsg.ShowMsg(Title, "", False)
            GoTo L0
        End If

        ' PickCode returns the code of the chosen row, which the exact reload below uses as
        ' CustNo.
        If frmSelect.PickRST(rs, _T("編號|會員名稱|電話|手機|身份證號", "title.."), "", False, 0) = False Then GoTo L0
        ls = CStr(frmSelect.PickCode)

        vSQL = "select * "
        vSQL &= " From CUST "
        vSQL &= " Where CustNo = " & QuotStr(ls, False)
        rs = goFC.Execute(vSQL, 0)

        If rs.EOF Then
            GoTo L0
        End If


L2:
        Me.txtVIPNo.Text = ls
        ' Tag keeps the chosen number next to the text; this path fills phones and name but leaves
        ' the address untouched.
        Me.txtVIPNo.Tag = ls
        Me.txtTEL1.Text = rs!TEL1
        Me.txtTEL2.Text = rs!Mobile
        Me.txtCustName.Text = rs!CustName & ""
L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdVIPNo_Click") : GoTo L0
        Resume Next

    End Sub


    Private Sub txtShipTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShipTime.TextChanged

    End Sub

    ''' <summary>
    ''' Writes frmDate.DatePicked into txtShipDate; DataCheck later converts this text with CVDate
    ''' for the same-day rule.
    ''' </summary>
    Private Sub cmdShipDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShipDate.Click
        On Error GoTo L1

        Dim Title As String = ""
        Dim loInput As String = ""
        If Not frmDate.PickDate("", "") Then
            GoTo L0
        End If

        Me.txtShipDate.Text = frmDate.DatePicked

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdShipDate_Click") : GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Offers the ShipTerm codes from xxCode as a pick list when any exist, otherwise free text.
    ''' Here L1 is the exit and L2 the error handler, the reverse of the other handlers.
    ''' </summary>
    Private Sub cmdShipTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShipTerm.Click
        On Error GoTo L2

        Dim rs As FitsRS
        Dim Title As String = ""
        Dim loInput As String = ""

        vSQL = "Select Code , Dscp From xxCode "
        vSQL &= " Where CodeType = 'ShipTerm'"
        vSQL &= " Order by Code "
        rs = goFC.Execute(vSQL, 0)
        If rs.EOF Then
            ' With no codes defined, free-text entry starts from the default term text.
            If frmANumKey.ShowInput2(loInput, _T("請輸入交貨方式", ""), _T("外帶", "")) = False Then GoTo L1
        Else
            If frmCombo.PickSQL(vSQL, "", loInput, _T("代碼", ""), _T("交貨方式", "")) = False Then GoTo L1
        End If

L0:
        Me.txtShipTerm.Text = loInput

L1:
        On Error Resume Next
        Exit Sub
L2:
        Call ErrorProc("cmdShipTerm_Click") : GoTo L1
        Resume Next
    End Sub

    ''' <summary>
    ''' Splits the keypad digits by position into hour and minute: 1830 gives "18:30", and the first
    ''' two characters always become the hour.
    ''' </summary>
    Private Sub cmdlShipTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlShipTime.Click
        On Error GoTo L1
        Dim Title As String = ""
        Dim loInput As String = ""

        If Not frmNumKey.ShowInput(loInput, "時間格式HHMM", "") Then
            GoTo L0
        End If
        loInput = Mid(loInput, 1, 2) & ":" & Mid(loInput, 3)
        Me.txtShipTime.Text = loInput

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdlShipTime_Click") : GoTo L0
        Resume Next

    End Sub

    Private Sub cmdCustName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustName.Click
        On Error GoTo L1
        Dim Title As String = ""
        Dim loInput As String = ""

        If frmANumKey.ShowInput2(loInput, "", "") = False Then
            GoTo L0
        End If
        Me.txtCustName.Text = loInput

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdCustName_Click") : GoTo L0
        Resume Next

    End Sub

    ''' <summary>
    ''' The deposit is stored exactly as typed, as text, with no numeric conversion here.
    ''' </summary>
    Private Sub cmdPayedAmt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPayedAmt.Click
        On Error GoTo L1
        Dim Title As String = ""
        Dim loInput As String = ""

        If Not frmNumKey.ShowInput(loInput, _T("請輸入訂金金額", ""), "") Then
            GoTo L0
        End If
        Me.txtPayedAmt.Text = loInput
L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdPayedAmt_Click") : GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Works like cmdVIPNo_Click but matches only name, Tel1, Tel2 and CustNo, sets no length
    ''' limit, and reports a failed reload in lblMsg instead of a message box.
    ''' </summary>
    Private Sub cmdQryCust_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdQryCust.Click
        On Error GoTo L1
        Dim rs As FitsRS
        Dim Title As String = ""
        Dim ls As String = ""
        Dim lsCustNo As String

        If (frmANumKey.ShowInput2(ls, _T("請輸入查詢條件", ""), "")) = False Then
            GoTo L0
        End If
        vSQL = "Select CustNo, CustName, Tel1, Tel2, CustSex, BirthDate "
        vSQL &= " From Cust"
        vSQL &= " Where CustName Like " & QuotStr("%" & ls & "%", False)
        vSQL &= "   or Tel1 Like " & QuotStr("%" & ls & "%", False)
        vSQL &= "   or Tel2 Like " & QuotStr("%" & ls & "%", False)
        vSQL &= "   or CustNo Like " & QuotStr("%" & ls & "%", False)
        vSQL &= " Order By CustNo "

        rs = goFC.Execute(vSQL, 0)
        If rs.EOF Then
            Title = _T("沒有找到符合條件的資料", "") & "(" & ls & ")"
            Call frmMsg.ShowMsg(Title, "", False)
            GoTo L0
        End If

        If frmSelect.PickRST(rs, _T("編號|會員名稱|電話|手機||生日", ""), _T("請選擇會員資料..", ""), False, 0) = False Then
            GoTo L0
        End If

        ' txtVIPNo is set before the reload, so it still shows the picked number even if no row
        ' comes back.
        lsCustNo = frmSelect.PickCode
        Me.txtVIPNo.Text = lsCustNo
        vSQL = "select * "
        vSQL &= " From CUST "
        vSQL &= " Where CustNo = " & QuotStr(lsCustNo, False)
        rs = goFC.Execute(vSQL, 0)
        If rs.EOF Then
            Title = _T("卡號", "") & lsCustNo & _T("查不到此客戶資料", "")
            Call DisplblMsg(Me.lblMsg, Title, 0)
            GoTo L0
        End If

        Me.txtCustName.Text = rs!custName & ""
        Me.txtVIPNo.Text = rs!CustNo
        Me.txtTEL1.Text = rs!TEL1
        Me.txtTEL2.Text = rs!Mobile

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdQryCust_Click") : GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Only a passing DataCheck sets mbOK and hides the form, ending ShowDialog in ShowSave; a
    ''' failed check keeps the dialog open for correction.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo L1
        If DataCheck() = False Then
            GoTo L0
        End If

        Me.mbOK = True
        Me.Hide()

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("fmToPO_cmdOK_Click") : GoTo L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Checks date, time, customer name, then the mobile number when pnlAddr is visible, stopping
    ''' with a message at the first failure. After all checks pass it also rewrites txtShipAddr, so
    ''' each successful call adds the city, area and ZIP prefixes again.
    ''' </summary>
    Private Function DataCheck() As Boolean
        On Error GoTo L1
        DataCheck = False
        Dim Title As String

        If Me.txtShipDate.Text = "" Then
            Title = _T("沒有輸入日期", "")
            frmMsg.ShowMsg(Title, "", False)
            GoTo L0
        End If

        If Me.txtShipTime.Text = "" Then
            Title = _T("沒有輸入交貨時間", "")
            frmMsg.ShowMsg(Title, "", False)
            GoTo L0
        End If

        If Me.txtCustName.Text = "" Then
            Title = _T("沒有輸入客戶名稱", "")
            frmMsg.ShowMsg(Title, "", False)
            GoTo L0
        End If

        If Me.pnlAddr.Visible Then
            If Me.txtTEL2.Text = "" Then
                Title = _T("沒有輸入手機號", "")
                frmMsg.ShowMsg(Title, "", False)
                GoTo L0
            End If
        End If

        ' For gvCustApp "LYSG", an order due today must be at least 120 minutes away: at 10:00, a
        ' ship time of 11:30 gives 90 and is refused, while 12:00 gives 120 and passes. Other
        ' dates skip the check.
        If VELROREN.gvCustApp = "LYSG" Then
            If CVDate(Me.txtShipDate.Text) = DateTime.Today Then
                Dim ldNow As DateTime = DateTime.Now
                Dim ldShipTime As DateTime

                ldShipTime = CVDate(Me.txtShipDate.Text & " " & Me.txtShipTime.Text)
                Dim liMin As Integer = CInt(DateDiff(DateInterval.Minute, ldNow, ldShipTime))
                If liMin < 120 Then
                    Title = _T("當日預點單時間需隔2小時以上", "")
                    frmMsg.ShowMsg(Title, "", False)
                    GoTo L0
                End If
            End If
        End If

        ' City and area go in front of the street text, followed by one space; with city A, area B
        ' and street C the result is "AB C".
        If (Me.txtShipAddr1.Text <> "") Or (Me.txtShipAddr2.Text <> "") Then
            Me.txtShipAddr.Text = Me.txtShipAddr1.Text & Me.txtShipAddr2.Text & " " & Me.txtShipAddr.Text
        End If

        ' The ZIP is added last, in front with a hyphen, so ZIP 100 turns "AB C" into "100-AB C".
        If Me.txtShipZIP.Text <> "" Then
            Me.txtShipAddr.Text = Me.txtShipZIP.Text & "-" & Me.txtShipAddr.Text
        End If

        DataCheck = True

L0:
        On Error Resume Next
        Exit Function
L1:
        Call ErrorProc("fmToPO_DataCheck") : GoTo L0
        Resume Next

    End Function

    ''' <summary>
    ''' Lists every ZIP with city and area joined, then re-reads city and area for the chosen ZIP to
    ''' fill the two boxes; a ZIP with no matching row blanks both.
    ''' </summary>
    Private Sub txtShipZIP_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShipZIP.DoubleClick
        On Error GoTo L1
        Dim rs As FitsRS
        Dim lsZip As Object
        Dim lsCity As Object
        Dim lsArea As Object

        vSQL = "Select  zip , city + area from ZIP order by ZIP "
        rs = mCntZIP.Execute(vSQL, 0)

        If frmCombo.PickRST(rs, lsZip, "", "", "") = False Then
            GoTo L0
        End If

        vSQL = "select city , area from zip "
        vSQL &= " where zip =  " & QuotStr(lsZip, False)
        rs = mCntZIP.Execute(vSQL, 0)
        If rs.EOF Then
            lsCity = ""
            lsArea = ""
        Else
            lsCity = rs!City & ""
            lsArea = rs!Area & ""
        End If
        Me.txtShipAddr1.Text = lsCity
        Me.txtShipAddr2.Text = lsArea
        Me.txtShipZIP.Text = lsZip

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("fmToPO_txtZIP_DblClick") : GoTo L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Picking a city clears the area, which was chosen within the previous city.
    ''' </summary>
    Private Sub txtShipAddr1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShipAddr1.DoubleClick
        On Error GoTo L1
        Dim rs As FitsRS
        Dim lsCity As Object

        vSQL = "Select distinct city from ZIP order by city "
        rs = mCntZIP.Execute(vSQL, 0)

        If frmCombo.PickRST(rs, lsCity, "縣市", "", "") = False Then
            GoTo L0
        Else
            Me.txtShipAddr1.Text = lsCity
            Me.txtShipAddr2.Text = ""
        End If

L0:
        On Error Resume Next
        Exit Sub

L1:
        Call ErrorProc("fmAP601_txtShipAddr1_DblClick") : GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Needs a city first; lists only that city's areas, then looks up the ZIP for the chosen city
    ''' and area pair and writes it, or blank when none is found, to txtShipZIP.
    ''' </summary>
    Private Sub txtShipAddr2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShipAddr2.DoubleClick
        On Error GoTo L1
        Dim rs As FitsRS
        Dim lsArea As Object
        Dim lsZip As Object

        If Me.txtShipAddr1.Text = "" Then GoTo L0
        vSQL = "Select distinct area from ZIP"
        vSQL &= " where city = " & QuotStr(Me.txtShipAddr1.Text, False)
        vSQL &= " order by area "
        rs = mCntZIP.Execute(vSQL, 0)

        If frmCombo.PickRST(rs, lsArea, _T("鄉鎮區域", ""), "", "") = False Then
            GoTo L0
        Else
            Me.txtShipAddr2.Text = lsArea
        End If

        vSQL = "Select zip from zip "
        vSQL &= " where city = " & QuotStr(Me.txtShipAddr1.Text, False)
        vSQL &= " and area =  " & QuotStr(lsArea, False)
        rs = mCntZIP.Execute(vSQL, 0)
        If rs.EOF Then
            lsZip = ""
        Else
            lsZip = rs!Zip & ""
        End If
        Me.txtShipZIP.Text = lsZip

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("txtShipAddr2_DoubleClick") : GoTo L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Hides without setting mbOK, so ShowSave returns False.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Free-text street address; when city, area or ZIP are filled, DataCheck later adds them in
    ''' front of it.
    ''' </summary>
    Private Sub cmdShipAddr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShipAddr.Click
        On Error GoTo L1
        Dim Title As String = ""
        Dim ls As String = ""

        If (frmANumKey.ShowInput2(ls, _T("請輸入地址", ""), "")) = False Then
            GoTo L0
        End If
        Me.txtShipAddr.Text = ls

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdShipAddr_Click") : GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' The prompt takes the clicked button's caption through a late-bound sender.text.
    ''' </summary>
    Private Sub cmdRemark_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemark.Click
        On Error GoTo L1
        Dim Title As String = ""
        Dim ls As String = ""

        If (frmANumKey.ShowInput2(ls, _T("請輸入" & sender.text, ""), "")) = False Then
            GoTo L0
        End If
        Me.txtRemark.Text = ls

L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdRemark_Click") : GoTo L0
        Resume Next
    End Sub
End Class
