' Sets up the main menu form by showing or hiding tabs, panels and buttons and by colouring them.
' initForm runs first: it stamps the version into the caption and shared parameters, loads
' settings from parameters, the INI file and the registry into the controls, and calls
' SetBackStyle. It then calls initPagSys and SetID_PROG, and shows the form unless POS start is
' on. SetMenuRight works on its own: it sets tab visibility from the user's group, disables every
' mapped menu button, and then enables the buttons that ID_RIGHT grants. Each routine sends errors
' to ErrorProc with its own name and exits, so changes made before the error stay in place.
Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

#Region "SetMenuRight"
    ''' <summary>
    ''' Works in three steps: tab visibility by group, a reset of every button to disabled olive,
    ''' and then the rights query. The loop only ever enables buttons and never disables them, so
    ''' the reset must come first. Without it, a button enabled by an earlier call or by the
    ''' designer would stay enabled.
    ''' </summary>
    Private Sub SetMenuRight()
        On Error GoTo Err_Renamed

        Dim obj As Button, bkg1 As Color, bkg2 As Color, frs As FitsRS
        Dim vTAG As String = ""
        Dim vProgID As String, vRight As String
        Dim vCustID As String = ""
        Dim sqlStmt As String = ""

        bkg1 = Color.Olive     'DisabledButton Color
        bkg2 = Color.Aqua      'EnabledButton Color

        '1.依使用者群組決定可使用的Menu,包含動態產生的Menu
        lblUserID.Text = gUserID
        ' Groups that are not listed fall to Case Else. For example, a group named "SALES" sees
        ' only pag3 and pag4.
        Select Case gGrpID
            Case "ADMIN"
                tabPage.TabPages("pag1").TabVisible = True
                tabPage.TabPages("pag2").TabVisible = True
                tabPage.TabPages("pag3").TabVisible = True
                tabPage.TabPages("pag4").TabVisible = True
                tabPage.TabPages("pag6").TabVisible = True
                '限定IDSA才會顯示
                If gUserID = "IDSA" Then
                    tabPage.TabPages("pagSys").TabVisible = True
                Else
                    tabPage.TabPages("pagSys").TabVisible = False
                End If
            Case "CASHER"
                tabPage.TabPages("pag1").TabVisible = True
                tabPage.TabPages("pag2").TabVisible = False
                tabPage.TabPages("pag3").TabVisible = True
                tabPage.TabPages("pag4").TabVisible = True
                tabPage.TabPages("pag6").TabVisible = True
                tabPage.TabPages("pagSys").TabVisible = False
            Case "POS"
                tabPage.TabPages("pag1").TabVisible = True
                tabPage.TabPages("pag2").TabVisible = False
                tabPage.TabPages("pag3").TabVisible = True
                tabPage.TabPages("pag4").TabVisible = True
                tabPage.TabPages("pag6").TabVisible = True
                tabPage.TabPages("pagSys").TabVisible = False
            Case "CASHERLT"
                tabPage.TabPages("pag1").TabVisible = False
                tabPage.TabPages("pag2").TabVisible = False
                tabPage.TabPages("pag3").TabVisible = True
                tabPage.TabPages("pag4").TabVisible = True
                tabPage.TabPages("pag6").TabVisible = True
                tabPage.TabPages("pagSys").TabVisible = False
            Case Else
                tabPage.TabPages("pag1").TabVisible = False
                tabPage.TabPages("pag2").TabVisible = False
                tabPage.TabPages("pag3").TabVisible = True
                tabPage.TabPages("pag4").TabVisible = True
                tabPage.TabPages("pag6").TabVisible = False
                tabPage.TabPages("pagSys").TabVisible = False
        End Select
        '特別條件限制
        If gvCustApp = "CYT" And Not gUserID = "IDSA" Then
            tabPage.TabPages("pag3").TabVisible = False
            tabPage.TabPages("pag4").TabVisible = False
            tabPage.TabPages("pag6").TabVisible = False
        End If
        'Menu:BK
        cmdBK0002.Enabled = False : cmdBK0002.BackColor = bkg1
        cmdBK0101.Enabled = False : cmdBK0101.BackColor = bkg1
        cmdBK0102.Enabled = False : cmdBK0102.BackColor = bkg1
        cmdBK0103.Enabled = False : cmdBK0103.BackColor = bkg1
        cmdBK0104.Enabled = False : cmdBK0104.BackColor = bkg1
        cmdBK0105.Enabled = False : cmdBK0105.BackColor = bkg1
        cmdBK0201.Enabled = False : cmdBK0209.Enabled = False : cmdBK0220.Enabled = False : cmdBK0208.Enabled = False : cmdBK0213.Enabled = False
        cmdBK0201.BackColor = bkg1 : cmdBK0209.BackColor = bkg1 : cmdBK0220.BackColor = bkg1 : cmdBK0208.BackColor = bkg1 : cmdBK0213.BackColor = bkg1
        cmdBK0301.Enabled = False : cmdBK0302.Enabled = False : cmdBK0303.Enabled = False : cmdBK0306.Enabled = False : cmdBK0309.Enabled = False
        cmdBK0301.BackColor = bkg1 : cmdBK0302.BackColor = bkg1 : cmdBK0303.BackColor = bkg1 : cmdBK0306.BackColor = bkg1 : cmdBK0309.BackColor = bkg1
        cmdBK0401.Enabled = False : cmdBKPO.Enabled = False : cmdBK0403.Enabled = False
        cmdBK0401.BackColor = bkg1 : cmdBKPO.BackColor = bkg1 : cmdBK0403.BackColor = bkg1
        cmdID0103.Enabled = False : cmdID0104.Enabled = False : cmdBKSQLbackup.Enabled = False : cmdBK0011.Enabled = False : cmdBK0012.Enabled = False
        cmdID0103.BackColor = bkg1 : cmdID0104.BackColor = bkg1 : cmdBKSQLbackup.BackColor = bkg1 : cmdBK0011.BackColor = bkg1 : cmdBK0012.BackColor = bkg1
        cmdBK0215.Enabled = False : cmdBK0217.Enabled = False : cmdBK0110.Enabled = False : cmdBK0111.Enabled = False
        cmdBK0215.BackColor = bkg1 : cmdBK0217.BackColor = bkg1 : cmdBK0110.BackColor = bkg1 : cmdBK0111.BackColor = bkg1
        cmdBK0216.Enabled = False : cmdBK0216.BackColor = bkg1
        'Menu:VIP[暫時不開放]
        cmdVIP101.Enabled = False : cmdVIP201.Enabled = False : cmdVIP202.Enabled = False : cmdVIP203.Enabled = False
        cmdVIP101.BackColor = bkg1 : cmdVIP201.BackColor = bkg1 : cmdVIP202.BackColor = bkg1 : cmdVIP203.BackColor = bkg1
        'Menu:BHQ
        cmdBHQ0601.Enabled = False : cmdBHQ0611.Enabled = False : cmdBHQ0615.Enabled = False : cmdBHQ0616.Enabled = False
        cmdBHQ0601.BackColor = bkg1 : cmdBHQ0611.BackColor = bkg1 : cmdBHQ0615.BackColor = bkg1 : cmdBHQ0616.BackColor = bkg1

        '要調整應收淨額
        cmdBK0003.Enabled = False
        cmdBK0214.Enabled = False
        cmdBK0003.BackColor = bkg1
        cmdBK0214.BackColor = bkg1

        '2.動態產生Menu
        vProgID = "" : vRight = ""
        ' Only rows for the current group and APID 'BK' are read. Because APID is fixed, the
        ' ordering works out to ProgID order.
        sqlStmt = "Select * From ID_RIGHT Where GrpID = " & QuotStr(gGrpID)
        sqlStmt &= " And APID = 'BK' "
        sqlStmt &= " Order By APID, ProgID"
        frs = goFC_IDMENU.Execute(sqlStmt)
        Do Until frs.EOF
            ' RFlag decides the button state. ProgID picks the button through the Select below.
            vProgID = frs("ProgID") : vRight = frs("RFlag")
            'ID_RIGHT.ProgID有大小寫之分
            Select Case UCase(vProgID)
                Case "BK0003" : obj = cmdBK0003
                    '要調整應收淨額
                Case "BK0214" : obj = cmdBK0214

                Case "BK0101", "AP101" : obj = cmdBK0101
                Case "BK0102", "AP102" : obj = cmdBK0102
                Case "BK0103", "AP103" : obj = cmdBK0103
                Case "BK0104", "AP104" : obj = cmdBK0104
                Case "BK0105", "AP105" : obj = cmdBK0105
                Case "BK0201", "AP201" : obj = cmdBK0201
                Case "BK0208", "AP208" : obj = cmdBK0208
                Case "BK0209", "AP209" : obj = cmdBK0209
                Case "BK0220", "AP220" : obj = cmdBK0220
                Case "BK0213", "AP213" : obj = cmdBK0213
                Case "BK0301", "AP301" : obj = cmdBK0301
                Case "BK0302", "AP302" : obj = cmdBK0302
                Case "BK0303", "AP303" : obj = cmdBK0303
                Case "BK0306", "AP306" : obj = cmdBK0306
                Case "BK0309", "AP309" : obj = cmdBK0309
                Case "BK0401", "AP401" : obj = cmdBK0401
                Case "BKPO", "AP402" : obj = cmdBKPO
                Case "BK0403", "AP403" : obj = cmdBK0403
                Case "ID0103" : obj = cmdID0103
                Case "ID0104", "APS04" : obj = cmdID0104
                Case "BKSQLBACKUP" : obj = cmdBKSQLbackup
                Case "BK0011", "AP011" : obj = cmdBK0011
                Case "BK0012", "AP012" : obj = cmdBK0012
                Case "BK0215", "AP215" : obj = cmdBK0215
                Case "BK0216", "AP216" : obj = cmdBK0216
                Case "BK0217", "AP217" : obj = cmdBK0217
                Case "BK0110", "AP110" : obj = cmdBK0110
                Case "BK0111", "AP111" : obj = cmdBK0111
                Case "BK0002", "AP002" : obj = cmdBK0002
                    'VIP
                Case "VIP101", "APV101" : obj = cmdVIP101
                Case "VIP201", "APV201" : obj = cmdVIP201
                Case "VIP202" : obj = cmdVIP202
                Case "VIP203" : obj = cmdVIP203
                    'BHQ
                Case "BHQ0601", "AP601" : obj = cmdBHQ0601
                Case "BHQ0611", "AP611" : obj = cmdBHQ0611
                ' Unmapped ProgIDs skip the enable step. Otherwise obj would still point at the
                ' previous row's button and that row's RFlag would be applied to it.
                Case Else
                    GoTo NextRec
            End Select

            ' Only the exact value "Y" turns a button on and paints it aqua. Any other flag leaves
            ' the disabled state from the reset.
            If vRight = "Y" Then
                obj.Enabled = True : obj.BackColor = bkg2
            End If
