' Looks up or registers a customer by phone number, using a caller-ID device. Init loads
' AD101Device.dll from the application folder and opens the device. ShowForm and ShowTelCustInfo
' clear the fields, read the current caller number through GetAD101, fill the form from the cust
' table through GetCustData, and then show the form modally. The address part buttons fill
' txtADDR20–27, and GetBillAddr2 joins them into txtBillAddr2. cmdOK inserts a new cust row or
' updates the remark of an existing one, sets mbOK and hides the form; hiding ends ShowDialog, so
' ShowForm can pass the number and send time back. The device is freed only when the form is
' really closed, because the exit and OK buttons only hide it.
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices

Public Class fmTelCust
#Region "Variables"
    ''' <summary>
    ''' Only cmdOK_Click sets this to True, and ShowForm resets it before each showing. After
    ''' ShowDialog returns it tells ShowForm whether the user confirmed or just hid the form with
    ''' cmdExit.
    ''' </summary>
    Private mbOK As Boolean
    Private mvTel

#End Region
#Region "APIs"
    ''' <summary>
    ''' The library is loaded explicitly by its full path under App.Path. The AD101_* calls then
    ''' find a module already loaded under that name.
    ''' </summary>
    Private Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer
    Private Declare Sub AD101_InitDevice Lib "AD101Device.dll" (ByVal hwnd As IntPtr)       '一定要在呼叫AD101_GetDevice前呼叫
    Private Declare Function AD101_GetDevice Lib "AD101Device.dll" () As Integer
    Private Declare Sub AD101_FreeDevice Lib "AD101Device.dll" ()
    Private Declare Function AD101_GetCallerID Lib "AD101Device.dll" (ByVal nLine As Integer, _
                                                                      ByVal szCallerIDBuffer As String, _
                                                                      ByVal szName As String, _
                                                                      ByVal szTime As String) As Integer
    ' 1. 如果有來電號碼, AD101_GetCallerID() 的傳回值會大於零, 此時才可以使用 szCallerIDBuffer。
    ' 2. 如果 AD101_GetCallerID() 的傳回值為零, 則表示沒有收到來電號碼, 此時不要使用 szCallerIDBuffer, 否則可能會當機。
    ' 3. 來電號碼會依來電方所設定的格式將號碼放入 szCallerIDBuffer 陣列, 若其為表示隱藏號碼、國際來電、以及不完整號碼, 則會自動於後方加上'*'、'@'、'^'等字元, 
    '    程式設計者可以依需求過濾掉這些符號。
#End Region

#Region "Base"
    ''' <summary>
    ''' In the shown code this is the only place that opens the device, so it must run before any
    ''' caller-ID read. If the DLL file is absent it does nothing, and later reads in GetAD101
    ''' report the missing library instead.
    ''' </summary>
    Public Sub Init()
        On Error GoTo Exception
        If bmBase.FileExists(App.Path & "\AD101Device.dll") Then
            'Load
            LoadLibrary(App.Path & "\AD101Device.dll")
            AD101_InitDevice(Me.Handle)
            AD101_GetDevice()
        End If

Finish:
        On Error Resume Next
        Exit Sub

