''' <summary>
''' Maintains user groups, the users in each group, each group's per-program rights and each group's
''' marks on a fixed list of cashier functions, with one grid or list for each. The constructor
''' builds the grids, loads every group and shows the first group's users, then runs the menu
''' installers that the "ModProd", "ModPO" and "ModVIP" parameters switch on. The fields mGroup,
''' mUser and mRight hold the current group, user and right, and the grids' RowData holds the same
''' entity objects, so an edit or button writes through the object behind the selected row.
''' Row-change handlers move the selection, and the add and delete buttons replace it. mGroup must
''' be set before DispUser, DispRight or the tab-change handler run. Switching to the second tab
''' lists rights for mGroup, and switching to the third lists function marks for the group picked in
''' cboGroup.
''' </summary>
Public Class fmGroupRight
    ''' <summary>
    ''' Wrappers over the group, user and right grids. Every data row's RowData holds the ID_GRP,
    ''' ID_USER or ID_RIGHT that the row shows.
    ''' </summary>
    Private mGridGrp As FitsGrid
    Private mGridUser As FitsGrid
    Private mGridRight As FitsGrid
    ''' <summary>
    ''' Current group. It is set to the first group loaded, by fgGrp row changes and by the add or
    ''' delete group buttons. DispUser, DispRight and the right-setting buttons all work on it.
    ''' </summary>
    Private mGroup As ID_GRP
    ''' <summary>
    ''' Current user. The password, freeze and delete buttons act on this object, not on whatever
    ''' row they read from the grid, so it must follow the selected user row.
    ''' </summary>
    Private mUser As ID_USER
    ''' <summary>
    ''' Current right. Grid_KeyPress toggles and saves flags through this object, so it must match
    ''' the selected fgRight row.
    ''' </summary>
    Private mRight As ID_RIGHT
    ''' <summary>
    ''' Set only while cmdDeleteGrp_Click moves the group row itself, so that
    ''' fgGrp_AfterRowColChange does not reload users or replace mGroup in the middle of that move.
    ''' </summary>
    Private mbEventStop As Boolean = False
    ''' <summary>
    ''' InitForm reads and fills the designer's controls, so it must run after InitializeComponent
    ''' and not before.
    ''' </summary>
    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Call InitForm()
    End Sub

    Private Sub fmGroupRight_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Sets up every grid and list in dependency order. The group grid has to be loaded, which sets
    ''' mGroup, before DispUser can show users. The module installers run last, once the lists are
    ''' built. Errors go to ErrorHandler, which reports them and resumes at the next statement, so
    ''' one failed step does not stop the rest of the setup.
    ''' </summary>
    Private Sub InitForm()
        On Error GoTo ErrorHandler
        Dim loRs As FitsRS
        Dim lsAPID As String
        Dim lsMsg As String
        Dim lsTmp As String
        Dim lnCol As Integer
        Dim loGrp As ID_GRP

        lblMsg.Text = ""
        tabPage.SelectedIndex = 0

        mGridGrp = New FitsGrid(fgGrp)
        mGridUser = New FitsGrid(fgUser)
        mGridRight = New FitsGrid(fgRight)

        Call initCaption(Me, False)

        '-------------------------------------------------------------------------------
        ' init cboAPID
        '-------------------------------------------------------------------------------
        lsAPID = "BK"
        ' "BK" is added first and skipped when the query returns it again, so it is always item 0
        ' and never appears twice, even if id_APSYS has no BK row.
        goFC_IDMENU.SQL = "select Distinct apid from id_APSYS Order By apid "
        loRs = goFC_IDMENU.Execute("", 0)
        cboAPID.Items.Add(lsAPID)
        Do While Not loRs.EOF()
            lsTmp = loRs("APID")
            If lsTmp <> lsAPID Then
                cboAPID.Items.Add(lsTmp)
            End If
            loRs.MoveNext()
        Loop
        ' Selecting item 0 can raise cboAPID_SelectedIndexChanged and so DispRight. At that point
        ' mGroup is still Nothing, so DispRight clears the right grid and returns at once.
        If cboAPID.Items.Count > 0 Then
            cboAPID.SelectedIndex = 0
        End If
        ' The combo is disabled, so rights are only ever listed and rebuilt for the selected
        ' application ID, which is "BK".
        cboAPID.Enabled = False

        '-------------------------------------------------------------------------------
        ' init fgRight
        '-------------------------------------------------------------------------------
        With mGridRight
            .Rows = 1
            ' The first two columns, ProgID and ProgName, stay fixed. Columns count from 0 in
            ' ColNames order, so hidden columns 3, 6, 7 and 8 are AFlag, QFlag, PFlag and CFlag.
            ' Only RFlag, DFlag and UFlag remain visible as flags.
            .FixedCols = 2
            .FormatString = "程式代號|程式名稱|^執行|^新增|^刪除|^修訂|^查詢|^列印|^審核"
            .ColNames = "ProgID|ProgName|RFlag|AFlag|DFlag|UFlag|QFlag|PFlag|CFlag"
            .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionFree
            .ExtendLastCol = False
            .ColHidden(3) = True
            .ColHidden(6) = True
            .ColHidden(7) = True
            .ColHidden(8) = True
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
            ' The grid cannot be typed into. Flag values change only through the space key in
            ' Grid_KeyPress or through the set and delete buttons, and each of these saves through
            ' the row's ID_RIGHT.
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
            For lnCol = 0 To .LastCol
                .FixedColAlign(lnCol) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next

            .AutoSize(0, -1)
        End With
        '-------------------------------------------------------------------------------
        ' init fgUser
        '-------------------------------------------------------------------------------
        With mGridUser
            .Rows = 1
            .FixedCols = 0
            .FormatString = "<人員代碼|<人員名稱|^停用日期"
            .ColNames = "UserID|UserName|FreezeDate"
            .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
            .ExtendLastCol = True
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
            ' Cells can be edited here. Every change passes through fgUser_ValidateEdit, which
            ' checks it and saves it to mUser before the cell accepts it.
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
            For lnCol = 0 To .LastCol
                .FixedColAlign(lnCol) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next

            .AutoSize(0, -1)
        End With
        '-------------------------------------------------------------------------------
        ' init fgGrp
        '-------------------------------------------------------------------------------
        With mGridGrp
            .Rows = 1
            .FixedCols = 0
            .FormatString = _T("<組別代碼|<組別名稱", "")
            .ColNames = "GrpID|GrpName"
            .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
            .ExtendLastCol = True
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
            ' Group cells can be edited. fgGrp_BeforeEdit screens the edit first and
            ' fgGrp_ValidateEdit saves it.
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
            For lnCol = 0 To .LastCol
                .FixedColAlign(lnCol) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next

            ' Each group row keeps its ID_GRP in RowData. cboGroup receives the same IDs in the
            ' same grpid order, and cboGroup_SelectedIndexChanged and fgGrp_ValidateEdit depend on
            ' that list.
            goFC_IDMENU.SQL = "Select RNo, GrpID, GrpName, Remark,   FileDate, UpdDate from id_grp order by grpid "
            loRs = goFC_IDMENU.Execute("", 0)
            ' mGroup is cleared first so that the check inside the loop picks the first group
            ' read. With no groups it stays Nothing, and DispUser and DispRight then show empty
            ' grids.
            mGroup = Nothing
            Do While Not loRs.EOF()
                loGrp = New ID_GRP(loRs)
                .AddRow("")
                loGrp.FillToGrid(mGridGrp, -1)
                .RowData(.LastRow) = loGrp

                If mGroup Is Nothing Then
                    mGroup = loGrp
                End If
                cboGroup.Items.Add(loRs("GrpID"))
                loRs.MoveNext()
            Loop
            loRs.Close()

            ' Row 1 is the first data row, because row 0 is the header. DispUser is also called
            ' directly, so the users of mGroup are shown whether or not the row change raises an
            ' event.
            If mGridGrp.Rows > 1 Then
                mGridGrp.Row = 1
            End If
            Call DispUser()
            .AutoSize(0, -1)
        End With
        '-------------------------------------------------------------------------------
        ' init fgFunc
        '-------------------------------------------------------------------------------
        Call GridFunc.FGSetHeader(fgFunc, _T("功能名稱|^執行權限", ""))
        fgFunc.Rows = 1
        fgFunc.ColWidth(0) = 200
        '-------------------------------------------------------------------------------
        ' 更新 Menu
        '-------------------------------------------------------------------------------
        lsMsg = ""
        ' GetParamValue reports through its return value whether the parameter exists and passes
        ' the value back in lsMsg. Each module installer runs only when its parameter is present
        ' and equal to "Y".
        If FitsDB.goFC.GetParamValue("ModProd", lsMsg) Then
            If lsMsg = "Y" Then
                Call AddModProd()
            End If
        End If
        If FitsDB.goFC.GetParamValue("ModPO", lsMsg) Then
            If lsMsg = "Y" Then
                Call AddModPO()
            End If
        End If
        If FitsDB.goFC.GetParamValue("ModVIP", lsMsg) Then
            If lsMsg = "Y" Then
                Call AddModVIP()
            End If
        End If
