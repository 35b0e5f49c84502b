Imports System.Globalization
Imports System.Text
Imports System.Threading

''' <summary>
''' The POS globals and the start-up helpers: InitGlobal (ini, culture, log files), SetDBType,
''' initBK3 (the POS settings from xxPARAM and the registry), the menu's option boxes
''' (SetChkParam, SetChkSetting, initParamPanel), code and menu lookups, table sequence numbers,
''' the business-date change, the rights check and licence check of the start, and the local
''' backup of the basic tables.
''' </summary>
Public Module bmBK3
    ' ---- this PC and the business day
    Public gPOSID As String = ""            ' registry BK3/SYS/POSID (else AP7/SYS/POSID)
    Public gOPDate As String = ""           ' xxPARAM OPDATE, in gCalendar's layout
    Public gvNoByDate As String = ""        ' gOPDate as yyyyMMdd: key of the day's numbers and files
    Public gStoreID As String = ""          ' xxPARAM StoreID

    ' ---- how the program was started (set by the start)
    Public gsServerID As String = ""
    Public gAP7Path As String = ""
    Public gBK35EXEPATH As String = ""

    ' ---- POS settings: registry
    Public gsStartPOS As String = ""        ' AP7/AP03/StartPOS
    Public gvCDType As String = ""          ' AP7/CD/CDtype
    Public gvCDPort As String = ""          ' AP7/CD/CDPort
    Public gvInvE As String = ""            ' BK3/SYS/InvE

    ' ---- POS settings: xxPARAM (ParamID = the name without its gs/gv prefix)
    Public gsTableService As String = ""
    Public gsUseBKPOS01 As String = ""
    Public gsAP7CID As String = ""
    Public gsAP7Host As String = ""
    Public gsAP7UpDir As String = ""
    Public gsBatchKey As String = ""
    Public gsSingleSEQ As String = ""
    Public gsKPDelay As String = ""
    Public gsInputCustCount As String = ""
    Public gvCustApp As String = ""
    Public gvCustCheckType As String = ""
    Public gvUseInvE As String = ""
    Public gvInvNoPrintS2 As String = ""
    Public gvICType As String = ""
    Public gvCashDrawerPassword As String = ""
    Public gvReturnPassword As String = ""
    Public gvCalcCashDrawerAmt As String = ""
    Public gvHideTimeMark As String = ""
    Public gvHideCheckNo As String = ""
    Public gvBakPath As String = ""
    Public gvProdAPP As String = ""
    Public gvPrintPackALL As String = ""
    Public gvPrintCheckSort As String = ""
    Public gvKPSplitS1item As String = ""
    Public gvKPSplitS2item As String = ""
    Public gvSVCTYPE As String = ""
    Public gvSVC_CardAmtID As String = ""
    Public gvSVC_CouponID As String = ""
    Public gvInputCustCheck As String = ""
    Public gvInputCardNo As String = ""
    Public gvInputCardType As String = ""

    ''' <summary>
    ''' Sets the ini file (App.Path\..\DAT\psINIFile), the amount and date formats, the language ID
    ''' and the log files in the work folder, and makes the program's thread a Taiwan one whose
    ''' dates read and print as yyyy/MM/dd and times as HH:mm:ss. psLogID names the log files
    ''' (AP7 when empty). gWorkDir must be set before.
    ''' </summary>
    Public Sub InitGlobal(ByVal psINIFile As String, ByVal psLogID As String)
        On Error GoTo ErrorHandler
        Dim lsTmp As String
        Dim loCI As CultureInfo

        loCI = CType(CultureInfo.GetCultureInfo("zh-TW").Clone(), CultureInfo)
        loCI.DateTimeFormat.DateSeparator = "/"
        loCI.DateTimeFormat.ShortDatePattern = "yyyy/MM/dd"
        loCI.DateTimeFormat.LongTimePattern = "HH:mm:ss"
        Thread.CurrentThread.CurrentCulture = loCI
        CultureInfo.DefaultThreadCurrentCulture = loCI
        EndModalOnHide()

        gINIFile = App.Path & "\..\DAT\" & psINIFile

        lsTmp = getIni("PARAM", "AmtFmt")
        If lsTmp = "" Then lsTmp = "#,##0"
        gAmtFmt = lsTmp
        lsTmp = getIni("PARAM", "Calendar")
        If lsTmp = "" Then lsTmp = "yyyy/MM/dd"
        gCalendar = lsTmp
        ' The separator is the first character of the calendar layout that is not a letter.
        gDateSep = "/"
        For Each c As Char In gCalendar
            If Not Char.IsLetter(c) Then
                gDateSep = c
                Exit For
            End If
        Next
        LLID = UCase(getIni("PARAM", "LLID"))
        gbUseCaptionFile = FileExists(App.Path & "\Caption.txt")

        If psLogID = "" Then psLogID = "AP7"
        gLOGFile = AddBackslash(gWorkDir) & psLogID & "_" & Format(Now, "yyyyMMdd") & ".LOG"
        gERRFile = AddBackslash(gWorkDir) & psLogID & "_" & Format(Now, "yyyyMMdd") & ".ERR"

ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorSave("InitGlobal", psINIFile)
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets what differs between database kinds, read off the connection string: gDBDscp, the
    ''' SQL for the time now (gGetDate), the LIKE wildcard and the statement that reads back a new
    ''' RNo (gGetNEWRNO); gDS is the business database's connection string, which the local
    ''' ticket host ("(LOCAL)") opens.
    ''' </summary>
    Public Sub SetDBType(ByVal psCntStr As String)
        Dim lsCnt As String = UCase(psCntStr)
        gDS = psCntStr
        gWildCard = "%"
        If InStr(lsCnt, "POSTGRESQL") > 0 Then
            gDBDscp = "PG_SQL"
            gGetDate = "LOCALTIMESTAMP"
            gGetNEWRNO = "SELECT lastval() AS NewRNo"
        ElseIf InStr(lsCnt, "JET") > 0 Or InStr(lsCnt, ".MDB") > 0 Then
            gDBDscp = "ACCESS"
            gGetDate = "Now()"
            gGetNEWRNO = "SELECT @@IDENTITY AS NewRNo"
        ElseIf InStr(lsCnt, "SQLITE") > 0 Then
            gDBDscp = "SQLITE"
            gGetDate = "datetime('now','localtime')"
            gGetNEWRNO = "SELECT last_insert_rowid() AS NewRNo"
        Else
            gDBDscp = "MS_SQL"
            gGetDate = "GetDate()"
            gGetNEWRNO = "SELECT @@IDENTITY AS NewRNo"
        End If
        WriteLog("DBType=" & gDBDscp)
    End Sub

    ''' <summary>
    ''' Reads the POS settings: this PC's ID and devices from the registry, the rest from xxPARAM,
    ''' and the business date with its yyyyMMdd key. Flags are upper-cased so that "y" counts as
    ''' "Y"; passwords, amounts and paths are kept as stored.
    ''' </summary>
    Public Sub initBK3()
        On Error GoTo ErrorHandler

        gPOSID = GetSetting("BK3", "SYS", "POSID", "")
        If gPOSID = "" Then gPOSID = GetSetting("AP7", "SYS", "POSID", "")
        gsStartPOS = UCase(GetSetting("AP7", "AP03", "StartPOS", ""))
        gvCDType = GetSetting("AP7", "CD", "CDtype", "")
        gvCDPort = GetSetting("AP7", "CD", "CDPort", "")
        gvInvE = UCase(GetSetting("BK3", "SYS", "InvE", ""))

        gOPDate = goFC.Param("OPDATE", "")
        ' Characters 1-4, 6-7 and 9-10: yyyy/MM/dd becomes yyyyMMdd.
        gvNoByDate = Mid(gOPDate, 1, 4) & Mid(gOPDate, 6, 2) & Mid(gOPDate, 9, 2)
        gStoreID = goFC.Param("StoreID", "")

        gsTableService = UCase(goFC.Param("TableService", ""))
        gsUseBKPOS01 = UCase(goFC.Param("UseBKPOS01", ""))
        gsAP7CID = Trim(goFC.Param("AP7CID", ""))
        gsAP7Host = Trim(goFC.Param("AP7Host", ""))
        ' The cloud backup folder is the customer's own, named after the AP7CID unless set.
        gsAP7UpDir = Trim(goFC.Param("AP7UpDir", gsAP7CID))
        gsBatchKey = UCase(Trim(goFC.Param("BatchKey", "")))
        gsSingleSEQ = UCase(goFC.Param("SingleSEQ", ""))
        gsKPDelay = UCase(goFC.Param("KPDelay", ""))
        gsInputCustCount = UCase(goFC.Param("InputCustCount", ""))
        gvCustApp = UCase(Trim(goFC.Param("CustApp", "")))
        gvCustCheckType = UCase(Trim(goFC.Param("CustCheckType", "")))
        gvUseInvE = UCase(goFC.Param("UseInvE", ""))
        gvInvNoPrintS2 = UCase(goFC.Param("InvNoPrintS2", ""))
        gvICType = UCase(Trim(goFC.Param("ICType", "")))
        gvCashDrawerPassword = goFC.Param("CashDrawerPassword", "")
        gvReturnPassword = goFC.Param("ReturnPassword", "")
        gvCalcCashDrawerAmt = Trim(goFC.Param("CalcCashDrawerAmt", ""))
        gvHideTimeMark = UCase(goFC.Param("HideTimeMark", ""))
        gvHideCheckNo = UCase(goFC.Param("HideCheckNo", ""))
        gvBakPath = goFC.Param("BakPath", "")
        If gvBakPath = "" Then gvBakPath = "C:\BK35_SD"
        gvProdAPP = UCase(goFC.Param("ProdAPP", ""))
        gvPrintPackALL = UCase(goFC.Param("PrintPackALL", ""))
        gvPrintCheckSort = UCase(goFC.Param("PrintCheckSort", ""))
        gvKPSplitS1item = UCase(goFC.Param("KPSplitS1item", ""))
        gvKPSplitS2item = UCase(goFC.Param("KPSplitS2item", ""))
        gvSVCTYPE = UCase(goFC.Param("SVCTYPE", ""))
        gvSVC_CardAmtID = Trim(goFC.Param("SVC_CardAmtID", ""))
        gvSVC_CouponID = Trim(goFC.Param("SVC_CouponID", ""))
        gvInputCustCheck = UCase(goFC.Param("InputCustCheck", ""))
        gvInputCardNo = UCase(goFC.Param("InputCardNo", ""))
        gvInputCardType = UCase(goFC.Param("InputCardType", ""))

ErrorExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("initBK3")
        Resume Next
    End Sub

    ''' <summary>
    ''' Stores an option box of the menu in xxPARAM: ParamID is the box's name without its
    ''' three-letter prefix (chkTableService → TableService), the value "Y" when checked, else "".
    ''' </summary>
    Public Sub SetChkParam(ByVal pChk As CheckBox)
        On Error GoTo ErrorHandler
        Dim lsParamID As String = Mid(pChk.Name, 4)
        goFC.SetParamValue(lsParamID, If(pChk.Checked, "Y", ""))
        Exit Sub
ErrorHandler:
        ErrorProc("SetChkParam:" & pChk.Name)
    End Sub

    ''' <summary>
    ''' Stores an option box of this PC in the registry: AP7\psSection\name without its
    ''' three-letter prefix, "Y" when checked, else "".
    ''' </summary>
    Public Sub SetChkSetting(ByVal pChk As CheckBox, ByVal psSection As String)
        On Error GoTo ErrorHandler
        SaveSetting("AP7", psSection, Mid(pChk.Name, 4), If(pChk.Checked, "Y", ""))
        Exit Sub
ErrorHandler:
        ErrorProc("SetChkSetting:" & pChk.Name)
    End Sub

    ''' <summary>
    ''' Fills the option boxes (chk) and text boxes (txt) of a page of the menu, and of the panels
    ''' and tabs inside it, from xxPARAM: the box named chkX is checked when param X is "Y", the
    ''' text box txtX shows param X. Boxes whose param has no row keep what they show.
    ''' </summary>
    Public Sub initParamPanel(ByVal poPanel As Control)
        On Error GoTo ErrorHandler
        Dim loCtl As Control
        Dim lsValue As String
        For Each loCtl In poPanel.Controls
            lsValue = ""
            If TypeOf loCtl Is CheckBox AndAlso LCase(Left(loCtl.Name, 3)) = "chk" Then
                If goFC.GetParamValue(Mid(loCtl.Name, 4), lsValue) Then
                    CType(loCtl, CheckBox).Checked = (UCase(lsValue) = "Y")
                End If
            ElseIf TypeOf loCtl Is TextBox AndAlso LCase(Left(loCtl.Name, 3)) = "txt" Then
                If goFC.GetParamValue(Mid(loCtl.Name, 4), lsValue) Then
                    loCtl.Text = lsValue
                End If
            ElseIf loCtl.HasChildren Then
                initParamPanel(loCtl)
            End If
        Next
        Exit Sub
ErrorHandler:
        ErrorProc("initParamPanel:" & poPanel.Name)
        Resume Next
    End Sub

    ''' <summary>
    ''' Adds the code psCode of type psCodeType to xxCODE, with psDscp and psRemark; pnRNo gets
    ''' the new row's RNo. False when the row could not be added.
    ''' </summary>
    Public Function xxCodeAddNew(ByVal psCodeType As String, ByVal psCode As String, ByVal psDscp As String, _
                                 ByVal psRemark As String, Optional ByRef pnRNo As Integer = 0) As Boolean
        On Error GoTo ErrorHandler
        xxCodeAddNew = False
        Dim loCode As New xxCODE
        loCode.CodeType = psCodeType
        loCode.Code = psCode
        loCode.Dscp = psDscp
        loCode.Remark = psRemark
        loCode.UserID = gUserID
        If loCode.AddNew(goFC) = False Then Exit Function
        pnRNo = loCode.RNo
        xxCodeAddNew = True
        Exit Function
ErrorHandler:
        ErrorProc("xxCodeAddNew:" & psCodeType & "/" & psCode)
    End Function

    ''' <summary>
    ''' The names of the four main pay types, PayType codes 1 to 4 in xxCODE; "" for a code that
    ''' is not set.
    ''' </summary>
    Public Sub getMainPayType(ByRef psPayType1 As String, ByRef psPayType2 As String, _
                              ByRef psPayType3 As String, ByRef psPayType4 As String)
        On Error GoTo ErrorHandler
        psPayType1 = goFC.CodeDscp("PayType", "1")
        psPayType2 = goFC.CodeDscp("PayType", "2")
        psPayType3 = goFC.CodeDscp("PayType", "3")
        psPayType4 = goFC.CodeDscp("PayType", "4")
        Exit Sub
ErrorHandler:
        ErrorProc("getMainPayType")
        Resume Next
    End Sub

    ''' <summary>The name of menu type pvTypeNo (MENUTYPE.TypeName), "" when there is none.</summary>
    Public Function getTypeName(ByVal pvTypeNo As Object) As String
        On Error GoTo ErrorHandler
        getTypeName = ""
        Dim loRS As FitsRS = goFC.ExecuteP("SELECT TypeName FROM MENUTYPE WHERE TypeNo = ?", CInt(ValFS(pvTypeNo)))
        If Not loRS.EOF Then getTypeName = CStr(loRS("TypeName"))
        Exit Function