Exception:
        ErrorProc("fmTelCust_Init")
        GoTo Finish
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns True only when the device reports a number; pvTel is then set to the trimmed number.
    ''' A zero result shows a note in lblMsg, a negative result shows a message box, and a raised
    ''' error goes through ErrorProc. All three leave the result False and pvTel untouched.
    ''' </summary>
    Private Function GetAD101(ByRef pvTel) As Boolean
        On Error GoTo Exception
        GetAD101 = False
        Dim lRet As Integer, strMsg As String

        ' The file is checked on every read, so a missing library gives a message in lblMsg rather
        ' than a failed native call.
        If FileExists(App.Path & "\AD101Device.dll") = False Then
            strMsg = "沒有找到相關函式庫:" & App.Path & "\AD101Device.dll"
            bmBase.DisplblMsg(Me.lblMsg, strMsg, 0)
            Exit Function
        End If
        ' Lets pending window messages be processed before the blocking device call.
        DoEvents()

        ' The three buffers are pre-filled with 128 spaces so the native call has room to write
        ' into them. A Declare with ByVal String copies what the library writes back into these
        ' variables.
        Dim strBuff As New String(" ", 128)
        Dim Name As New String(" ", 128)
        Dim Time As New String(" ", 128)
        lRet = AD101_GetCallerID(0, strBuff, Name, Time)

        ' Per the notes on the declaration, strBuff may only be read when lRet is above zero,
        ' which is why only that branch touches it.
        Select Case lRet

            Case 0
                strMsg = "沒讀到電話號碼"
                bmBase.DisplblMsg(Me.lblMsg, strMsg, 0)
            Case Is > 0
                bmBase.WriteLog("TelBuf(len:" & lRet & "):[" & strBuff & "]")
                ' lRet is taken as the number of valid characters. For example, lRet = 10 with a
                ' buffer starting "0912345678" gives "0912345678", and the padding after it is
                ' dropped. Marker characters the device appends are kept, because only Trim is
                ' applied.
                pvTel = Trim(Mid(strBuff, 1, lRet))

                GetAD101 = True

            Case Is < 0
                strMsg = "Get CID錯誤"
                frmMsg.ShowMsg(strMsg, "", False)
                Exit Function
        End Select
FINISHED:
        On Error Resume Next
        Exit Function
Exception:
        ErrorProc("fmTelCust_GetAD101")
        GoTo FINISHED
        Resume Next
    End Function
    Private Sub initForm()
        On Error GoTo Exception
        Me.C1SizerLight1.Enabled = False

        Me.Cursor = Cursors.WaitCursor
        DoEvents()

        Dim ttx As New ToolTip
        ttx.SetToolTip(lblProgID, App.UpdateDate)


        initCaption(Me, False)
        Me.Cursor = Cursors.Default
        DoEvents()

        Me.C1SizerLight1.Enabled = True
FINISHED:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("initForm")
        GoTo FINISHED
        Resume Next

    End Sub
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' On each click the tooltip is replaced with the creation time of the running assembly's file,
    ''' looked up under the startup path. The Static ToolTip is created on the first click and
    ''' reused afterwards, so clicks do not stack up tooltips.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo Exception
        Dim strPath As String, strFile, strFullPathName As String
        'find the the program sub path
        strPath = Application.StartupPath

        '找出正在執行中的檔案的完整路徑及檔名
        strFullPathName = Reflection.Assembly.GetExecutingAssembly.Location()
        strFile = IO.Path.GetFileName(strFullPathName)
        Dim myFileInfo As FileInfo = My.Computer.FileSystem.GetFileInfo(strPath & "\" & strFile)
        Dim dd = myFileInfo.CreationTime
        Static ttx As New ToolTip
        ttx.SetToolTip(lblProgID, dd)


FINISHED:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("lblProgID_Click")
        GoTo FINISHED
        Resume Next

    End Sub
    ''' <summary>
    ''' initForm runs after InitializeComponent because it uses the designer-created controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        initForm()
    End Sub
    ''' <summary>
    ''' A view-only variant of ShowForm. It hides tabs 1 and 2 and the send-time input and returns
    ''' nothing, so mbOK and OK are not reported to the caller.
    ''' </summary>
    Public Sub ShowTelCustInfo()
        Dim strTel As String
        On Error GoTo Exception

        Me.txtTel.Text = ""
        Me.txtCustName.Text = ""
        Me.txtRemark.Text = ""
        Me.txtSendTime.Text = ""
        Me.txtBillAddr2.Text = ""
        Me.txtADDR20.Text = ""
        Me.txtADDR21.Text = ""
        Me.txtADDR22.Text = ""
        Me.txtADDR23.Text = ""
        Me.txtADDR24.Text = ""
        Me.txtADDR25.Text = ""
        Me.txtADDR26.Text = ""
        Me.txtADDR27.Text = ""
        Me.optTitle0.Checked = False
        Me.optTitle1.Checked = False

        Me.tabPage.TabPages(1).TabVisible = False
        Me.tabPage.TabPages(2).TabVisible = False
        Me.tabPage.SelectedIndex = 0

        Me.txtSendTime.Visible = False
        Me.cmdSendTime.Visible = False

        ' When no number is read, the form still opens with empty fields, and the user can type a
        ' number with cmdTel.
        If GetAD101(strTel) Then
            Me.txtTel.Text = Trim(strTel)
            GetCustData()
        End If
        ShowDialog()

Finish:
        On Error Resume Next
        Exit Sub

Exception:
        ErrorProc("ShowTelCustInfo")
        GoTo Finish
        Resume Next
    End Sub
    ''' <summary>
    ''' Every field is cleared, mbOK is reset, and a caller number is prefilled if the device has
    ''' one. The call then blocks in ShowDialog. psCustNo and psSendTime are written only when cmdOK
    ''' saved the customer; otherwise they keep the caller's values and the result is False.
    ''' </summary>
    Public Function ShowForm(ByRef psCustNo As String, ByRef psSendTime As String) As Boolean
        Dim strTel As String
        On Error GoTo Exception
        ShowForm = False
        mbOK = False

        Me.txtTel.Text = ""
        Me.txtCustName.Text = ""
        Me.txtRemark.Text = ""
        Me.txtSendTime.Text = ""
        Me.txtBillAddr2.Text = ""
        Me.txtADDR20.Text = ""
        Me.txtADDR21.Text = ""
        Me.txtADDR22.Text = ""
        Me.txtADDR23.Text = ""
        Me.txtADDR24.Text = ""
        Me.txtADDR25.Text = ""
        Me.txtADDR26.Text = ""
        Me.txtADDR27.Text = ""
        Me.optTitle0.Checked = False
        Me.optTitle1.Checked = False

        Me.tabPage.TabPages(1).TabVisible = True
        Me.tabPage.TabPages(2).TabVisible = True
        Me.tabPage.SelectedIndex = 0

        Me.txtSendTime.Visible = True
        Me.cmdSendTime.Visible = True

        If GetAD101(strTel) Then
            Me.txtTel.Text = Trim(strTel)
            GetCustData()
        End If
        ' cmdOK_Click and cmdExit_Click both only hide the form. Hiding ends the modal loop, so
        ' execution continues here, and the same form instance can be shown again.
        ShowDialog()

        If mbOK Then
            ' The customer number is the phone text itself, the same key cmdOK used for the cust
            ' row.
            psCustNo = Me.txtTel.Text
            psSendTime = Me.txtSendTime.Text
            ShowForm = True
        End If