NextRec:
            frs.MoveNext()
        Loop

' The error path also ends here, leaving whatever buttons were already enabled.
Exit_Renamed:
        On Error Resume Next
        Exit Sub
Err_Renamed:
        ErrorProc("SetMenuRight")
        GoTo Exit_Renamed
        Resume Next
    End Sub
#End Region

#Region "InitForm"
    ''' <summary>
    ''' Called once to prepare the form. ShowForm at the end is skipped when POS is set to start, so
    ''' the form stays hidden in that mode.
    ''' </summary>
    Public Sub initForm()
        On Error GoTo Err_Renamed

        Dim vVal As String, vVal2 As String

        ' Adds the version to the caption and stores it in the goFC parameter .VerID.
        Me.Text = Me.Text & " " & gVERSION_ID
        goFC.Param(".VerID") = gVERSION_ID

        Me.Top = 0 : Me.Left = 0
        Me.Cursor = Cursors.WaitCursor
        ' The timer ticks every second from here on. Its handler is not in this file.
        Timer1.Interval = 1000 : Timer1.Enabled = True

        initCaption(Me, False)
        lblDate.Text = Format(Now, gCalendar)
        ' The database type picks the edition label. SQL backup is offered only when the database
        ' is not Access, and cmdBK0002 is visible in both cases.
        If goFC.Dscp = DBType.Access Then
            lblMsg.Text = gVERSION_ID & _T("[單機版]")
            cmdBKSQLbackup.Visible = False
            cmdBK0002.Visible = True
        Else
            lblMsg.Text = gVERSION_ID & _T("[專業版]")
            cmdBKSQLbackup.Visible = True
            cmdBK0002.Visible = True
        End If

        'If SYSTEM INIT POS設定為啟動會有畫面跑出來
        If gsStartPOS = "Y" Then
            chkStartPOS.Checked = True
            cmdPOS.Visible = False
        End If

        SetBackStyle()
        Me.Cursor = Cursors.Default
        '----
        'For Prod Separate
        vVal = ""
        ' Each module panel is shown only when GetParamValue returns True and the value is "Y".
        ' Otherwise the panel keeps its designer visibility. vVal is reused for every lookup.
        If goFC.GetParamValue("ModProd", vVal) Then
            If vVal = "Y" Then
                pnlProd.Visible = True         '生產
            End If
        End If
        If goFC.GetParamValue("ModPO", vVal) Then
            If vVal = "Y" Then
                pnlPO.Visible = True           'PO
            End If
        End If
        'VIP
        If goFC.GetParamValue("ModVIP", vVal) Then
            If vVal = "Y" Then
                pnlVIP.Visible = True           'VIP
            End If
        End If
        ' The button is hidden first, so only BKPunch = "Y" brings it back.
        cmdBKPunch.Visible = False
        If goFC.GetParamValue("BKPunch", vVal) Then
            If vVal = "Y" Then
                cmdBKPunch.Visible = True      '選單開放出勤系統
            End If
        End If
        '要主機才要有出勤系統
        If gIDMENUTitle = "AP" Or gsServerID = "" Then
            pnlPunchCard.Visible = False
        End If
        ' Tabs are addressed by index, so reordering pages in the designer changes which tab these
        ' lines hide.
        If LLID = "GB" Then
            tabPage.TabPages(6).TabVisible = False           '系統:GB只有傳票整批過帳
            tabParam.TabPages(4).TabVisible = False          '參數:發票設定
        Else
            cmdEDCType.Visible = True : txtEDCtype.Visible = True
            cmdInvHead0.Text = _T("發票公司名稱")
            cmdInvHead1.Text = _T("發票公司統編")
            cmdInvHead2.Text = _T("發票公司地址")
            cmdInvHead3.Text = _T("發票公司電話")
        End If

        Dim vPROP_CODE As String = ""
        ' Tab 5 is hidden by default. Only INI PARAM/AVM = "Y" shows and selects it, and loads its
        ' fields.
        tabPage.TabPages(5).TabVisible = False
        vVal2 = getIni("PARAM", "AVM")
        If vVal2 = "Y" Then
            tabPage.TabPages(5).TabVisible = True : tabPage.SelectedIndex = 5

            ' GetSetting reads the per-user VB registry settings and returns "" when the key is
            ' missing.
            txtAVMTestPath.Text = GetSetting("AP7", "AVM", "AVMTestPath", "")   'txtAVMTestPath->EXE所在路徑

            'IP
            txtCheckPrinterIP.Text = getIni("CheckPrinterIP")
            txtPayTimeOut.Text = getIni("PayTimeOut")
            txtAVM_TimeOut.Text = getIni("AVM_TimeOut")

            ' Only "Y" checks the box. A missing or empty INI value leaves it unchecked.
            vPROP_CODE = getIni("AVM_LINEPAY")
            If vPROP_CODE = "Y" Then
                chkAVM_LINEPAY.Checked = True
            Else
                chkAVM_LINEPAY.Checked = False
            End If
        End If

        'POS Def Pay ID
        initParamPanel(pag6)

        'WP-K650
        vPROP_CODE = GetSetting("BK3", "IP", "WP-K650", "")
        ' The same "Y" rule applies to each registry flag below. Note that the application names
        ' differ: BK3 for the printer and logo flags, AP7 for InvE_AP7.
        If vPROP_CODE = "Y" Then
            chkWP_K650.Checked = True
        Else
            chkWP_K650.Checked = False
        End If

        'WPT810
        vPROP_CODE = GetSetting("BK3", "IP", "chkWPT810", "")
        If vPROP_CODE = "Y" Then
            chkWPT810.Checked = True
        Else
            chkWPT810.Checked = False
        End If

        '使用發票e平台是否印logo
        vPROP_CODE = GetSetting("BK3", "IP", "chkInvEPrintLogo", "")
        If vPROP_CODE = "Y" Then
            chkInvEPrintLogo.Checked = True
        Else
            chkInvEPrintLogo.Checked = False
        End If

        '使用發票e平台
        vPROP_CODE = GetSetting("AP7", "IP", "InvE_AP7", "")
        If vPROP_CODE = "Y" Then
            chkInvE_AP7.Checked = True
        Else
            chkInvE_AP7.Checked = False
        End If

        txtINICustName.Text = getIni("CustName")

        ' Runs after all panels and settings above are in place.
        initPagSys() '系統管理作業

        SetID_PROG()

        ' When POS starts, showing the form is left to other code.
        If gsStartPOS <> "Y" Then ShowForm()

