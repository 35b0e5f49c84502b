' Manages promotion rows in the PROMOL2 table for this form: it creates the table and its two
' indexes when a probe query fails, then sets up the list grid and the check grid and stores the
' column list in mvQuerySQL. initForm must run CheckTable_PromoL2 before CheckPromoL2 so the table
' exists first. The Set*Mode routines share mMode and switch buttons, locking and the grid
' together. EnableEdit reads mMode, so each mode routine sets mMode before calling it. MoveData
' copies the text boxes into a PROMOL2 record and fills in default dates.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Public Class fmPromo
    Inherits System.Windows.Forms.Form

    Private Sub CheckTable_PromoL2()
        On Error GoTo ErrPart

        ' Resume Next lets the probe query fail without jumping to ErrPart, so Err.Number can be
        ' checked below.
        On Error Resume Next


        ' The probe selects every column, but its always-false WHERE clause returns no rows, so it
        ' only tests that PROMOL2 can be queried.
        bmADODB.vSQL = "Select  * from PROMOL2 "
        bmADODB.vSQL = bmADODB.vSQL & " Where 1 <> 1 "
        FitsDB.goFC.Execute(bmADODB.vSQL, 0)
        ' Any error from the probe, whatever its cause, is taken to mean the table is missing.
        If Err.Number <> 0 Then
            ' The handler is restored so that a failure in the CREATE statements goes to ErrorProc
            ' rather than being ignored.
            On Error GoTo ErrPart
            ' gDBDscp selects the SQL dialect. "PG_SQL" gets PostgreSQL types (serial key,
            ' varchar, timestamp). Any other value gets SQL Server DDL (dbo schema, IDENTITY key,
            ' nvarchar, datetime, named primary key). StoreID is 12 wide here and 24 in the other
            ' branch.
            If gDBDscp = "PG_SQL" Then
                bmADODB.vSQL = "  CREATE TABLE PROMOL2 ("
                bmADODB.vSQL = bmADODB.vSQL & " RNo  serial PRIMARY KEY  ,"
                bmADODB.vSQL = bmADODB.vSQL & " PromoName  varchar(40) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " PromoType  varchar(10) NULL   ,"
                ' Begin and end dates are kept as 10-character text, not as date types, so they
                ' compare as strings. This matches the "0000/00/00" defaults in MoveData.
                bmADODB.vSQL = bmADODB.vSQL & " PDateB  varchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " PDateE  varchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " CheckItem  varchar(60) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " CheckGroup  varchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchItem  varchar(60) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchGroup  varchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchItem2  varchar(60) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchGroup2  varchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchQty  varchar(10) NULL ,"
                bmADODB.vSQL = bmADODB.vSQL & " PriceCode  varchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " AvailTime  varchar(40) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " AvailWDay  varchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " Flag1  varchar(40) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " Flag2  varchar(40) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " Remark  varchar(100) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " StoreID  varchar(12) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " UserID  varchar(20) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " FileDate timestamp NULL  , "
                bmADODB.vSQL = bmADODB.vSQL & " UPDDate timestamp NULL "
                bmADODB.vSQL = bmADODB.vSQL & " )"
            Else
                bmADODB.vSQL = "  CREATE TABLE dbo.PROMOL2 ("
                bmADODB.vSQL = bmADODB.vSQL & " RNo int IDENTITY (1, 1) NOT NULL ,"
                bmADODB.vSQL = bmADODB.vSQL & " PromoName  nvarchar(40) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " PromoType  nvarchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " PDateB nvarchar(10) NULL  ,"
                bmADODB.vSQL = bmADODB.vSQL & " PDateE nvarchar(10) NULL  ,"
                bmADODB.vSQL = bmADODB.vSQL & " CheckItem  nvarchar(60) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " CheckGroup  nvarchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchItem  nvarchar(60) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchGroup  nvarchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchItem2  nvarchar(60) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchGroup2  nvarchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " MatchQty  nvarchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " PriceCode nvarchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " AvailTime nvarchar(40) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " AvailWDay nvarchar(10) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " Flag1 nvarchar(40) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " Flag2 nvarchar(40) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " Remark  nvarchar(100) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " StoreID  nvarchar(24) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " UserID  nvarchar(20) NULL   ,"
                bmADODB.vSQL = bmADODB.vSQL & " FileDate datetime NULL  , "
                bmADODB.vSQL = bmADODB.vSQL & " UPDDate datetime NULL "
                bmADODB.vSQL = bmADODB.vSQL & " CONSTRAINT [PKey_PROMOL2] PRIMARY KEY ([RNo]) )"
            End If

            ' If the CREATE fails, control goes to ErrPart and both index statements are skipped.
            FitsDB.goFC.Execute(bmADODB.vSQL, 0)


            ' Both indexes are built only in the branch that just created the table, never on a
            ' table that already existed. One covers the date range, the other the date range plus
            ' store.
            bmADODB.vSQL = " CREATE INDEX idx_PROMOL2_1 ON PROMOL2 (PDateB , PDateE) "
            FitsDB.goFC.Execute(bmADODB.vSQL, 0)
            bmADODB.vSQL = " CREATE INDEX idx_PROMOL2_2 ON PROMOL2 (PDateB , PDateE , StoreID) "
            FitsDB.goFC.Execute(bmADODB.vSQL, 0)
        End If