Finish:
        On Error Resume Next
        Exit Function

Exception:
        ErrorProc("fmTelCust_ShowForm")
        GoTo Finish
        Resume Next
    End Function
    ''' <summary>
    ''' Trims the value and returns it, giving "" for a blank value.
    ''' </summary>
    Private Function FixTelNo(ByVal pvTel) As String
        On Error GoTo Exception
        FixTelNo = ""
        pvTel = Trim(CType(pvTel, String))
        If pvTel = "" Then
            'GetCallerID回傳0時,回傳""即可
        Else
            FixTelNo = pvTel
        End If

Finish:
        On Error Resume Next
        Exit Function

Exception:
        ErrorProc("fmTelCust_FixTelNo")
        GoTo Finish
        Resume Next
    End Function
    ''' <summary>
    ''' The street picker lists xxCode rows of type TGStreet, headed by an entry that adds a new
    ''' street. The chosen or newly entered name goes into txtADDR20, and the bill address is
    ''' rebuilt.
    ''' </summary>
    Private Sub cmdAddr20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddr20.Click
        Dim SQL As String, rs As FitsRS
        Dim strS As String
        Dim fm As frmCombo, vOutParam As String
        Dim psDefStr As String = "", psRemark As String = ""
        On Error GoTo Exception
        SQL = "select * from xxCode "
        SQL = SQL & " Where CodeType = 'TGStreet' "
        SQL = SQL & " Order By Code "

        rs = goFC.Execute(SQL, 0)

        fm = New frmCombo

        fm.fgCode.Rows = 1
        strS = ControlChars.Tab & _T("新增..", "")
        fm.fgCode.AddItem(strS)

        While Not rs.EOF
            strS = "" & rs.Item("Code") & ControlChars.Tab & rs.Item("Dscp")
            fm.fgCode.AddItem(strS)
            rs.MoveNext()
        End While

        '-----
        With fm
            If .PickList("", psDefStr, "", "") Then
                'OK
            Else
                GoTo FIN
            End If
        End With

        ' The picked text is compared with the same _T text that was inserted as the first row, so
        ' picking that row starts a new entry rather than using it as a street name.
        If psDefStr = _T("新增..", "") Then
            If frmANumKey.ShowInput2(psDefStr, _T("請輸入路街名稱...", ""), "") = False Then GoTo FIN
            vOutParam = psDefStr
            ' The new code is the grid's current row count as text, so with three existing streets
            ' the new street is stored under code "5".
            bmBK3.xxCodeAddNew("TGStreet", CStr(fm.fgCode.Rows), vOutParam, "", 0)
        Else
            vOutParam = psDefStr
        End If
        Me.txtADDR20.Text = vOutParam
        GetBillAddr2()