ErrorHandler:
        ErrorProc("getTypeName:" & pvTypeNo)
    End Function

    ''' <summary>
    ''' The caption of price psPriceType (1, 2 or 3) of menu type pvTypeNo, MENUTYPE.Price1Cap to
    ''' Price3Cap; "" when there is none.
    ''' </summary>
    Public Function getPriceCap(ByVal pvTypeNo As Object, ByVal psPriceType As String) As String
        On Error GoTo ErrorHandler
        getPriceCap = ""
        Dim lnPrice As Integer = CInt(ValFS(psPriceType))
        If lnPrice < 1 Or lnPrice > 3 Then Exit Function
        Dim loRS As FitsRS = goFC.ExecuteP("SELECT Price" & lnPrice & "Cap AS PriceCap FROM MENUTYPE WHERE TypeNo = ?", CInt(ValFS(pvTypeNo)))
        If Not loRS.EOF Then getPriceCap = CStr(loRS("PriceCap"))
        Exit Function
ErrorHandler:
        ErrorProc("getPriceCap:" & pvTypeNo & "/" & psPriceType)
    End Function

    ''' <summary>
    ''' An amount rounded to the decimals that gAmtFmt shows (none for #,##0), halves away from
    ''' zero, so that it equals the amount the screen and the receipts print.
    ''' </summary>
    Public Function TrimAmtFS(ByVal pvAmt As Object) As Decimal
        Dim lnDec As Integer = 0
        Dim lnDot As Integer = InStr(gAmtFmt, ".")
        If lnDot > 0 Then
            For Each c As Char In Mid(gAmtFmt, lnDot + 1)
                If c = "0"c Or c = "#"c Then lnDec += 1 Else Exit For
            Next
        End If
        Return Math.Round(CDec(ValFS(pvAmt)), lnDec, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Takes the next order sequence of a table for the business day psNoByDate: pnSeq is drawn
    ''' from the day's counter of the table (one counter for the whole shop when SingleSEQ is set,
    ''' 0100 for table 0, one per area from area 90 on), again until the order ID TblName-seq is
    ''' not yet used on the business day. False when no number can be drawn.
    ''' </summary>
    Public Function GetTblSeq(ByVal psNoByDate As String, ByVal pvAreaNo As Object, ByVal pvTblNo As Object, _
                              ByVal psTblName As String, ByRef pnSeq As Integer) As Boolean
        On Error GoTo ErrorHandler
        GetTblSeq = False
        Dim lsNoType As String
        Dim lnSeq As Integer
        Dim lsNo As String = ""
        Dim loRS As FitsRS
        Dim lnAreaNo As Integer = CInt(ValFS(pvAreaNo))
        Dim lnTblNo As Integer = CInt(ValFS(pvTblNo))

        If gsSingleSEQ = "Y" Then
            lsNoType = "OH"
        ElseIf lnTblNo = 0 Then
            lsNoType = "0100"
        ElseIf lnAreaNo >= 90 Then
            lsNoType = Right(Format(lnAreaNo, "00"), 2) & "00"
        Else
            lsNoType = Format(lnAreaNo, "00") & Format(lnTblNo, "00")
        End If
        Do
            If goFC.GetNextXXNo(lsNoType, psNoByDate, lnSeq, lsNo) = False Then Exit Function
            loRS = goFC.ExecuteP("SELECT OrderPID FROM ORDERH WHERE OrderDate = ? AND OrderPID = ?", _
                                 CVDate(gOPDate), psTblName & "-" & lnSeq)
        Loop Until loRS.EOF
        pnSeq = lnSeq
        GetTblSeq = True
        Exit Function
ErrorHandler:
        ErrorProc("GetTblSeq:" & psTblName)
    End Function

    ''' <summary>
    ''' Moves the business date from psOldDate to psNewDate (xxPARAM OPDATE) and logs it. False,
    ''' with the reason in psMsg, when the date cannot be stored.
    ''' </summary>
    Public Function AutoUpdOPDate(ByVal psOldDate As String, ByVal psNewDate As String, ByRef psMsg As String) As Boolean
        On Error GoTo ErrorHandler
        AutoUpdOPDate = False
        psMsg = ""
        goFC.SetParamValue("OPDATE", psNewDate)
        WriteLog(_T("營業日調整", "") & psOldDate & "=>" & psNewDate)
        WriteAPLog(App.EXEName, "調整營業日", psOldDate & "=>" & psNewDate, Nothing)
        AutoUpdOPDate = True
        Exit Function
ErrorHandler:
        psMsg = _T("營業日調整失敗", "") & ":" & psOldDate & "=>" & psNewDate & vbCrLf & Err.Description
        ErrorSave("AutoUpdOPDate", psMsg)
    End Function

    ''' <summary>
    ''' The rights check of a program started from another program's menu: the user and group
    ''' that the menu left in the registry (SYS/ID) must have the run right (RFlag Y) on
    ''' psProgID in ID_RIGHT, for the application SYS/ID/APID when one is set. Sets gUserID and
    ''' gGrpID; False, with the reason in psMsg, when there is no user or no right.
    ''' </summary>
    Public Function SetRight(ByVal psProgID As String, ByRef psMsg As String, Optional ByVal poFC As FitsConnection = Nothing) As Boolean
        On Error GoTo ErrorHandler
        SetRight = False
        psMsg = ""
        If poFC Is Nothing Then poFC = goFC_IDMENU
        Dim lsUserID As String = GetSetting("SYS", "ID", "UserID", "")
        Dim lsGrpID As String = GetSetting("SYS", "ID", "GrpID", "")
        Dim lsAPID As String = GetSetting("SYS", "ID", "APID", "")
        Dim loRS As FitsRS

        If lsUserID = "" Then
            psMsg = _T("沒有登入的使用者", "")
            Exit Function
        End If
        vSQL = "SELECT RFlag FROM ID_RIGHT WHERE GrpID = ? AND ProgID = ? AND RFlag = 'Y'"
        If lsAPID <> "" Then
            loRS = poFC.ExecuteP(vSQL & " AND APID = ?", lsGrpID, psProgID, lsAPID)
        Else
            loRS = poFC.ExecuteP(vSQL, lsGrpID, psProgID)
        End If
        If loRS.EOF Then
            psMsg = _T("沒有執行權限", "") & ":" & lsUserID & "(" & lsGrpID & ") " & psProgID
            Exit Function
        End If
        gUserID = lsUserID
        gGrpID = lsGrpID
        SetRight = True
        Exit Function
ErrorHandler:
        psMsg = Err.Description
        ErrorSave("SetRight", psProgID)
    End Function

    ''' <summary>
    ''' The licence check of the stand-alone start: the customer ID (AP7CID) must hold a licence
    ''' issued for it. The licences are issued and verified by the vendor, and no licence of any
    ''' customer ID can be read here, so the check refuses: it shows and returns its message and
    ''' gives False.
    ''' </summary>
    Public Function CheckAP7Auth(ByVal psCID As String, ByRef psMsg As String) As Boolean
        On Error GoTo ErrorHandler
        CheckAP7Auth = False
        If psCID = "" Then
            psMsg = _T("未設定授權碼(AP7CID), 無法啟動", "")
        Else
            psMsg = _T("授權檢查失敗, 找不到授權資料", "") & ": AP7CID=" & psCID
        End If
        WriteLog("CheckAP7Auth: " & psMsg)
        frmMsg.ShowMsg(psMsg, "", False)
        Exit Function
ErrorHandler:
        ErrorSave("CheckAP7Auth", psCID)
    End Function

    ''' <summary>
    ''' Backs up the basic business tables (menu, tables and areas, kitchen printers, shifts,
    ''' customers, codes and parameters) into the folder psPath, one text file &lt;table&gt;.TXT each
    ''' with the field names on the first line and without RNo, FileDate and UpdDate, as the
    ''' menu database's files are written and as FitsConnection.LoadText reads them back. The
    ''' folder is made when missing. False, with the reason in psMsg, when one cannot be written.
    ''' </summary>
    Public Function SaveLocalData(ByVal psPath As String, ByRef psMsg As String) As Boolean
        On Error GoTo ErrorHandler
        SaveLocalData = False
        psMsg = ""
        Dim laTables() As String = {"MENUTYPE", "MENUITEM", "MENUNOTE", "TBLAREA", "TBLINFO", "KPORT", "SHIFT", "CUST", "xxCODE", "xxPARAM"}
        Dim loRS As FitsRS
        If DirExists(psPath) = False Then MakeDirPath(psPath)
        For Each lsTable As String In laTables
            vSQL = SelectForText(lsTable)
            loRS = goFC.Execute(vSQL)
            If loRS.WriteToFile(AddBackslash(psPath) & lsTable & ".TXT", Encoding.Default, """", False, True, ",") = False Then
                psMsg = _T("備份失敗", "") & ":" & lsTable
                Exit Function
            End If
        Next
        SaveLocalData = True
        Exit Function
ErrorHandler:
        psMsg = Err.Description
        ErrorSave("SaveLocalData", psPath)
    End Function

    ''' <summary>The SELECT of psTable's columns but RNo, FileDate and UpdDate, as its text files carry them.</summary>
    Friend Function SelectForText(ByVal psTable As String) As String
        Dim loNames As New List(Of String)
        For Each lsCol As String In goFC.Columns(psTable).Keys
            Select Case UCase(lsCol)
                Case "RNO", "FILEDATE", "UPDDATE"
                Case Else
                    loNames.Add(lsCol)
            End Select
        Next
        Return "SELECT " & String.Join(", ", loNames) & " FROM " & psTable
    End Function

    ''' <summary>
    ''' Writes the menu (MENUTYPE, MENUITEM, MENUNOTE) to psFile, a [TABLE] line and the table's
    ''' rows for each, as LoadDDMenu reads them back on the store's other machines.
    ''' </summary>
    Public Function DailyMenuBackup(ByVal psStoreID As String, ByVal psFile As String) As Boolean
        On Error GoTo ErrorHandler
        DailyMenuBackup = False
        For Each lsTable As String In New String() {"MENUTYPE", "MENUITEM", "MENUNOTE"}
            If WriteTableBlock(psFile, lsTable, "") = False Then Exit Function
        Next
        DailyMenuBackup = True
        Exit Function
ErrorHandler:
        ErrorProc("DailyMenuBackup:" & psStoreID)
    End Function

    ''' <summary>
    ''' Loads the sale that TxnTmpFileSave kept in App.Path\TxnTmp_POSID.txt back into the order
    ''' grid, so a re-issued invoice starts from the original lines. False when there is none.
    ''' </summary>
    Public Function TxnTmpFileLoad(ByVal pfgTmp As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
        On Error GoTo ErrorHandler
        Dim lsFile As String = App.Path & "\TxnTmp_" & gPOSID & ".txt"
        TxnTmpFileLoad = False
        If Not FileExists(lsFile) Then
            WriteLog("TxnTmpFileLoad:" & _T("找不到暫存檔:", "") & lsFile)
            Exit Function
        End If
        pfgTmp.LoadGrid(lsFile, C1.Win.C1FlexGrid.FileFormatEnum.TextComma, C1.Win.C1FlexGrid.FileFlags.None, System.Text.Encoding.Default)
        TxnTmpFileLoad = True
        Exit Function
ErrorHandler:
        ErrorProc("TxnTmpFileLoad")
    End Function

End Module
