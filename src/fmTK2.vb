' Records ticket sales and ticket redemptions against a ticket host database, and prints an
' exception report and a daily ticket report. Callers enter through ShowFormTS (sale) or
' ShowFormTU (redemption). Each one reads the host from the TKHost parameter, opens mCnt through
' ConnectHost, shows a single tab and runs the form modally. After the dialog closes, it reads the
' result from the controls, but only if cmdExec or cmdUse set mbOK before hiding the form. On a
' sale, cmdExec checks the range against TK_C and TK_I and writes one TK_H header plus one TK_I
' row per ticket. On a redemption, numbers gathered in fgTK are checked and updated by cmdUse, and
' the failures are collected in fgErrTK.
Imports System.IO
Imports System.Reflection
Imports ADODB
Imports System.Math
Imports System.Windows.Forms
Imports System.Text.RegularExpressions


Public Class fmTK2
    ''' <summary>
    ''' Connection to the ticket host, used by every query on this form. ConnectHost closes it and
    ''' builds a new one on each call, so any result sets already taken from the old connection
    ''' should not be used after a reconnect.
    ''' </summary>
    Dim mCnt As FitsConnection
    ''' <summary>
    ''' Success flag. It is cleared at the start of each Show call and by cmdExit, and set only by
    ''' cmdExec or cmdUse. ShowFormTS and ShowFormTU read it after ShowDialog returns to decide
    ''' whether to fill their ByRef outputs.
    ''' </summary>
    Dim mbOK As Boolean = False
    ''' <summary>
    ''' Host name read once from the TKHost parameter on the first Show call and kept for later
    ''' calls. ConnectHost treats the values "S" and "(LOCAL)" as a request to use gDS instead of
    ''' building a host connection string.
    ''' </summary>
    Dim mvTKHost As String = ""
    ''' <summary>
    ''' Indexes into TabPage.TabPages. ShowFormTS shows only the sale page and ShowFormTU shows only
    ''' the redemption page; the third index is not selected anywhere in this form.
    ''' </summary>
    Private Const tabPage_TS As Integer = 0
    Private Const tabPage_TU As Integer = 1
    Private Const tabPage_SET As Integer = 2


    ''' <summary>
    ''' Filled by initForm from the CheckNoBase parameter, and set to 0 when GetParamValue reports
    ''' that the parameter is missing.
    ''' </summary>
    Dim mvCheckNoBase As String = ""
    ''' <summary>
    ''' Item name from the latest Show call. cmdUse drops its last two characters to name the ticket
    ''' type in its error message, matching the lookup done in ShowFormTU.
    ''' </summary>
    Dim mvItemName As String = ""
    ''' <summary>
    ''' Order id of the latest call. It is printed as the table on the exception report. In
    ''' ShowFormTS a different id also clears the customer remark.
    ''' </summary>
    Dim mvOrderPID As String = ""
    ''' <summary>
    ''' When above zero, cmdExec pads numbers to this fixed length instead of splitting them into a
    ''' prefix and a five-digit running number. With its initial value of 0, the prefix path is
    ''' taken.
    ''' </summary>
    Dim mvTKFixedLens As Integer = 0

    ''' <summary>
    ''' Builds the form state: the CheckNoBase value, the trim-last-digit checkbox restored from the
    ''' registry, and the column layout of both grids. The sizer is disabled and a wait cursor is
    ''' shown while the controls are laid out. Both the constructor and the Load event call it, and
    ''' setting Rows to 1 empties whatever the grids held.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo ErrHand
        Me.C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()
        Dim wToolTip As New ToolTip()
        Dim vFG As FitsGrid
        Dim vTmp As String
        wToolTip.SetToolTip(Me.lblProgID, App.UpdateDate)
        On Error GoTo ErrHand

        lblDate.Text = gOPDate

        vTmp = ""
        ' vTmp is filled by GetParamValue only when the parameter exists; otherwise the base falls
        ' back to 0.
        If Not GetParamValue("CheckNoBase", vTmp, Nothing) Then
            mvCheckNoBase = 0
        Else
            mvCheckNoBase = vTmp
        End If

        ' Only a stored "Y" checks the box, so a missing key leaves it unchecked. Setting Checked
        ' raises CheckedChanged, which writes the same value back.
        If GetSetting("BK3", "WS", "chkTrimLastDigit", "") = "Y" Then
            chkTrimLastDigit.Checked = True
        Else
            chkTrimLastDigit.Checked = False
        End If



        ' Exception grid with two columns: ticket number and reason. cmdUse adds one row per
        ' rejected ticket, and cmdPrint prints these rows, skipping the fixed header row 0.
        vFG = New FitsGrid(fgErrTK)
        With vFG
            .Cols = 2
            .Rows = 1
            .FormatString = "票券號|錯誤原因"
            .ExtendLastCol = True
            .FixedColAlign(0) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .FixedColAlign(1) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .ColAlign(0) = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .ColAlign(1) = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .ColWidth(0) = 130
            .ExtendLastCol = True
        End With

        ' Entry grid with three columns: serial, ticket number and status. Column 1 is searched
        ' for duplicates. Column 2 stays empty until cmdUse fills it with "OK" or an error text,
        ' and rows with a non-empty status are skipped on later runs.
        vFG = New FitsGrid(fgTK)
        With vFG
            .Cols = 3
            .Rows = 1
            .FormatString = "序號|票券號|回收說明"
            .ExtendLastCol = True
            .FixedColAlign(0) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .FixedColAlign(1) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .FixedColAlign(2) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .ColAlign(0) = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            .ColAlign(1) = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .ColAlign(2) = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .ColWidth(1) = 130
            .ColWidth(0) = 50
            .ExtendLastCol = True
        End With

        ' Captions are applied before the cursor and the sizer are restored, so the layout is done
        ' once with the final texts.
        initCaption(Me, False)
        Me.Cursor = Cursors.Default
        DoEvents()
        Me.C1SizerLight1.Enabled = True
Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("initForm")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' The controls must exist before initForm configures the grids, so InitializeComponent runs
    ''' first.
    ''' </summary>
    Sub New()
        InitializeComponent()
        initForm()
    End Sub

    ''' <summary>
    ''' Clears mbOK before hiding, so the pending ShowFormTS or ShowFormTU returns False with empty
    ''' numbers and a zero count.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error GoTo ErrHand

        mbOK = False
        Me.Hide()

Finished:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc("cmdExit_Click")
        GoTo Finished
        Resume Next
    End Sub
    ''' <summary>
    ''' Shows the current time as HH:mm:ss in lblMode on each tick. Errors here go to ErrorSave
    ''' rather than ErrorProc.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim vMsg As String = ""
        Dim vMode As String = ""
        Dim vToday As String

        On Error GoTo ErrHand
        vToday = Format(Now(), "HH:mm:ss")

        lblMode.Text = vToday

Finished:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorSave("Timer1_Tick", "")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Double-clicking the message label clears it, so the user can dismiss a message.
    ''' </summary>
    Private Sub lblMsg_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMsg.DoubleClick
        On Error Resume Next
        lblMsg.Text = ""
    End Sub

    ''' <summary>
    ''' Sets the tooltip to the creation time of the running assembly file in the startup folder.
    ''' Because the ToolTip is Static, every click reuses the same instance.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo ErrHand
        Dim fiCurrent As FileInfo

        fiCurrent = My.Computer.FileSystem.GetFileInfo(System.Windows.Forms.Application.StartupPath & "\" & System.IO.Path.GetFileName(System.Reflection.Assembly.GetExecutingAssembly.Location))

        Static wToolTip As New ToolTip()
        wToolTip.SetToolTip(Me.lblProgID, fiCurrent.CreationTime)

Finished:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc("lblProgID_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Double-click opens the log file gLOGFile, or shows the missing path in lblMsg if the file
    ''' does not exist.
    ''' </summary>
    Private Sub lblDate_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo ErrHand
        Dim vMsg As String = ""
        Dim vMode As String = ""

        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            vMsg = _T("沒找到檔案:", "") & gLOGFile
            DisplblMsg(lblMsg, vMsg, 0)
        End If

Finished:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc("lblDate_DoubleClick")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Same as the date label, but opens the error file gERRFile.
    ''' </summary>
    Private Sub lblMode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo ErrHand
        Dim vMsg As String = ""
        Dim vMode As String = ""

        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)
        Else
            vMsg = _T("沒找到檔案:", "") & gERRFile
            DisplblMsg(lblMsg, vMsg, 0)
        End If

