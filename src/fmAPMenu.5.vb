' Acts as the main launcher menu for separate programs. Most buttons pass their Tag to MenuProc,
' which maps it to an executable, writes connection and identity values with SaveSetting, and
' makes sure an ID_Right row exists where needed. It then either brings an already running copy to
' the front or starts a new one. Programs started this way are recorded as name/id rows in fgProc,
' and ExitAllProg walks that grid to kill them, so the grid is the shared state between launching
' and exiting. Settings buttons write store ID, shop name, POS ID and check printer directly to
' parameters, INI files or settings.
Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every page of the given tab collection. Any nested docking tab found on a page is
    ''' handled by recursing into its pages, so controls at every nesting depth are reached. Only
    ''' the "SGREY" style does anything, and then only check boxes get the colour; any other style
    ''' string leaves every control unchanged.
    ''' </summary>
    Private Sub ChangeControlBakColor(ByRef pTabs As C1.Win.C1Command.C1DockingTabPages, ByVal psBackSTyle As String)
        Dim oTabPage As C1.Win.C1Command.C1DockingTabPage
        Dim oCtl As Control
        Dim oTab As C1.Win.C1Command.C1DockingTab
        For Each oTabPage In pTabs
            For Each oCtl In oTabPage.Controls
                If TypeOf oCtl Is C1.Win.C1Command.C1DockingTab Then
                    oTab = TryCast(oCtl, C1.Win.C1Command.C1DockingTab)
                    ' The recursion runs before the style check, so the nested tab control also
                    ' goes through the Select below, but it is not recoloured because it is not a
                    ' CheckBox.
                    ChangeControlBakColor(oTab.TabPages, psBackSTyle)
                End If
                Select Case psBackSTyle
                    Case "SGREY" '透明淺黃色
                        If TypeOf oCtl Is CheckBox Then
                            oCtl.BackColor = Color.FromArgb(255, 255, 192) '(255255192) 
                        End If
                End Select
            Next
        Next
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim vsTime As String
        ' HH gives a 24-hour clock, so 2:05:09 PM shows as 14:05:09.
        vsTime = Format(Now, "HH:mm:ss")
        lblMode.Text = vsTime
    End Sub

    ''' <summary>
    ''' Kills each process recorded in fgProc, then cuts the grid back to its fixed rows. Column 1
    ''' holds the process id that MenuProc appended.
    ''' </summary>
    Private Sub ExitAllProg()
        On Error GoTo ErrHandler
        On Error Resume Next

        Dim i As Integer
        Dim lId As Long
        Dim oProcess As Process

        ' With Resume Next in force, an error on a row is skipped and the loop moves on. Such an
        ' error occurs when the id cell cannot be read or when GetProcessById finds no running
        ' process with that id.
        For i = 0 To fgProc.Rows - 1
            lId = fgProc(i, 1)
            oProcess = Process.GetProcessById(lId)
            If oProcess.ProcessName <> "" Then
                oProcess.Kill()
            End If
        Next
        ' Setting Rows to FixedRows removes every data row but keeps the header, so later launches
        ' append to an empty list.
        fgProc.Rows = fgProc.FixedRows

ExitPoint:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("ExitAllProg")
        Resume ExitPoint
    End Sub

    ''' <summary>
    ''' Kills tracked programs first, then either ends the application or only hides the menu. In
    ''' POS start mode (gsStartPOS = "Y") with SF_MenuChangeFlag = "Y", the flag is cleared before
    ''' the restart notice and End, so the next start does not show the notice again. In POS start
    ''' mode without the flag, the menu is only hidden. Outside POS start mode, End stops the
    ''' process at once.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Dim vMsg As String
        Dim vOPDate As String
        Dim vsNZ As String

        On Error Resume Next
        ExitAllProg()

        If gsStartPOS = "Y" Then
            ' If the parameter cannot be read, the value is forced to empty, so a missing flag
            ' counts as no change.
            If Not goFC.GetParamValue("SF_MenuChangeFlag", vsNZ) Then vsNZ = ""
            If vsNZ = "Y" Then
                goFC.SetParamValue("SF_MenuChangeFlag", "")
                vMsg = _T("系統資料已更新, 需重新啟動")
                frmMsg.ShowMsg(vMsg, "")
                End
            End If

            goFC.GetParamValue("OPDate", vOPDate)
            Me.Hide()
        Else
            End
        End If
    End Sub

    Private Sub cmd0101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0101.Click
        On Error GoTo ErrHandler

        ' The button's Tag carries the menu code that MenuProc resolves. The one-line handlers
        ' below use the same pattern and rely on MenuProc's own error handler.
        MenuProc(sender.Tag)