FIN:
        On Error Resume Next
        fm = Nothing
        ' Reached on success, on cancel and after errors, so the recordset is closed on every path
        ' that opened it.
        If rs IsNot Nothing Then rs.Close()
        Exit Sub

Exception:
        ErrorProc("cmdAddr20_Click")
        GoTo FIN
        Resume Next
    End Sub
    ''' <summary>
    ''' Rebuilds txtBillAddr2 from the parts. The street comes first, as is, and each non-empty part
    ''' 21–26 is followed by its _T unit text. Part 27 is preceded by the _T text for 之. Empty parts
    ''' add nothing, so with only street X, 21 = "2" and 27 = "1" the result is X, "2" with its 段
    ''' text, then the 之 text with "1".
    ''' </summary>
    Private Sub GetBillAddr2()
        On Error GoTo Exception
        Dim strS As String = ""

        strS = strS + Me.txtADDR20.Text
        If Me.txtADDR21.Text <> "" Then strS = strS + (Me.txtADDR21.Text & _T("段", ""))
        If Me.txtADDR22.Text <> "" Then strS = strS + (Me.txtADDR22.Text & _T("巷", ""))
        If Me.txtADDR23.Text <> "" Then strS = strS + (Me.txtADDR23.Text & _T("弄", ""))
        If Me.txtADDR24.Text <> "" Then strS = strS + (Me.txtADDR24.Text & _T("號", ""))
        If Me.txtADDR25.Text <> "" Then strS = strS + (Me.txtADDR25.Text & _T("樓", ""))
        If Me.txtADDR26.Text <> "" Then strS = strS + (Me.txtADDR26.Text & _T("室", ""))
        If Me.txtADDR27.Text <> "" Then strS = strS + (_T("之", "") & Me.txtADDR27.Text)

        Me.txtBillAddr2.Text = strS

Finish:
        On Error Resume Next
        Exit Sub