Finished:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc("lblMode_DoubleClick")
        GoTo Finished
        Resume Next
    End Sub

    Private Sub txtTKCount_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTKCount_1.TextChanged

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub


    ''' <summary>
    ''' Start number for a sale, entered on the keypad. The number is upper-cased and, when
    ''' chkTrimLastDigit is checked, loses its last character, so "AB000107" becomes "AB00010".
    ''' Count and amount are then recomputed from the current start and end.
    ''' </summary>
    Private Sub cmdTKNoB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTKNoB.Click
        On Error GoTo ErrHand
        Dim vTKNoB As String

        lblMsg.Text = ""
        vTKNoB = ""
        ' A cancelled keypad leaves every field unchanged.
        If frmANumKey.ShowInput(vTKNoB, "") = False Then
            GoTo Finished
        End If
        vTKNoB = UCase(vTKNoB)
        ' An empty entry with trimming on passes a length of -1 to Mid, which raises and lands in
        ' ErrHand.
        If chkTrimLastDigit.Checked Then
            vTKNoB = Microsoft.VisualBasic.Mid(vTKNoB, 1, Microsoft.VisualBasic.Len(vTKNoB) - 1)
        End If
        txtTKNoB.Text = vTKNoB
        txtTKCount.Text = CalcTKCount(txtTKNoB.Text, txtTKNoE.Text)
        ' Amount is price times count; for example, a price of 100 and a count of 5 give 500.
        txtTKAmt.Text = ValFS(txtTKPrice.Text) * Val(txtTKCount.Text)

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdTKNoB_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns how many tickets lie between two numbers, both ends included, or 0 when the start is
    ''' above the end. Both sale handlers and cmdExec rely on 0 meaning an invalid order. Only the
    ''' running numbers are compared, so any prefixes are ignored.
    ''' </summary>
    Private Function CalcTKCount(ByVal pvNoB As String, ByVal pvNoE As String) As Integer
        On Error GoTo ErrHand

        CalcTKCount = 0
        ' A number that is not numeric as a whole is reduced to its last five characters; for
        ' example, "AB00010" becomes "00010".
        If Not IsNumeric(pvNoB) Then
            pvNoB = RightFS(pvNoB, 5)
        End If
        If Not IsNumeric(pvNoE) Then
            pvNoE = RightFS(pvNoE, 5)
        End If
        ' Val turns the text into a number, so "00010" becomes 10 and an empty or non-numeric end
        ' becomes 0.
        pvNoB = Val(pvNoB)
        pvNoE = Val(pvNoE)
        ' An empty or zero end is treated as a single ticket: the start 10 with no end gives a
        ' count of 1.
        If pvNoE = 0 Then
            pvNoE = pvNoB
        End If

        ' A start above the end leaves the preset 0 as the result.
        If Val(pvNoB) > Val(pvNoE) Then
            GoTo Finished
        End If

        ' Inclusive count; for example, start 10 and end 14 give 14 - 10 + 1 = 5.
        CalcTKCount = pvNoE - pvNoB + 1
Finished:
        On Error Resume Next
        Exit Function
ErrHand:
        ErrorProc("fmTK_CalcTKCount")
        GoTo Finished
        Resume Next
    End Function


    ''' <summary>
    ''' Adds one ticket number to the redemption list after the same upper-casing and optional
    ''' trimming as the sale entries. The number stays in txtTKNoB_1 so cmdInputTKCount can use it
    ''' as the start of a run.
    ''' </summary>
    Private Sub cmdTKNoB_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTKNoB_1.Click
        On Error GoTo ErrHand
        Dim vCheckNo As String = ""
        Dim vIdx As Integer = -1

        lblMsg.Text = ""
        vCheckNo = ""
        If frmANumKey.ShowInput(vCheckNo, "") = False Then
            GoTo Finished
        End If
        vCheckNo = UCase(vCheckNo)
        If chkTrimLastDigit.Checked Then
            vCheckNo = Microsoft.VisualBasic.Mid(vCheckNo, 1, Microsoft.VisualBasic.Len(vCheckNo) - 1)
        End If
        txtTKNoB_1.Text = vCheckNo
        ' FindRow searches column 1 from row 1 and returns -1 when the number is not found. Row 0
        ' is the header, so any positive index means the number is already listed.
        vIdx = fgTK.FindRow(vCheckNo, 1, 1)
        If vIdx > 0 Then
            vMsg = "該票號已重複:" & vCheckNo
            DisplblMsg(Me.lblMsg, vMsg, 0)
            txtTKNoB_1.Text = ""
        Else
            ' AddTK ignores an empty number, so an empty entry adds nothing.
            AddTK(vCheckNo, "")
        End If

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdTKNoB_1_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Appends a ticket row to fgTK with its serial number. Before appending, it renumbers every
    ''' existing row so that gaps left by cmdDelET close up. For example, after deleting the second
    ''' of three rows, the serials become 1 and 2 and the new row gets 3.
    ''' </summary>
    Private Sub AddTK(ByVal pvTKNo As String, ByVal pvRemark As String)
        On Error GoTo ErrHand
        Dim I As Integer

        ' An empty number neither renumbers nor adds a row.
        If pvTKNo = "" Then
            GoTo Finished
        End If
        ' Serial number equals the row index, because row 0 is the header.
        For I = 1 To fgTK.Rows - 1
            fgTK(I, 0) = I
        Next

        ' Before AddItem, Rows equals the index the new row will take, so its serial matches its
        ' position.
        fgTK.AddItem(fgTK.Rows & vbTab & pvTKNo & vbTab & pvRemark)

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTK2_AddTK")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' End number for a sale, handled like the start number, then used to recompute count and
    ''' amount.
    ''' </summary>
    Private Sub cmdSTKNoE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSTKNoE.Click
        On Error GoTo ErrHand
        Dim vTKNoE As String

        lblMsg.Text = ""
        vTKNoE = ""
        If frmANumKey.ShowInput(vTKNoE, "") = False Then
            GoTo Finished
        End If

        vTKNoE = UCase(vTKNoE)
        If chkTrimLastDigit.Checked Then
            vTKNoE = Microsoft.VisualBasic.Mid(vTKNoE, 1, Microsoft.VisualBasic.Len(vTKNoE) - 1)
        End If
        txtTKNoE.Text = vTKNoE
        txtTKCount.Text = CalcTKCount(txtTKNoB.Text, txtTKNoE.Text)
        ' Unlike the start handler, the count is converted with ValFS here.
        txtTKAmt.Text = ValFS(txtTKPrice.Text) * ValFS(txtTKCount.Text)

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTK2_cmdSTKNoE_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Issue date from the date picker in YYYY/MM/DD form. The field is left alone when the picker
    ''' is cancelled.
    ''' </summary>
    Private Sub cmdTKDateS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTKDateS.Click
        On Error GoTo ErrHand

        If frmDate.PickDate("", "") Then
            txtTKDateS.Text = FormatFS(frmDate.DatePicked, "YYYY/MM/DD")
        End If

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTK_cmdTKDateS_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Expiry date from the same picker and in the same format.
    ''' </summary>
    Private Sub cmdTKValidDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTKValidDate.Click
        On Error GoTo ErrHand

        If frmDate.PickDate("", "") Then
            txtTKValidDate.Text = FormatFS(frmDate.DatePicked, "YYYY/MM/DD")
        End If
Finished:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc("cmdTKValidDate_Click")
        GoTo Finished
        Resume Next
    End Sub


    ''' <summary>
    ''' Sets the expiry to one year after the issue date, formatted with gCalendar. Nothing happens
    ''' when the issue date is empty or not a date.
    ''' </summary>
    Private Sub cmdYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYear.Click
        On Error GoTo ErrHand
        Dim vDateE As Date

        If Trim(txtTKDateS.Text) = "" Then
            GoTo Finished
        End If
        If Not IsDate(txtTKDateS.Text) Then
            GoTo Finished
        End If
        vDateE = CVDate(txtTKDateS.Text)
        ' AddYears keeps the month and day when it can; February 29 becomes February 28 of the
        ' following year.
        vDateE = vDateE.AddYears(1)
        txtTKValidDate.Text = FormatFS(vDateE, gCalendar)

Finished:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc("fmTK_cmdYear_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets the expiry to one month after the issue date, with the same guards as cmdYear.
    ''' </summary>
    Private Sub txtMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonth.Click
        On Error GoTo ErrHand
        Dim vDateE As Date

        If Trim(txtTKDateS.Text) = "" Then
            GoTo Finished
        End If
        If Not IsDate(txtTKDateS.Text) Then
            GoTo Finished
        End If
        vDateE = CVDate(txtTKDateS.Text)
        ' AddMonths moves to the last valid day, so the 31st of January becomes the last day of
        ' February.
        vDateE = vDateE.AddMonths(1)
        txtTKValidDate.Text = FormatFS(vDateE, gCalendar)