ExitSub:

        On Error Resume Next


        Exit Sub
ErrPart:
        ' ErrorProc receives a fixed routine name for reporting, and Resume ExitSub clears the
        ' error before returning.
        bmBase.ErrorProc("fmPromo_CheckTable_PromoL2")
        Resume ExitSub

    End Sub

    Private Sub initForm()
        On Error GoTo ErrPart
        Dim col As Integer
        Dim ToolTip1 As ToolTip
        Dim vParamValue As String

        ' fgList is wrapped in a FitsGrid, and all column setup below goes through mfgList.
        mfgList = New FitsGrid(fgList)

        ' Resizing is switched off and a wait cursor shown during setup. DoEvents lets the cursor
        ' change paint before the long work starts. Both are restored near the end of the routine.
        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Call DoEvents()

        ToolTip1 = New ToolTip()
        ' This ToolTip shows App.UpdateDate on lblProgID. lblProgID_Click later attaches its own
        ' ToolTip with the file creation time.
        ToolTip1.SetToolTip(lblProgID, App.UpdateDate)

        mvGroupField = "CtrlFlag"  
        ' When the PromoGroupField parameter cannot be read, vParamValue is blanked, and the check
        ' below falls back to CtrlFlag.
        If goFC.GetParamValue("PromoGroupField", vParamValue) = False Then
            vParamValue = ""
        Else
            vParamValue = UCase(vParamValue)
        End If
        ' The match is case-insensitive because the value was upper-cased. For example, "Remark"
        ' becomes "REMARK" and selects "remark". Any other value, including empty, keeps
        ' "CtrlFlag".
        If vParamValue = "REMARK" Then
            mvGroupField = "remark"
        Else
            mvGroupField = "CtrlFlag"
        End If
        mvTypeNo = "101"

        ' Order matters: CheckPromoL2 runs only after the table is sure to exist.
        CheckTable_PromoL2()
        CheckPromoL2()


        ' The 19 selected columns follow the same order as mfgList's ColNames, so query columns
        ' line up with grid columns by position. No WHERE or ORDER BY is included here.
        mvQuerySQL = "Select rno , promoname , matchitem , matchGroup ,  matchitem2 , matchgroup2 ,"
        mvQuerySQL = mvQuerySQL & " pDateb , pdatee, availtime , promotype , checkitem , "
        mvQuerySQL = mvQuerySQL & " checkgroup , PriceCode , matchqty , remark ,"
        mvQuerySQL = mvQuerySQL & " storeid , userid , filedate , upddate from promoL2 "

        With mfgList
            ' Nineteen columns with one fixed header row and no fixed columns, matching the 19
            ' fields in mvQuerySQL.
            .Cols = 19
            .Rows = 1   
            .FixedCols = 0
            .FixedRows = 1
            ' Header captions are pipe-separated and pass through _T. ColNames then gives each
            ' column the lowercase key that ColumnName and ColHidden use.
            .FormatString = _T("記錄序號|促銷名稱|促銷商品|促銷群組|促銷商品2|促銷群組2|", "") & _
                           _T("有效起日|有效迄日|有效時間|促銷類型|折扣商品|折扣群組|折扣代碼|核對數量|", "") & _
                           _T("備註|適用分店|人員代號|建檔日|更新日", "")
            .ColNames = "rno|promoname|matchitem|matchgroup|matchitem2|matchgroup2|pdateb|pdatee|availtime|promotype|" & _
                        "checkitem|checkgroup|pricecode|matchqty|remark|storeid|userid|filedate|upddate"

            ' CenterCenter is always overwritten right away. The net result is matchqty
            ' right-aligned and every other header left-aligned.
            For col = 0 To .LastCol
                .FixedColAlign(col) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                If .ColumnName(col) = "matchqty" Then
                    .FixedColAlign(col) = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Else
                    .FixedColAlign(col) = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                End If
            Next
            ' The second match item and group stay hidden, and MoveData always saves them as empty
            ' strings.
            .ColHidden("matchitem2") = True
            .ColHidden("matchgroup2") = True
            Call .AutoSize(0, -1)
        End With

        mfgCheck = New FitsGrid(fgCheck)

        With mfgCheck
            ' The check grid has 15 columns in its own order, led by promoname and checkitem, so
            ' its positions do not match mfgList's.
            .Cols = 15
            .Rows = 1   
            .FixedCols = 0
            .FixedRows = 1
            .FormatString = _T("促銷名稱|折扣商品|促銷商品|促銷群組|促銷商品2|促銷群組2|", "") & _
                            _T("促銷類型|折扣代碼|核對數量|備註|適用分店|起日|迄日|折扣群組|有效時間", "")
            ' This key list is 15 names long, which matches Cols and the 15 captions.
            .ColNames = "promoname|checkitem|matchitem|matchgroup|matchitem2|matchgroup2|promotype|pricecode|matchqty|remark|storeid|pdateb|pdatee|checkgroup|AvailTime"

            ' Cols - 1 covers the same range as LastCol in the loop above.
            For col = 0 To .Cols - 1
                .FixedColAlign(col) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                If .ColumnName(col) = "matchqty" Then
                    .FixedColAlign(col) = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Else
                    .FixedColAlign(col) = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                End If
            Next
            .ColHidden("MatchItem2") = True
            .ColHidden("MatchGroup2") = True
            Call .AutoSize(0, -1)

        End With

        ' SetInitMode clears and locks the form. Its call to EnableEdit(False) in Init mode clicks
        ' cmdQuery, so the first query starts during initialization.
        SetInitMode()

        tabPage.SelectedIndex = 0 
        Me.Text = ""  

        Call initCaption(Me, False)
        ' The current date is formatted with the global gCalendar pattern.
        lblDate.Text = Format(Date.Now, gCalendar)
        lblMode.Text = gUserID
        ' The timer gets a one-second interval but is left off here.
        Timer1.Interval = 1000  
        Timer1.Enabled = False
        Me.Cursor = Cursors.Default
        Call DoEvents()
        C1SizerLight1.Enabled = True