ExitPoint:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmd0101_Click")
        Resume ExitPoint
    End Sub

    ''' <summary>
    ''' Resolves a menu code to an executable and then focuses or starts it. getAP7ProgID gives the
    ''' program name and gAP7Path is the default folder. BK settings and a default rights row are
    ''' written for four fixed codes and for programs found only in gBK35EXEPATH; every other
    ''' program gets the AP7 settings set. The process name, which has no extension, is then used to
    ''' look for a running copy.
    ''' </summary>
    Private Sub MenuProc(ByVal psProgID As String)
        Dim vOPDate As String
        On Error GoTo ErrHandler

        Dim vRC As Integer
        Dim aProcesses() As Process
        Dim oProcess As Process
        Dim hMainWindow As Integer
        Dim vsProgID As String, vsPath As String
        Dim vMsg As String

        Dim oRS As FitsRS
        Dim oID_RIGHT As ID_RIGHT, oID_RIGHT2 As ID_RIGHT


        vsProgID = getAP7ProgID(psProgID)
        vsPath = gAP7Path
        Select Case UCase(vsProgID)
            ' These four always get the BK settings and rights row, whichever folder they run
            ' from. The BK folder is chosen only when it holds an executable named after the raw
            ' menu code.
            Case "BK0214", "BK0003", "BK0216", "BKPUNCH"
                If FileExists(gBK35EXEPATH & "\" & psProgID & ".exe") Then
                    vsPath = gBK35EXEPATH
                    WriteLog(_T("優先使用:") & vsPath)
                End If
                SaveSetting("SYS", "ID", "IDMENUCNTSTR", gIDMENUCNTSTR)
                SaveSetting("SYS", "ID", "APID", "BK")
                SaveSetting("ID_KIT", "ADOCntStr", "BK", gCntStr)
                SaveSetting("ID_KIT", "DBPWD", "BK", gDBPwd)

                ' All six flags are set to "Y", so a newly inserted row grants the group every
                ' flag for this program.
                oID_RIGHT = New ID_RIGHT
                oID_RIGHT.GrpID = gGrpID
                oID_RIGHT.ProgID = vsProgID
                oID_RIGHT.APID = "BK"
                oID_RIGHT.RFlag = "Y"
                oID_RIGHT.AFlag = "Y"
                oID_RIGHT.DFlag = "Y"
                oID_RIGHT.UFlag = "Y"
                oID_RIGHT.QFlag = "Y"
                oID_RIGHT.PFlag = "Y"

                vSQL = "Select * From ID_Right Where APID = 'BK' "
                vSQL = vSQL & " And GrpID = " & QuotStr(gGrpID)
                vSQL = vSQL & " And ProgID = " & QuotStr(vsProgID)

                oRS = goFC_IDMENU.Execute(vSQL)
                ' A row is added only when the query returns none. An existing row keeps its own
                ' flags, and repeated launches never insert duplicates.
                If oRS.EOF Then
                    oID_RIGHT.AddNew(goFC_IDMENU)
                End If

            Case Else
                ' This is the fallback. For example, if the mapped name has no .exe under gAP7Path
                ' but psProgID.exe exists under gBK35EXEPATH, both the folder and the program name
                ' switch to the BK ones.
                If Not FileExists(vsPath & "\" & vsProgID & ".exe") Then
                    If FileExists(gBK35EXEPATH & "\" & psProgID & ".exe") Then
                        vsPath = gBK35EXEPATH
                        vsProgID = psProgID
                    End If
                End If
                ' The path comparison catches the fallback above. Programs found there get the
                ' same BK settings and rights row as the fixed four.
                If vsPath = gBK35EXEPATH Then
                    SaveSetting("SYS", "ID", "IDMENUCNTSTR", gIDMENUCNTSTR)
                    SaveSetting("SYS", "ID", "APID", "BK")
                    SaveSetting("ID_KIT", "ADOCntStr", "BK", gCntStr)
                    SaveSetting("ID_KIT", "DBPWD", "BK", gDBPwd)

                    oID_RIGHT2 = New ID_RIGHT
                    oID_RIGHT2.GrpID = gGrpID
                    oID_RIGHT2.ProgID = vsProgID
                    oID_RIGHT2.APID = "BK"
                    oID_RIGHT2.RFlag = "Y"
                    oID_RIGHT2.AFlag = "Y"
                    oID_RIGHT2.DFlag = "Y"
                    oID_RIGHT2.UFlag = "Y"
                    oID_RIGHT2.QFlag = "Y"
                    oID_RIGHT2.PFlag = "Y"

                    vSQL = "Select * From ID_Right Where APID = 'BK' "
                    vSQL = vSQL & " And GrpID = " & QuotStr(gGrpID)
                    vSQL = vSQL & " And ProgID = " & QuotStr(vsProgID)

                    oRS = goFC_IDMENU.Execute(vSQL)
                    If oRS.EOF Then
                        oID_RIGHT2.AddNew(goFC_IDMENU)
                    End If
                Else
                    ' AP7 programs receive the shared connection string, an empty DB password, and
                    ' their own APID and menu title.
                    SaveSetting("SYS", "ID", "IDMENUCNTSTR", gIDMENUCNTSTR)
                    SaveSetting("SYS", "ID", "IDMENUTITLE", "APClient")
                    SaveSetting("SYS", "ID", "APID", "AP7")
                    SaveSetting("ID_KIT", "ADOCntStr", "AP7", gCntStr)
                    SaveSetting("ID_KIT", "DBPWD", "AP7", "")
                End If
        End Select

        WriteLog("ProgID:" & vsProgID)

        ' Only the first matching process is brought forward, and no second copy is started.
        aProcesses = Process.GetProcessesByName(vsProgID)
        If aProcesses.Length > 0 Then
            oProcess = aProcesses(0)
            hMainWindow = oProcess.MainWindowHandle
            vRC = SetForegroundWindow(hMainWindow)
            WriteLog("=>SetForegroundWindow")
        Else
            vMsg = ""
            ' Group and user are saved just before a launch, so the started program sees the
            ' current login.
            SaveSetting("SYS", "ID", "GrpID", gGrpID)
            SaveSetting("SYS", "ID", "UserID", gUserID)
            ' A missing executable is only reported and logged; nothing is started or recorded in
            ' fgProc.
            If Not FileExists(vsPath & "\" & vsProgID & ".exe") Then
                vMsg = _T("找不到程序:" & vsPath & "\" & vsProgID & ".exe")
                frmMsg.ShowMsg(vMsg, "")
                WriteLog(vMsg)
            Else
                Select Case vsProgID
                    ' For AP209/BK0209 with AP209MAX = "Y", the program is started through
                    ' StartProg and this application ends after a one-second pause.
                    Case "AP209", "BK0209"
                        If goFC.Param("AP209MAX", "") = "Y" Then
                            vRC = StartProg(vsPath & "\" & vsProgID & ".exe", "", 1)
                            Pause(1)
                            End
                        End If

                        ' Otherwise every tracked program is killed and this one runs through
                        ' ShellAndWait, which blocks the menu until it exits. For that reason it
                        ' is never added to fgProc.
                        ExitAllProg()
                        DoEvents()

                        vRC = ShellAndWait(vsPath & "\" & vsProgID & ".exe", 1)

                        ' After it returns, the application ends if the OPDATE parameter no longer
                        ' equals this session's gOPDate. If the parameter cannot be read, the
                        ' session carries on.
                        If goFC.GetParamValue("OPDATE", vOPDate) Then
                            If gOPDate = vOPDate Then
                            Else
                                End
                            End If
                        End If

                    Case Else
                        ' Any other program starts without waiting. Its name and id are appended
                        ' tab-separated, so column 1 holds the id that ExitAllProg reads.
                        oProcess = Process.Start(vsPath & "\" & vsProgID & ".exe")
                        fgProc.AddItem(oProcess.ProcessName & vbTab & oProcess.Id)
                End Select
            End If
        End If

ExitPoint:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("MenuProc")
        Resume ExitPoint
    End Sub

    ''' <summary>
    ''' The button is hidden while POS runs so it cannot be clicked twice, and ExitPoint shows it
    ''' again on both the normal and the error path. With gsUseBKPOS01 = "Y" an external BKPOS01.exe
    ''' is launched. Otherwise the in-process POS form opens modally, preceded by the table form
    ''' when table service is on.
    ''' </summary>
    Private Sub cmdPOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPOS.Click
        On Error GoTo ErrHandler

        cmdPOS.Visible = False
        ' DoEvents lets the hidden button repaint before the modal work begins.
        DoEvents()

        If gsUseBKPOS01 = "Y" Then
            StartBKProg("BKPOS01.exe", gAP7Path)
        Else
            initBK3()

            If gsTableService = "Y" Then
                fmTblInfo.SetTableService()
                fmAP03.SetTableServie()
                fmTblInfo.ShowDialog()
                fmTblInfo.Dispose()
                ' Menu rights are reapplied after the modal forms close, and the menu is brought
                ' back to the front.
                SetMenuRight()
                BringToFront()
            Else
                fmAP03.ShowDialog()
                SetMenuRight()
                BringToFront()
            End If
        End If

ExitPoint:
        On Error Resume Next
        cmdPOS.Visible = True
        Exit Sub
ErrHandler:
        ErrorProc("cmdPOS_Click")
        Resume ExitPoint
    End Sub

    Private Sub cmdBK0102_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0102.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0103_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0103.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0104_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0104.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmBK0105_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0105.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0201_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0201.Click
        On Error Resume Next
        ' Unlike its neighbours, this button opens a form in-process instead of going through
        ' MenuProc, and any error is ignored.
        fmAP201.ShowForm()
    End Sub

    Private Sub cmdBK0209_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0209.Click
        MenuProc(sender.Tag)
    End Sub


    Private Sub cmdBK0220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0220.Click
        MenuProc(sender.Tag)
    End Sub


    Private Sub cmdBKsendBHQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBKSendBHQ.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBHQ0601_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBHQ0601.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBHQ0611_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBHQ0611.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBHQ0615_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBHQ0615.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBHQ0616_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBHQ0616.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0213_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0213.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0301_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0301.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0302_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0302.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0303_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0303.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0306_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0306.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0309_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0309.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdVIP101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVIP101.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdVIP201_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVIP201.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdVIP202_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVIP202.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdVIP203_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVIP203.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0401_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0401.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBKPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBKPO.Click
        MenuProc(sender.Tag)
    End Sub


    Private Sub cmdBK0403_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0403.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0002_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0002.Click
        On Error GoTo ErrHandler
        Dim vMsg As String

        ' In the Access setup the notice says the kitchen print service is unsupported, but the
        ' dialog still opens afterwards.
        If goFC.Dscp = DBType.Access Then
            vMsg = _T("單機版不支援送廚印表服務程式!!")
            frmMsg.ShowMsg(vMsg, "")
        End If

        fmBK0002.ShowDialog()
        fmBK0002.Dispose()

ExitPoint:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdBK0002_Click")
        Resume ExitPoint
    End Sub

    Private Sub cmdID0103_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdID0103.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdID0104_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdID0104.Click
        ' Opens the form modally without disposing it or trapping errors.
        fmID0104.ShowDialog()
    End Sub

    Private Sub cmdBKSQLbackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBKSQLbackup.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0011_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0011.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0012_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0012.Click
        MenuProc(sender.Tag)
    End Sub


    Private Sub cmdBK0215_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0215.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0217_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0217.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0110_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0110.Click
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdBK0111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBK0111.Click
        MenuProc(sender.Tag)
    End Sub

    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()

    End Sub

    ''' <summary>
    ''' Logs the index and caption of the selected page, for example "Page 2 / " followed by the
    ''' caption. Pages 1 to 4 rerun their setup routine on every selection; page 0 and pages 5 to 7
    ''' do nothing. Errors go to ErrorSave rather than ErrorProc.
    ''' </summary>
    Private Sub TabPage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabPage.SelectedIndexChanged
        On Error GoTo ErrHandler
        Dim vMsg As String
        Dim vStoreID As String
        vMsg = ""
        vStoreID = ""

        vMsg = "Page " & tabPage.SelectedIndex & " / " & tabPage.SelectedTab.Text
        WriteLog(vMsg)

        Select Case tabPage.SelectedIndex
            Case 1
                initPag1Reg()
            Case 2
                initPag2Admin()
            Case 3
                initPag3Param()
            Case 4
                initPag4Code()
            Case 5
            Case 6
            Case 7
        End Select

        ' The same page text is also shown in lblMsg.
        DisplblMsg(lblMsg, vMsg)

