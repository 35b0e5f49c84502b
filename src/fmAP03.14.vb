' Runs the ordering form: it handles exiting, typed or scanned item codes, a periodic timer, the
' building of menu button grids and the choice of a menu type. Characters typed into the form
' collect in msInCode and show in lblMsg until Enter passes the code to AddOrderByCode. Each timer
' tick updates the clock and the customer display, checks for a kitchen error file and open PO
' rows, picks up a changed business date and scrolls a message read from a file. AddButtonToPanel
' builds button grids and wires each button to a handler picked by the panel's name;
' cmdMenuType_Click then loads the chosen type's items. Table service mode ("Y") makes exit hide
' the form and cuts the timer short.
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    Private Sub cmdExit_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles cmdExit.Click
        On Error GoTo ErrorHandler
        Dim lsSure As String = ""
        Dim lsMsg As String = ""

        ' In table service mode the form is only hidden, after the table status and work data are
        ' cleared and the timer stopped, so it can be shown again for another table.
        If bmBK3.gsTableService = "Y" Then
            fmTblInfo.ClearTblStatus(msTblName)
            ClearWorkData()
            Me.Timer1.Enabled = False
            ' clear everything
            Select Case bmBK3.gvCDType
                Case "SCREEN"
                Case "SCREENFS"
                    ClearPOSONfile()
                    fmCustDispFS.Hide()
            End Select
            fgTmp.Focus()
            Me.Hide()
        Else
            lsSure = _T("確定要離開嗎?", "")
            ' If the user declines, nothing is done here and control falls through to Cont1, which
            ' puts focus back on fgTmp.
            If frmSure.ShowMsg(lsSure, "", True) = True Then
                Me.Timer1.Enabled = False
                Select Case bmBK3.gvCDType
                    Case "SCREEN"
                    Case "SCREENFS"
                        ClearPOSRUNfile()
                End Select
                Me.Close()
                ' After closing the form and exiting the application, End stops the process at
                ' once, so no code after this runs.
                Application.Exit()
                End
            Else
            End If
        End If