ExitSub:
        On Error Resume Next

        Exit Sub
ErrPart:
        bmBase.ErrorProc("initForm")
        Resume ExitSub

    End Sub

    ''' <summary>
    ''' Double-clicking the date label opens the log file gLOGFile. When the file is absent, its
    ''' path is reported in lblMsg.
    ''' </summary>
    Private Sub lblDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo ErrPart

        Dim S As String = ""
        Dim vStr As String = ""

        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            S = _T("沒找到檔案:", "") & gLOGFile
            DisplblMsg(lblMsg, S, 0)
        End If

ExitSub:
        On Error Resume Next

        Exit Sub
ErrPart:
        bmBase.ErrorProc("lblDate_DoubleClick")
        Resume ExitSub


    End Sub

    ''' <summary>
    ''' Double-clicking the user label works the same way for the error file gERRFile.
    ''' </summary>
    Private Sub lblMode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.DoubleClick

        On Error GoTo ErrPart

        Dim S As String = ""
        Dim vStr As String = ""

        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)
        Else
            S = _T("沒找到檔案:", "") & gERRFile
            DisplblMsg(lblMsg, S, 0)
        End If

ExitSub:
        On Error Resume Next

        Exit Sub
ErrPart:
        bmBase.ErrorProc("lblMode_DoubleClick")
        Resume ExitSub

    End Sub

    Private Sub fmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub cmdViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error GoTo ErrPart

        Dim vStr As String

        vStr = Application.StartupPath

ExitSub:
        On Error Resume Next

        Exit Sub
ErrPart:
        bmBase.ErrorProc("cmdViewLog_Click")
        Resume ExitSub

    End Sub

    Private Sub lblProgID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProgID.Click

        On Error GoTo ErrPart
        Dim dir As String
        Dim fullpath As String
        Dim Name As String

        dir = Application.StartupPath
        ' The file name comes from the running assembly's location and is joined to the startup
        ' directory. Its creation time then becomes the tooltip text.
        fullpath = System.Reflection.Assembly.GetExecutingAssembly().Location
        Name = System.IO.Path.GetFileName(fullpath)

        Dim v As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(dir & "\" & Name)
        Dim S As Object
        S = v.CreationTime

        ' Static keeps the ToolTip across calls, so repeated clicks update the same instance
        ' instead of adding new ones.
        Static ToolTip1 As ToolTip
        ' The first click creates a ToolTip on the same label, and later clicks reuse it.
        If ToolTip1 Is Nothing Then ToolTip1 = New ToolTip()
        ToolTip1.SetToolTip(lblProgID, S)

ExitSub:
        On Error Resume Next

        Exit Sub
ErrPart:
        bmBase.ErrorProc("lblProgID_Click")
        Resume ExitSub

    End Sub

    ''' <summary>
    ''' This routine has no error handler, so errors go to its caller. mMode is set before
    ''' EnableEdit runs because EnableEdit uses it to decide whether to fire cmdQuery.
    ''' </summary>
    Private Sub SetInitMode()
        ' Fields are cleared before locking. Only Add New and Query stay enabled.
        Call ClearForm(Me)
        Call LockForm(Me)
        mMode = FormMode.Init
        lblMsg.Text = ""
        cmdAddnew.Enabled = True
        cmdQuery.Enabled = True
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = False
        cmdCancel.Enabled = False
        EnableEdit(False)
    End Sub

    ''' <summary>
    ''' Clears and unlocks the form for a new record. Only Exec and Cancel stay enabled until the
    ''' entry is finished or abandoned.
    ''' </summary>
    Public Sub SetADDNEWMODE()
        On Error GoTo ErrPart

        Call ClearForm(Me)
        Call UnlockForm(Me)
        mMode = FormMode.AddNew
        lblMsg.Text = ""
        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True
        Call EnableEdit(True)

ExitSub:
        On Error Resume Next

        Exit Sub
ErrPart:
        bmBase.ErrorProc("SetAddNewMode")
        Resume ExitSub

    End Sub

    ''' <summary>
    ''' Unlike the Init and AddNew modes, browse mode does not clear fields, so the current record
    ''' stays on screen. All navigation and edit buttons are enabled.
    ''' </summary>
    Public Sub SetBrowseMode()
        On Error GoTo ErrPart

        Call LockForm(Me)

        mMode = FormMode.Browse
        lblMsg.Text = ""
        cmdAddnew.Enabled = True
        cmdQuery.Enabled = True
        cmdUpdate.Enabled = True
        cmdDelete.Enabled = True
        cmdBrowse.Enabled = True
        cmdFirst.Enabled = True
        cmdPrevious.Enabled = True
        cmdNext.Enabled = True
        cmdLast.Enabled = True
        cmdExec.Enabled = False
        cmdCancel.Enabled = False
        Call EnableEdit(False)

ExitSub:
        On Error Resume Next

        ' Focus moves after the Resume Next, so the grid gets focus even when an error was
        ' reported.
        fgList.Focus()
        Exit Sub
ErrPart:
        bmBase.ErrorProc("SetBrowseMode")
        Resume ExitSub

    End Sub

    ''' <summary>
    ''' Unlocks without clearing, so the record being edited keeps its values. As in AddNew mode,
    ''' only Exec and Cancel are enabled.
    ''' </summary>
    Private Sub SetUpdateMode()
        On Error GoTo ErrPart

        Call UnlockForm(Me)
        mMode = FormMode.Update
        lblMsg.Text = ""
        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True
        Call EnableEdit(True)

ExitSub:
        On Error Resume Next

        Exit Sub
ErrPart:
        bmBase.ErrorProc("SetUpdateMode")
        Resume ExitSub

    End Sub

    Private Sub SetPrintCfgMode()
        On Error GoTo ErrPart

        mMode = FormMode.Print
        lblMsg.Text = ""
        ' The grid is saved as tab-delimited text to Fg<exe name>.Ptmp in the application folder.
        ' This happens before columns become movable and selection switches to whole columns.
        fgList.SaveGrid(App.Path & "\Fg" & App.EXEName & ".Ptmp", C1.Win.C1FlexGrid.FileFormatEnum.TextTab)
        mfgList.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExMove
        mfgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByColumn
        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True
        Call EnableEdit(False)

ExitSub:
        On Error Resume Next

        ' Focus goes to Exec, the button that confirms the print setup.
        Me.cmdExec.Focus()


        Exit Sub
ErrPart:
        bmBase.ErrorProc("SetPrintCfgMode")
        Resume ExitSub

    End Sub

    Private Sub EnableEdit(ByVal pbEditMode As Boolean)
        On Error GoTo ErrPart

        lblMsg.Text = ""
        ' In edit mode the list grid is disabled so the selection cannot change mid-edit. The
        ' first tab is shown and focus goes to the name box.
        If pbEditMode = True Then 
            fgList.Enabled = False
            tabPage.SelectedIndex = 0 
            If mMode <> FormMode.AddNew Then
            End If
            Call UnlockForm(Me)
            txtPromoName.Focus()
        Else
            fgList.Enabled = True
            ' Leaving edit mode re-enables the grid. Only in Init mode does it also fire cmdQuery
            ' to reload the list.
            If mMode = FormMode.Init Then
                cmdQuery.PerformClick()
            End If
        End If

ExitSub:
        On Error Resume Next

        Exit Sub
ErrPart:
        bmBase.ErrorProc("EnableEdit")
        Resume ExitSub

    End Sub

    ''' <summary>
    ''' pItem is passed ByRef and filled field by field from the text boxes. It is not reset first,
    ''' and FileDate and UPDDate are not touched.
    ''' </summary>
    Private Sub MoveData(ByRef pItem As PROMOL2)
        On Error GoTo ErrPart

        ' The record number text goes through ValFS before conversion to Int64, and PriceCode and
        ' MatchQty also pass through ValFS.
        pItem.RNo = Convert.ToInt64(bmBase.ValFS(txtRNo.Text))
        pItem.PromoName = txtPromoName.Text
        pItem.MatchItem = txtMatchItem.Text
        pItem.MatchGroup = txtMatchGroup.Text
        pItem.MatchItem2 = ""
        pItem.MatchGroup2 = ""
        pItem.PDateB = txtPDateB.Text
        pItem.PDateE = txtPDateE.Text
        pItem.PromoType = txtPromoType.Text
        pItem.CheckItem = txtCheckItem.Text
        pItem.CheckGroup = txtCheckGroup.Text
        pItem.PriceCode = bmBase.ValFS(txtPriceCode.Text)
        pItem.MatchQty = bmBase.ValFS(txtMatchQty.Text)
        pItem.Remark = txtRemark.Text
        pItem.StoreID = txtStoreID.Text
        ' UserID always comes from the logged-in user, never from the form.
        pItem.UserID = gUserID
        pItem.AvailTime = txtAvailTime.Text
        ' Blank dates get sentinel text bounds. Because the columns are 10-character text, any
        ' "yyyy/mm/dd" value compares at or above "0000/00/00" and at or below "9999/99/99". An
        ' empty start or end therefore leaves that end of the range open.
        If pItem.PDateB = "" Then pItem.PDateB = "0000/00/00"
        If pItem.PDateE = "" Then pItem.PDateE = "9999/99/99"

ExitSub:
        On Error Resume Next

        Exit Sub
ErrPart:
        bmBase.ErrorProc("fmPromo_MoveData")
        Resume ExitSub

    End Sub

End Class