Exception:
        ErrorProc("fmTelCust_GetAddr2")
        GoTo Finish
        Resume Next
    End Sub
    ''' <summary>
    ''' An empty phone number blocks saving. The phone text is the cust key (custno) and is also
    ''' stored as tel1.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo Exception
        Dim rs As FitsRS, bExist As Boolean, bCell As Boolean
        Dim pstr As String
        If Me.txtTel.Text = "" Then
            pstr = _T("必需輸入電話號碼(客戶編號)", "")
            frmMsg.ShowMsg(pstr, "", False)
            Exit Sub
        Else
            ' A number starting with "09" counts as a mobile, so on insert it is also written to
            ' the mobile column.
            bCell = (Mid(Me.txtTel.Text, 1, 2) = "09")
        End If

        '是否已有資料, 
        bExist = False
        bExist = False
        vSQL = "select * from cust "
        vSQL = vSQL & " where custno = " & QuotStr(Me.txtTel.Text, False)
        rs = goFC.Execute(vSQL, 0)
        If Not rs.EOF Then
            bExist = True
        End If
        rs.Close()
        ' For an existing customer only Remark1 is written. Name and address edits reach the table
        ' only when a new row is inserted.
        If bExist Then
            vSQL = "update cust set Remark1 = " & QuotStr(Me.txtRemark.Text, False)
            vSQL = vSQL & " where custno = " & QuotStr(Me.txtTel.Text, False)
            goFC.Execute(vSQL, 0)
        Else
            vSQL = "insert into cust ( custno "
            vSQL = vSQL & " , custname "
            vSQL = vSQL & " , tel1 "
            ' The mobile column and its value are added under the same bCell test, which keeps the
            ' column list and the value list the same length.
            If bCell Then
                vSQL = vSQL & " , mobile "
            End If
            vSQL = vSQL & " , billaddr2 "
            vSQL = vSQL & " , userid "
            vSQL = vSQL & " , fmcomid "
            vSQL = vSQL & " , Remark1 "
            vSQL = vSQL & " , filedate "
            vSQL = vSQL & " ) values ( "
            vSQL = vSQL & QuotStr(Me.txtTel.Text, False)
            vSQL = vSQL & "," & QuotStr(Me.txtCustName.Text, False)
            vSQL = vSQL & "," & QuotStr(Me.txtTel.Text, False)
            If bCell Then
                vSQL = vSQL & "," & QuotStr(Me.txtTel.Text, False)
            End If
            vSQL = vSQL & "," & QuotStr(Me.txtBillAddr2.Text, False)
            vSQL = vSQL & "," & QuotStr(gUserID, False)
            vSQL = vSQL & "," & QuotStr(gStoreID, False)
            vSQL = vSQL & "," & QuotStr(Me.txtRemark.Text, False)
            vSQL = vSQL & "," & gGetDate
            vSQL = vSQL & ")"
            goFC.Execute(vSQL, 0)
        End If
        ' mbOK is set only after a successful write. An error jumps past this line, so the form
        ' stays open and ShowForm does not report success.
        mbOK = True
        Me.Hide()

Finish:
        On Error Resume Next
        Exit Sub

Exception:
        ErrorProc("cmdOK_Click")
        GoTo Finish
        Resume Next
    End Sub
    ''' <summary>
    ''' Each number-part button (21–27) follows the same pattern: a keypad input into its own field,
    ''' then a rebuild of the bill address. Cancelling leaves the field and the address unchanged.
    ''' </summary>
    Private Sub cmdAddr21_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddr21.Click
        Dim strS As String
        On Error GoTo Exception
        If frmNumKey.ShowInput(strS, "", "") = False Then Exit Sub
        Me.txtADDR21.Text = strS
        Call GetBillAddr2()
Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdAddr21_Click")
        GoTo Finish
        Resume Next
    End Sub
    Private Sub cmdAddr22_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddr22.Click
        Dim strS As String
        On Error GoTo Exception

        If frmNumKey.ShowInput(strS, "", "") = False Then Exit Sub
        Me.txtADDR22.Text = strS
        Call GetBillAddr2()
Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdAddr22_Click")
        GoTo Finish
        Resume Next
    End Sub
    Private Sub cmdAddr23_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddr23.Click
        Dim strS As String
        On Error GoTo Exception

        If frmNumKey.ShowInput(strS, "", "") = False Then Exit Sub
        Me.txtADDR23.Text = strS
        Call GetBillAddr2()
Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdAddr23_Click")
        GoTo Finish
        Resume Next
    End Sub
    ''' <summary>
    ''' Manual number entry for when the device gives no number. A cancelled or blank entry changes
    ''' nothing.
    ''' </summary>
    Private Sub cmdTel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTel.Click
        On Error GoTo Exception
        Dim pvTel As String = "", strTel As String = ""
        If frmNumKey.ShowInput(strTel, _T("請輸入電話號碼", ""), "") = False Then Exit Sub

        If strTel = "" Then Exit Sub

        Me.txtTel.Text = strTel
        ' GetCustData overwrites fields only when a row is found. When the number is new, the
        ' name, address and remark already on the form stay as they were.
        GetCustData()

Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdTel_Click")
        GoTo Finish
        Resume Next

    End Sub
    ''' <summary>
    ''' Looks up the cust row whose custno equals txtTel.Text.
    ''' </summary>
    Private Sub GetCustData()
        On Error GoTo Exception
        Dim rs As FitsRS

        'Get Customer Name
        vSQL = "select * from cust "
        vSQL = vSQL & " Where custno = " & QuotStr(Me.txtTel.Text, False)
        rs = goFC.Execute(vSQL, 0)
        If Not rs.EOF Then
            Me.txtCustName.Text = "" & rs.Item("CustName")

            Me.txtAddr1.Text = "" & rs.Item("BillAddr1")
            ' BillAddr1 and BillAddr2 are joined with a space into txtBillAddr2. A later part
            ' button replaces this text with the joined parts.
            Me.txtBillAddr2.Text = Me.txtAddr1.Text & " " & rs.Item("BillAddr2")
            ' Only Remark1 is shown here, as it is the column that cmdOK writes back.
            Me.txtRemark.Text = "" & rs.Item("Remark1")

        End If