Cont1:
        ' Resume Next here stops a failure of the final Focus call from entering ErrorHandler
        ' again.
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc(bmBK3.gPOSID & "_cmdExit_Click")
        ' Resume Cont1 leaves error handling and returns to the common exit path.
        Resume Cont1
    End Sub

    Private Sub fmAP03_KeyDown( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles Me.KeyDown
        On Error GoTo ErrorHandler
        Dim lsMsg As String = ""

        Select Case e.KeyCode
            Case Keys.Enter
        End Select
Cont1:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(bmBK3.gPOSID & "_fmAP03_KeyDown")
        Resume Cont1
    End Sub

    Private Sub fmAP03_KeyPress( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles Me.KeyPress
        On Error GoTo ErrorHandler
        Dim lsMsg As String = ""

        ' While pnlCheck is shown, each keystroke discards the partial code and is not marked
        ' handled, so typing cannot build a code behind that panel.
        If pnlCheck.Visible = True Then 'True掃描條碼有問題時的訊息處理
            msInCode = ""
        Else
            Select Case e.KeyChar
                ' Digits, letters, space and hyphen are added to the buffer, and the label shows
                ' the code typed so far; e.Handled stops the key from reaching other handling.
                Case "0" To "9" '英數
                    msInCode = msInCode & e.KeyChar
                    e.Handled = True
                    Me.lblMsg.Text = msInCode
                Case "a" To "z"
                    msInCode = msInCode & e.KeyChar
                    e.Handled = True
                    Me.lblMsg.Text = msInCode
                Case "A" To "Z"
                    msInCode = msInCode & e.KeyChar
                    e.Handled = True
                    Me.lblMsg.Text = msInCode
                Case " ", "-"
                    msInCode = msInCode & e.KeyChar
                    e.Handled = True
                    Me.lblMsg.Text = msInCode
                ' Keys.Enter has the value 13, so this case matches a carriage return. A non-empty
                ' buffer is sent to AddOrderByCode and then emptied, and an empty buffer does
                ' nothing.
                Case Convert.ToChar(Keys.Enter)
                    If msInCode <> "" Then
                        Me.lblMsg.Text = _T("輸入代碼: ", "") & msInCode
                        AddOrderByCode(msInCode)
                        msInCode = ""
                    End If
                    e.Handled = True
                Case Convert.ToChar(13)
                    If msInCode <> "" Then
                        Me.lblMsg.Text = _T("輸入代碼: ", "") & msInCode
                        AddOrderByCode(msInCode)
                        msInCode = ""
                    End If
                    e.Handled = True
                ' Other characters leave msInCode as it is but replace the label text, and they
                ' are not marked handled.
                Case Else
                    Me.lblMsg.Text = ".."
            End Select
        End If
Cont1:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(bmBK3.gPOSID & "_fmAP03_KeyPress")
        Resume Cont1
    End Sub

    Private Sub fmMain_Load( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles MyBase.Load
        ' AddButtonToPanel adds buttons in row-major order, so index 0 is the top-left button. If
        ' that list was built for pnlMenuType, this click runs cmdMenuType_Click for the first
        ' type. An empty list raises an error here, and this handler does not catch it.
        mTypeButtonList(0).PerformClick()
    End Sub

    Private Sub Timer1_Tick( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles Timer1.Tick
        Dim svAlias As Object
        On Error GoTo ErrorHandler
        ' Static locals keep their values across ticks; siFontStartLoc counts ticks and
        ' siRunMsgCount paces rereading of the message file.
        Static siFontStartLoc As Integer = 0
        Static siRunMsgCount As Integer

        '送字 Every 0.5 second, or 1 second
        Me.lblMode.Text = Format(Date.Now, "HH:mm:ss")

        siFontStartLoc = siFontStartLoc + 1

        Select Case bmBK3.gvCDPort
            Case ""
            Case "SCREEN"
            Case "SCREENFS"
            Case Else
                ' For a port that is not empty, "SCREEN" or "SCREENFS", the counter is reset after
                ' it passes 5. DispCD therefore resends every sixth tick, and the check below runs
                ' on the tick after each resend. For the other ports the counter is never reset,
                ' so that check runs only on the first tick.
                If siFontStartLoc > 5 Then
                    DispCD(bmBK3.gvCDType, bmBK3.gvCDPort, mvInitCDtext, "", "")
                    siFontStartLoc = 0
                End If
        End Select

        If siFontStartLoc = 1 Then
            Dim fs As String
            Dim ls As String

            ' The error file's name ends in gvNoByDate (yyyyMMdd), so a business date change below
            ' switches which file is checked.
            fs = bmBK3.gBK35EXEPATH & "\KP_ERR_" & bmBK3.gvNoByDate & ".TXT"
            If FileExists(fs) = True Then
                Me.lblTitle.BackColor = Color.Red
                ls = _T("廚房出單有問題,請按[AP03收銀作業]查詢", "")
                Call DisplblMsg(Me.lblMsg, "" & ls, 0)
            Else
                Me.lblTitle.BackColor = Color.LightYellow
            End If

            If bmBK3.gsTableService = "Y" Then
            Else
                'HQ PO
                If mvShowMPOStatus = "Y" Then
                    ' Any PO_H row for the business date whose OrderType is not '1' and whose
                    ' status is none of the three excluded ones shows cmdPOQuery and plays
                    ' NewPO.wav if it exists.
                    Dim lRS As FitsRS
                    vSQL = "Select OrderNo, Status, Amt, Remark  "
                    vSQL = vSQL & " From PO_H"
                    vSQL = vSQL & " Where ShipDate = " & goFC.QuotDate(bmBK3.gOPDate)
                    vSQL = vSQL & "   And OrderType <> '1' "
                    vSQL = vSQL & "   And Status <> '已取貨' "
                    vSQL = vSQL & "   And Status <> '已取消' "
                    vSQL = vSQL & "   And Status <> '取消' "
                    vSQL = vSQL & " Order By OrderNo "
                    lRS = goFC.Execute(vSQL, 0)
                    If lRS.EOF = False Then
                        Me.cmdPOQuery.Visible = True
                        lRS.Close()
                        If FileExists(App.Path & "\..\DAT\NewPO.wav") Then
                            My.Computer.Audio.Play(App.Path & "\..\DAT\NewPO.wav")
                        End If
                    Else
                        Me.cmdPOQuery.Visible = False
                        lRS.Close()
                    End If
                End If
            End If

        End If

        ' In table service mode the tick ends here, skipping the business date sync and the
        ' message scroll.
        If bmBK3.gsTableService = "Y" Then
            Exit Sub
        End If

        '營業日
        If goFC.GetParamValue("OPDATE", svAlias) = True Then
            If bmBK3.gOPDate <> svAlias Then
                If IsDate(svAlias) = True Then
                    WriteLog(bmBK3.gPOSID & _T("營業日調整", "") & bmBK3.gOPDate & "=>" & svAlias)
                    Call WriteAPLog(App.EXEName, "營業日調整", bmBK3.gOPDate & "=>" & svAlias, Nothing)
                    bmBK3.gOPDate = svAlias
                    bmBK3.gvNoByDate = FormatFS(svAlias, "yyyyMMdd")
                    Me.lblDate.Text = bmBK3.gOPDate
                End If
            End If
        End If

        ' siRunMsgCount cycles through 0 to 299, and the file is reread only at 0. Edits to the
        ' message file are therefore picked up once every 300 ticks while the file exists.
        If siRunMsgCount >= 300 Then
            siRunMsgCount = 0
        End If

        If FileExists(msRunMsgFile) = True Then
            If siRunMsgCount = 0 Then
                msRunMsg = My.Computer.FileSystem.ReadAllText(msRunMsgFile, System.Text.Encoding.Default)
                If msRunMsg <> "" Then
                    ' Five trailing spaces separate the end of the message from its next repeat,
                    ' and the 50-space label makes each new message scroll in from blank.
                    msRunMsg = msRunMsg & Space(5)
                    Me.lblMsg.Text = Space(50)
                End If
            End If
            siRunMsgCount = siRunMsgCount + 1
            Static siStartLoc As Integer = 1
            Dim ls As String
            Dim ls2 As String
            If msRunMsg <> "" Then
                ' Once the read position passes the end of the message it wraps to 1. Near the
                ' end, Mid returns fewer than 5 characters, and the trim below drops only that
                ' many.
                If siStartLoc > Len(msRunMsg) Then
                    siStartLoc = 1
                End If
                ls2 = Mid(msRunMsg, siStartLoc, 5)
                ls = Me.lblMsg.Text
                ls = ls & ls2
                ' As many characters are dropped from the front as are appended, so the label keeps its
                ' width and scrolls. For example, a 50-space label plus "ABCDE" gives 55
                ' characters, and Mid from 6 leaves the last 50.
                Me.lblMsg.Text = Mid(ls, Len(ls2) + 1)
                ' Each tick moves on by five characters, so a 20-character message plus its
                ' 5-space gap takes 5 ticks per pass.
                siStartLoc = siStartLoc + 5
            End If
        End If
Cont1:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorSave(bmBK3.gPOSID & ":Timer1_Tick", "")
        Resume Cont1
    End Sub

    Private Sub btnOrder_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles cmdOrder.Click
        ' Resume Next means a failing step is skipped and the remaining steps still run.
        On Error Resume Next
        Me.pnlCheck.Visible = False
        Me.pnlMenu.Visible = True
        ' The current order amount tag is copied onto cmdOrder when the menu panel is shown again.
        Me.cmdOrder.Tag = Me.lblOrderAmt.Tag
        fgTmp.Focus()
        If bmBK3.gsTableService = "Y" Then
            ' In table service mode the table's status is set to "O".
            fmTblInfo.CheckTblStatus(msTblName, "O")
        End If
    End Sub

    Private Sub AddButtonToPanel( _
            ByRef pPanel As Panel, _
            ByVal piRows As Integer, _
            ByVal piCols As Integer, _
            ByRef pList As List(Of Button))
        On Error GoTo ErrorHandler
        Dim liRowHight As Integer
        Dim liColWidth As Integer
        Dim liMargin As Integer = 2
        Dim liCloseBtnSpace As Integer
        Dim lsFontName As String

        ' A non-positive row count returns before the panel is cleared, so its existing buttons
        ' stay.
        If piRows <= 0 Then
            Exit Sub
        End If
        pPanel.Controls.Clear()
        If pPanel.Name = "pnlMenuType" Then
            liMargin = miMenuButtonSpace
        ElseIf pPanel.Name = "pnlMenuItem" Then
            liMargin = miMenuButtonSpace
        End If

        ' Row height is what is left after rows+1 margins, split evenly and truncated. For
        ' example, height 400 with 4 rows and margin 2 gives (400-10)/4 = 97.5, so 97.
        liCloseBtnSpace = (piRows + 1) * liMargin
        liRowHight = Int((CInt(pPanel.Height) - liCloseBtnSpace) / piRows)

        liCloseBtnSpace = (piCols + 1) * liMargin
        liColWidth = Int((CInt(pPanel.Width) - liCloseBtnSpace) / piCols)

        If msMenuFontName = "" Then
            lsFontName = "新細明體"
        Else
            lsFontName = msMenuFontName
        End If

        Dim liRs As Integer
        Dim liR As Integer
        Dim lbt As Button
        Dim lFont As System.Drawing.Font
        For liRs = 0 To piRows - 1
            For liR = 0 To piCols - 1
                lbt = New Button
                lbt.Width = liColWidth
                lbt.Height = liRowHight
                ' Buttons sit one margin in from the edge, with a margin between them. With margin
                ' 2 and height 97, row 0 is at top 2 and row 1 at top 101.
                lbt.Left = liMargin + ((liR) * (liMargin + liColWidth))
                lbt.Top = liMargin + ((liRs) * (liMargin + liRowHight))
                lFont = lbt.Font
                lbt.FlatStyle = FlatStyle.Flat
                lbt.FlatAppearance.BorderSize = 0
                pPanel.Controls.Add(lbt)
                ' Panels not named here get plain buttons with no click handler.
                If pPanel.Name = "pnlMenuType" Then
                    lbt.Font = New System.Drawing.Font(lsFontName, mvMenuTypeFontSize)
                    lbt.BackColor = Color.Yellow
                    AddHandler lbt.Click, AddressOf cmdMenuType_Click
                ElseIf pPanel.Name = "pnlMenuNote" Then
                    lbt.Font = New System.Drawing.Font(lsFontName, mvItemNoteFontSize)
                    lbt.BackColor = Color.Ivory
                    AddHandler lbt.Click, AddressOf cmdMenuNote_Click
                ElseIf pPanel.Name = "pnlMenuItem" Then
                    If msShowItemJPG = "Y" Then
                        lbt.Font = New System.Drawing.Font(lsFontName, mvMenuItemFontSize, FontStyle.Bold)
                        lbt.BackColor = Color.Ivory
                    Else
                        lbt.Font = New System.Drawing.Font(lsFontName, mvMenuItemFontSize)
                        lbt.BackColor = Color.Ivory
                    End If
                    AddHandler lbt.Click, AddressOf cmdMenuItem_Click
                ElseIf pPanel.Name = "pnlPayItem" Then
                    lbt.Font = New System.Drawing.Font(lsFontName, mvMenuItemFontSize)
                    lbt.BackColor = Me.cmdPayItem.BackColor
                    AddHandler lbt.Click, AddressOf cmdPayItem_Click
                End If
                ' pList is appended to, not cleared, so a caller that reuses a list must empty it
                ' first. Its index is row*piCols+col.
                pList.Add(lbt)
            Next liR
        Next liRs

Cont1:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(bmBK3.gPOSID & "_AddButtonToPanel")
        Resume Cont1
    End Sub

    Private Sub cmdMenuType_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles cmdMenuType.Click
        On Error GoTo ErrorHandler
        Dim lbt As Button
        Dim lRS As FitsRS
        Dim ls2 As String
        Dim lsMenuItemCode As String


        lbt = TryCast(sender, Button)

        ' Val of a missing or non-numeric tag gives 0.
        miTypeNo = Val(lbt.Tag)
        ls2 = lbt.Text
        msTypeName = lbt.Text

        ' A next-page button only redisplays the type buttons with its tag and does not load
        ' items.
        If lbt.Text = _T("下一頁", "") Or lbt.Text = _T("下頁", "") Then
            DispMENUTYPE(miTypeNo)
            Exit Sub
        End If

        If lbt.Text = _T("代碼輸入", "") Then
        End If

        lsMenuItemCode = ""
        vSQL = "SELECT * FROM MENUTYPE"
        vSQL = vSQL & " WHERE TypeNo = " & miTypeNo
        lRS = goFC.Execute(vSQL, 0)
        If lRS.EOF = False Then
            ls2 = lRS!Remark
            ' A Remark that starts with "&H" is taken as an item code, cut before any "=>". For
            ' example, "&HA=>B" yields "&HA", and other remarks give an empty code.
            If Mid(ls2, 1, 2) = "&H" Then
                lsMenuItemCode = ls2
                If InStr(ls2, "=>") > 0 Then
                    lsMenuItemCode = Mid(ls2, 1, InStr(ls2, "=>") - 1)
                Else
                    lsMenuItemCode = ls2
                End If
            End If
        End If
        lRS.Close()

        ' Item and note displays start at page 1. The previous-page button carries the type number
        ' and is hidden on the first page, and the next-page tag is set to match.
        DispMenuItem(miTypeNo, lsMenuItemCode, 1)
        DispMenuNote(miTypeNo, "")
        cmdPrevPage.Tag = miTypeNo
        cmdNextPage.Tag = 1
        cmdPrevPage.Visible = False
        fgTmp.Focus()
Cont1:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc(bmBK3.gPOSID & "_cmdMenuType_Click")
        Resume Cont1
    End Sub
End Class