Exit_Renamed:
        On Error Resume Next
        Exit Sub
Err_Renamed:
        ' Errors are reported under the name fmAPMenu_InitForm, not initForm.
        ErrorProc("fmAPMenu_InitForm")
        GoTo Exit_Renamed
        Resume Next
    End Sub
#End Region

#Region "SetBackStyle"
    ''' <summary>
    ''' Applies a colour theme from the BackStyle parameter. An empty value exits at once. Only
    ''' "SGREY" is handled, and any other value leaves the designer colours unchanged.
    ''' </summary>
    Private Sub SetBackStyle()
        On Error GoTo Err_Renamed

        Dim vVal As String = "", i As Integer, vPagObj As C1.Win.C1Command.C1DockingTabPage, vObject As Control
        Dim k As C1.Win.C1Command.C1DockingTabPage

        '畫面背景顏色設定
        goFC.GetParamValue("BackStyle", vVal)
        If vVal = "" Then GoTo Exit_Renamed

        Select Case vVal
            Case "SGREY"
                '淡灰色
                ChangeControlBakColor(tabPage.TabPages, vVal)

                ' Gold marks the POS-start checkbox so it stands out on the grey theme.
                chkStartPOS.BackColor = Color.Gold

                pag1.BackColor = Color.FromArgb(214, 230, 232)
                pag2.BackColor = Color.FromArgb(191, 226, 210)
                pag3.BackColor = Color.FromArgb(243, 243, 243)
                pag4.BackColor = Color.FromArgb(191, 226, 210)
                pag5.BackColor = Color.FromArgb(243, 243, 243)
                pag6.BackColor = Color.FromArgb(191, 226, 210)
                pagSys.BackColor = Color.FromArgb(214, 230, 232)
                tabPag1.BackColor = Color.FromArgb(114, 152, 171)
                tabPag1.TabAreaBackColor = Color.FromArgb(114, 152, 171)
                ' Every page of tabPag1 gets the same teal body, with gold for the selected tab.
                For Each vPagObj In tabPag1.TabPages
                    vPagObj.BackColor = Color.FromArgb(172, 209, 209)
                    vPagObj.TabBackColorSelected = Color.Gold
                    vPagObj.TabBackColor = Color.FromArgb(243, 243, 243)
                Next
                ' The Name check skips any child control named pag13. All other children of pag13
                ' get pale yellow.
                For Each vObject In pag13.Controls
                    If vObject.Name <> "pag13" Then vObject.BackColor = Color.FromArgb(255, 255, 192)
                Next
                chkCalcWeekDayNS.BackColor = Color.Gold

                tabParam.BackColor = Color.FromArgb(243, 243, 243)
                tabParam.TabAreaBackColor = Color.White
                ' Pages alternate colours by index. With three pages, pages 0 and 2 get
                ' (214,230,232) and page 1 gets (191,226,210).
                For i = 0 To tabParam.TabPages.Count - 1
                    k = tabParam.TabPages(i)
                    If i Mod 2 = 0 Then
                        k.BackColor = Color.FromArgb(214, 230, 232)
                    Else
                        k.BackColor = Color.FromArgb(191, 226, 210)
                    End If
                    k.TabBackColorSelected = Color.FromArgb(243, 243, 243)
                    k.TabBackColor = Color.White
                Next
                pnlXXCode.BackColor = Color.FromArgb(191, 226, 210)

                tabCustPage.BackColor = Color.FromArgb(243, 243, 243)
                tabCustPage.TabAreaBackColor = Color.FromArgb(243, 243, 243)
                pagCustAVM.BackColor = Color.FromArgb(214, 230, 232)
                pagCustAVM.TabBackColorSelected = Color.FromArgb(214, 230, 232)

                ' cmdAP220 is coloured again a few lines below, and the later value (243,243,243)
                ' is the one that stays.
                cmdAP220.BackColor = Color.FromArgb(172, 209, 209)
                cmdUpdateAVM01.BackColor = Color.FromArgb(172, 209, 209)
                cmdAP220.BackColor = Color.FromArgb(243, 243, 243)
                cmdPrintMPOQRCode.BackColor = Color.FromArgb(243, 243, 243)

                pnlInvSet.BackColor = Color.FromArgb(191, 226, 210)
                ' Every child of pnlInvSet is painted peach, whatever its type, including labels.
                For Each vObject In pnlInvSet.Controls
                    vObject.BackColor = Color.FromArgb(246, 223, 192)
                Next

                chkWP_K650.BackColor = Color.FromArgb(255, 255, 192)
                ' Only Buttons on pag6 are recoloured, and other controls there keep their
                ' colours. Further down, only TextBoxes on pag4 are recoloured.
                For Each vObject In pag6.Controls
                    If TypeOf vObject Is Button Then
                        vObject.BackColor = Color.FromArgb(212, 234, 199)
                    End If
                Next

                cmdUpdateInvProg.BackColor = Color.FromArgb(243, 243, 243)
                For Each vObject In pag4.Controls
                    If TypeOf vObject Is TextBox Then
                        vObject.BackColor = Color.FromArgb(255, 255, 192)
                    End If
                Next

        End Select

Exit_Renamed:
        On Error Resume Next
        Exit Sub
Err_Renamed:
        ErrorProc("SetBackStyle")
        GoTo Exit_Renamed
        Resume Next
    End Sub
#End Region

End Class