ExitPoint:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorSave("TabPage_SelectedIndexChanged")
        Resume ExitPoint

    End Sub

    Private Sub cmdStoreID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStoreID.Click
        On Error GoTo ErrHandler
        Dim vStoreID As String
        Dim vMsg As String
        vStoreID = ""
        vMsg = ""

        ' A False return means the input was cancelled, and both the text box and the StoreID
        ' parameter stay as they were. Otherwise the returned text is saved as is.
        If frmANumKey.ShowInput2(vStoreID, _T("請輸入店代號") & "(StoreID)") = False Then
            Exit Sub
        End If
        txtStoreID.Text = vStoreID
        goFC.SetParamValue("StoreID", vStoreID)

ExitPoint:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdStoreID_Click")
        Resume ExitPoint
    End Sub

    ''' <summary>
    ''' The shop name always goes to gINIFile. When an EXE folder exists beside the application
    ''' folder, it is also written to IDParam.ini in the sibling DAT folder.
    ''' </summary>
    Private Sub cmdINICustName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdINICustName.Click
        On Error GoTo ErrHandler
        Dim vINI As String
        Dim vINICustName As String
        Dim vMsg As String
        vINICustName = ""
        vMsg = ""

        If frmANumKey.ShowInput2(vINICustName, _T("請輸入店名")) = False Then
            Exit Sub
        End If
        txtINICustName.Text = vINICustName
        putIni(gINIFile, "PARAM", "CustName", vINICustName)
        If DirExists(App.Path & "\..\EXE\") Then
            vINI = App.Path & "\..\DAT\IDParam.ini"
            putIni(vINI, "PARAM", "CustName", vINICustName)
        End If
ExitPoint:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdINICustName_Click")
        Resume ExitPoint
    End Sub

    ''' <summary>
    ''' The POS ID is written under both the AP7 and BK3 settings sections, so both program families
    ''' read the same value.
    ''' </summary>
    Private Sub cmdPOSID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPOSID.Click
        On Error GoTo ErrHandler
        Dim vPOSID As String
        Dim vMsg As String
        vPOSID = ""
        vMsg = ""

        If frmANumKey.ShowInput2(vPOSID, _T("請輸入POS代號") & "(POSID)") = False Then
            Exit Sub
        End If
        txtPOSID.Text = vPOSID
        SaveSetting("AP7", "SYS", "POSID", vPOSID)
        SaveSetting("BK3", "SYS", "POSID", vPOSID)
ExitPoint:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdPOSID_Click")
        Resume ExitPoint
    End Sub


    ''' <summary>
    ''' Offers three rows: a clear entry, TM-88S1 and LPT1. The value PickList returns is shown and
    ''' saved under AP7/KP/PrintCheck, and a cancelled pick leaves both unchanged.
    ''' </summary>
    Private Sub cmdPrintCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrHandler
        Dim fmCombo As frmCombo
        Dim vPrintCheck As String
        Dim vCode As String
        vCode = ""
        vPrintCheck = ""

        fmCombo = New frmCombo
        ' Rows = 1 keeps only the header row, so the three AddItem rows are the only choices.
        fmCombo.fgCode.Rows = 1
        fmCombo.fgCode.AddItem("" & vbTab & _T("清除"))
        fmCombo.fgCode.AddItem("TM-88S1" & vbTab & _T("EpsonTM簡式"))
        fmCombo.fgCode.AddItem("LPT1" & vbTab & _T("快速帳單"))
        If fmCombo.PickList(vPrintCheck) = False Then
            GoTo ExitPoint
        End If

        txtPrintCheck.Text = vPrintCheck
        SaveSetting("AP7", "KP", "PrintCheck", vPrintCheck)


ExitPoint:
        On Error Resume Next
        ' The picker is disposed on every exit path, including cancel and error.
        fmCombo.Dispose()
        fmCombo = Nothing
        Exit Sub
ErrHandler:
        ErrorProc("cmdPrintCheck_Click")
        Resume ExitPoint
    End Sub

End Class