Finish:
        On Error Resume Next
        If rs IsNot Nothing Then rs.Close()
        Exit Sub

Exception:
        ErrorProc("fmTelCust_GetCustData")
        GoTo Finish
        Resume Next

    End Sub
    Private Sub cmdAddr24_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddr24.Click
        Dim strS As String
        On Error GoTo Exception

        If frmNumKey.ShowInput(strS, "", "") = False Then Exit Sub
        Me.txtADDR24.Text = strS
        Call GetBillAddr2()
Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdAddr24_Click")
        GoTo Finish
        Resume Next
    End Sub
    Private Sub cmdAddr25_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddr25.Click
        Dim strS As String
        On Error GoTo Exception

        If frmNumKey.ShowInput(strS, "", "") = False Then Exit Sub
        Me.txtADDR25.Text = strS
        Call GetBillAddr2()
Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdAddr25_Click")
        GoTo Finish
        Resume Next
    End Sub
    Private Sub cmdAddr26_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddr26.Click
        Dim strS As String
        On Error GoTo Exception

        If frmNumKey.ShowInput(strS, "", "") = False Then Exit Sub
        Me.txtADDR26.Text = strS
        Call GetBillAddr2()
Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdAddr26_Click")
        GoTo Finish
        Resume Next
    End Sub
    Private Sub cmdAddr27_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddr27.Click
        Dim strS As String
        On Error GoTo Exception

        If frmNumKey.ShowInput(strS, "", "") = False Then Exit Sub
        Me.txtADDR27.Text = strS
        Call GetBillAddr2()
Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdAddr27_Click")
        GoTo Finish
        Resume Next
    End Sub
    ''' <summary>
    ''' Clears every address part and the joined bill address. Nothing is written to the table until
    ''' cmdOK.
    ''' </summary>
    Private Sub cmdAddr28_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddr28.Click
        Dim strS As String = "", strS2 As String = ""
        On Error GoTo Exception

        Me.txtBillAddr2.Text = ""
        Me.txtADDR20.Text = ""
        Me.txtADDR21.Text = ""
        Me.txtADDR22.Text = ""
        Me.txtADDR23.Text = ""
        Me.txtADDR24.Text = ""
        Me.txtADDR25.Text = ""
        Me.txtADDR26.Text = ""
        Me.txtADDR27.Text = ""
Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdAddr28_Click")
        GoTo Finish
        Resume Next
    End Sub
    ''' <summary>
    ''' Free-text name entry; a cancelled or blank entry keeps the current name.
    ''' </summary>
    Private Sub cmdCustName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustName.Click
        Dim pvCustNo As String = ""
        Dim pvCustName As String = ""
        On Error GoTo Exception

        If frmANumKey.ShowInput(pvCustName, "") = False Then Exit Sub
        If pvCustName = "" Then Exit Sub

        Me.txtCustName.Text = pvCustName

Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdCustName_Click")
        GoTo Finish
        Resume Next
    End Sub
    ''' <summary>
    ''' Sets the full bill address directly, without the part fields. Any later part button rebuilds
    ''' txtBillAddr2 from the parts and replaces this text.
    ''' </summary>
    Private Sub cmdInputAddr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInputAddr.Click
        Dim psBillAddr2 As String
        On Error GoTo Exception

        If frmANumKey.ShowInput2(psBillAddr2, _T("請輸入地址...", ""), "") = False Then Exit Sub
        Me.txtBillAddr2.Text = psBillAddr2

FINISHED:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdInputAddr_Click")
        GoTo FINISHED
        Resume Next
    End Sub
#End Region
    ''' <summary>
    ''' Appends the description of a picked TGRemark code to the remark. If none are defined, a note
    ''' goes to lblMsg and the remark is untouched.
    ''' </summary>
    Private Sub cmdRemark1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemark1.Click
        Dim rs As FitsRS
        Dim OCode As String, ODscp As String
        On Error GoTo Exception
        Dim strS3 As String = ""
        Dim strS2 As String = ""

        vSQL = "select Code , Dscp from xxCode "
        vSQL = vSQL & " where codetype = 'TGRemark' "
        vSQL = vSQL & " order by code "
        rs = goFC.Execute(vSQL, 0)
        If rs.EOF Then
            strS3 = _T("沒有設定打包單備註代碼:TGRemark", "")
            Me.lblMsg.Text = strS3
            '沒有設定打包單備註代碼:TGRemark
        Else
            With frmCombo
                If .PickRST(rs, OCode, ODscp, "", "") = False Then Exit Sub
            End With
            strS2 = ODscp
            ' A new description is joined to existing text with a period; for example, remark "A"
            ' and a pick of "B" give "A.B".
            If Me.txtRemark.Text <> "" Then
                Me.txtRemark.Text = Me.txtRemark.Text & "." & strS2
            Else
                Me.txtRemark.Text = strS2
            End If
            Me.txtRemark.Tag = "U"
        End If

Finish:
        On Error Resume Next
        Exit Sub

Exception:
        ErrorProc("cmdRemark1_Click")
        GoTo Finish
        Resume Next
    End Sub
    ''' <summary>
    ''' Send time is visible only in ShowForm mode, where it is returned through psSendTime. Input
    ''' longer than 8 characters is rejected and the previous value is kept; for example, "12:30"
    ''' with 5 characters is accepted.
    ''' </summary>
    Private Sub cmdSendTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendTime.Click
        Dim strS2 As String = ""
        Dim psValue As String = ""

        psValue = ""
        If frmNumKey.ShowInput(psValue, _T("請輸入外送時間", ""), "") = False Then Exit Sub

        If Len(psValue) > 8 Then
            strS2 = _T("資料太長(需小於8碼)", "")
            frmMsg.ShowMsg(strS2, "", False)
            Exit Sub
        End If
        Me.txtSendTime.Text = psValue

FINISHED:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdSendTime_Click")
        GoTo FINISHED
        Resume Next
    End Sub
    ''' <summary>
    ''' Reads the caller number again on demand, the same way ShowForm does when it opens. A failed
    ''' read leaves the current fields as they are.
    ''' </summary>
    Private Sub cmdExtention_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExtention.Click
        Dim strTel As String
        On Error GoTo Exception

        If GetAD101(strTel) Then
            Me.txtTel.Text = Trim(strTel)
            GetCustData()
        End If
Finish:
        On Error Resume Next
        Exit Sub
Exception:
        ErrorProc("cmdExtention_Click")
        GoTo Finish
        Resume Next

    End Sub
    Private Sub optTitle0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTitle0.CheckedChanged

    End Sub
    Private Sub chkAD101_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAD101.CheckedChanged
    End Sub

    ''' <summary>
    ''' The device is freed here and not in cmdExit or cmdOK, because those only hide the form. The
    ''' device therefore stays open across repeated ShowForm calls until the form is closed.
    ''' </summary>
    Private Sub fmTelCust_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        AD101_FreeDevice()
    End Sub
End Class