' Normal exit. ErrorHandler calls ErrorProc with this routine's name and then uses Resume Next to
' continue after the failing statement, not to leave the routine. Most routines in this class use
' the same pattern.
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.InitForm")
        Resume Next
    End Sub

    ''' <summary>
    ''' Installs or refreshes menu 4 of application "BK", with its items, programs and default
    ''' rights. If menu 4 already exists with the same caption, the whole routine ends at once, so
    ''' the item, program and right steps run only when the menu is first added or its caption has
    ''' changed. For example, a second start-up with an unchanged caption writes nothing.
    ''' </summary>
    Private Sub AddModProd()
        On Error GoTo ErrorHandler
        Dim loMenu As ID_MENU
        Dim loPROG As ID_Prog
        Dim loMENUITEM As ID_MENUITEM
        Dim loRight As ID_RIGHT
        Dim loRs As FitsRS
        Dim lsMsg As String

        loMenu = New ID_MENU()
        loMenu.MenuNo = 4
        loMenu.APID = "BK"
        loMenu.Caption = _T("預製生產管理", "")
        vSQL = "SELECT MenuNo, Caption From ID_MENU"
        vSQL = vSQL & " WHERE APID = 'BK'"
        vSQL = vSQL & "   AND MenuNo = " & loMenu.MenuNo
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMenu.AddNew(goFC_IDMENU) Then
                lsMsg = _T("新增預製生產管理選單失敗", "")
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(_T("更新系統選單, 新增[預製生產管理]選單OK. ", ""))
            End If
        Else
            ' The value is concatenated with "" so that a null Caption compares as an empty string
            ' and does not raise an error.
            If loMenu.Caption = loRs("Caption") & "" Then
                Exit Sub
            Else
                vSQL = "UPDATE ID_MENU SET Caption = " & QuotStr(loMenu.Caption, False)
                vSQL = vSQL & " WHERE APID = 'BK'"
                vSQL = vSQL & "   AND MenuNo = " & loMenu.MenuNo
                goFC_IDMENU.Execute(vSQL, 0)
                Call WriteLog(_T("更新系統選單, [預製生產管理]Update. ", ""))
            End If
        End If

        ' Existing items in menu 4 are renumbered and pruned before new ones are added. BK0401
        ' becomes item 1, BK0403 becomes item 3, and BK0402 and BK0411 are removed.
        vSQL = "UPDATE ID_MENUITEM SET ItemNo = 1 "
        vSQL = vSQL & " WHERE APID = 'BK'"
        vSQL = vSQL & "   AND MenuNo = 4 "
        vSQL = vSQL & "   AND ProgID = 'BK0401' "
        goFC_IDMENU.Execute(vSQL, 0)
        vSQL = "DELETE FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE APID = 'BK'"
        vSQL = vSQL & "   AND MenuNo = 4 "
        vSQL = vSQL & "   AND ProgID = 'BK0402' "
        goFC_IDMENU.Execute(vSQL, 0)
        vSQL = "UPDATE ID_MENUITEM SET ItemNo = 3 "
        vSQL = vSQL & " WHERE APID = 'BK'"
        vSQL = vSQL & "   AND MenuNo = 4 "
        vSQL = vSQL & "   AND ProgID = 'BK0403' "
        goFC_IDMENU.Execute(vSQL, 0)
        vSQL = "DELETE FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE APID = 'BK'"
        vSQL = vSQL & "   AND MenuNo = 4 "
        vSQL = vSQL & "   AND ProgID = 'BK0411' "
        goFC_IDMENU.Execute(vSQL, 0)

        ' One ID_MENUITEM object is reused with new field values for each item. An item is
        ' inserted only when no ID_MENUITEM row has that ProgID at all, whatever its menu or APID,
        ' so a ProgID already placed in another menu is not added here.
        loMENUITEM = New ID_MENUITEM()
        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 4
        loMENUITEM.ItemNo = 1
        loMENUITEM.ProgID = "BK0401"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目,   FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目,   新增項目", "") & loMENUITEM.ProgID)
            End If
        End If
        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 4
        loMENUITEM.ItemNo = 3
        loMENUITEM.ProgID = "BK0403"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目,   FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目,   新增項目", "") & loMENUITEM.ProgID)
            End If
        End If
        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 4
        loMENUITEM.ItemNo = 2
        loMENUITEM.ProgID = "BKPO"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目,   FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目,   新增項目", "") & loMENUITEM.ProgID)
            End If
        End If
        Call WriteLog(_T("新增選單項目, OK. ", ""))

        ' Programs are added the same way, only when ID_PROG has no row with the ProgID. Failures
        ' are logged and the routine moves on to the next program.
        loPROG = New ID_Prog()
        loPROG.APID = "BK"
        loPROG.ProgID = "BK0401"
        loPROG.ProgName = _T("生產日報表", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增作業程式,   FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式,   新增程式", "") & loPROG.ProgID)
            End If
        End If

        loPROG.APID = "BK"
        loPROG.ProgID = "BK0403"
        loPROG.ProgName = _T("生產資料輸入", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call loPROG.Update(goFC_IDMENU)
                Call WriteLog(_T("新增作業程式,   FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式,   新增程式", "") & loPROG.ProgID)
            End If
        End If

        loPROG.APID = "BK"
        loPROG.ProgID = "BKPO"
        loPROG.ProgName = _T("分店訂貨-生產計劃", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增作業程式,   FAIL. 新增程式", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式,   新增程式", "") & loPROG.ProgID)
            End If
        Else
            ' For an existing BKPO row, its RNo is copied onto the object so that Update rewrites
            ' that record, which refreshes its name and type on every run that gets this far.
            loPROG.RNo = ValFS(loRs("RNo") & "")
            If Not loPROG.Update(goFC_IDMENU) Then
                Call WriteLog("更新作業程式,   FAIL. 更新作業名稱" & loPROG.ProgID)
            End If
        End If
        Call WriteLog(_T("新增作業程式, OK. ", ""))

        ' Default rights are added only when no group at all has an ID_RIGHT row for the program.
        ' In that case the same object is inserted twice, first with GrpID ADMIN and then with
        ' MGR, and only GrpID changes between the two inserts.
        loRight = New ID_RIGHT
        loRight.APID = "BK"
        loRight.ProgID = "BK0401"
        loRight.RFlag = "Y" : loRight.AFlag = "Y" : loRight.DFlag = "Y" : loRight.UFlag = "Y" : loRight.QFlag = "Y" : loRight.CFlag = "Y" : loRight.PFlag = "Y"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
        End If

        loRight.APID = "BK"
        loRight.ProgID = "BK0403"
        loRight.RFlag = "Y" : loRight.AFlag = "Y" : loRight.DFlag = "Y" : loRight.UFlag = "Y" : loRight.QFlag = "Y" : loRight.CFlag = "Y" : loRight.PFlag = "Y"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
        End If

        loRight.APID = "BK"
        loRight.ProgID = "BKPO"
        ' BKPO gets every flag set to "Y" except CFlag, which is left blank for both groups.
        loRight.RFlag = "Y" : loRight.AFlag = "Y" : loRight.DFlag = "Y" : loRight.UFlag = "Y" : loRight.QFlag = "Y" : loRight.CFlag = "" : loRight.PFlag = "Y"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
        End If
        Call WriteLog(_T("安裝作業OK, [預製生產管理]系統選單", ""))
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("AddModProd")
        Resume Next
    End Sub
    ''' <summary>
    ''' Same pattern as AddModProd, applied to menu 7. It leaves early when the caption already
    ''' matches and otherwise adds items, programs and ADMIN and MGR rights, each only when its
    ''' ProgID is not found. It removes and renumbers nothing.
    ''' </summary>
    Private Sub AddModVIP()
        On Error GoTo ErrorHandler
        Dim loMenu As ID_MENU
        Dim loPROG As ID_Prog
        Dim loMENUITEM As ID_MENUITEM
        Dim loRight As ID_RIGHT
        Dim loRs As FitsRS
        Dim lsMsg As String

        loMenu = New ID_MENU()
        loMenu.MenuNo = 7
        loMenu.APID = "BK"
        loMenu.Caption = _T("客戶資料管理", "")
        vSQL = "SELECT * From ID_MENU"
        vSQL = vSQL & " WHERE APID = 'BK'"
        vSQL = vSQL & "   AND MenuNo = " & loMenu.MenuNo
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMenu.AddNew(goFC_IDMENU) Then
                lsMsg = _T("新增客戶資料管理選單失敗", "")
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(_T("更新系統選單, 新增[客戶資料管理]選單OK. ", ""))
            End If
        Else
            If loMenu.Caption = loRs("Caption") & "" Then
                Exit Sub
            Else
                vSQL = "UPDATE ID_MENU SET Caption = " & QuotStr(loMenu.Caption, False)
                vSQL = vSQL & " WHERE APID = 'BK'"
                vSQL = vSQL & "   AND MenuNo = " & loMenu.MenuNo
                goFC_IDMENU.Execute(vSQL, 0)
                Call WriteLog(_T("更新系統選單, [客戶資料管理]Update. ", ""))
            End If
        End If

        ' Item numbers follow the values set here: VIP101 is 1, VIP201 is 3, VIP202 is 4, VIP203
        ' is 5 and VIP205 is 7. Numbers 2 and 6 are not assigned by this routine.
        loMENUITEM = New ID_MENUITEM()
        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 7
        loMENUITEM.ItemNo = 1
        loMENUITEM.ProgID = "VIP101"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目,   FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目,   新增項目", "") & loMENUITEM.ProgID)
            End If
        End If
        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 7
        loMENUITEM.ItemNo = 3
        loMENUITEM.ProgID = "VIP201"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目,   FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目,   新增項目", "") & loMENUITEM.ProgID)
            End If
        End If
        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 7
        loMENUITEM.ItemNo = 4
        loMENUITEM.ProgID = "VIP202"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目,   FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目,   新增項目", "") & loMENUITEM.ProgID)
            End If
        End If
        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 7
        loMENUITEM.ItemNo = 5
        loMENUITEM.ProgID = "VIP203"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目,   FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目,   新增項目", "") & loMENUITEM.ProgID)
            End If
        End If

        Call WriteLog(_T("新增選單項目, OK. ", ""))

        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 7
        loMENUITEM.ItemNo = 7
        loMENUITEM.ProgID = "VIP205"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目,   FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目,   新增項目", "") & loMENUITEM.ProgID)
            End If
        End If

        loPROG = New ID_Prog()
        loPROG.APID = "BK"
        loPROG.ProgID = "VIP101"
        loPROG.ProgName = _T("客戶基本資料", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增作業程式,   FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式,   新增程式", "") & loPROG.ProgID)
            End If
        End If

        loPROG.APID = "BK"
        loPROG.ProgID = "VIP201"
        loPROG.ProgName = _T("客戶資料分析報表", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增作業程式,   FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式,   新增程式", "") & loPROG.ProgID)
            End If
        End If

        loPROG.APID = "BK"
        loPROG.ProgID = "VIP202"
        loPROG.ProgName = _T("客戶郵寄列印", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call loPROG.Update(goFC_IDMENU)
                Call WriteLog(_T("新增作業程式,   FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式,   新增程式", "") & loPROG.ProgID)
            End If
        End If

        loPROG.APID = "BK"
        loPROG.ProgID = "VIP203"
        loPROG.ProgName = _T("客戶生日報表列印", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call loPROG.Update(goFC_IDMENU)
                Call WriteLog(_T("新增作業程式,   FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式,   新增程式", "") & loPROG.ProgID)
            End If
        End If


        loPROG.APID = "BK"
        loPROG.ProgID = "VIP205"
        loPROG.ProgName = _T("客戶報表-黑名單", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增作業程式,   FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式,   新增程式", "") & loPROG.ProgID)
            End If
        End If


        ' Every VIP program gets all seven flags set to "Y" for ADMIN and MGR, but only when no
        ' group has a right for it yet.
        loRight = New ID_RIGHT
        loRight.APID = "BK"
        loRight.ProgID = "VIP101"
        loRight.RFlag = "Y" : loRight.AFlag = "Y" : loRight.DFlag = "Y" : loRight.UFlag = "Y" : loRight.QFlag = "Y" : loRight.CFlag = "Y" : loRight.PFlag = "Y"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
        End If

        loRight.APID = "BK"
        loRight.ProgID = "VIP201"
        loRight.RFlag = "Y" : loRight.AFlag = "Y" : loRight.DFlag = "Y" : loRight.UFlag = "Y" : loRight.QFlag = "Y" : loRight.CFlag = "Y" : loRight.PFlag = "Y"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
        End If

        loRight.APID = "BK"
        loRight.ProgID = "VIP202"
        loRight.RFlag = "Y" : loRight.AFlag = "Y" : loRight.DFlag = "Y" : loRight.UFlag = "Y" : loRight.QFlag = "Y" : loRight.CFlag = "Y" : loRight.PFlag = "Y"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
        End If

        loRight.APID = "BK"
        loRight.ProgID = "VIP203"
        loRight.RFlag = "Y" : loRight.AFlag = "Y" : loRight.DFlag = "Y" : loRight.UFlag = "Y" : loRight.QFlag = "Y" : loRight.CFlag = "Y" : loRight.PFlag = "Y"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
        End If
        loRight.APID = "BK"
        loRight.ProgID = "VIP205"
        loRight.RFlag = "Y" : loRight.AFlag = "Y" : loRight.DFlag = "Y" : loRight.UFlag = "Y" : loRight.QFlag = "Y" : loRight.CFlag = "Y" : loRight.PFlag = "Y"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                lsMsg = loRight.ProgID & _T("權限設定,   FAIL. 無法新增", "") & loRight.GrpID
                Call WriteLog(lsMsg)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定,   ADUQ權限:", "") & loRight.GrpID)
            End If
        End If
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("AddModVIP")
        Resume Next
    End Sub
    ''' <summary>
    ''' Installs or refreshes menu 6 with the same early exit on an unchanged caption as the other
    ''' installers. Unlike them, it deletes two program rows and recreates them.
    ''' </summary>
    Private Sub AddModPO()
        On Error GoTo ErrorHandler
        Dim loMenu As ID_MENU
        Dim loPROG As ID_Prog
        Dim loMENUITEM As ID_MENUITEM
        Dim loRight As ID_RIGHT
        Dim loRs As FitsRS
        Dim lsMsg As String

        loMenu = New ID_MENU()
        loMenu.APID = "BK"
        loMenu.Caption = _T("分店訂單管理", "")
        loMenu.MenuNo = 6
        vSQL = "SELECT * From ID_MENU"
        vSQL = vSQL & " WHERE APID = 'BK'"
        vSQL = vSQL & "   AND MenuNo = 6 "
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMenu.AddNew(goFC_IDMENU) Then
                lsMsg = _T("新增分店訂單管理選單失敗", "")
                Call WriteLog(lsMsg)
            Else
                lsMsg = _T("更新系統選單, 新增[分店訂單管理]選單OK. ", "")
                Call WriteLog(lsMsg)
            End If
        Else
            If loMenu.Caption = loRs("Caption") & "" Then
                Exit Sub
            Else
                vSQL = "UPDATE ID_MENU SET Caption =  " & QuotStr(loMenu.Caption, False)
                vSQL = vSQL & " WHERE APID = 'BK'"
                vSQL = vSQL & "   AND MenuNo = 6 "
                goFC_IDMENU.Execute(vSQL, 0)
                lsMsg = _T("更新系統選單, [分店訂單管理]Update.", "")
                Call WriteLog(lsMsg)
            End If
        End If

        '------------------------------------------------------------------------------
        ' 訂貨選單
        '------------------------------------------------------------------------------
        loMENUITEM = New ID_MENUITEM()
        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 6
        loMENUITEM.ItemNo = 1
        loMENUITEM.ProgID = "BHQ0601"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目, FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目, 新增項目", "") & loMENUITEM.ProgID)
            End If
        End If

        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 6
        loMENUITEM.ItemNo = 11
        loMENUITEM.ProgID = "BHQ0611"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目, FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目, 新增項目", "") & loMENUITEM.ProgID)
            End If
        End If

        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 6
        loMENUITEM.ItemNo = 15
        loMENUITEM.ProgID = "BHQ0615"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目, FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目, 新增項目", "") & loMENUITEM.ProgID)
            End If
        End If

        loMENUITEM.APID = "BK"
        loMENUITEM.MenuNo = 6
        loMENUITEM.ItemNo = 16
        loMENUITEM.ProgID = "BHQ0616"
        vSQL = "Select RNo FROM ID_MENUITEM "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loMENUITEM.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loMENUITEM.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增選單項目, FAIL. 無法新增", "") & loMENUITEM.ProgID)
            Else
                Call WriteLog(_T("新增選單項目, 新增項目", "") & loMENUITEM.ProgID)
            End If
        End If

        loPROG = New ID_Prog()

        ' BHQ0611 and BHQ0615 are deleted from ID_PROG first, so the existence checks below find
        ' nothing and both are re-inserted with the names given here. Each run that passes the
        ' caption check therefore replaces those two rows.
        vSQL = "DELETE FROM ID_PROG "
        vSQL = vSQL & " WHERE APID = 'BK'"
        vSQL = vSQL & "   AND ProgID = 'BHQ0611' "
        goFC_IDMENU.Execute(vSQL, 0)
        vSQL = "DELETE FROM ID_PROG "
        vSQL = vSQL & " WHERE APID = 'BK'"
        vSQL = vSQL & "   AND ProgID = 'BHQ0615' "
        goFC_IDMENU.Execute(vSQL, 0)

        loPROG.APID = "BK"
        loPROG.ProgID = "BHQ0601"
        loPROG.ProgName = _T("分店訂單管理", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增作業程式, FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式, 新增程式", "") & loPROG.ProgID)
            End If
        End If
        loPROG.APID = "BK"
        loPROG.ProgID = "BHQ0611"
        loPROG.ProgName = _T("訂單彙總表(依交期)", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增作業程式, FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式, 新增程式", "") & loPROG.ProgID)
            End If
        End If
        loPROG.APID = "BK"
        loPROG.ProgID = "BHQ0615"
        loPROG.ProgName = _T("分店訂單彙總表(依訂期)", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增作業程式, FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式, 新增程式", "") & loPROG.ProgID)
            End If
        End If
        loPROG.APID = "BK"
        loPROG.ProgID = "BHQ0616"
        loPROG.ProgName = _T("宅配日報表", "")
        loPROG.ProgType = "EXE"
        vSQL = "Select RNo FROM ID_PROG "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loPROG.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            If Not loPROG.AddNew(goFC_IDMENU) Then
                Call WriteLog(_T("新增作業程式, FAIL. 無法新增", "") & loPROG.ProgID)
            Else
                Call WriteLog(_T("新增作業程式, 新增程式", "") & loPROG.ProgID)
            End If
        End If
        Call WriteLog(_T("新增作業程式, OK. ", ""))

        ' The flags are set once, for BHQ0601. The three programs that follow change only ProgID
        ' and GrpID on the same object, so all four programs get the same flags: everything "Y"
        ' except a blank CFlag.
        loRight = New ID_RIGHT
        loRight.APID = "BK"
        loRight.ProgID = "BHQ0601"
        loRight.RFlag = "Y" : loRight.AFlag = "Y" : loRight.DFlag = "Y" : loRight.UFlag = "Y" : loRight.QFlag = "Y" : loRight.CFlag = "" : loRight.PFlag = "Y"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                Call WriteLog(loRight.ProgID & _T("權限設定: FAIL. 無法新增", "") & loRight.GrpID)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定: ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                Call WriteLog(loRight.ProgID & _T("權限設定: FAIL. 無法新增", "") & loRight.GrpID)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定: ADUQ權限:", "") & loRight.GrpID)
            End If
        End If

        loRight.ProgID = "BHQ0611"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                Call WriteLog(loRight.ProgID & _T("權限設定: FAIL. 無法新增", "") & loRight.GrpID)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定: ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                Call WriteLog(loRight.ProgID & _T("權限設定: FAIL. 無法新增", "") & loRight.GrpID)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定: ADUQ權限:", "") & loRight.GrpID)
            End If
        End If
        loRight.ProgID = "BHQ0615"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                Call WriteLog(loRight.ProgID & _T("權限設定: FAIL. 無法新增", "") & loRight.GrpID)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定: ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                Call WriteLog(loRight.ProgID & _T("權限設定: FAIL. 無法新增", "") & loRight.GrpID)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定: ADUQ權限:", "") & loRight.GrpID)
            End If
        End If
        loRight.ProgID = "BHQ0616"
        vSQL = "Select RNo FROM ID_RIGHT "
        vSQL = vSQL & " WHERE ProgID = " & QuotStr(loRight.ProgID, False)
        loRs = goFC_IDMENU.Execute(vSQL, 0)
        If loRs.EOF Then
            loRight.GrpID = "ADMIN"
            If Not loRight.AddNew(goFC_IDMENU) Then
                Call WriteLog(loRight.ProgID & _T("權限設定: FAIL. 無法新增", "") & loRight.GrpID)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定: ADUQ權限:", "") & loRight.GrpID)
            End If
            loRight.GrpID = "MGR"
            If Not loRight.AddNew(goFC_IDMENU) Then
                Call WriteLog(loRight.ProgID & _T("權限設定 FAIL. 無法新增", "") & loRight.GrpID)
            Else
                Call WriteLog(loRight.ProgID & _T("權限設定: ADUQ權限:", "") & loRight.GrpID)
            End If
        End If
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("AddModPO")
        Resume Next
    End Sub
    ''' <summary>
    ''' Rebuilds fgFunc for one group. Each row is a function title and its mark, separated by a
    ''' tab. The title goes through the same text call used everywhere else and serves as the lookup
    ''' key, together with the group ID, in GetCode. cmdAddFunc, cmdRemoveFunc and cmdSetFunc later
    ''' write xxCode using the displayed title and the cboGroup text, so the keys line up. There are
    ''' 22 fixed rows, plus one more when LLID is empty.
    ''' </summary>
    Private Sub ListFunc(ByVal psGrpID As String)
        On Error GoTo ErrorHandler
        Dim lsTitle As String, lsDeff As String
        Dim lsExec As String

        Dim lsMsg As String

        lsExec = ""
        lsDeff = ""
        ' Rows is set back to 1 so that only the header survives and the list is rebuilt, not
        ' added to.
        fgFunc.Rows = 1

        lsTitle = _T("補單不送廚", "")
        ' When GetCode finds nothing, lsExec is cleared. Without that, the mark of the previous
        ' title would carry over to this row.
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("查詢", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("店況", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)


        lsTitle = _T("帳單作廢", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("發票作廢", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("設定作廢記號", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("收款表", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("修改付款方式", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("招待", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("+1", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("錢箱", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)
        lsTitle = _T("退單", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("單項折扣", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("單項折價", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("多項折扣", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("保留", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)


        lsTitle = _T("服務費", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("結帳金額", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("收款", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)


        lsTitle = _T("作廢重開", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("帳單取消", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        lsTitle = _T("帳單復原", "")
        If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
            lsExec = ""
        End If
        lsMsg = lsTitle & vbTab & lsExec
        fgFunc.AddItem(lsMsg)

        ' This last title is listed only when LLID is empty. Otherwise the list ends with the 22
        ' fixed titles.
        If LLID = "" Then
            lsTitle = _T("發票設定", "")
            If Not FitsDB.goFC.GetCode(psGrpID, lsTitle, lsExec, "", "") Then
                lsExec = ""
            End If
            lsMsg = lsTitle & vbTab & lsExec
            fgFunc.AddItem(lsMsg)
        End If


ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("ListFunc")
        Resume Next
    End Sub
    ''' <summary>
    ''' Reloads fgUser with the users of mGroup, sorted by user ID, and stores each ID_USER in its
    ''' row's RowData. mUser becomes the first user listed. When the group has no users, mUser stays
    ''' Nothing and the user buttons report that no user is selected.
    ''' </summary>
    Private Sub DispUser()
        On Error GoTo ErrorHandler
        Dim loRs As FitsRS
        Dim loUser As ID_USER

        With mGridUser
            .Rows = 1

            ' The grid is cleared before this check, so with no current group the grid is left
            ' empty and not showing the previous group's users.
            If mGroup Is Nothing Then
                Exit Sub
            End If

            goFC_IDMENU.SQL = "Select * from id_user where grpid =  " & QuotStr(mGroup.GrpID, False) & "Order by userid "
            loRs = goFC_IDMENU.Execute("", 0)
            mUser = Nothing
            Do While Not loRs.EOF()
                loUser = New ID_USER(loRs)
                .AddRow("")
                loUser.FillToGrid(mGridUser, -1)
                .RowData(.LastRow) = loUser
                If mUser Is Nothing Then
                    mUser = loUser
                End If
                loRs.MoveNext()
            Loop
            loRs.Close()

            If .Rows > 1 Then
                .Row = 1
            End If
            .AutoSize(0, -1)
        End With
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.DispUser")
        Resume Next
    End Sub
    ''' <summary>
    ''' Lists one row per program of the selected application ID and joins in the current group's
    ''' saved right where one exists. A program without a saved right gets a new blank ID_RIGHT
    ''' carrying its ProgID, APID and GrpID, and that row is not yet stored. Grid_KeyPress ignores
    ''' such rows until a set button saves them.
    ''' </summary>
    Private Sub DispRight()
        On Error GoTo ErrorHandler
        Dim loRs As FitsRS
        Dim loRight As ID_RIGHT
        Dim loRs1 As FitsRS
        Dim lsProgID As String
        Dim lsBKProgID As String
        Dim lsProgName As String

        mGridRight.Rows = 1

        If mGroup Is Nothing Then
            Exit Sub
        End If

        goFC_IDMENU.SQL = "select progid , progname from id_prog where apid =" & QuotStr(cboAPID.Text, False) & " order by progid "
        loRs = goFC_IDMENU.Execute("", 0)

        mRight = Nothing
        Do While Not loRs.EOF()
            lsProgID = loRs("ProgID")
            lsProgName = loRs("ProgName")
            lsBKProgID = getBKProgID(lsProgID)
            ' The ProgIDs named in these cases get no row at all, so their rights cannot be seen
            ' or changed on this tab.
            Select Case lsProgID
                Case "BK0001", "BK0106", "BK0107", "BK0108", "BK0109"
                Case "BK0202", "BK0203", "BK0204", "BK0205", "BK0206", "BK0207", "BK0219"
                Case "BK0210", "BK0211", "BK0212"
                Case "BKRMV", "BKVCARD"
                Case Else
                    goFC_IDMENU.SQL = " select * from id_right where apid =  " & QuotStr(cboAPID.Text, False) &
                        "  and grpid =  " & QuotStr(mGroup.GrpID, False) &
                        "  and progid =  " & QuotStr(lsProgID, False)
                    loRs1 = goFC_IDMENU.Execute("", 0)
                    If loRs1.EOF() Then
                        loRight = New ID_RIGHT
                        loRight.ProgID = lsProgID
                        loRight.APID = cboAPID.Text
                        loRight.GrpID = mGroup.GrpID
                    Else
                        loRight = New ID_RIGHT(loRs1)
                    End If
                    ' ProgID and ProgName are set from id_prog on both branches, so the name shown
                    ' always comes from the program list, even when the right row was loaded from
                    ' ID_RIGHT.
                    loRs1.Close()
                    loRight.ProgID = lsProgID
                    loRight.ProgName = lsProgName
                    With mGridRight
                        .AddRow("")
                        loRight.FillToGrid(mGridRight, -1)
                        .RowData(.LastRow) = loRight
                        If mRight Is Nothing Then
                            mRight = loRight
                        End If
                    End With

            End Select
            loRs.MoveNext()
        Loop

        If mGridRight.Rows > 1 Then
            mGridRight.Row = 1
        End If
        mGridRight.AutoSize(0, -1)
        loRs.Close()
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("DispRight")
        Resume Next
    End Sub
    ''' <summary>
    ''' Fills a tab just before it is shown. Tab 1 lists mGroup's rights and names the group. Tab 2
    ''' first points cboGroup at mGroup, then lists that group's function marks. Tab 0 needs
    ''' nothing, because its grids are kept current by the row-change handlers.
    ''' </summary>
    Private Sub tabPage_SelectedIndexChanging(ByVal sender As Object, ByVal e As C1.Win.C1Command.SelectedIndexChangingEventArgs) Handles tabPage.SelectedIndexChanging
        On Error GoTo ErrorHandler

        If e.NewIndex = 1 Then
            Call DispRight()
            lblGroup.Text = _T("群組別", "") & ":" & mGroup.GrpID
            lblMsg.Text = _T("修改各欄位設定值, 請按空白鍵(space)修改", "")

        End If
        If e.NewIndex = 2 Then
            If cboGroup.Text <> mGroup.GrpID Then
                cboGroup.Text = mGroup.GrpID
            End If
            Call ListFunc(cboGroup.Text)
        End If

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.tabPage_SelectedIndexChanging")
        Resume Next
    End Sub
    ''' <summary>
    ''' Reloads the rights list whenever the application ID changes. The combo is disabled after
    ''' set-up, so this runs for the initial selection.
    ''' </summary>
    Private Sub cboAPID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAPID.SelectedIndexChanged

        Call DispRight()

    End Sub
    ''' <summary>
    ''' Only a move to a different row changes mUser. Column moves within the same row keep the
    ''' current user.
    ''' </summary>
    Private Sub fgUser_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgUser.AfterRowColChange
        On Error GoTo ErrorHandler

        Select Case e.NewRange.r1
            Case Is <> e.OldRange.r1
                mUser = TryCast(mGridUser.RowData(e.NewRange.r1), ID_USER)
        End Select
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.fgUser_AfterRowColChange")
        Resume Next
    End Sub
    ''' <summary>
    ''' Checks and saves one user cell before the grid accepts it. The new text is upper-cased and
    ''' compared with the old value upper-cased, so a change of case alone saves nothing. Any saved
    ''' value is stored upper-case: typing "ann" into the name column stores "ANN". A rejected edit
    ''' sets e.Cancel and shows the reason in lblMsg.
    ''' </summary>
    Private Sub fgUser_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgUser.ValidateEdit
        On Error GoTo ErrorHandler
        Dim lsCol As String
        Dim lsText As String
        Dim lsTmp As String
        Dim loRs As FitsRS

        lblMsg.Text = ""

        With mGridUser
            lsCol = .ColumnName(e.Col).ToLower()
            lsText = .EditText.ToUpper
            If lsText = .Item(e.Row, e.Col).ToUpper() Then
                Exit Sub
            End If
            Select Case lsCol
                ' The user ID must be unique across all groups, not just this one, because the
                ' query does not filter by grpid.
                Case "userid"
                    goFC_IDMENU.SQL = "select rno from id_user where userid = " & QuotStr(lsText, False)
                    loRs = goFC_IDMENU.Execute("", 0)
                    If Not loRs.EOF() Then
                        lblMsg.Text = _T("此作業人員代碼重覆", "") & "!!"
                        e.Cancel = True
                        Exit Sub
                    End If
                Case "username"


                Case "freezedate"
                    ' DateAddSep runs before IsDate, so a date typed without separators can pass.
                    ' The accepted value is written back as yyyy/MM/dd, and that formatted text is
                    ' what gets saved.
                    lsTmp = DateAddSep(lsText)
                    If Not IsDate(lsTmp) Then
                        lblMsg.Text = _T("停用日期格式錯誤", "") & "!!"
                        e.Cancel = True
                        Exit Sub
                    Else
                        .EditText = FormatFS(lsTmp, "yyyy/MM/dd")
                        lsText = .EditText
                    End If
                ' A column without a name has nothing to save, so it is left unchanged.
                Case ""
                    Exit Sub
            End Select
            ' The value is written to mUser by column name. mUser must be the user of the edited
            ' row, which fgUser_AfterRowColChange keeps true.
            mUser.Item(lsCol) = lsText
            If Not mUser.Save(goFC_IDMENU) Then
                lblMsg.Text = _T("資料更新失敗", "") & "!!"
                e.Cancel = True
            End If
        End With
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGoupRight.fgUser_ValidateEdit")
        Resume Next
    End Sub
    ''' <summary>
    ''' Moves mGroup to the newly selected group row and reloads its users. The move is skipped
    ''' while mbEventStop is set, because cmdDeleteGrp_Click then sets mGroup and reloads the users
    ''' itself.
    ''' </summary>
    Private Sub fgGrp_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgGrp.AfterRowColChange
        On Error GoTo ErrorHandler

        Select Case e.NewRange.r1
            Case Is <> e.OldRange.r1
                If mbEventStop Then Exit Sub
                mGroup = TryCast(mGridGrp.RowData(e.NewRange.r1), ID_GRP)
                DispUser()
        End Select
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.fgGrp_AfterRowColChange")
        Resume Next
    End Sub
    ''' <summary>
    ''' Checks and saves one group cell. As with users, text is upper-cased and a change of case
    ''' alone is ignored. A new group ID is rejected if any group already has it.
    ''' </summary>
    Private Sub fgGrp_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgGrp.ValidateEdit
        On Error GoTo ErrorHandler
        Dim lsCol As String
        Dim lsText As String
        Dim loRs As FitsRS

        lblMsg.Text = ""

        With mGridGrp
            lsCol = .ColumnName(e.Col).ToLower()
            lsText = .EditText.ToUpper()
            If lsText = .Item(e.Row, e.Col).ToUpper() Then Exit Sub
            Select Case lsCol
                Case "grpid"
                    goFC_IDMENU.SQL = "select rno from id_grp where grpid  = " & QuotStr(lsText, False)
                    loRs = goFC_IDMENU.Execute("", 0)
                    If Not loRs.EOF() Then
                        lblMsg.Text = _T("此組別代碼重覆", "") & "!!"
                        e.Cancel = True
                        Exit Sub
                    End If
            End Select
            ' The value is written through mGroup, which fgGrp_AfterRowColChange keeps on the
            ' edited row.
            mGroup.Item(lsCol) = lsText
            If Not mGroup.Save(goFC_IDMENU) Then
                lblMsg.Text = _T("資料更新失敗", "") & "!!"
                e.Cancel = True
            ElseIf lsCol = "grpid" Then
                ' The group's users, rights, cashier function marks and list entry follow it to
                ' the new ID; the cell still holds the old one.
                goFC_IDMENU.ExecuteP("update id_user set grpid = ? where grpid = ?", lsText, .Item(e.Row, e.Col))
                goFC_IDMENU.ExecuteP("update id_right set grpid = ? where grpid = ?", lsText, .Item(e.Row, e.Col))
                FitsDB.goFC.ExecuteP("update xxCode set CodeType = ? where upper(CodeType) = ?", lsText, .Item(e.Row, e.Col).ToUpper())
                cboGroup.Items(cboGroup.Items.IndexOf(.Item(e.Row, e.Col))) = lsText
            End If
        End With
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.fgGrp_ValidateEdit")
        Resume Next
    End Sub
    ''' <summary>
    ''' Blocks editing the ID of the ADMIN group, compared without regard to case. Other ADMIN
    ''' columns, such as the name, can still be edited. This keeps the rename cascade in
    ''' fgGrp_ValidateEdit from ever moving ADMIN's users and rights.
    ''' </summary>
    Private Sub fgGrp_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgGrp.BeforeEdit
        On Error GoTo ErrorHandler
        Dim lsCol As String
        Dim lsText As String

        With mGridGrp
            lsCol = .ColumnName(e.Col).ToLower()
            lsText = .Item(e.Row, e.Col)
            If lsCol = "grpid" Then
                If lsText.ToUpper() = "ADMIN" Then
                    lblMsg.Text = _T("此群組為管理群組,不可以修改組別代碼", "") & "!!"
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End With
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.fgGrp_BeforeEdit")
        Resume Next
    End Sub
    ''' <summary>
    ''' Only a move to a different row changes mRight. Moving between flag columns keeps the same
    ''' right, which Grid_KeyPress then edits.
    ''' </summary>
    Private Sub fgRight_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgRight.AfterRowColChange
        On Error GoTo ErrorHandler

        Select Case e.NewRange.r1
            Case Is <> e.OldRange.r1
                mRight = TryCast(mGridRight.RowData(e.NewRange.r1), ID_RIGHT)
        End Select
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.fgRight_AfterRowColChange")
        Resume Next
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Call Me.Close()

    End Sub
    ''' <summary>
    ''' Prompts for a new group ID. The duplicate test looks only at IDs already shown in the grid,
    ''' by the GrpID column. A new group is saved with a default name, then appended to the grid and
    ''' cboGroup, selected, and made mGroup.
    ''' </summary>
    Private Sub cmdAddGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddGrp.Click
        On Error GoTo ErrorHandler
        Dim loGrp As ID_GRP
        Dim lnRow As Integer

        loGrp = New ID_GRP
        With New frmANumKey()
            If .ShowInput2(loGrp.GrpID, _T("請輸入群組代碼", ""), "") Then
                lnRow = mGridGrp.FindRow(loGrp.GrpID, 1, "GrpID")
                If lnRow > 0 Then
                    lblMsg.Text = _T("群組代碼重覆", "") & "!!"
                    Exit Sub
                End If
            End If
        End With
        ' A cancelled or empty prompt adds no group.
        If loGrp.GrpID = "" Then Exit Sub
        loGrp.GrpName = _T("群組名稱", "")
        If Not loGrp.Save(goFC_IDMENU) Then
            lblMsg.Text = _T("新增群組失敗", "") & "!!"
        Else
            mGridGrp.AddRow(loGrp.GrpID & vbTab & loGrp.GrpName)
            mGridGrp.RowData(mGridGrp.LastRow) = loGrp
            cboGroup.Items.Add(loGrp.GrpID)
            mGridGrp.Row = mGridGrp.LastRow
            mGroup = loGrp
        End If
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.cmdAddGrp_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' Deletes the selected group and then every user and right that belongs to it. ADMIN can never
    ''' be deleted. Afterwards the selection moves to the row that took the deleted row's place, or
    ''' to the new last row. For example, deleting data row 5 of 5 leaves LastRow at 4, so row 4 is
    ''' selected.
    ''' </summary>
    Private Sub cmdDeleteGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteGrp.Click
        On Error GoTo ErrorHandler
        Dim lnRow As Integer

        lblMsg.Text = ""
        lnRow = mGridGrp.Row
        ' Row 0 is the header, and a row past LastRow has no group, so either case exits without
        ' deleting anything.
        If lnRow < 1 Then
            GoTo ExitHandler
        End If
        If lnRow > mGridGrp.LastRow Then
            GoTo ExitHandler
        End If
        If mGroup.GrpID.ToUpper = "ADMIN" Then
            lblMsg.Text = _T("最高權限組別,不可刪除", "")
            GoTo ExitHandler
        End If
        ' The group record is deleted by its RNo. Users and rights are deleted by GrpID only after
        ' that succeeds, so a failed group delete leaves them in place.
        If Not goFC_IDMENU.DelByRNo("id_grp", mGroup.RNo) Then
            lblMsg.Text = _T("刪除組別失敗", "")
        Else
            goFC_IDMENU.SQL = "delete from id_user where grpid = " & QuotStr(mGroup.GrpID, False)
            goFC_IDMENU.Execute("", 0)
            goFC_IDMENU.SQL = "delete from id_right where grpid = " & QuotStr(mGroup.GrpID, False)
            goFC_IDMENU.Execute("", 0)

            mGridGrp.RemoveRow(lnRow)
            If lnRow > mGridGrp.LastRow Then
                lnRow = mGridGrp.LastRow
            End If
            mGroup = mGridGrp.RowData(lnRow)
            ' Set before the row move so that fgGrp_AfterRowColChange skips its own reload.
            ' ExitHandler clears it again on every path, including the early exits and the error
            ' path.
            mbEventStop = True
            mGridGrp.Row = lnRow
            Call DispUser()
        End If
ExitHandler:
        On Error Resume Next
        mbEventStop = False
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.cmdDeleteGrp_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' Adds a user to mGroup. The prompt fills UserID, and the ID must not belong to any existing
    ''' user in any group. The new user's name starts as its ID, and the user becomes the selected
    ''' row and mUser. A cancelled prompt leaves the ID empty and only shows the blank-ID message.
    ''' </summary>
    Private Sub cmdAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUser.Click
        On Error GoTo ErrorHandler
        Dim loRs As FitsRS
        Dim loUser As ID_USER

        lblMsg.Text = ""

        loUser = New ID_USER()
        loUser.GrpID = mGroup.GrpID

        With New frmANumKey()
            If .ShowInput2(loUser.UserID, _T("請輸入作業人員代碼", ""), "") Then
                goFC_IDMENU.SQL = " select rno from id_user where userid = " & QuotStr(loUser.UserID, False)
                loRs = goFC_IDMENU.Execute("", 0)
                If Not loRs.EOF() Then
                    lblMsg.Text = _T("作業人員代碼重覆", "") & "!!"
                    Exit Sub
                End If
            End If
        End With


        If loUser.UserID = "" Then
            lblMsg.Text = _T("作業人員代碼不能空白", "") & "!!"
        Else
            loUser.UserName = loUser.UserID
            If Not loUser.Save(goFC_IDMENU) Then
                lblMsg.Text = _T("新增作業人員失敗", "") & "!!"
            Else
                mGridUser.AddRow(loUser.UserID & vbTab & loUser.UserName)
                mGridUser.RowData(mGridUser.LastRow) = loUser
                mGridUser.Row = mGridUser.LastRow
                mUser = loUser
            End If
        End If

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.cmdAddUser_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' Deletes by mUser's RNo, not by the row's RowData, so mUser must match the selected row.
    ''' After removal the selection clamps the same way as for groups: deleting row 3 of 3 selects
    ''' row 2.
    ''' </summary>
    Private Sub cmdDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteUser.Click
        On Error GoTo ErrorHandler
        Dim lnRow As Integer

        lblMsg.Text = ""

        lnRow = mGridUser.Row
        If lnRow < 1 Then Exit Sub
        If lnRow > mGridUser.LastRow Then Exit Sub

        If Not goFC_IDMENU.DelByRNo("id_user", mUser.RNo) Then
            lblMsg.Text = _T("刪除作業人員失敗", "")
        Else
            If mGridUser.Rows = 1 Then
                mUser = Nothing
            Else
                mGridUser.RemoveRow(lnRow)
                If lnRow > mGridUser.LastRow Then
                    lnRow = mGridUser.LastRow
                End If
                mUser = mGridUser.RowData(lnRow)
                mGridUser.Row = lnRow
            End If
        End If
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.cmdDeleteUser_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' Clears mUser's stored password and stamps today's date, formatted yyyy/MM/dd, as the
    ''' password change date.
    ''' </summary>
    Private Sub cmdClearPwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearPwd.Click
        On Error GoTo ErrorHandler

        lblMsg.Text = ""


        If mUser Is Nothing Then
            lblMsg.Text = _T("請先選擇作業人員", "") & "!"
        Else
            mUser.UserPwd = ""
            mUser.PwdUpdDate = FormatFS(Now(), "yyyy/MM/dd")
            mUser.Save(goFC_IDMENU)
        End If
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.cmdClearPwd_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' Sets a new password for mUser. The input is trimmed and one leading "=" is removed, so
    ''' "=1234" becomes "1234". The result is passed through IDCryptB, and that stored form is
    ''' compared with every other user's stored password. If the value is already in use by another
    ''' user it is rejected, so no two users end up with the same stored password.
    ''' </summary>
    Private Sub cmdSetPwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetPwd.Click
        On Error GoTo ErrorHandler
        Dim loRs As FitsRS
        Dim lsMsg As String = ""

        Dim lsSQL As String, lsTmp As String = ""
        lblMsg.Text = ""
        If mUser Is Nothing Then
            lblMsg.Text = _T("請先選擇作業人員", "") & "!"
            Exit Sub
        End If
        If Not frmNumKey.ShowInput(lsTmp, _T("設定密碼", ""), "") Then
            Exit Sub
        End If

        lsTmp = Trim(lsTmp)
        If LeftFS(lsTmp, 1) = "=" Then
            lsTmp = Mid(lsTmp, 2, Len(lsTmp) - 1)
        End If
        lsTmp = IDCryptB(lsTmp)

        lsSQL = ""
        lsSQL = "Select * From ID_USER Where UserPWD = " & QuotStr(lsTmp, False)
        lsSQL = lsSQL & " And UserID <> " & QuotStr(mUser.UserID, False)
        loRs = goFC_IDMENU.Execute(lsSQL, 0)
        If Not loRs.EOF Then
            lsMsg = _T("密碼重覆, 請換一個", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If
        mUser.UserPwd = lsTmp
        mUser.PwdUpdDate = FormatFS(Now(), "yyyy/MM/dd")
        mUser.Save(goFC_IDMENU)
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.cmdSetPwd_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets mUser's freeze date to today, saves it, and copies the stored value into the freezedate
    ''' cell of the selected row.
    ''' </summary>
    Private Sub cmdFreeze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFreeze.Click
        On Error GoTo ErrorHandler
        Dim lnRow As Integer

        lblMsg.Text = ""

        If mUser Is Nothing Then
            lblMsg.Text = _T("請先選擇作業人員", "") & "!"
        Else
            mUser.FreezeDate = FormatFS(Now(), "YYYY/MM/DD")
            mUser.Save(goFC_IDMENU)
            lnRow = mGridUser.Row
            mGridUser.Item(lnRow, "freezedate") = mUser.FreezeDate
        End If
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.cmdFreeze_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Clears mUser's freeze date, saves it, and blanks the freezedate cell of the selected row.
    ''' </summary>
    Private Sub cmdUnfreeze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnfreeze.Click
        On Error GoTo ErrorHandler
        Dim lnRow As Integer

        lblMsg.Text = ""

        If mUser Is Nothing Then
            lblMsg.Text = _T("請先選擇作業人員", "") & "!"
        Else
            mUser.FreezeDate = ""
            mUser.Save(goFC_IDMENU)
            lnRow = mGridUser.Row
            mGridUser.Item(lnRow, "freezedate") = mUser.FreezeDate
        End If
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("fmGroupRight.cmdUnfreeze_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' Rebuilds every right of mGroup for the selected application ID. All existing ID_RIGHT rows
    ''' for that APID and group are deleted, then one row is inserted per grid row with RFlag, QFlag
    ''' and PFlag set to "Y" and the other flags blank. Because the delete is by APID and group,
    ''' rights for ProgIDs that DispRight leaves out of the grid are removed and not added back.
    ''' </summary>
    Private Sub cmdSetRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetRight.Click
        On Error GoTo ErrorHandler
        Dim lsMsg As String
        Dim lnRow As Integer
        Dim loRight As ID_RIGHT
        Dim lnCol As Integer
        Dim lsCol As String

        Me.Cursor = Cursors.WaitCursor

        lsMsg = _T("重新設定", "") & ":" & gPOSID & "/" & gUserID
        Call WriteLog(lsMsg)
        WriteAPLog(App.EXEName, "SETRIGHT", lsMsg, Nothing)
        goFC_IDMENU.SQL = "DELETE FROM ID_RIGHT " &
                " Where APID = " & QuotStr(cboAPID.Text, False) & "   AND GrpID = " & QuotStr(mGroup.GrpID, False)
        goFC_IDMENU.Execute("", 0)
        For lnRow = 1 To mGridRight.LastRow
            loRight = mGridRight.RowData(lnRow)
            loRight.RFlag = "Y"
            loRight.AFlag = ""
            loRight.DFlag = ""
            loRight.UFlag = ""
            loRight.QFlag = "Y"
            loRight.PFlag = "Y"
            loRight.CFlag = ""
            loRight.AddNew(goFC_IDMENU)
            ' Every grid cell is refreshed from the object by column name, so each row shows what
            ' was inserted. For example, RFlag shows "Y" and DFlag shows blank.
            For lnCol = 0 To mGridRight.LastCol
                lsCol = mGridRight.ColumnName(lnCol)
                mGridRight.Item(lnRow, lnCol) = loRight.Item(lsCol)
            Next

        Next
ExitHandler:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        Call ErrorProc("ProcessName")
        Resume Next
    End Sub
    ''' <summary>
    ''' Removes the selected program's saved right. A row whose RNo is 0 has nothing stored and is
    ''' skipped. After the delete the row's flags are blanked and its RNo is set to 0, so
    ''' Grid_KeyPress ignores it until a set button saves it again.
    ''' </summary>
    Private Sub cmdDelRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelRight.Click
        Dim lnRow As Integer

        Dim loRight As ID_RIGHT
        Dim lnCol As Integer
        Dim lsCol As String

        On Error GoTo ErrorHandler
        If mGridRight.Rows = 1 Then GoTo ExitHandler
        lnRow = mGridRight.Row
        loRight = mGridRight.RowData(lnRow)
        If loRight.RNo = 0 Then GoTo ExitHandler
        goFC_IDMENU.DelByRNo("ID_Right", loRight.RNo)
        loRight.RFlag = ""
        loRight.AFlag = ""
        loRight.DFlag = ""
        loRight.UFlag = ""
        loRight.QFlag = ""
        loRight.PFlag = ""
        loRight.CFlag = ""
        loRight.RNo = 0
        For lnCol = 0 To mGridRight.LastCol
            lsCol = mGridRight.ColumnName(lnCol)
            mGridRight.Item(lnRow, lnCol) = loRight.Item(lsCol)
        Next
        mRight = loRight
ExitHandler:
        On Error Resume Next
        ' Runs on every exit path, including the early ones, and moves the selection down one row
        ' when a row below exists. With only the header, lnRow is 0 and the test 0 < 0 fails, so
        ' nothing moves.
        If lnRow < fgRight.Rows - 1 Then
            lnRow = lnRow + 1
            fgRight.Row = lnRow
        End If
        Exit Sub
ErrorHandler:
        Call ErrorProc("ProcessName")
        Resume Next
    End Sub

    ''' <summary>
    ''' Gives the selected program every flag except CFlag, saves it, refreshes the row's cells and
    ''' makes it mRight. Save is also used for rows not yet stored, which have RNo 0.
    ''' </summary>
    Private Sub cmdSetEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetEdit.Click
        On Error GoTo ErrorHandler
        Dim lnRow As Integer
        Dim loRight As ID_RIGHT
        Dim lnCol As Integer
        Dim lsCol As String

        If mGridRight.Rows = 1 Then Exit Sub
        lnRow = mGridRight.Row
        loRight = mGridRight.RowData(lnRow)
        loRight.RFlag = "Y"
        loRight.AFlag = "Y"
        loRight.DFlag = "Y"
        loRight.UFlag = "Y"
        loRight.QFlag = "Y"

        loRight.PFlag = "Y"
        loRight.CFlag = ""

        loRight.Save(goFC_IDMENU)
        For lnCol = 0 To mGridRight.LastCol
            lsCol = mGridRight.ColumnName(lnCol)
            mGridRight.Item(lnRow, lnCol) = loRight.Item(lsCol)
        Next

        If lnRow < mGridRight.LastRow Then
            lnRow = lnRow + 1
        End If
        mRight = loRight
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("ProcessName")
        Resume Next
    End Sub
    ''' <summary>
    ''' Gives the selected program RFlag, AFlag, QFlag and PFlag. DFlag, UFlag and CFlag are
    ''' blanked. The program is saved, its row refreshed, and ExitHandler then steps to the next
    ''' row, so the button can be pressed repeatedly down the list.
    ''' </summary>
    Private Sub cmdSetRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetRun.Click
        Dim lnRow As Integer
        On Error GoTo ErrorHandler
        Dim loRight As ID_RIGHT
        Dim lnCol As Integer
        Dim lsCol As String

        If mGridRight.Rows = 1 Then GoTo ExitHandler
        lnRow = mGridRight.Row
        loRight = mGridRight.RowData(lnRow)
        loRight.RFlag = "Y"
        loRight.AFlag = "Y"
        loRight.DFlag = ""
        loRight.UFlag = ""
        loRight.QFlag = "Y"

        loRight.PFlag = "Y"
        loRight.CFlag = ""

        loRight.Save(goFC_IDMENU)
        For lnCol = 0 To mGridRight.LastCol
            lsCol = mGridRight.ColumnName(lnCol)
            mGridRight.Item(lnRow, lnCol) = loRight.Item(lsCol)
        Next

        mRight = loRight

ExitHandler:
        On Error Resume Next
        If lnRow < fgRight.Rows - 1 Then
            lnRow = lnRow + 1
            fgRight.Row = lnRow
        End If
        Exit Sub
ErrorHandler:
        Call ErrorProc("cmdSetRun_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' Turns Enter into Tab in all three grids, so Enter moves to the next cell.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgGrp.KeyDown, fgUser.KeyDown, fgRight.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{TAB}")
        End Select

    End Sub
    ''' <summary>
    ''' The Enter character is swallowed so the grid does not act on it a second time after
    ''' Grid_KeyDown. The space character is swallowed in all three grids. On fgRight only, space
    ''' then cycles the current flag cell from "Y" to "N", from "N" to blank, and from blank (or any
    ''' other value) back to "Y", and saves the change at once through mRight.
    ''' </summary>
    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fgGrp.KeyPress, fgUser.KeyPress, fgRight.KeyPress
        Dim lnRow As Integer
        Dim lnCol As Integer
        Dim lsCol As String
        Dim lsText As String
        Dim lo As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        Select Case e.KeyChar
            Case Chr(13)
                e.KeyChar = Chr(0)
                Exit Sub
            Case Chr(32)
                e.KeyChar = Chr(0)
            Case Else
                Exit Sub
        End Select

        lo = sender
        If lo IsNot fgRight Then Exit Sub
        lnRow = mGridRight.Row
        lnCol = mGridRight.Col
        ' A right that is not stored yet, with RNo 0, is not toggled. It must first be saved by
        ' cmdSetEdit_Click, cmdSetRun_Click or cmdSetRight_Click.
        If mRight.RNo = 0 Then Exit Sub
        lsText = mGridRight.Item(lnRow, lnCol)
        ' The comparison is upper-cased, so a stored "y" also moves on to "N".
        Select Case lsText.ToUpper()
            Case "Y"
                mGridRight.Item(lnRow, lnCol) = "N"
            Case "N"
                mGridRight.Item(lnRow, lnCol) = ""
            Case Else
                mGridRight.Item(lnRow, lnCol) = "Y"
        End Select
        lsCol = mGridRight.ColumnName(lnCol)
        mRight.Item(lsCol) = mGridRight.Item(lnRow, lnCol)
        mRight.Save(goFC_IDMENU)

    End Sub

    Private Sub fgGrp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgGrp.Click

    End Sub

    ''' <summary>
    ''' Marks the selected function "X" for the group named in cboGroup. The title is the Code and
    ''' the group ID is the CodeType. The update reports its affected row count in lnCount, and when
    ''' no row matched a new xxCode row is inserted instead. The cell shows "X" only when the update
    ''' or the insert succeeded.
    ''' </summary>
    Private Sub cmdRemoveFunc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveFunc.Click
        Dim lnCount As Integer
        On Error GoTo ErrorHandler
        Dim lnRow As Integer
        Dim lsCode As String
        Dim lsSQL As String
        Dim lsErr As String = ""
        Dim lsMsg As String = ""

        If fgFunc.Row < 1 Then Exit Sub
        lnRow = fgFunc.Row
        lsCode = fgFunc(lnRow, 0)

        lsSQL = "Update xxCode Set Dscp = " & QuotStr("X", False)
        ' On Postgres the stored CodeType is upper-cased before comparing, so rows saved in
        ' another case still match the group ID, which is held upper-case.
        If FitsDB.goFC.Dscp = DBType.Postgres Then
            lsSQL = lsSQL & " Where upper(CodeType) = " & QuotStr(cboGroup.Text, False)

        Else
            lsSQL = lsSQL & " Where CodeType = " & QuotStr(cboGroup.Text, False)

        End If
        lsSQL = lsSQL & "  and Code = " & QuotStr(lsCode, False)
        FitsDB.goFC.Execute(lsSQL, lnCount)
        If lnCount < 1 Then
            If Not xxCodeAddNew(cboGroup.Text, lsCode, "X", "", 0) Then
                Exit Sub
            End If
        End If
        fgFunc(lnRow, 1) = "X"

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("cmdRemoveFunc_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Deletes the selected function's xxCode row for the group. GetCode then finds nothing, and
    ''' ListFunc shows the mark as blank.
    ''' </summary>
    Private Sub cmdSetFunc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetFunc.Click
        On Error GoTo ErrorHandler
        Dim lnRow As Integer
        Dim lnCount As Integer
        Dim lsCode As String
        Dim lsSQL As String
        Dim lsErr As String = ""
        Dim lsMsg As String = ""

        lnRow = 0 : lnCount = 0
        lnRow = fgFunc.Row
        If lnRow < 1 Then Exit Sub

        lsCode = fgFunc(lnRow, 0)
        lsSQL = "Delete From xxCode "
        If FitsDB.goFC.Dscp = DBType.Postgres Then
            lsSQL = lsSQL & " Where upper(CodeType) = " & QuotStr(cboGroup.Text, False)
        Else
            lsSQL = lsSQL & " Where CodeType = " & QuotStr(cboGroup.Text, False)

        End If

        lsSQL = lsSQL & "  and Code = " & QuotStr(lsCode, False)
        FitsDB.goFC.Execute(lsSQL, 0)
        fgFunc(lnRow, 1) = ""
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("cmdSetFunc_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Lets the function tab show any group, independent of mGroup, by reloading the list for the
    ''' chosen ID.
    ''' </summary>
    Private Sub cboGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroup.SelectedIndexChanged
        On Error GoTo ErrorHandler

        ListFunc(cboGroup.Text)
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("cboGroup_SelectedIndexChanged")
        Resume Next
    End Sub

    ''' <summary>
    ''' Marks the selected function "V" for the cboGroup group, updating an existing xxCode row or
    ''' inserting one when the update matched none. The cell changes only on success.
    ''' </summary>
    Private Sub cmdAddFunc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFunc.Click
        Dim lnCount As Integer
        On Error GoTo ErrorHandler
        Dim lnRow As Integer
        Dim lsCode As String
        Dim lsSQL As String

        If fgFunc.Row < 1 Then Exit Sub

        lnRow = fgFunc.Row
        lsCode = fgFunc(lnRow, 0)

        lsSQL = "Update xxCode Set Dscp = " & QuotStr("V", False)
        If FitsDB.goFC.Dscp = DBType.Postgres Then
            lsSQL = lsSQL & " Where upper(CodeType) = " & QuotStr(cboGroup.Text, False)
        Else
            lsSQL = lsSQL & " Where CodeType = " & QuotStr(cboGroup.Text, False)
        End If

        lsSQL = lsSQL & "  and Code = " & QuotStr(lsCode, False)
        FitsDB.goFC.Execute(lsSQL, lnCount)
        If lnCount < 1 Then
            If Not xxCodeAddNew(cboGroup.Text, lsCode, "V", "", 0) Then
                Exit Sub
            End If
        End If
        fgFunc(lnRow, 1) = "V"

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        Call ErrorProc("cmdAddFunc_Click")
        Resume Next
    End Sub
End Class