Finished:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc("txtMonth_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Customer remark entered through the text keypad. It is saved as the Remark of the TK_H
    ''' header in cmdExec, and ShowFormTS keeps it while the order id stays the same.
    ''' </summary>
    Private Sub cmdCust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCust.Click
        Dim vCust As String

        On Error GoTo ErrHand
        lblMsg.Text = ""
        vCust = ""
        If frmANumKey.ShowInput2(vCust, "請輸入客戶備註", "") = False Then
            GoTo Finished
        End If
        txtTKCust.Text = vCust

Finished:
        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc("fmTK_cmdCust_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Redemption date from the picker. cmdUse requires this field and stores it as TKDateU.
    ''' </summary>
    Private Sub cmdTKDateU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTKDateU.Click
        On Error GoTo ErrHand

        If frmDate.PickDate("", "") Then
            txtTKDateU.Text = FormatFS(frmDate.DatePicked, "YYYY/MM/DD")
        End If

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTK_cmdTKDateU_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Adds a run of following tickets after the number in txtTKNoB_1. The count includes that
    ''' first ticket, which cmdTKNoB_1 has already added, so the loop adds count - 1 rows. For
    ''' example, "AB00010" with a count of 3 adds the rows for 11 and 12 under the prefix "AB".
    ''' </summary>
    Private Sub cmdInputTKCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInputTKCount.Click
        On Error GoTo ErrHand
        Dim vCount As Integer
        Dim vCheckNo As String = ""
        Dim vCheckNoUB As String = ""
        Dim vCheckNoUE As String = ""
        Dim I As Integer = 0
        Dim vTKNo As String = ""
        Dim vTKNoBase As String = ""
        Dim vMemo As String = ""
        Dim vIdx As Integer = -1


        lblMsg.Text = ""
        vCheckNo = ""
        vCheckNo = txtTKNoB_1.Text
        ' Needs a starting number first; the entry box is cleared after each run.
        If vCheckNo = "" Then
            vMsg = "請先輸入票券號"
            DisplblMsg(Me.lblMsg, vMsg, 0)
            GoTo Finished
        End If
        vTKNo = ""
        If Not frmNumKey.ShowInput(vTKNo, "請輸入回收張數", "") Then
            GoTo Finished
        End If
        ' The keypad text is converted to an integer. Zero is rejected with a message, and a
        ' negative count makes the loop add nothing.
        vCount = CInt(ValFS(vTKNo))
        If vCount = 0 Then
            vMsg = "回收張數不可以為零"
            DisplblMsg(Me.lblMsg, vMsg, 0)
            GoTo Finished
        End If

        vTKNoBase = ""
        vCheckNoUB = ""
        vCheckNoUE = ""
        'Validate TKNo
        vCheckNoUE = Trim(txtTKNoB_1.Text)
        ' The running number is the numeric value of the last five characters, so "AB00010" gives
        ' 10.
        vCheckNoUB = ValFS(RightFS(Trim(txtTKNoB_1.Text), 5))
        ' The prefix is everything before those five characters, "AB" in the example. The number
        ' must be at least five characters long for this split.
        vTKNoBase = LeftFS(Trim(txtTKNoB_1.Text), Len(Trim(txtTKNoB_1.Text)) - 5)
        vMemo = ""
        ' Starts at 1 because the first ticket is already in the grid.
        For I = 1 To vCount - 1
            vMemo = ""
            vTKNo = vTKNoBase & FixLenRightWith0(vCheckNoUB + I, 5)
            vIdx = fgTK.FindRow(vTKNo, 1, 1)
            If vIdx > 0 Then
                vMemo = "重複輸票券號碼"
            Else
                Call AddTK(vTKNo, vMemo)
            End If
        Next
        ' Clears the start box and shows the number of listed tickets, which is the row count
        ' minus the header.
        txtTKNoB_1.Text = ""
        txtTKCount_1.Text = fgTK.Rows - 1
Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTK2_cmdInputTKCount_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Removes the selected row from the redemption list. The serials are renumbered on the next
    ''' AddTK call.
    ''' </summary>
    Private Sub cmdDelET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelET.Click
        On Error GoTo ErrHand
        Dim vRow As Integer = 0

        vRow = fgTK.Row
        ' Row 0 is the header and cannot be removed; an out-of-range selection does nothing.
        If vRow < 1 Or vRow > fgTK.Rows - 1 Then
            GoTo Finished
        End If
        fgTK.RemoveItem(vRow)
        txtTKCount_1.Text = fgTK.Rows - 1

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTK2_cmdDelET_Click")
        GoTo Finished
        Resume Next
    End Sub



    ''' <summary>
    ''' Trims the given number when chkTrimLastDigit is checked, then adds it unless it is already
    ''' listed. The entry box is cleared in Finished whatever the outcome.
    ''' </summary>
    Private Sub CheckTKNoTU(ByVal pvTKNo)
        On Error GoTo ErrHand
        Dim vIdx
        Dim vTmp = pvTKNo

        ' The same last-character trim as the keypad handlers.
        If chkTrimLastDigit.Checked Then
            vTmp = Microsoft.VisualBasic.Mid(vTmp, 1, Microsoft.VisualBasic.Len(vTmp) - 1)
        End If

        vIdx = fgTK.FindRow(vTmp, 1, 1)
        If vIdx > 0 Then
            vMsg = "該票號已重複:" & vTmp
            DisplblMsg(lblMsg, vMsg, 0)
        Else
            Call AddTK(vTmp, "")
            txtTKCount_1.Text = fgTK.Rows - 1
        End If

Finished:
        On Error Resume Next
        ' Runs after both success and error, because Finished is shared.
        txtTKNoB_1.Text = ""
        Exit Sub
ErrHand:
        ErrorProc("fmTK2_CheckTKNoTU")
        GoTo Finished
        Resume Next
    End Sub


    ''' <summary>
    ''' Opens a fresh connection to the ticket host and stores it in mCnt. It returns True only when
    ''' the connection is open; otherwise it shows a message and returns False. Any previous
    ''' connection is closed first.
    ''' </summary>
    Private Function ConnectHost() As Boolean
        On Error GoTo ErrHand
        ConnectHost = False

        ' Closing and dropping the old connection before replacing it means only one host
        ' connection is held at a time.
        If mCnt IsNot Nothing Then
            mCnt.Close()
            mCnt = Nothing
            DoEvents()
        End If
        Dim vDS As String = ""
        ' The login is read from params TKHostUID and TKHostPWD, whose defaults are the built-in one.
        vDS = "DRIVER={PostgreSQL Unicode};DATABASE=BHQ;SERVER=" & mvTKHost & ";PORT=5432;UID=" & goFC.Param("TKHostUID", "db_user") & ";PWD=" & goFC.Param("TKHostPWD", "db_password") & ";"
        ' For these two host values the application's own data source gDS is used instead of the
        ' host string.
        If (mvTKHost = "S") Or (mvTKHost = "(LOCAL)") Then
            vDS = gDS
        End If
        mCnt = New FitsConnection(vDS)
        ' A failed open shows a message and returns False. Callers then stop without showing the
        ' form or running their updates.
        If mCnt.IsOpen = False Then
            vMsg = "無法連線到總部票券資料庫,票券作業不能作業"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo Finished
        End If
        ConnectHost = True

Finished:
        On Error Resume Next
        Exit Function

ErrHand:
        ErrorProc("fmTK2_ConnectHost")
        GoTo Finished
        Resume Next
    End Function

    ''' <summary>
    ''' Prints the rejected tickets from fgErrTK straight to the bill printer, with a header naming
    ''' the store, business date, table and ticket type. Nothing is printed when the grid holds only
    ''' its header row.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        On Error GoTo ErrHand
        Dim vTmp
        Dim vItem
        Dim vLine
        Dim vPrinter

        ' Row 0 is the header, so one row means there is nothing to report.
        If fgErrTK.Rows = 1 Then
            GoTo Finished
        End If

        ' The printer name comes from the registry key BK3/KP/CPrinter; if it is not installed, a
        ' message is shown and nothing is printed.
        vPrinter = GetSetting("BK3", "KP", "CPrinter", "")
        If frmVSPBlank.IsPrinterInstalled(vPrinter) = False Then
            vMsg = "帳單印表機未安裝:" & vPrinter
            DisplblMsg(lblMsg, vMsg, 0)
            GoTo Finished
        End If
        frmVSPBlank.vsp.Device = vPrinter

        Me.Cursor = Cursors.WaitCursor
        Call frmVSPBlank.ResetPage(2, "")
        frmVSPBlank.vsp.StartDoc()
        With frmVSPBlank.vsp
            .MarginLeft = 400
            .MarginTop = 700
            .FontName = "細明體"
            .FontBold = True
            .FontSize = 12
            .LineSpacing = 100
            .SpaceBefore = 20

            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
            .Paragraph = "票券回收異常表"

            .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftBottom
            .Paragraph = "店名: " & gStoreID
            .Paragraph = "營業日: " & gOPDate
            .Paragraph = "桌次:" & mvOrderPID
            .Paragraph = "票券別:" & txtTKDscp2.Text


            ' Table rows are text with "|" between cells and ";" at the end, so each row below is
            ' built in that form. Every printed line is also passed to AddFGLine.
            .TableSep = "|;"
            frmVSPBlank.fvHeader = "票券回收異常表"
            frmVSPBlank.AddFGLine("票券回收異常表")
            frmVSPBlank.AddFGLine("店名: " & gStoreID)
            frmVSPBlank.AddFGLine("營業日: " & gOPDate)
            frmVSPBlank.AddFGLine("桌次:" & mvOrderPID)
            frmVSPBlank.AddFGLine("票券別:" & txtTKDscp2.Text)


            .CurrentY = .CurrentY + 200
            .FontBold = False
            .FontSize = 10
            .MarginLeft = 350
            ' Column layout: "<" means left-aligned, followed by each column's width.
            vTmp = "<1200|<2200;"
            vItem = "票券號|異常原因;"
            .AddTable(vTmp, "", vItem)
            frmVSPBlank.AddFGLine(vItem)
            .CurrentY = .CurrentY + 10

        End With

        With frmVSPBlank.vsp
            ' Row 0 of fgErrTK is skipped as the header; each data row becomes one table row.
            For vLine = 1 To fgErrTK.Rows - 1
                vItem = ""
                vItem = vItem & fgErrTK(vLine, 0) & "|"
                vItem = vItem & fgErrTK(vLine, 1) & ";"
                .AddTable(vTmp, "", vItem)
                frmVSPBlank.AddFGLine(vItem)
            Next
            .EndDoc()
            ' Printed directly with no preview, unlike the daily report, which opens a dialog.
            .PrintDoc()
        End With
        Me.Cursor = Cursors.Arrow

Finished:
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Exit Sub
ErrHand:
        ErrorProc("fmTK_cmdPrint_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds the daily ticket report for gStoreID on gOPDate and opens it in the frmVSPBlank
    ''' dialog. It has four parts: counts sold by type, sale batches with their number ranges and a
    ''' total, counts redeemed by type, then the redeemed tickets listed one per row, followed by
    ''' the tickets marked 'V'. Every query runs on mCnt, so one of the Show calls must already have
    ''' connected.
    ''' </summary>
    Private Sub cmdPrintCGCU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintCGCU.Click
        On Error GoTo ErrHand
        Dim vTmp
        Dim vHeader
        Dim vItem
        Dim vRS As FitsRS
        Dim vCSNO
        Dim vTKBatch
        Dim vCSNOPre
        Dim vTKType
        Dim vTKDscp
        Dim vTKRemark
        Dim vTKNo
        Dim vTKNoB
        Dim vTKNoE
        Dim vSV As FitsRS
        Dim vTotal
        Dim vQty
        Dim vPrinter

        vPrinter = GetSetting("BK3", "KP", "CPrinter", "")
        If frmVSPBlank.IsPrinterInstalled(vPrinter) = False Then
            vMsg = "帳單印表機未安裝:" & vPrinter
            DisplblMsg(lblMsg, vMsg, 0)
            GoTo Finished
        End If
        frmVSPBlank.vsp.Device = vPrinter

        Me.Cursor = Cursors.WaitCursor
        ' The page is reset before StartDoc, so the margins and fonts set below apply to a clean
        ' document.
        Call frmVSPBlank.ResetPage(5, "")
        frmVSPBlank.vsp.StartDoc()
        With frmVSPBlank.vsp
            .MarginLeft = 200
            .MarginTop = 700
            .FontName = "細明體"
            .FontBold = True
            .FontSize = 12
            .LineSpacing = 100
            .SpaceBefore = 20

            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
            .Paragraph = "當日票券明細表"


            .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftBottom
            .Paragraph = "店名: " & gStoreID
            .Paragraph = "營業日: " & gOPDate

            ' This report separates cells with "#" instead of "|".
            .TableSep = "#;"
            frmVSPBlank.fvHeader = "當日票券明細表"
            frmVSPBlank.AddFGLine("當日票券明細表")
            frmVSPBlank.AddFGLine("店名: " & gStoreID)
            frmVSPBlank.AddFGLine("營業日: " & gOPDate)

            .CurrentY = .CurrentY + 200
            .FontSize = 9
            .FontBold = False
            ' Tickets sold today per type: TK_I rows whose issue date and issuing store match.
            mCnt.SQL = "Select tktype , count(*) as sumTK From TK_I "
            mCnt.SQL = mCnt.SQL & " Where TKDateS = " & QuotDate(gOPDate, "")
            mCnt.SQL = mCnt.SQL & "   And StoreID = " & QuotStr(gStoreID, False)
            mCnt.SQL = mCnt.SQL & " group by TKtype "
            mCnt.SQL = mCnt.SQL & " Order by TKtype "
            vRS = mCnt.Execute("", 0)
            vTmp = "<800#<1500#>900;"
            vHeader = "類別#說明#售出張數;"
            .AddTable(vTmp, "", vHeader)
            frmVSPBlank.AddFGLine(vHeader)
            Do While vRS.EOF = False
                vTKType = vRS("TKType") & ""
                vQty = Val(vRS("sumTK") & "")
                ' The type description comes from code type TKType1 and is left blank when the
                ' code is not found.
                If Not GetCodeDscp("TKType1", vTKType, vTKDscp, "", Nothing) Then
                    vTKDscp = ""
                End If
                vItem = vTKType
                vItem = vItem & "#" & vTKDscp
                vItem = vItem & "#" & vQty & ";"
                Call .AddTable(vTmp, vHeader, vItem, "", "", True)
                frmVSPBlank.AddFGLine(vItem)
                vRS.MoveNext()
            Loop

            .CurrentY = .CurrentY + 200
            vTmp = "<1400#<500#>1400;"
            vHeader = "售券單號#類#售券券號;"
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taRightBottom
            ' One row per sale header of the day. For each one, the queries below collect its
            ' remark, range and quantity from TK_I.
            mCnt.SQL = "Select tktype, csno , tkbatch From TK_H "
            mCnt.SQL = mCnt.SQL & " Where TKDateS = " & QuotDate(gOPDate, "")
            mCnt.SQL = mCnt.SQL & "   And StoreID = " & QuotStr(gStoreID, False)
            mCnt.SQL = mCnt.SQL & " Order by  TKType"
            vRS = mCnt.Execute("", 0)
            If vRS.EOF = False Then
                Call .AddTable(vTmp, "", vHeader)
                frmVSPBlank.AddFGLine(vHeader)
            End If
            vCSNOPre = ""
            vTotal = 0
            Do While vRS.EOF = False
                vCSNO = vRS("CSNO") & ""
                vTKBatch = vRS("TKBatch") & ""
                vTKType = vRS("TKType") & ""
                ' Only the first remark returned is used, even if the batch's items carry several
                ' different remarks.
                mCnt.SQL = "select distinct tkremark from TK_i "
                mCnt.SQL = mCnt.SQL & " where StoreID = " & QuotStr(gStoreID, False)
                mCnt.SQL = mCnt.SQL & " and csno = " & QuotStr(vCSNO, False)
                mCnt.SQL = mCnt.SQL & " and tkbatch = " & QuotStr(vTKBatch, False)
                vSV = mCnt.Execute("", 0)
                If vSV.EOF Then
                    vTKRemark = ""
                Else
                    vTKRemark = vSV("TKRemark") & ""
                End If

                ' The largest and smallest TKNo of the batch are printed as "start-end".
                mCnt.SQL = "select Max(TKNo) as TKNO from tk_i "
                mCnt.SQL = mCnt.SQL & " where StoreID = " & QuotStr(gStoreID, False)
                mCnt.SQL = mCnt.SQL & " and csno = " & QuotStr(vCSNO, False)
                mCnt.SQL = mCnt.SQL & " and tkbatch = " & QuotStr(vTKBatch, False)
                vSV = mCnt.Execute("", 0)
                If vSV.EOF Then
                    vTKNoE = ""
                Else
                    vTKNoE = vSV("TKNo") & ""
                End If

                ' This query and the count below pass their SQL to Execute directly, while the
                ' earlier ones set mCnt.SQL and pass an empty string.
                vSQL = "select min(TKNo) as TKNO from tk_i "
                vSQL = vSQL & " where StoreID = " & QuotStr(gStoreID, False)
                vSQL = vSQL & " and csno = " & QuotStr(vCSNO, False)
                vSQL = vSQL & " and tkbatch = " & QuotStr(vTKBatch, False)
                vSV = mCnt.Execute(vSQL, 0)
                If vSV.EOF Then
                    vTKNoB = ""
                Else
                    vTKNoB = vSV("TKNo") & ""
                End If
                ' The item count of each batch is added to the total printed under the sale list.
                vSQL = "select count(*) as TKQty from tk_i "
                vSQL = vSQL & " where StoreID = " & QuotStr(gStoreID, False)
                vSQL = vSQL & " and csno = " & QuotStr(vCSNO, False)
                vSQL = vSQL & " and tkbatch = " & QuotStr(vTKBatch, False)
                vSV = mCnt.Execute(vSQL, 0)
                If vSV.EOF Then
                    vQty = 0
                Else
                    vQty = Val(vSV("TKQty") & "")
                End If

                vItem = vTKRemark & "#"
                vItem = vItem & vTKType & "#"
                vItem = vItem & vTKNoB & "-" & vTKNoE & ";"
                Call .AddTable(vTmp, vHeader, vItem, "", "", True)
                frmVSPBlank.AddFGLine(vItem)
                ' The total row is printed only when at least one batch was counted.
                vTotal = vTotal + vQty
                vCSNOPre = vTKRemark
                vRS.MoveNext()
            Loop
            If vTotal > 0 Then
                vItem = "合計張數#" & vTotal & ";"
                Call .AddTable(vTmp, vHeader, vItem, "", "", True)
                frmVSPBlank.AddFGLine(vItem)
            End If


            .CurrentY = .CurrentY + 200
            .FontSize = 9
            .FontBold = False
            ' Redemptions of the day: TK_I rows redeemed today in this store, counted by type.
            goFC.SQL = "Select tktype , count(*) as sumTK From TK_I "
            goFC.SQL = goFC.SQL & " Where TKDateU = " & QuotDate(gOPDate, "")
            goFC.SQL = goFC.SQL & "   And UStoreID = " & QuotStr(gStoreID, False)
            ' Rows marked 'V' are left out here and listed in a separate section at the end.
            goFC.SQL = goFC.SQL & "   And DelMark <> 'V' "
            goFC.SQL = goFC.SQL & " group by TKtype "
            goFC.SQL = goFC.SQL & " Order by TKtype "
            ' The redemptions are on the ticket host, as the list below them.
            vRS = mCnt.Execute(goFC.SQL, 0)
            vTmp = "<800#<1500#>900;"
            vHeader = "類別#說明#抵用張數;"
            Call .AddTable(vTmp, "", vHeader)
            frmVSPBlank.AddFGLine(vHeader)
            Do While vRS.EOF = False

                vTKType = vRS("TKType") & ""
                vQty = Val(vRS("sumTK") & "")

                If Not GetCodeDscp("TKType1", vTKType, vTKDscp, "", Nothing) Then
                    vTKDscp = ""
                End If
                vItem = vTKType
                vItem = vItem & "#" & vTKDscp
                vItem = vItem & "#" & vQty & ";"
                Call .AddTable(vTmp, vHeader, vItem, "", "", True)
                frmVSPBlank.AddFGLine(vItem)
                vRS.MoveNext()
            Loop


            .CurrentY = .CurrentY + 200
            vTmp = "<1400#<500#>1400;"
            vHeader = "抵用單號#類#抵用券號;"
            ' Every redeemed ticket of the day as one row: CheckNo under the redemption number,
            ' then type and ticket number, with a running count for the total.
            vSQL = "Select * From TK_I "
            vSQL = vSQL & " Where TKDateU = " & QuotDate(gOPDate, "")
            vSQL = vSQL & "   And UStoreID = " & QuotStr(gStoreID, False)
            vSQL = vSQL & "   And DelMark <> 'V' "
            vSQL = vSQL & " Order by TKType,TKNo , CheckNo "
            vRS = mCnt.Execute(vSQL, 0)

            If vRS.EOF = False Then
                Call .AddTable(vTmp, "", vHeader)
                frmVSPBlank.AddFGLine(vHeader)
            End If
            vCSNOPre = ""
            vTotal = 0
            Do While vRS.EOF = False

                ' CheckNo fills the first column; TKNo is printed as the ticket number.
                vTKNo = vRS("CheckNo") & ""
                vTKNoE = vRS("TKNo") & ""
                vTKType = vRS("TKType") & ""

                vItem = vTKNo & "#"
                vItem = vItem & vTKType & "#"
                vItem = vItem & vTKNoE & ";"
                Call .AddTable(vTmp, vHeader, vItem, "", "", True)
                frmVSPBlank.AddFGLine(vItem)
                vTotal = vTotal + 1
                vCSNOPre = vTKNo
                vRS.MoveNext()
            Loop
            If vTotal > 0 Then
                vItem = "合計張數#" & vTotal & ";"
                Call .AddTable(vTmp, vHeader, vItem, "", "", True)
                frmVSPBlank.AddFGLine(vItem)
            End If

            .CurrentY = .CurrentY + 200
            .FontSize = 11
            .FontBold = False
            vTmp = "<1700#>1500;"
            vHeader = "抵用單號#抵用券號;"
            ' Redeemed rows marked 'V', ordered by CheckNo so that rows sharing a CheckNo sit
            ' together.
            vSQL = "Select * From TK_I "
            vSQL = vSQL & " Where TKDateU = " & QuotDate(gOPDate, "")
            vSQL = vSQL & "   And UStoreID = " & QuotStr(gStoreID, False)
            vSQL = vSQL & "   And DelMark = 'V' "
            vSQL = vSQL & " Order by CheckNo "
            vRS = mCnt.Execute(vSQL, 0)
            If vRS.EOF = False Then
                Call .AddTable(vTmp, "", vHeader)
                frmVSPBlank.AddFGLine(vHeader)
            End If
            vCSNOPre = ""
            vTotal = 0
            Do While vRS.EOF = False

                vTKNo = vRS("CheckNo") & ""
                vTKNoE = vRS("TKNo") & ""
                ' A CheckNo repeated from the previous row is replaced by a same-as-above marker.
                ' vCSNOPre starts empty, so the first row always shows its number.
                If vTKNo = vCSNOPre Then
                    vItem = "(同上)#"
                Else
                    vItem = vTKNo & "#"
                End If
                vItem = vItem & vTKNoE & ";"
                Call .AddTable(vTmp, vHeader, vItem, "", "", True)
                frmVSPBlank.AddFGLine(vItem)
                vTotal = vTotal + 1
                vCSNOPre = vTKNo
                vRS.MoveNext()
            Loop
            If vTotal > 0 Then
                vItem = "合計張數#" & vTotal & ";"
                Call .AddTable(vTmp, vHeader, vItem, "", "", True)
                frmVSPBlank.AddFGLine(vItem)
            End If

            .EndDoc()

        End With
        Me.Cursor = Cursors.Arrow
        ' Opens the finished document as a modal preview instead of printing it.
        frmVSPBlank.ShowDialog()

Finished:
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Exit Sub

ErrHand:
        ErrorProc("fmTK_cmdPrintCGCU_Click")
        GoTo Finished
        Resume Next
    End Sub
    ''' <summary>
    ''' Sale entry point. It connects to the host, shows only the sale tab, pre-fills price, issue
    ''' date and ticket type for the item, and runs the form modally. When cmdExec succeeds, it
    ''' returns True with the trimmed start and end and the count through the ByRef arguments;
    ''' otherwise those come back empty and zero.
    ''' </summary>
    Public Function ShowFormTS(ByVal pvOrderPID, ByVal pvItemName, ByVal pvPrice, ByRef pvCount, ByRef pvTKNoB, ByRef pvTKNoE) As Boolean
        On Error GoTo ErrHand
        Dim vRS As FitsRS
        Dim vTKNoB
        Dim vTKNoE
        ShowFormTS = False
        Dim vMsg As String = ""

        mbOK = False
        ' The host is read once and cached. A missing TKHost parameter shows a message and returns
        ' False.
        If mvTKHost = "" Then
            mvTKHost = goFC.Param("TKHost", "")
            If mvTKHost = "" Then
                vMsg = _T("未設定票券主機(TKHost)", "")
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo Finished
            End If
        End If

        If Not ConnectHost() Then
            GoTo Finished
        End If

        Me.TabPage.TabPages(tabPage_TS).Visible = True
        Me.TabPage.TabPages(tabPage_TU).Visible = False
        Me.TabPage.SelectedIndex = tabPage_TS

        mvItemName = pvItemName
        txtTKType.Text = ""
        txtTKDscp.Text = ""
        txtTKNoB.Text = ""
        txtTKNoE.Text = ""
        txtTKDateS.Text = ""
        txtTKValidDate.Text = ""
        txtTKPrice.Text = ""
        txtTKAmt.Text = ""
        txtTKCount.Text = ""
        ' The customer remark is kept for repeated sales on the same order and cleared when the
        ' order changes.
        If mvOrderPID = "" Or mvOrderPID <> pvOrderPID Then
            mvOrderPID = pvOrderPID
            txtTKCust.Text = ""
        End If

        ' A blank item name returns False without showing the form.
        If Trim(pvItemName) = "" Then
            GoTo Finished
        End If
        txtTKPrice.Text = ValFS(pvPrice)
        txtTKAmt.Text = ""
        txtTKDateS.Text = gOPDate
        ' The ticket type is the xxCode row of code type TKTYPE, compared upper-cased, whose
        ' description equals the item name exactly. If none matches, the type stays blank and
        ' cmdExec refuses the sale.
        mCnt.SQL = "Select * from xxCode "
        mCnt.SQL = mCnt.SQL & " Where upper(codetype) = 'TKTYPE' "
        mCnt.SQL = mCnt.SQL & "   and Dscp = " & QuotStr(pvItemName, False)
        vRS = mCnt.Execute("", 0)
        If Not vRS.EOF Then
            txtTKType.Text = vRS("Code") & ""
            txtTKDscp.Text = pvItemName
            txtTKCount.Text = "0"
        End If

        Call CCenterForm(Me)
        Me.ShowDialog()

        ' Count is read back as the value of the count field, which cmdExec sets to 1 for a single
        ' ticket.
        If mbOK Then
            vTKNoB = Trim(txtTKNoB.Text)
            vTKNoE = Trim(txtTKNoE.Text)
            pvTKNoB = vTKNoB
            pvTKNoE = vTKNoE
            pvCount = Val(txtTKCount.Text)
        Else
            pvTKNoB = ""
            pvTKNoE = ""
            pvCount = 0
            GoTo Finished
        End If

        ShowFormTS = True

Finished:
        On Error Resume Next
        Exit Function

ErrHand:
        ErrorProc("fmTK_ShowFormTS")
        GoTo Finished
        Resume Next
    End Function

    ''' <summary>
    ''' Redemption entry point. It empties both grids, shows only the redemption tab and derives the
    ''' ticket type from the item name. After the dialog, it returns the number of rows marked "OK"
    ''' and the lowest and highest of their ticket numbers through the ByRef arguments.
    ''' </summary>
    Public Function ShowFormTU(ByVal pvOrderPID, ByVal pvItemName, ByRef pvCount, ByRef pvTKNoB, ByRef pvTKNoE) As Boolean
        On Error GoTo ErrHand
        Dim vRS As FitsRS
        Dim vItem
        Dim vTKNo As String
        Dim vTRow As Integer

        mbOK = False
        ' Unlike ShowFormTS, a missing host returns False without a message.
        If mvTKHost = "" Then
            mvTKHost = goFC.Param("TKHost", "")
            If mvTKHost = "" Then
                GoTo Finished
            End If
        End If

        If Not ConnectHost() Then
            GoTo Finished
        End If

        ' Grids are reset to their header rows, so nothing from an earlier redemption carries
        ' over.
        fgErrTK.Rows = 1
        fgTK.Rows = 1
        Me.TabPage.TabPages(tabPage_TS).Visible = False
        Me.TabPage.TabPages(tabPage_TU).Visible = True
        Me.TabPage.SelectedIndex = tabPage_TU

        Me.cmdTKNoB_1.Enabled = True
        Me.cmdUse.Enabled = True
        txtTKNoB_1.Text = ""
        txtTKCount_1.Text = ""
        ' The order id is kept only for the exception report header; redemption clears no remark.
        If mvOrderPID = "" Or mvOrderPID <> pvOrderPID Then
            mvOrderPID = pvOrderPID
        End If
        mvItemName = pvItemName

        txtTKDateU.Text = gOPDate
        ' The type description is the item name without its last two characters, so "ABCDE" is
        ' looked up as "ABC". The name needs at least two characters.
        vItem = Microsoft.VisualBasic.Mid(pvItemName, 1, Len(pvItemName) - 2)
        mCnt.SQL = "Select * from xxCode "
        mCnt.SQL = mCnt.SQL & " Where upper(codetype) = 'TKTYPE' "
        mCnt.SQL = mCnt.SQL & "   and Dscp = " & QuotStr(vItem, False)
        vRS = mCnt.Execute("", 0)
        If Not vRS.EOF Then
            txtTKType2.Text = vRS("Code") & ""
            txtTKDscp2.Text = vItem
        End If

        Call CCenterForm(Me)
        Me.ShowDialog()

        ' Only rows marked "OK" by cmdUse count; rows with an error status are skipped.
        If mbOK Then
            pvTKNoB = ""
            pvTKNoE = ""
            pvCount = 0
            ''TKNo,CheckNo
            For vTRow = 1 To fgTK.Rows - 1
                vTKNo = fgTK(vTRow, 1)
                ' Rows whose status is not "OK" are passed over by Continue For.
                If fgTK(vTRow, 2) <> "OK" Then
                    Continue For
                End If
                pvCount = pvCount + 1
                If pvTKNoB = "" And pvTKNoE = "" Then
                    pvTKNoB = vTKNo
                    pvTKNoE = vTKNo
                Else
                    ' Bounds are compared as strings, so numbers of unequal length order by
                    ' character, not by value. For example, "A00012", "A00009" and "A00015" give a
                    ' start of A00009, an end of A00015 and a count of 3.
                    If vTKNo > pvTKNoE Then
                        pvTKNoE = vTKNo
                    End If
                    If vTKNo < pvTKNoB Then
                        pvTKNoB = vTKNo
                    End If
                End If
            Next

        Else
            pvTKNoB = ""
            pvTKNoE = ""
            pvCount = 0
            GoTo Finished
        End If

        ShowFormTU = True

Finished:
        On Error Resume Next
        Exit Function

ErrHand:
        ErrorProc("fmTK_ShowFormTS")
        GoTo Finished
        Resume Next
    End Function

    ''' <summary>
    ''' Runs initForm again when the form loads, after the constructor has already run it once.
    ''' </summary>
    Private Sub fmTK2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call initForm()
    End Sub

    ''' <summary>
    ''' Shared by the issue-date and expiry-date boxes. The typed text goes through DateAddSep, and
    ''' a result that is still not a date shows a message and cancels, which keeps focus in the box.
    ''' Empty text is allowed.
    ''' </summary>
    Private Sub txtTKDateS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTKDateS.Validating, txtTKValidDate.Validating
        On Error GoTo ErrHand
        Dim vTB As TextBox
        Dim vDate As String

        vTB = TryCast(sender, TextBox)
        vDate = vTB.Text.Trim()
        If vDate = "" Then
            Exit Sub
        End If
        ' The converted text is written back only when it parses as a date.
        vDate = DateAddSep(vDate)
        If Not IsDate(vDate) Then
            DisplblMsg(lblMsg, "日期格式錯誤", 0)
            ' Cancelling the validation keeps the user in the box until a valid date or an empty
            ' value is entered.
            e.Cancel = True
            Exit Sub
        End If
        vTB.Text = vDate

        Exit Sub
ErrHand:
        ErrorProc("txtTKDateS_Validating")
        Exit Sub
        Resume Next
    End Sub


    ''' <summary>
    ''' Shared focus handler: selecting all the text lets a new value overwrite the old one.
    ''' </summary>
    Private Sub txtTKNoB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTKNoB.GotFocus, txtTKNoE.GotFocus, txtTKDateS.GotFocus, txtTKCust.GotFocus, txtTKNoB_1.GotFocus, txtTKValidDate.GotFocus, txtTKDateU.GotFocus
        Dim vTB As TextBox

        vTB = TryCast(sender, TextBox)
        vTB.SelectAll()

    End Sub

    ''' <summary>
    ''' Recomputes count and amount when a start number is typed by hand, in the same way as the
    ''' keypad handler.
    ''' </summary>
    Private Sub txtTKNoB_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTKNoB.Validating
        On Error GoTo ErrHand
        If Trim(txtTKNoB.Text) = "" Then
            GoTo Finished
        End If

        txtTKNoB.Text = Trim(txtTKNoB.Text)
        txtTKCount.Text = CalcTKCount(txtTKNoB.Text, txtTKNoE.Text)
        txtTKAmt.Text = ValFS(txtTKPrice.Text) * ValFS(txtTKCount.Text)

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTK_txtTKNoB_Validate")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Same recomputation when the end number is edited.
    ''' </summary>
    Private Sub txtTKNoE_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTKNoE.Validating
        On Error GoTo ErrHand

        If Trim(txtTKNoE.Text) = "" Then
            GoTo Finished
        End If


        txtTKNoE.Text = Trim(txtTKNoE.Text)
        txtTKCount.Text = CalcTKCount(txtTKNoB.Text, txtTKNoE.Text)
        txtTKAmt.Text = ValFS(txtTKPrice.Text) * ValFS(txtTKCount.Text)

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTK_txtTKNoE_Validate")
        GoTo Finished
        Resume Next
    End Sub
    ''' <summary>
    ''' Saves the checkbox state to the registry under BK3/WS as "Y" or "N", so initForm restores it
    ''' next time.
    ''' </summary>
    Private Sub chkTrimLastDigit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTrimLastDigit.CheckedChanged
        If chkTrimLastDigit.Checked Then
            SaveSetting("BK3", "WS", "chkTrimLastDigit", "Y")
        Else
            SaveSetting("BK3", "WS", "chkTrimLastDigit", "N")
        End If
    End Sub

    ''' <summary>
    ''' Commits a sale. It validates the fields, checks that the range lies in exactly one issue
    ''' record in TK_C and that no ticket in it exists in TK_I, and takes an unused batch number. It
    ''' then writes one TK_H header and one TK_I row per ticket number, sets mbOK and hides the form
    ''' so ShowFormTS can return the range.
    ''' </summary>
    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        On Error GoTo ErrHand
        Dim vRS As FitsRS

        ' Each required field is checked in turn; the first one missing shows a message, takes
        ' focus and stops.
        If Trim(txtTKType.Text) = "" Then
            vMsg = "需輸入券別"
            frmMsg.ShowMsg(vMsg, "", False)
            txtTKType.Focus()
            GoTo Finished
        End If
        If Trim(txtTKNoB.Text) = "" Then
            vMsg = "需輸入起號"
            frmMsg.ShowMsg(vMsg, "", False)
            txtTKNoB.Focus()
            GoTo Finished
        End If
        ' A missing end makes this a single-ticket sale: end = start, count 1, amount = price.
        If Trim(txtTKNoE.Text) = "" Then
            txtTKNoE.Text = txtTKNoB.Text
            txtTKCount.Text = 1
            txtTKAmt.Text = Val(txtTKPrice.Text) * 1
        Else
            ' Compared by running number as CalcTKCount does, so prefixed numbers compare too.
            If CalcTKCount(Trim(txtTKNoB.Text), Trim(txtTKNoE.Text)) = 0 Then
                vMsg = "起號不應該大於迄號"
                frmMsg.ShowMsg(vMsg, "", False)
                txtTKNoB.Focus()
                GoTo Finished
            End If
        End If
        If Trim(txtTKDateS.Text) = "" Then
            vMsg = "需輸入發行日期"
            frmMsg.ShowMsg(vMsg, "", False)
            txtTKDateS.Focus()
            GoTo Finished
        End If
        If Not IsDate(txtTKDateS.Text) Then
            vMsg = "發行日必須為日期型態"
            frmMsg.ShowMsg(vMsg, "", False)
            txtTKDateS.Focus()
            GoTo Finished
        End If

        Dim vCount As Integer
        Dim vTKNoB
        Dim vTKNoE
        Dim vCSNO
        Dim vBase = ""
        Dim vTU
        Dim vTS
        Dim vTKBatch
        Dim vQty
        Dim vOPDate
        Dim I

        ' Fixed-length path: both numbers are read as plain values and padded to mvTKFixedLens. No
        ' prefix is kept, so vBase stays empty.
        If mvTKFixedLens > 0 Then
            vTS = Val(Trim(txtTKNoB.Text))
            vTU = Val(Trim(txtTKNoE.Text))
            vTKNoB = FixLenRightWith0(vTS, mvTKFixedLens)
            vTKNoE = FixLenRightWith0(vTU, mvTKFixedLens)
        Else
            vTKNoB = Trim(txtTKNoB.Text)
            vTKNoE = Trim(txtTKNoE.Text)
            ' Prefix path: the running numbers are the values of the last five characters; for
            ' example, "AB00010"–"AB00014" gives 10 and 14.
            vTS = ValFS(RightFS(Trim(txtTKNoB.Text), 5))
            vTU = ValFS(RightFS(Trim(txtTKNoE.Text), 5))
            ' The prefix is taken from the start text, cut at the end text's length minus five.
            ' The length check below makes both lengths equal, so "AB" in the example.
            vBase = LeftFS(Trim(txtTKNoB.Text), Len(Trim(txtTKNoE.Text)) - 5)
        End If
        ' The range checks in SQL compare text, which only orders ticket numbers correctly when
        ' both ends have the same length.
        If Len(vTKNoB) <> Len(vTKNoE) Then
            vMsg = "票券起號和迄號的長度不同"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo Finished
        End If

        'Validate TKNo
        mCnt.SQL = "Select count(*) as TRec from TK_C "
        ' Counts issue records of this type whose range overlaps the requested one (record start ≤
        ' end and record end ≥ start). The records are limited to numbers of the same length, so
        ' 00001–00100 overlaps a request of 00090–00110.
        mCnt.SQL = mCnt.SQL & " Where TKNob <= " & QuotStr(vTKNoE, False)
        mCnt.SQL = mCnt.SQL & "   and TKNoE >= " & QuotStr(vTKNoB, False)
        mCnt.SQL = mCnt.SQL & "   and TKType = " & QuotStr(txtTKType.Text, False)
        mCnt.SQL = mCnt.SQL & "   and len(tknob) = " & Len(vTKNoB)
        vRS = mCnt.Execute("", 0)
        ' No overlapping issue record means the numbers were never issued, so the sale stops.
        vQty = Val(vRS("TRec") & "")
        If vQty = 0 Then
            vMsg = "找不到票券發行資料"
            frmMsg.ShowMsg(vMsg, "", False)
            WriteLog(vSQL)
            GoTo Finished
        End If
        '检查所有缴款单中是否有起迄范围包含目前销售票据起迄号的有效缴款单
        '如果有而且只有一张, CSNO 存在 vCSNO ,否则提示并退出
        vSQL = "Select CSNO , TKNoB , TKNoE  from TK_C "
        ' Fetches the overlapping issue records ordered by start. The CSNO of the first one is
        ' taken for the header.
        vSQL = vSQL & " Where TKNoB <= " & QuotStr(vTKNoE, False)
        vSQL = vSQL & "   and TKNoE >= " & QuotStr(vTKNoB, False)
        vSQL = vSQL & "   and TKType = " & QuotStr(txtTKType.Text, False)
        vSQL = vSQL & " Order by TKNoB "
        vRS = mCnt.Execute(vSQL, 0)
        vCSNO = vRS("CSNO") & ""
        ' More than one overlapping record lists each range in the message and stops, so the user
        ' must sell each part separately.
        If vQty > 1 Then
            vMsg = "找到" & vQty & "筆票券發行資料，請分開售出"
            Do While vRS.EOF = False
                vTKNoB = vRS("TKNoB") & ""
                vTKNoE = vRS("TKNoE") & ""
                vMsg = vMsg & vbCrLf & vTKNoB & "-" & vTKNoE
                vRS.MoveNext()
            Loop
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo Finished
        End If
        ' Any existing TK_I row in the range means part of it is already sold; the whole sale is
        ' refused.
        vSQL = "Select  TKNo , TKDateU , StoreID from TK_I "
        vSQL = vSQL & " Where TKNo <= " & QuotStr(vTKNoE, False)
        vSQL = vSQL & "   and TKNo >= " & QuotStr(vTKNoB, False)
        vSQL = vSQL & "   and TKType = " & QuotStr(txtTKType.Text, False)
        vSQL = vSQL & " Order by TKNo "
        vRS = mCnt.Execute(vSQL, 0)

        ' A non-empty result set means at least one ticket in the range is already recorded.
        If vRS.EOF = False Then
            vMsg = "有票券巳售出，請重新檢查票號"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo Finished
        End If

        ' The year and month of the business date form the key for the batch number series.
        vOPDate = FormatFS(CVDate(gOPDate), "YYYYMM")
NewNumber:

        vCount = 0
        ' GetNextXXNo supplies the next batch number. If that batch already exists for this store,
        ' control jumps back to NewNumber and asks for another.
        If Not goFC.GetNextXXNo("TK", vOPDate, vCount, vTKBatch) Then
            vMsg = "編號作業錯誤!"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo Finished
        End If
        vSQL = "Select tkbatch From tk_h"
        vSQL = vSQL & " WHERE TKBatch = " & QuotStr(vTKBatch, False)
        vSQL = vSQL & " and storeid =  " & QuotStr(gStoreID, False)
        vRS = mCnt.Execute(vSQL, 0)
        ' A found row means the batch is taken, so the number is drawn again.
        If Not vRS.EOF Then
            GoTo NewNumber
        End If

        ' The header carries the range, dates, count, price and amount from the form. The customer
        ' remark goes into Remark, while TKCust and the contact fields are written blank.
        Dim vHRec As New TK_H
        Dim vIRec As New TK_I

        vHRec.CSNO = vCSNO
        vHRec.TKBatch = vTKBatch
        vHRec.TKType = txtTKType.Text
        vHRec.TKDscp = txtTKDscp.Text
        vHRec.TKNoB = vTKNoB
        vHRec.TKNoE = vTKNoE
        vHRec.TKDateS = txtTKDateS.Text
        vHRec.TKValidDate = txtTKValidDate.Text
        vHRec.TKCount = ValFS(txtTKCount.Text)
        vHRec.TKPrice = ValFS(txtTKPrice.Text)
        vHRec.TKAmt = ValFS(txtTKAmt.Text)
        vHRec.TKCust = ""
        vHRec.StoreID = gStoreID
        vHRec.Remark = txtTKCust.Text
        vHRec.ADDR1 = ""
        vHRec.ADDR2 = ""
        vHRec.Mobile = ""
        vHRec.Zip = ""
        vHRec.TEL1 = ""
        vHRec.TEL2 = ""
        ' If the header insert fails, the item rows are not written and mbOK stays False.
        If Not vHRec.AddNew(mCnt) Then
            GoTo Finished
        End If

        ' Every item copies CSNO, batch, type, price and issue date from the header.
        vIRec.CSNO = vHRec.CSNO
        vIRec.TKBatch = vHRec.TKBatch
        vIRec.TKType = vHRec.TKType
        vIRec.StoreID = gStoreID
        vIRec.TKPrice = vHRec.TKPrice
        vIRec.TKDateS = vHRec.TKDateS
        ' Blank UStoreID and TKDateU mark a ticket as not yet redeemed; cmdUse rejects any row
        ' where either is filled.
        vIRec.UStoreID = ""
        vIRec.TKDateU = ""

        ' One item per running number from start to end; in the example, AB00010 to AB00014 gives
        ' five rows.
        For I = vTS To vTU
            If vBase <> "" Then
                vIRec.TKNo = vBase & Format(I, "00000")
            Else
                ' Without a prefix, the number is padded to the fixed length, or else to the
                ' length of the start number.
                If mvTKFixedLens <> 0 Then
                    vIRec.TKNo = FixLenRightWith0(I, mvTKFixedLens)
                Else
                    vIRec.TKNo = FixLenRightWith0(I, Len(vTKNoB))
                End If
            End If
            ' A failed item insert stops the loop; rows inserted before it stay, and the form
            ' stays open with mbOK False.
            If Not vIRec.AddNew(mCnt) Then
                GoTo Finished
            End If

        Next

        ' Success: the flag is set and the form hidden, so ShowDialog returns and ShowFormTS reads
        ' the fields.
        mbOK = True
        Me.Hide()

Finished:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmTK_cmdSale_Click")
        GoTo Finished
        Resume Next
    End Sub

    ''' <summary>
    ''' Commits a redemption. A first pass checks each unchecked row against TK_C and TK_I and
    ''' records any rejection in both grids. The user then confirms before a partial redemption.
    ''' Accepted rows are updated with this store and the redemption date and marked "OK". The form
    ''' hides only when nothing was rejected; otherwise it stays open with entry disabled so the
    ''' exception report can be printed.
    ''' </summary>
    Private Sub cmdUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUse.Click
        On Error GoTo ErrHand
        Dim vRS As FitsRS
        Dim vCSNO, vTKNo, vCSNO2
        Dim vCheckTKUse As String
        Dim vCount
        Dim vRow As Integer
        Dim vRowsOK
        Dim vOK
        Dim vTKBatch
        Dim vTKBatchX

        ' The exception grid is cleared for each run, so it lists only rejections found in this
        ' run.
        fgErrTK.Rows = 1
        If txtTKType2.Text = "" Then
            vMsg = "票券類型設定錯誤-" & Microsoft.VisualBasic.Mid(mvItemName, 1, Len(mvItemName) - 2)
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo Finished
        End If
        If fgTK.Rows = 1 Then
            vMsg = "需輸入票券號碼"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo Finished
        End If
        If Trim(txtTKDateU.Text) = "" Then
            vMsg = "需回收日期"
            frmMsg.ShowMsg(vMsg, "", False)
            txtTKDateU.Focus()
            GoTo Finished
        End If
        If Not IsDate(txtTKDateU.Text) Then
            vMsg = "回收日必須為日期型態"
            frmMsg.ShowMsg(vMsg, "", False)
            txtTKDateU.Focus()
            GoTo Finished
        End If


        ' The form is disabled while the host is queried and updated, and re-enabled in Finished
        ' on every path.
        Me.Enabled = False

        vCSNO = ""
        vTKNo = ""

        vCSNO2 = ""
        ' Lists of more than ten rows get a fresh connection before the loop.
        If fgTK.Rows > 10 Then
            If Not ConnectHost() Then
                vMsg = "無法連線到票券資料庫"
                frmMsg.ShowMsg(vMsg, "", False)
                WriteLog("票券回收:" & vMsg)
                GoTo Finished
            End If
        End If
        ' First pass. Rows that already have a status, either "OK" or an error from an earlier
        ' run, are skipped, so pressing the button again checks only new entries.
        For vRow = 1 To fgTK.Rows - 1
            vTKNo = fgTK(vRow, 1)
            vCheckTKUse = fgTK(vRow, 2)
            ' A non-empty status means the row was already handled.
            If vCheckTKUse <> "" Then
                ''only process fresh TKNo
                Continue For
            End If
            ' The number must fall inside some issue record of the ticket type; otherwise the row
            ' is marked as an invalid number.
            vSQL = "Select CSNO from TK_C "
            vSQL = vSQL & " Where TKNoB <= " & QuotStr(vTKNo, False)
            vSQL = vSQL & "   and TKNoE >= " & QuotStr(vTKNo, False)
            vSQL = vSQL & "   and TKType = " & QuotStr(txtTKType2.Text, False)
            vRS = mCnt.Execute(vSQL, 0)
            If vRS.EOF Then
                fgErrTK.AddItem(vTKNo & vbTab & "票券號不合法")
                fgTK(vRow, 2) = "票券號不合法"
                Continue For
            End If

            ' The ticket must exist as a sold item of this type.
            vSQL = "Select * from TK_I"
            vSQL = vSQL & " Where TKNo = " & QuotStr(vTKNo, False)
            vSQL = vSQL & "   and TKType = " & QuotStr(txtTKType2.Text, False)
            vRS = mCnt.Execute(vSQL, 0)
            If vRS.EOF Then
                fgErrTK.AddItem(vTKNo & vbTab & "找不到此票券號碼")
                fgTK(vRow, 2) = "找不到此票券號碼"
                Continue For
            End If
            ' vTKBatchX and vTKBatch hold UStoreID and TKDateU here; either one being filled means
            ' the ticket was already redeemed.
            vTKBatchX = vRS("UStoreID") & ""
            vTKBatch = vRS("TKDateU") & ""
            If vTKBatch <> "" Or vTKBatchX <> "" Then
                fgErrTK.AddItem(vTKNo & vbTab & "重複回收")
                fgTK(vRow, 2) = "重複回收"
                Continue For
            End If
        Next
        fgErrTK.AutoSize(0, fgErrTK.Cols - 1)

        ' vRowsOK counts rows still without a status, which the update will process. vOK counts
        ' rows that carry a status, including errors and "OK" marks from earlier runs.
        vOK = 0
        vRowsOK = 0

        ' A row with an empty status will be redeemed; any other status counts as a problem.
        For vRow = 1 To fgTK.Rows - 1
            If fgTK(vRow, 2) = "" Then
                vRowsOK = vRowsOK + 1
            Else
                vOK = vOK + 1
            End If
        Next
        ' When every row has a problem the run stops. Otherwise the user must confirm redeeming
        ' only the rows without problems, and declining stops without any update.
        If vOK > 0 Then
            If vRowsOK = 0 Then
                vMsg = "票券均有問題,請檢查"
                frmMsg.ShowMsg(vMsg, "", False)
                GoTo Finished
            End If
            vMsg = "有" & vOK & "張票券有問題，是否只要核銷沒有問題的票券"
            If Not frmSure.ShowMsg(vMsg, "", True) Then
                GoTo Finished
            End If
        End If

        ' Second pass: only rows still without a status are updated.
        vCount = 0
        For vRow = 1 To fgTK.Rows - 1
            vTKNo = fgTK(vRow, 1)
            vCheckTKUse = fgTK(vRow, 2)
            If vCheckTKUse <> "" Then
                Continue For
            End If
            ' Marks the ticket as redeemed here: UStoreID becomes this store, TKDateU is formatted
            ' by mCnt.QuotDate, and Upddate comes from mCnt.GetDateString.
            vSQL = "Update TK_I Set UStoreID = " & QuotStr(gStoreID, False)
            vSQL = vSQL & " , TKDateU = " & mCnt.QuotDate(txtTKDateU.Text)
            vSQL = vSQL & " , Upddate = " & mCnt.GetDateString
            vSQL = vSQL & " Where TKNo = " & QuotStr(vTKNo, False)
            vSQL = vSQL & "   and TKType = " & QuotStr(txtTKType2.Text, False)
            mCnt.Execute(vSQL, 0)
            DoEvents()
            ' "OK" is the status ShowFormTU counts and uses for the returned range.
            fgTK(vRow, 2) = "OK"
            vCount = vCount + 1
        Next
        txtTKCount_1.Text = vCount

        ' Each rejected ticket is also written to the application log, in the sheet named by the
        ' business date in YYYYMMDD form followed by "LOG".
        If fgErrTK.Rows > 1 Then
            For vRow = 1 To fgErrTK.Rows - 1
                Dim vSheet As String = FormatFS(gOPDate, "YYYYMMDD") & "LOG"
                Dim vKey As String = "回收異常票券"
                Dim vVal As String = fgErrTK(vRow, 0) & fgErrTK(vRow, 1)
                WriteAPLog(vSheet, vKey, vVal, Nothing)
            Next
        End If
        vMsg = "回收作業完成"
        frmMsg.ShowMsg(vMsg, "", False)
        mbOK = True
        ' With no rejections the form hides. Otherwise it stays open with entry and redemption
        ' disabled, while mbOK is already True, so closing it still returns the OK rows.
        If fgErrTK.Rows = 1 Then
            Me.Hide()
        Else
            Me.cmdUse.Enabled = False
            Me.cmdTKNoB_1.Enabled = False
        End If

Finished:
        On Error Resume Next
        ' Finished always re-enables the form, including after an early exit or an error.
        Me.Enabled = True
        Exit Sub
ErrHand:
        ErrorProc("fmTK_cmdUse_Click")
        GoTo Finished
        Resume Next
    End Sub
End Class
