' Part of the menu form. It rebuilds the AP7 program list in the ID_Prog table and opens the form
' modally, hiding tabs according to registry and global flags. It fills the system, registration,
' administration, parameter and code tabs from registry settings, bmBK3 parameter panels and the
' xxCODE table. Settings are read with GetSetting under the AP7 and BK3 application names, and a
' flag counts as on only when it is exactly "Y". Every routine uses the same error pattern:
' ErrorProc is called with the routine's name, then Resume Next carries on at the following
' statement, so one failing step does not stop the rest.
Option Strict Off
Option Explicit On

Imports ADODB
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic

Partial Public Class fmAPMenu
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the ID_Prog rows for APID 'AP7' in step with the list coded below. All work is skipped
    ''' when the stored ID_PROG_REV marker and the row count both match. Otherwise every AP7 row is
    ''' deleted, the list is inserted again, and the marker is written last.
    ''' </summary>
    Private Sub SetID_PROG()
        On Error GoTo ErrorHandler
        Dim ldbCnt As Integer
        Dim rs As FitsRS
        Dim SqlStr As String
        Dim sDecode As String = ""
        Dim sID_PROG_REV, sTmp, sMenuRightIDs, sMRgid, sMRid, sMRglevel, sMRdispseq As String
        Dim sProgID As String, sProgName As String = ""

        sID_PROG_REV = ""
        SqlStr = ""
        ' sID_PROG_REV starts as "", so if GetParamValue leaves it unchanged it cannot match the
        ' marker, and the table is rebuilt.
        goFC_IDMENU.GetParamValue("ID_PROG_REV", sID_PROG_REV)

        SqlStr = "Select Count(*) as ProgCount "
        SqlStr += " From ID_Prog Where APID = 'AP7' "
        rs = goFC_IDMENU.Execute(SqlStr)
        ' Appending "" gives ValFS a string even when the field comes back empty.
        ldbCnt = CInt(bmBase.ValFS(rs("ProgCount") & ""))
        ' Both conditions are needed, and 33 equals the number of AddNew calls below. Example:
        ' adding one program without changing this count gives 34 rows, so the check fails and the
        ' table is deleted and rebuilt on every call. A changed list should update both this count
        ' and the marker written at the end.
        If sID_PROG_REV = "170620" And ldbCnt = 33 Then Exit Sub

        ' Deleting first makes the inserts below the whole AP7 set. Programs dropped from the list
        ' disappear, and re-running does not add duplicates.
        SqlStr = "Delete From ID_Prog Where APID = 'AP7'"
        goFC_IDMENU.Execute(SqlStr)

        ' One object is reused for every insert. APID and ProgType are set once and carry over,
        ' while ProgID and ProgName are overwritten before each AddNew.
        Dim oProg As New ID_Prog
        oProg.APID = "AP7"
        oProg.ProgType = "EXE"

        ' A failed AddNew is only written to the log, and the next program is still inserted.
        ' Names pass through bmBase._T before they are stored.
        oProg.ProgID = "AP011" : oProg.ProgName = bmBase._T("資料庫復原作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP012" : oProg.ProgName = bmBase._T("資訊清檔作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP101" : oProg.ProgName = bmBase._T("桌號區別設置", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP102" : oProg.ProgName = bmBase._T("班別時段設置", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP103" : oProg.ProgName = bmBase._T("MENU單品設置", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP104" : oProg.ProgName = bmBase._T("基本資訊載入/轉出", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP105" : oProg.ProgName = bmBase._T("MENU列印", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP110" : oProg.ProgName = bmBase._T("物料建檔維護作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP111" : oProg.ProgName = bmBase._T("用料設置(BOM)作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP201" : oProg.ProgName = bmBase._T("設置營業日", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP208" : oProg.ProgName = bmBase._T("交班作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP209" : oProg.ProgName = bmBase._T("日結作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP213" : oProg.ProgName = bmBase._T("補印交班表", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP215" : oProg.ProgName = bmBase._T("庫存盤點作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP217" : oProg.ProgName = bmBase._T("進貨入庫作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP220" : oProg.ProgName = bmBase._T("帳務查詢", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP301" : oProg.ProgName = bmBase._T("補印日報表", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP302" : oProg.ProgName = bmBase._T("時段分析表", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP303" : oProg.ProgName = bmBase._T("銷售排行表", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP306" : oProg.ProgName = bmBase._T("月營收統計表", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP309" : oProg.ProgName = bmBase._T("銷售分類統計", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP401" : oProg.ProgName = bmBase._T("生產日報表", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP402" : oProg.ProgName = bmBase._T("分店訂貨-生產計劃", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP403" : oProg.ProgName = bmBase._T("生產資訊輸入", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "AP601" : oProg.ProgName = bmBase._T("分店訂單管理", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)
        oProg.ProgID = "AP611" : oProg.ProgName = bmBase._T("訂單匯總表(依交期)", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "APS04" : oProg.ProgName = bmBase._T("作業記錄檔查詢", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "APV101" : oProg.ProgName = bmBase._T("客戶基本資訊", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)
        oProg.ProgID = "APV201" : oProg.ProgName = bmBase._T("客戶資訊分析報表", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        oProg.ProgID = "BK0216" : oProg.ProgName = bmBase._T("出勤報表作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)
        oProg.ProgID = "BKSQLbackup" : oProg.ProgName = bmBase._T("SQL資料庫備份作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)
        oProg.ProgID = "BK0003" : oProg.ProgName = bmBase._T("發票設定作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)
        oProg.ProgID = "BK0214" : oProg.ProgName = bmBase._T("發票報表作業", "")
        If oProg.AddNew(goFC_IDMENU) = False Then bmBase.WriteLog("修改ID_PROG錯誤:" & oProg.ProgID & "-" & oProg.ProgName)

        ' This is written after all inserts, even when some of them failed. The next call
        ' therefore skips the rebuild if the count also reached 33.
        goFC_IDMENU.SetParamValue("ID_PROG_REV", "170620")

ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("SetID_PROG")
        ' Resume Next continues after the failing statement. If the count query fails, ldbCnt
        ' stays 0, the check on the marker fails, and the delete and rebuild still run.
        Resume Next
    End Sub

    ''' <summary>
    ''' Prepares the menu form and shows it modally. Statements after ShowDialog run only once the
    ''' form has closed.
    ''' </summary>
    Public Sub ShowForm()
        On Error GoTo ErrorHandler
        Dim ldbWkDate As Double
        Dim sArg As String

        ' Clearing fgProc first keeps rows from an earlier showing from remaining.
        fgProc.Rows = 0
        Me.WindowState = FormWindowState.Maximized
        bmBase.SetDispPM(Me)

        '--20060322
        If bmBase.gIDMENUTitle = "BHQ" Then
            ' Page 1 is selected before page 0 is hidden, so the selection does not sit on a
            ' hidden page. For this title, pag2 and pagSys are explicitly made visible.
            tabPage.SelectedIndex = 1
            tabPage.TabPages(0).TabVisible = False
            tabPage.TabPages("pag2").TabVisible = True
            tabPage.TabPages("pagSys").TabVisible = True

        End If
        '--20060322
        sArg = GetSetting("AP7", "AP03", "NoMenu", "")
        ' This is the same NoMenu key that initPagSys shows in chkNoMenu. Only the exact value "Y"
        ' hides the main menu page and the group-rights button.
        If sArg = "Y" Then
            '沒有主功能表...
            tabPage.SelectedIndex = 1
            tabPage.TabPages(0).TabVisible = False

            cmdGroupRight.Visible = False
        End If
        ' SetMenuRight runs before ShowDialog, so whatever it changes on the form is in place when
        ' the dialog appears.
        SetMenuRight()

        Me.ShowDialog()

        If bmBK3.gsStartPOS = "Y" Then
            If bmBK3.gsTableService = "Y" Then
            End If
        End If


ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("ShowForm")
        Resume Next
    End Sub

    ''' <summary>
    ''' Fills the system tab. bmBK3.initParamPanel loads pagSys, then table-service mode and two
    ''' checkboxes decide which controls are visible.
    ''' </summary>
    Private Sub initPagSys()
        On Error GoTo ErrorHandler
        Dim sArg, sWkAP7CID As String
        sArg = ""
        sWkAP7CID = ""
        bmBK3.initParamPanel(pagSys)
        ' chkDailyNoClear appears only when gsTableService is exactly "Y".
        If bmBK3.gsTableService = "Y" Then
            chkDailyNoClear.Visible = True
        Else
            chkDailyNoClear.Visible = False
        End If

        ' The send button follows the checkbox state at this moment. Later changes to the box are
        ' not handled here.
        If chkBKSendBHQ.Checked = True Then
            cmdBKSendBHQ.Visible = True
        Else
            cmdBKSendBHQ.Visible = False
        End If


        ' Mirrors the NoMenu registry key used by ShowForm. A missing key, or any value other than
        ' "Y", leaves the box unchecked.
        sArg = GetSetting("AP7", "AP03", "NoMenu", "")
        If sArg = "Y" Then
            chkNoMenu.Checked = True
        Else
            chkNoMenu.Checked = False
        End If
ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("initPagSys")
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies POS, printer, drawer, weight, CD and EDC settings from the registry into the
    ''' registration tab. GetSetting without a default returns an empty string for a missing key, so
    ''' absent entries show as blank fields and unchecked boxes.
    ''' </summary>
    Private Sub initPag1Reg()
        On Error GoTo ErrorHandler
        Dim sWkAP7CID, sArg As String
        sWkAP7CID = ""
        sArg = ""
        ' POSID is kept the same in the BK3 and AP7 sections. Example: if BK3 is empty and AP7
        ' holds "05", "05" is copied into BK3. If BK3 holds "07", AP7 is overwritten with "07". If
        ' both are empty, an empty value is written to BK3.
        Me.txtPOSID.Text = GetSetting("BK3", "SYS", "POSID")
        If Me.txtPOSID.Text = "" Then
            Me.txtPOSID.Text = GetSetting("AP7", "SYS", "POSID")
            SaveSetting("BK3", "SYS", "POSID", Me.txtPOSID.Text)
        Else
            SaveSetting("AP7", "SYS", "POSID", Me.txtPOSID.Text)
        End If
        Me.txtDefUserID.Text = GetSetting("AP7", "SYS", "DefUserID")
        Me.txtPrintCheck.Text = GetSetting("AP7", "KP", "PrintCheck")
        Me.txtCPrinter.Text = GetSetting("AP7", "KP", "CPrinter")
        Me.txtBillPrinter.Text = GetSetting("AP7", "KP", "BillPrinter")
        sArg = GetSetting("AP7", "KP", "PrintCheckESC")
        ' Each flag test is case-sensitive: only "Y" checks the box, so "y" or a missing key
        ' leaves it unchecked.
        If sArg = "Y" Then
            Me.chkPrintCheckESC.Checked = True
        Else
            Me.chkPrintCheckESC.Checked = False
        End If
        sArg = GetSetting("AP7", "KP", "PrintCheck58mm")
        If sArg = "Y" Then
            Me.chkPrintCheck58mm.Checked = True
        Else
            Me.chkPrintCheck58mm.Checked = False
        End If

        Me.txtPrintOrder.Text = GetSetting("AP7", "KP", "PrintOrder")
        Me.txtOrderPrinter.Text = GetSetting("AP7", "KP", "OrderPrinter")
        sArg = GetSetting("AP7", "KP", "PrintOrderByArea")
        If sArg = "Y" Then
            Me.chkPrintOrderByArea.Checked = True
        Else
            Me.chkPrintOrderByArea.Checked = False
        End If

        sArg = GetSetting("AP7", "KP", "PrintOrderESC")
        If sArg = "Y" Then
            Me.chkPrintOrderESC.Checked = True
        Else
            Me.chkPrintOrderESC.Checked = False
        End If
        sArg = GetSetting("AP7", "KP", "PrintOrder58mm")
        If sArg = "Y" Then
            Me.chkPrintOrder58mm.Checked = True
        Else
            Me.chkPrintOrder58mm.Checked = False
        End If

        Me.txtPrintLabel.Text = GetSetting("AP7", "KP", "PrintLabel")
        Me.txtLabelPrinter.Text = GetSetting("AP7", "KP", "LabelPrinter")

        Me.txtPrintPack.Text = GetSetting("AP7", "KP", "PrintPack")
        Me.txtPackPrinter.Text = GetSetting("AP7", "KP", "PackPrinter")
        sArg = GetSetting("AP7", "KP", "PrintPackESC")
        If sArg = "Y" Then
            Me.chkPrintPackESC.Checked = True
        Else
            Me.chkPrintPackESC.Checked = False
        End If
        sArg = GetSetting("AP7", "KP", "PrintPack58mm")
        If sArg = "Y" Then
            Me.chkPrintPack58mm.Checked = True
        Else
            Me.chkPrintPack58mm.Checked = False
        End If
        sArg = GetSetting("AP7", "KP", "NoServType")
        If sArg = "Y" Then
            Me.chkNoServType.Checked = True
        Else
            Me.chkNoServType.Checked = False
        End If
        sArg = GetSetting("AP7", "KP", "EscP_DH")
        If sArg = "Y" Then
            Me.chkEscP_DH.Checked = True
        Else
            Me.chkEscP_DH.Checked = False
        End If

        'Modify 110824
        Me.txtOK_Printer.Text = GetSetting("AP7", "KP", "OK_Printer")
        Me.txtOB_Printer.Text = GetSetting("AP7", "KP", "OB_Printer")

        sArg = GetSetting("AP7", "KP", "PrintOKESC")
        If sArg = "Y" Then
            Me.chkPrintOKESC.Checked = True
        Else
            Me.chkPrintOKESC.Checked = False
        End If
        sArg = GetSetting("AP7", "KP", "PrintOBESC")
        If sArg = "Y" Then
            Me.chkPrintOBESC.Checked = True
        Else
            Me.chkPrintOBESC.Checked = False
        End If
        Me.txtToGoPrinter.Text = GetSetting("AP7", "KP", "ToGoPrinter")

        Me.txtDrawerType.Text = GetSetting("AP7", "WS", "DrawerType")
        Me.txtDrawerPort.Text = GetSetting("AP7", "WS", "DrawerPort")


        Me.txtWeightType.Text = GetSetting("AP7", "Weight", "WeightType")
        Me.txtWeightPort.Text = GetSetting("AP7", "Weight", "WeightPort")

        Me.txtCDType.Text = GetSetting("AP7", "CD", "CDtype")
        Me.txtCDPort.Text = GetSetting("AP7", "CD", "CDPort")

        Me.txtEscP_SpaceL.Text = GetSetting("AP7", "KP", "EscP_SpaceL")
        Me.txtEscP_SpaceC.Text = GetSetting("AP7", "KP", "EscP_SpaceC")

        Me.txtDispTBLArea.Text = GetSetting("AP7", "WS", "DispTBLarea")


        ' EDC_Type is read from the IP section, while its details come from the EDC section.
        Me.txtEDCtype.Text = GetSetting("AP7", "IP", "EDC_Type")

        ' The EDC fields and DirectType load only for the exact type "DIRECT". For any other type
        ' the panel is hidden, and these text boxes keep whatever they held.
        If Me.txtEDCtype.Text = "DIRECT" Then
            Me.txtEDCPort.Text = GetSetting("AP7", "EDC", "Port")
            Me.txtEDCPortSetting.Text = GetSetting("AP7", "EDC", "PortSetting")
            Me.txtEDCBaudRate.Text = GetSetting("AP7", "EDC", "BaudRate")
            Me.txtEDCTransType.Text = GetSetting("AP7", "EDC", "TransType")
            Me.txtEDCHostID.Text = GetSetting("AP7", "EDC", "HostID")
            Me.txtEDCMsgLen.Text = GetSetting("AP7", "EDC", "MsgLen")
            Me.txtEDCAmountPos.Text = GetSetting("AP7", "EDC", "EDCAmountPos")
            Me.txtEDCAmountLen.Text = GetSetting("AP7", "EDC", "EDCAmountLen")
            Me.txtApprCodePos.Text = GetSetting("AP7", "EDC", "ApprCodePos")
            Me.txtApprCodeLen.Text = GetSetting("AP7", "EDC", "ApprCodeLen")
            Me.txtRespCodePos.Text = GetSetting("AP7", "EDC", "RespCodePos")
            Me.txtRespCodeLen.Text = GetSetting("AP7", "EDC", "RespCodeLen")

            Me.txtDirectType.Text = GetSetting("AP7", "IP", "DirectType")
            Me.pnlEDC.Visible = True
        Else
            Me.pnlEDC.Visible = False
        End If

        sArg = GetSetting("AP7", "WS", "NoBillCheck")
        If sArg = "Y" Then
            Me.chkNoBillCheck.Checked = True
        Else
            Me.chkNoBillCheck.Checked = False
        End If

        '--20150911
        sArg = GetSetting("AP7", "WS", "LocalPOS02Mode")
        If sArg = "Y" Then
            Me.chkLocalPOS02Mode.Checked = True
        Else
            Me.chkLocalPOS02Mode.Checked = False
        End If

        sArg = GetSetting("AP7", "WS", "LocalPrintCheckOFF")
        If sArg = "Y" Then
            Me.chkLocalPrintCheckOFF.Checked = True
        Else
            Me.chkLocalPrintCheckOFF.Checked = False
        End If

ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("initPag1Reg")
        Resume Next
    End Sub


    ''' <summary>
    ''' Loads pag2 through bmBK3.initParamPanel, then fills the fields that depend on gsAP7CID and
    ''' the service mode.
    ''' </summary>
    Private Sub initPag2Admin()
        On Error GoTo ErrorHandler
        Dim sWkAP7CID, sArg As String
        sWkAP7CID = ""
        sArg = ""
        bmBK3.initParamPanel(pag2)
        ' The registry key is the value of gsAP7CID itself. When that ID is empty, the fixed key
        ' "NO" is read instead.
        If gsAP7CID <> "" Then
            Me.txtMCDateE.Text = GetSetting("AP7", "AP7CID", gsAP7CID)
        Else
            Me.txtMCDateE.Text = GetSetting("AP7", "AP7CID", "NO")
        End If
        ' Both service checkboxes appear only when gsTableService is exactly "Y".
        If bmBK3.gsTableService = "Y" Then
            chkServiceNoCheck.Visible = True
            chkServiceNoReturn.Visible = True
        Else
            chkServiceNoCheck.Visible = False
            chkServiceNoReturn.Visible = False
        End If

ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("initPag2Admin")
        Resume Next
    End Sub


    ''' <summary>
    ''' Loads pag3 through bmBK3.initParamPanel and then the KPort top margin, which is stored under
    ''' BK3 rather than AP7.
    ''' </summary>
    Private Sub initPag3Param()
        On Error GoTo ErrorHandler
        Dim sArg, sWkAP7CID As String
        sWkAP7CID = ""
        sArg = ""
        bmBK3.initParamPanel(pag3)
        ' The key name includes the lbl prefix. Any code that writes this value must use the same
        ' key, or the field stays blank.
        sArg = GetSetting("BK3", "KP", "lblKPortTopMargin")
        Me.txtKPortTopMargin.Text = sArg
        Me.tabParam.SelectedIndex = 0  'tabParamSelected拿掉會出現milliseconds at System.Windows.Forms.TabPage.WmClick()的問題
ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("initPag3Param")
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows the eight PayType descriptions and sets up the code grid, which starts filtered to
    ''' Discount codes.
    ''' </summary>
    Private Sub initPag4Code()
        On Error GoTo ErrorHandler
        Dim sTmp As String
        Dim sLvl As String
        sTmp = ""
        sLvl = ""
        ' DoEvents lets pending window messages be processed before the database reads below.
        DoEvents()

        ' A text box changes only when GetCodeDscp returns True, so a missing code leaves that
        ' box's previous text.
        If goFC.GetCodeDscp("PayType", "1", sTmp) Then Me.txtPayCode1.Text = sTmp
        If goFC.GetCodeDscp("PayType", "2", sTmp) Then Me.txtPayCode2.Text = sTmp
        If goFC.GetCodeDscp("PayType", "3", sTmp) Then Me.txtPayCode3.Text = sTmp
        If goFC.GetCodeDscp("PayType", "4", sTmp) Then Me.txtPayCode4.Text = sTmp
        If goFC.GetCodeDscp("PayType", "5", sTmp) Then Me.txtPayCode5.Text = sTmp
        If goFC.GetCodeDscp("PayType", "6", sTmp) Then Me.txtPayCode6.Text = sTmp
        If goFC.GetCodeDscp("PayType", "7", sTmp) Then Me.txtPayCode7.Text = sTmp
        If goFC.GetCodeDscp("PayType", "8", sTmp) Then Me.txtPayCode8.Text = sTmp

        ' The eight "|"-separated headers match the eight fields xxCodeQry selects, in the same
        ' order. Changing one side needs the other changed too.
        FGSetHeader(fgCode, bmBase._T("序號|代碼類別|代 碼|代碼說明|ProgCode|備  註|建檔日期|修改日期", ""))
        ' The grid keeps the RNo column fixed, selects whole rows, and allows editing by keyboard
        ' and mouse.
        fgCode.FixedCols = 1
        fgCode.SelectionMode = SelModeSettings.flexSelectionByRow
        fgCode.Editable = EditableSettings.flexEDKbdMouse
        xxCodeQry("Discount")

        ' Resizes every column after the load, beyond the first four sized by xxCodeQry.
        fgCode.AutoSize(0, fgCode.Cols - 1)
        Me.cmdQryCode.Tag = ""

ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("initPag4Code")
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads xxCODE rows into fgCode for one code type, or for every type when psCodeType is empty,
    ''' sorted by CodeType then Code.
    ''' </summary>
    Private Sub xxCodeQry(ByVal psCodeType As String)
        On Error GoTo ErrorHandler
        Dim rs As FitsRS
        Dim lsWkName As String
        Dim dblWkDate As Double
        Dim lsSql, lsCond As String
        lsWkName = "" : lsCond = ""
        lsSql = "SELECT RNo, CodeType, Code , Dscp, ProgCode"
        lsSql = lsSql & " ,Remark, FileDate, UpdDate  "
        lsSql = lsSql & " FROM xxCODE "
        ' An empty type adds no Where clause, so all codes load.
        If psCodeType = "" Then
        ElseIf goFC.Dscp = DBType.Postgres Then
            ' On Postgres both sides are upper-cased, which makes the match case-insensitive.
            ' Example: "Discount" is compared as DISCOUNT against upper(CodeType).
            lsSql = lsSql & " Where upper(CodeType) = " & QuotStr(UCase(psCodeType), False)
        Else
            ' On other databases the stored column is compared as is with the upper-cased value.
            ' Whether lower-case stored types match then depends on that database's comparison
            ' rules.
            lsSql = lsSql & " Where CodeType = " & QuotStr(UCase(psCodeType), False)
        End If
        lsSql = lsSql & " Order By CodeType, Code "
        FGLoad(fgCode, lsSql)
        ' Only columns 0 to 3 are sized here. initPag4Code sizes all columns after its first load.
        fgCode.AutoSize(0, 3)

ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("xxCodeQry")
        Resume Next
    End Sub
End Class
