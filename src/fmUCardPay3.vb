' Drives a stored-value card reader through an external executable that it talks to only by files:
' a request XML and an empty .OK marker are written, the executable is started, and the form polls
' for a response .OK marker before parsing the response XML. ShowDeduct is the payment entry
' point: UCard_Deduct chains WriteXMLFile, the program launch, the wait and ReadXMLFile, which
' calls ProcessErr on a nonzero result code, then writes UCardLog2 rows and fills the public
' receipt-text fields for the caller. ShowForm opens the settings tab, where port, host, TCP port
' and store ID are chosen and merged into a reader parameter file built from a template. The
' constructor runs initForm before any Show call, loading the mv* paths and counters that every
' later call shares. The batch number and host serial number persist in BK3 registry settings
' between runs.
Imports VELROREN.bmBase
Imports VELROREN.bmADODB

Public Class fmUCardPay3

    ''' <summary>
    ''' RNo of the UCardLog2 row written by the last deduction or lock-card record; ShowDeduct
    ''' resets it to 0, and UCard_Deduct only fills it while it is still 0, so the first row whose
    ''' RNo is fetched in a call wins.
    ''' </summary>
    Public NewRNo As Integer
    ''' <summary>
    ''' Declared but not written or read by any code in this class.
    ''' </summary>
    Dim mvCheckAmt As String
    ''' <summary>
    ''' Last successful deduction amount in whole currency units, copied from the response after the
    ''' division by 100 in ReadXMLFile.
    ''' </summary>
    Dim mvDeductAmt As String
    ''' <summary>
    ''' Balance after the last successful deduction; ShowDeduct hands it back through its ByRef
    ''' argument, and it keeps its old value when a deduction fails.
    ''' </summary>
    Dim mvBalance As String

    ''' <summary>
    ''' Short receipt lines INV_UCARDMSG_1 to 3 are rebuilt by UCard_Deduct only on a successful
    ''' deduction and are otherwise left from the previous call.
    ''' </summary>
    Public INV_UCARDMSG_1 As String '"悠遊卡 3453126"
    Public INV_UCARDMSG_2 As String '"交易前餘額500 扣款39"
    Public INV_UCARDMSG_3 As String '"自動加值:441 餘額1461"
    ''' <summary>
    ''' Fixed-width receipt lines INVE_UCARDMSG_1 to 5 are padded with FixLenRight so the amounts
    ''' line up in columns; they are set in the same success branch as the short lines.
    ''' </summary>
    Public INVE_UCARDMSG_1 As String '"悠遊卡             40"
    Public INVE_UCARDMSG_2 As String '"悠遊卡號            01234567"
    Public INVE_UCARDMSG_3 As String '"序號 0000000  卡機  0123456789"
    Public INVE_UCARDMSG_4 As String '"交易前餘額    50 自動加值    1234567"
    Public INVE_UCARDMSG_5 As String '"扣款           20 餘額         123"

    Public INVE_CARRIER_ID As String '載具ID, 若有雙載具ID, 會以 || 隔開.

    ''' <summary>
    ''' Uppercased value of the UCard_CMAS parameter, "Y" when the parameter is missing; "Y" adds
    ''' batch and host serial numbers to requests, advances the host serial number after each
    ''' response, and stores RPN instead of the user ID in UCardLog2.
    ''' </summary>
    Dim mvUCard_CMas As String = ""
    ''' <summary>
    ''' Batch number from GetBatchNo, sent as T5501 in CMas mode and stored in the Remark column of
    ''' every UCardLog2 row.
    ''' </summary>
    Dim mvUCard_BatchNo As String = ""
    ''' <summary>
    ''' Host serial number sent as T1101; initForm loads it from the registry with "000001" as
    ''' default, and ReadXMLFile advances and saves it after each response that carries T1101.
    ''' </summary>
    Dim mvHostSerialNo As String = ""
    Dim mvHostIP As String = ""
    Dim mvTCPPort As String = ""
    Dim mvUCardStoreID As String = ""

    ''' <summary>
    ''' Full path of the executable; mvAPI_ExecFileName holds the bare name, which is what the
    ''' running-process check uses.
    ''' </summary>
    Dim mvAPI_ExecFile As String
    Dim mvAPI_ExecFileName As String
    ''' <summary>
    ''' The four exchange files: REQ carries the request XML, REQ.OK is an empty marker written
    ''' after it, RES is the reader response and RES.OK marks that the response is ready to read.
    ''' </summary>
    Dim mvFileName_RESCHK As String
    Dim mvFileName_RES As String
    Dim mvFileName_REQCHK As String
    Dim mvFileName_REQ As String

    ''' <summary>
    ''' Runs one deduction with the progress tab shown; returns True and the new balance only when
    ''' UCard_Deduct succeeds, and leaves psBalance unchanged on any failure.
    ''' </summary>
    Public Function ShowDeduct(ByVal psCheckAmt As String, ByRef psBalance As String) As Boolean

        On Error GoTo L1
        Dim lsMsg As String
        Dim blnRetVal As Boolean : blnRetVal = False

        ' Cleared here so the NewRNo of this deduction cannot be confused with the one from an
        ' earlier call on the same form instance.
        NewRNo = 0
        Call CCenterForm(Me)

        ' Only the progress tab is shown and the exit button is hidden, so the operator cannot
        ' close the form while the deduction is running.
        TabPage.SelectedIndex = 0
        TabPage.TabPages(0).TabVisible = True
        TabPage.TabPages(1).TabVisible = False
        cmdExit.Visible = False

        ' Show is non-modal, so control returns at once and the deduction runs while the form
        ' stays visible; the form is not hidden again here.
        Me.Show()

        lsMsg = "開始抵扣: " & psCheckAmt
        WriteLog(lsMsg)
        ' Any failure, including a card error already reported by UCard_Deduct, jumps to L0 with
        ' the result still False.
        If Not UCard_Deduct(psCheckAmt) Then
            GoTo L0
        End If
        ' mvBalance is only updated on the success path of UCard_Deduct, so the balance returned
        ' here belongs to this transaction.
        psBalance = mvBalance
        lsMsg = "抵扣完成, 餘額: " & psBalance
        WriteLog(lsMsg)
        blnRetVal = True
' Common exit point: the error handler below resumes here, so an exception also returns False.
L0:
        On Error Resume Next
        Return blnRetVal
L1:
        ErrorProc("fmUCardPay3_ShowDeduct")
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Opens the settings tab modally; returns True once the dialog is closed, or False if an error
    ''' is raised before that.
    ''' </summary>
    Public Function ShowForm() As Boolean

        On Error GoTo L1
        Dim blnRetVal As Boolean : blnRetVal = False

        Call CCenterForm(Me)
        ' The settings tab is shown and the progress tab hidden, the reverse of ShowDeduct, and
        ' the exit button is shown because this dialog is closed by hand.
        TabPage.SelectedIndex = 1
        TabPage.TabPages(0).TabVisible = False
        TabPage.TabPages(1).TabVisible = True
        cmdExit.Visible = True

        ' ShowDialog blocks until cmdExit_Click hides the form.
        Me.ShowDialog()
        blnRetVal = True
L0:
        On Error Resume Next
        Return blnRetVal
L1:

        ErrorProc("fmUCardPay3_ShowForm")
        Resume L0
        Resume Next

    End Function

    '錯誤代碼說明 
    '3901 ICERAPI.dll執行時錯誤 
    '-101 連接埠打開錯誤
    '-102 ICER回應值錯誤 
    '3904 ICERDongleAPI.dll執行時錯誤 
    '3902 悠遊卡錯誤 
    '3900 項目代碼,RC=不合法的店櫃業者
    Private Sub ProcessErr(ByVal pvErrType As String, ByRef puOut As udt_UCard_OutData)
        ' Turns the error class (3900, 3901, 3902 or 3904, chosen by ReadXMLFile) and
        ' puOut.ErrCode into a readable puOut.ErrMsg, sets the retry flags, saves copies of the
        ' request and response files, and logs the error. lsPath is the folder those copies go
        ' into.
        Dim lsPath As Object = ""
        On Error GoTo L12

        ' Copies go into a LOG subfolder next to the response file.
        lsPath = GetPath(mvFileName_RES) & "\LOG"
        If Not DirExists(lsPath) Then
            ' If the folder cannot be created, the copies fall back to the response file's own
            ' folder instead of failing the whole error report.
            On Error Resume Next
            MkDir(FixPath(lsPath))
            If Err.Number <> 0 Then
                lsPath = GetPath(mvFileName_RES)
            End If
            On Error GoTo L12
        End If
        ' Default message; each branch below overwrites it only when the code is one it knows, so
        ' an unknown code keeps this text.
        puOut.ErrMsg = "錯誤"
        ' Both copies share the same second-resolution timestamp and differ only by their original
        ' extension (RES or REQ), so a request and its response stay paired; a second error within
        ' the same second overwrites them.
        FileCopy(mvFileName_RES, AddBackslash(lsPath, "\") & FormatFS(Now, "YYYYMMDDHHmmss") & "." & GetFileExt(mvFileName_RES))
        FileCopy(mvFileName_REQ, AddBackslash(lsPath, "\") & FormatFS(Now, "YYYYMMDDHHmmss") & "." & GetFileExt(mvFileName_REQ))

        ' The error class picks the code table: 3900 and 3902 hold two-digit host result codes,
        ' 3901 holds negative API codes, and 3904 holds four-character hex reader codes.
        Select Case pvErrType
            Case "3900"
                Select Case puOut.ErrCode
                    Case "03"
                        puOut.ErrMsg = "不合法的店櫃業者"
                    Case "04"
                        puOut.ErrMsg = "卡片沒收,Terminal進行鎖卡"
                    Case "05"
                        puOut.ErrMsg = "卡片驗證碼錯誤"
                    Case "12"
                        puOut.ErrMsg = "交易不合法"
                    Case "13"
                        puOut.ErrMsg = "交易金額不合法"
                    Case "14"
                        puOut.ErrMsg = "卡號不合法"
                    Case "15"
                        puOut.ErrMsg = "無此發卡業者"
                    Case "19"
                        puOut.ErrMsg = "交易重複"
                    Case "25"
                        puOut.ErrMsg = "無法取得資料"
                    Case "30"
                        puOut.ErrMsg = "訊息格式檢查錯誤"
                    Case "41"
                        puOut.ErrMsg = "遺失卡"
                    Case "51"
                        puOut.ErrMsg = "額度不足"
                    Case "54"
                        puOut.ErrMsg = "卡片過期"
                    Case "57"
                        puOut.ErrMsg = "持卡人交易不被允許,持卡人不提供個人資料"
                    Case "58"
                        puOut.ErrMsg = "端末設備交易不被允許"
                    Case "59"
                        puOut.ErrMsg = "端末設備不合法"
                    Case "61"
                        puOut.ErrMsg = "超過金額上限"
                    Case "63"
                        puOut.ErrMsg = "安全檢查錯誤"
                    Case "76"
                        puOut.ErrMsg = "無法找到原始交易"
                    Case "77"
                        puOut.ErrMsg = "找到原始交易,但交易內容比對不一致"
                    Case "96"
                        puOut.ErrMsg = "系統發生異常或資料內容有誤"
                    Case "98"
                        puOut.ErrMsg = "悠遊卡扣款失敗,但auto-load成功"
                    Case "97"
                        puOut.ErrMsg = "Call DES error"
                End Select

            Case "3901"

                Select Case puOut.ErrCode
                    Case "-103"
                        puOut.ErrMsg = "讀取參數檔錯誤"
                    Case "-104"
                        puOut.ErrMsg = "讀取ICERAPI.REQ失敗(xml格式錯誤)"
                    Case "-105"
                        puOut.ErrMsg = "T5597=Y或T5599=N時,T0404及T5535不等於0"
                    Case "-106"
                        puOut.ErrMsg = "Process Code不正確"
                    Case "-109"
                        puOut.ErrMsg = "REQ內容檢查錯誤"
                    Case "-110"
                        puOut.ErrMsg = "傳送ICER失敗"
                    Case "-111"
                        puOut.ErrMsg = "接收ICER失敗"
                    Case "-117"
                        puOut.ErrMsg = "卡機前日交易尚未結帳,需先結帳"
                    Case "-118"
                        puOut.ErrMsg = "Call DLL失敗"
                    Case "-119"
                        puOut.ErrMsg = "Call 相關DLL回應錯誤"
                    Case "-120"
                        puOut.ErrMsg = "傳送悠遊卡總公司失敗"
                    Case "-121"
                        puOut.ErrMsg = "接收悠遊卡總公司的資料失敗"
                    Case "-122"
                        puOut.ErrMsg = "悠遊卡總公司驗證失敗"
                    Case "-123"
                        puOut.ErrMsg = "餘額不足"
                    Case "-124"
                        puOut.ErrMsg = "DongleAPI.dll執行失敗"
                    Case "-125"
                        puOut.ErrMsg = "檢查讀卡機是否正常,卡片擺放是否正常後,再執行一次交易"
                        ' Only this API code sets RetryFlag, marking the failure as one the
                        ' operator may retry after checking the reader and card placement.
                        puOut.RetryFlag = True
                    Case "-126"
                        puOut.ErrMsg = "POS要求要重傳交易,但卡機回應非重傳交易"
                    Case "-130"
                        puOut.ErrMsg = "票卡已退"
                    Case "-131"
                        puOut.ErrMsg = "卡別錯誤"
                    Case "-132"
                        puOut.ErrMsg = "黑名單卡,API鎖卡"
                    Case "-133"
                        puOut.ErrMsg = "票卡已鎖"
                    Case "-134"
                        puOut.ErrMsg = "未開卡之票卡"
                    Case "-1"
                        puOut.ErrMsg = "連接埠無法開啟"
                    Case "-2"
                        puOut.ErrMsg = "連接埠拒絕使用"
                    Case "-3"
                        puOut.ErrMsg = "設定輸出/輸入緩衝區失敗"
                    Case "-4"
                        puOut.ErrMsg = "關閉連接埠時,連接埠已關閉"
                    Case "-5"
                        puOut.ErrMsg = "初始化連接埠失敗"
                    Case "-6"
                        puOut.ErrMsg = "取得連接埠時間參數失敗"
                    Case "-7"
                        puOut.ErrMsg = "設定連接埠時間參數失敗"
                    Case "-8"
                        puOut.ErrMsg = "取得連接埠參數失敗"
                    Case "-9"
                        puOut.ErrMsg = "設定連接埠參數失敗"
                    Case "-11"
                        puOut.ErrMsg = "關閉連接埠失敗"
                    Case "-18"
                        puOut.ErrMsg = "實際接收資料長度與預期不符,交易失敗"
                    Case "-19"
                        puOut.ErrMsg = "接收資料逾時"
                    Case "-21"
                        puOut.ErrMsg = "連接埠傳送資料失敗"
                    Case "-22"
                        puOut.ErrMsg = "連接埠接收資料失敗"
                    Case "-23"
                        puOut.ErrMsg = "APILog檔案開啟失敗,不影響交易"
                    Case "-32"
                        puOut.ErrMsg = "其它錯誤"
                End Select
            Case "3902"

                Select Case puOut.ErrCode
                    Case "04"
                        puOut.ErrMsg = "Terminal進行鎖卡"
                    Case "05"
                        puOut.ErrMsg = "卡片驗證碼錯誤"
                    Case "12"
                        puOut.ErrMsg = "不合法之交易"
                    Case "13"
                        puOut.ErrMsg = "不合法之交易金額"
                    Case "14"
                        puOut.ErrMsg = "不合法之到期日"
                    Case "15"
                        puOut.ErrMsg = "無此issuer"
                    Case "19"
                        puOut.ErrMsg = "交易重複"
                    Case "30"
                        puOut.ErrMsg = "悠遊卡格式檢查錯誤"
                    Case "51"
                        puOut.ErrMsg = "額度不足"
                    Case "54"
                        puOut.ErrMsg = "卡片過期"
                    Case "55"
                        puOut.ErrMsg = "無需展期"
                    Case "57"
                        puOut.ErrMsg = "持卡人交易不被允許"
                    Case "58"
                        puOut.ErrMsg = "端末機交易不被允許"
                    Case "59"
                        puOut.ErrMsg = "設備未定義或未啟用"
                    Case "61"
                        puOut.ErrMsg = "超過金額上限"
                    Case "65"
                        puOut.ErrMsg = "超過次數上限"
                    Case "76"
                        puOut.ErrMsg = "無法找到原始交易"
                    Case "77"
                        puOut.ErrMsg = "找到原始交易,但交易內容比對不一致"
                    Case "90", "94"
                        puOut.ErrMsg = "聯絡發卡銀行"
                    Case "96"
                        puOut.ErrMsg = "系統發生異常"
                End Select

            Case "3904"

                Select Case puOut.ErrCode
                    Case "6001", "6002", "6003", "6004", "6005"
                        puOut.ErrMsg = "APDU格式錯誤->交易中止,請重新操作、開機或報修"

                    Case "6088"
                        puOut.ErrMsg = "線路不良／逾時"

                    Case "6102", "6103", "610B", "610C", "610E", "610F", "6111"
                        puOut.ErrMsg = "票卡錯誤->不正常卡,拒絕交易"

                    Case "6101"
                        puOut.ErrMsg = "票卡不適用"
                    Case "6104"
                        puOut.ErrMsg = "未開卡之票卡／票卡狀態不符"
                    Case "6105"
                        puOut.ErrMsg = "主要票值格式錯誤"
                    Case "6106"
                        puOut.ErrMsg = "備份票值格式錯誤"
                    Case "6107"
                        puOut.ErrMsg = "電子票值格式錯誤"
                    Case "6108"
                        puOut.ErrMsg = "票卡過期"
                    Case "6109"
                        puOut.ErrMsg = "票卡已鎖卡"
                    Case "610A"
                        puOut.ErrMsg = "票卡檢核碼錯誤"
                    Case "610D"
                        puOut.ErrMsg = "票卡為預售卡(票卡起始日期未到)"

                    Case "6205", "6206", "6207", "6208" 'RC531錯誤->交易中止,請重新操作
                        puOut.ErrMsg = "RC531錯誤->交易中止,請重新操作"
                        ' Codes 6201 to 6208 set RetryFlag2, which marks a reader-level failure
                        ' such as a missing or unreadable card that can be retried.
                        puOut.RetryFlag2 = True
                    Case "6201"
                        puOut.ErrMsg = "找不到卡片,請重新操作"
                        puOut.RetryFlag2 = True
                    Case "6202"
                        puOut.ErrMsg = "讀卡失敗,請重新操作"
                        puOut.RetryFlag2 = True
                    Case "6203"
                        puOut.ErrMsg = "寫卡失敗,請重新操作"
                        puOut.RetryFlag2 = True
                    Case "6204"
                        puOut.ErrMsg = "多張卡,請重新操作"
                        puOut.RetryFlag2 = True

                    Case "6301", "6302", "6303", "6304", "6305", "6306", "6307", "6308", "6309", "630A", "630B", "630C" 'SAM卡錯誤->交易中止,卡機請重新開機
                        puOut.ErrMsg = "SAM卡錯誤->交易中止,卡機請重新開機"


                    Case "6401"
                        puOut.ErrMsg = "取消交易與上一筆交易不符"
                    Case "6402"
                        puOut.ErrMsg = "交易金額超過額度"
                    Case "6403"
                        puOut.ErrMsg = "餘額不足"
                    Case "6404"
                        puOut.ErrMsg = "卡號錯誤"
                    Case "6405"
                        puOut.ErrMsg = "主機內容認證錯誤"
                    Case "6406"
                        puOut.ErrMsg = "禁用名單"
                    Case "6407"
                        puOut.ErrMsg = "非社福卡不需展期"
                    Case "6408"
                        puOut.ErrMsg = "主機判斷不需展期"
                    Case "6409"
                        puOut.ErrMsg = "自動加值功能未啟用"
                    Case "640A"
                        puOut.ErrMsg = "票卡自動加值金額為零"
                    Case "640B"
                        puOut.ErrMsg = "所查詢的該筆扣款資料不存在"
                    Case "640C"
                        puOut.ErrMsg = "累計小額扣款(購貨)金額超出日限額"
                    Case "640D"
                        puOut.ErrMsg = "單次小額扣款(購貨)金額超出次限額"
                    Case "640E"
                        puOut.ErrMsg = "小額扣款(購貨)交易前餘額超出最後一次加值後餘額"
                    Case "640F"
                        puOut.ErrMsg = "Reader 累計加值金額超出額度管控限制"
                    Case "6410"
                        puOut.ErrMsg = "票卡不適用（非普通卡）"
                    Case "6411"
                        puOut.ErrMsg = "票卡押金不符（押金非100）"
                    Case "6412"
                        puOut.ErrMsg = "超過通路退卡交易額度(餘額>1000)"
                    Case "6413"
                        puOut.ErrMsg = "製卡日未滿三個月"
                    Case "6414"
                        puOut.ErrMsg = "卡片使用次數未滿五次"
                    Case "6415"
                        puOut.ErrMsg = "需執行交易合法驗證"
                    Case "6416"
                        puOut.ErrMsg = "自動加值旗標已開啟"
                    Case "6417"
                        puOut.ErrMsg = "票卡已開卡"
                    Case "6418"
                        puOut.ErrMsg = "票卡於此通路限制使用"
                    Case "6419"
                        puOut.ErrMsg = "CPU 卡票卡狀態不適用此交易"
                    Case "641A"
                        puOut.ErrMsg = "PPR_SignOn 檢核碼(EDC)錯誤"
                    Case "641B"
                        puOut.ErrMsg = "交易欄位資料不適用此交易(CPU 卡)"
                    Case "641C"
                        puOut.ErrMsg = "交易欄位資料不適用此交易(SAM 卡)"

                    ' Codes not listed individually are matched by their first two characters, so
                    ' for example 6A12 and 6A99 both get the security-error message.
                    Case Else
                        Select Case LeftFS(puOut.ErrCode, 2)
                            Case "65", "66", "67", "6A", "6B", "6D", "6E", "6F"
                                puOut.ErrMsg = "安全錯誤->請向悠遊卡公司報修"
                        End Select
                End Select

            ' Any other error class gets a generic failure message with no code lookup.
            Case Else
                puOut.ErrMsg = "悠遊卡交易失敗"
        End Select

        ' The raw code is always appended, for example 51 under 3900 yields the insufficient-funds
        ' text followed by "(51)".
        puOut.ErrMsg = puOut.ErrMsg & "(" & puOut.ErrCode & ")"

        ' One log goes to a timestamped .err file in the same folder as the file copies, and a
        ' second line goes to the general log prefixed with the POS ID.
        WriteLog(pvErrType & ":" & puOut.ErrCode & "-" & puOut.ErrMsg, AddBackslash(lsPath, "\") & FormatFS(Now, "YYYYMMDDHHmmss") & ".err")
        WriteLog(gPOSID & ":" & pvErrType & ":" & puOut.ErrCode & "-" & puOut.ErrMsg)
        If puOut.ErrMsg = "錯誤" Then
            puOut.ErrMsg = pvErrType & "錯誤" & puOut.ErrCode
        End If
' Exit point that the error handler resumes to; ErrMsg keeps whatever was set before the error.
L11:
        On Error Resume Next
        Exit Sub
L12:
        ErrorProc("fmUCardPay3_ProcessErr")
        Resume L11
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True when psTag occurs in the text and its first occurrence is at or before the
    ''' first occurrence of "/" followed by psTag. A missing closing tag gives liEnd 0, so the
    ''' result is False.
    ''' </summary>
    Private Function HaveTag(ByVal psXMLData As String, ByVal psTag As String) As Boolean

        On Error GoTo L1
        Dim lsMsg As String
        Dim liStart As Integer
        Dim liEnd As Integer

        Dim blnRetVal As Boolean : blnRetVal = False

        ' Binary comparison makes the tag match case-sensitive.
        liStart = InStr(1, psXMLData, psTag, CompareMethod.Binary)
        liEnd = InStr(1, psXMLData, "/" & psTag, CompareMethod.Binary)
        If liStart >= 1 Then
            If liStart <= liEnd Then
                blnRetVal = True
            End If
        End If
L0:
        On Error Resume Next
        Return blnRetVal
L1:
        ErrorProc("fmUCardPay3_HaveTag")
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Returns the text between the opening and closing tag named psTag, or "" when either tag is
    ''' missing. For "&lt;T0400&gt;3900&lt;/T0400&gt;" the tag starts at 2 and its closing "/" is at
    ''' 13, so the value starts at 2+5+1=8 with length 13-8-1=4, giving "3900".
    ''' </summary>
    Private Function GetTag(ByVal psXMLData As String, ByVal psTag As String) As String

        On Error GoTo L1
        Dim lsMsg As String
        Dim liStart As Integer
        Dim liEnd As Integer

        Dim lsMsg2 As String
        Dim lsMsg3 As String

        Dim blnRetVal As String : blnRetVal = ""

        ' Only the first occurrence of each marker is used, so with repeated tags only the first
        ' value is returned.
        liStart = InStr(1, psXMLData, psTag, CompareMethod.Binary)
        liEnd = InStr(1, psXMLData, "/" & psTag, CompareMethod.Binary)
        ' The value is empty when the tag is absent or when its closing marker comes before the
        ' opening.
        If liStart < 1 Then GoTo L0
        If liStart > liEnd Then GoTo L0

        ' The "+ 1" skips the ">" after the tag name, and the "- 1" in the length drops the "<"
        ' before the closing "/".
        lsMsg2 = liStart + Len(psTag) + 1
        lsMsg3 = Mid(psXMLData, CInt(lsMsg2), liEnd - lsMsg2 - 1)
        blnRetVal = lsMsg3

L0:
        On Error Resume Next
        Return blnRetVal
L1:
        ErrorProc("fmUCardPay3_GetTag")
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Returns the batch number cached in the BK3/UCARD/BatchNo registry setting; only when that
    ''' setting is empty does it draw a new one, which then stays cached for later calls.
    ''' </summary>
    Private Function GetBatchNo() As String
        On Error GoTo L1

        Dim liNewSerialNo As Integer
        Dim lsMsg As String = ""
        Dim lsMsg2 As String = ""
        Dim lsMsg3 As String = ""
        Dim blnRetVal As String = ""

        ' A stored batch number is reused as it is, without any check of its date part.
        lsMsg3 = GetSetting("BK3", "UCARD", "BatchNo", "")
        If lsMsg3 <> "" Then
            blnRetVal = lsMsg3
            GoTo L0
        End If

        Dim lsNoByDate As String = ""
        Dim lsVarKey As String = ""

        ' The daily key YYMMDD is passed to GetNextXXNo so that the serial it returns counts
        ' within that day.
        lsNoByDate = FormatFS(Now, "YYMMDD")

        ' On failure the user is warned and the result is "", so requests in CMas mode carry no
        ' T5501.
        If Not goFC.GetNextXXNo("UCARD", lsNoByDate, liNewSerialNo, lsVarKey) Then
            lsMsg2 = "悠遊卡批次號碼取號錯誤!"
            frmMsg.ShowMsg(lsMsg2, "", "N")
            WriteAPLog("UCard", "取批次號", lsMsg2, Nothing)
            GoTo L0
        End If
        ' Six date digits plus a two-digit serial, so serial 7 gives the date followed by "07";
        ' the result is saved so that later calls return it unchanged.
        lsMsg3 = lsNoByDate & FormatFS(liNewSerialNo, "00")
        SaveSetting("BK3", "UCARD", "BatchNo", lsMsg3)
        WriteAPLog("UCard", "取批次號", lsMsg3, Nothing)
        blnRetVal = lsMsg3

L0:
        On Error Resume Next
        Return blnRetVal
L1:
        ErrorProc("fmUCardPay3_GetBatchNo")
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Builds the request XML from the non-empty fields of uInData, writes it to the REQ file, then
    ''' writes the empty REQ.OK marker. Returns True once both files are written.
    ''' </summary>
    Private Function WriteXMLFile(ByRef uInData As udt_UCard_InData) As Boolean

        On Error GoTo L1

        Dim lsMsg As String
        Dim blnRetVal As Boolean : blnRetVal = False

        ' All four exchange files are deleted first so that a leftover RES.OK from an earlier
        ' transaction cannot be mistaken for the reply to this request.
        If FileExists(mvFileName_REQ) Then
            Kill(mvFileName_REQ)
        End If

        If FileExists(mvFileName_REQCHK) Then
            Kill(mvFileName_REQCHK)
        End If


        If FileExists(mvFileName_RES) Then
            Kill(mvFileName_RES)
        End If

        If FileExists(mvFileName_RESCHK) Then
            Kill(mvFileName_RESCHK)
        End If

        DoEvents()

        ' Each optional field becomes its own tag on a new line, and empty fields are left out
        ' entirely.
        lsMsg = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>"
        lsMsg = lsMsg & "<TransXML><TRANS>"
        If uInData.MessageType <> "" Then lsMsg = lsMsg & vbCrLf & "<T0100>" & uInData.MessageType & "</T0100>"
        If uInData.ProcessID <> "" Then lsMsg = lsMsg & vbCrLf & "<T0300>" & uInData.ProcessID & "</T0300>"
        ' Amounts are sent in hundredths by appending "00", so a deduction of 39 is written as
        ' 3900; ReadXMLFile divides the response amounts by 100 to reverse this.
        If uInData.TxnAmt <> "" Then lsMsg = lsMsg & vbCrLf & "<T0400>" & uInData.TxnAmt & "00</T0400>"
        If uInData.TxnSeq <> "" Then lsMsg = lsMsg & vbCrLf & "<T1100>" & uInData.TxnSeq & "</T1100>"
        If uInData.TxnTime <> "" Then lsMsg = lsMsg & vbCrLf & "<T1200>" & uInData.TxnTime & "</T1200>"
        If uInData.TxnDate <> "" Then lsMsg = lsMsg & vbCrLf & "<T1300>" & uInData.TxnDate & "</T1300>"
        If uInData.LCDControlFlag <> "" Then lsMsg = lsMsg & vbCrLf & "<T4108>" & uInData.LCDControlFlag & "</T4108>"
        If uInData.PurseFlag <> "" Then lsMsg = lsMsg & vbCrLf & "<T4830>" & uInData.PurseFlag & "</T4830>"

        If uInData.QueryNo <> "" Then lsMsg = lsMsg & vbCrLf & "<T5594>" & uInData.QueryNo & "</T5594>"
        If uInData.HostSerialNo <> "" Then lsMsg = lsMsg & vbCrLf & "<T1101>" & uInData.HostSerialNo & "</T1101>"
        If uInData.BatchNO <> "" Then lsMsg = lsMsg & vbCrLf & "<T5501>" & uInData.BatchNO & "</T5501>"
        If uInData.TotalTxn <> "" Then lsMsg = lsMsg & vbCrLf & "<T5591>" & uInData.TotalTxn & "</T5591>"

        ' The total amount is nested as T559201 inside T5592, and it also gets "00" appended.
        If uInData.TotalAmt <> "" Then
            lsMsg = lsMsg & vbCrLf & "<T5592>"
            lsMsg = lsMsg & vbCrLf & "    <T559201>" & uInData.TotalAmt & "00</T559201>"
            lsMsg = lsMsg & vbCrLf & "</T5592>"
        End If

        lsMsg = lsMsg & vbCrLf & "</TRANS></TransXML>"
        ' The request is written before its marker, so the executable never sees REQ.OK while REQ
        ' is missing or incomplete.
        WriteText(lsMsg, mvFileName_REQ, Nothing)
        DoEvents()

        ' The empty REQ.OK file is the signal that the request is complete.
        WriteText("", mvFileName_REQCHK, Nothing)

        blnRetVal = True

L0:
        On Error Resume Next
        Return blnRetVal
L1:
        ErrorProc("fmUCardPay3_WriteXMLFile")
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Parses the response file into puOut. It returns False only when RES.OK is missing or an
    ''' exception occurs, and True both for successful transactions and for card errors, so callers
    ''' must check puOut.ErrCode.
    ''' </summary>
    Private Function ReadXMLFile(ByRef puOut As udt_UCard_OutData) As Boolean

        On Error GoTo L1

        Dim lsXMLData As String
        Dim lsMsg As String = ""
        Dim lsTmp As String = ""
        Dim lvDummy As Object
        Dim blnRetVal As Boolean : blnRetVal = False
        Dim lsLine As String

        Dim lvTxnType As Object
        Dim lvErrType As Object

        Dim loSR As IO.StreamReader
        Dim lsLastCardLog As String = ""
        Dim lsLastCardLogB As String = ""
        Dim lsSerialNo As String = ""

        ' Flags are reset first so that values from a previous transaction do not carry over when
        ' the response lacks a field.
        puOut.TxnOK = False
        puOut.AuotAddAmt = False

        puOut.RetryFlag = False
        puOut.RetryFlag2 = False

        ' The .OK marker is checked rather than RES itself, because the marker is only present
        ' once the response is complete.
        If Not FileExists(mvFileName_RESCHK) Then
            lsMsg = "ReadXMLFile Not Found:" & mvFileName_RESCHK
            WriteLog(lsMsg)
            GoTo L0
        End If

        lsXMLData = ""

        ' Lines are joined with CrLf using the system default code page, not UTF-8.
        loSR = New IO.StreamReader(FixPath(mvFileName_RES), System.Text.Encoding.Default)
        Do While Not (loSR.EndOfStream)
            lsXMLData = lsXMLData & loSR.ReadLine() & vbCrLf
        Loop
        loSR.Close()

        ' T3901 is the API result code; "0" means success and anything else is routed through
        ' ProcessErr below.
        puOut.ErrCode = GetTag(lsXMLData, "T3901")
        lvTxnType = GetTag(lsXMLData, "T0300")
        puOut.CardNo = GetTag(lsXMLData, "T0215")
        ' Amounts come back in hundredths, so T0410 = 146100 becomes a Balance of 1461.
        puOut.Balance = ValFS(GetTag(lsXMLData, "T0410")) / 100

        puOut.BeforeAmt = ValFS(GetTag(lsXMLData, "T0415")) / 100
        puOut.TxnAmt = ValFS(GetTag(lsXMLData, "T0400")) / 100
        puOut.TxnSeq = GetTag(lsXMLData, "T1100")
        puOut.DeviceID = GetTag(lsXMLData, "T4110")

        ' Blanks in the card log fields are replaced by "0" so they keep their fixed-width digit
        ' layout.
        puOut.CardLog = Replace(GetTag(lsXMLData, "T554802"), " ", "0")

        '鎖卡時會有兩筆悠遊卡記錄, 需要取兩筆
        puOut.CArdLog2 = Replace(GetTag(lsXMLData, "T554805"), " ", "0")


        puOut.AddAmtLog = Replace(GetTag(lsXMLData, "T554803"), " ", "0")
        puOut.QueryData = Replace(GetTag(lsXMLData, "T554801"), " ", "0")
        puOut.LockCardLog = GetTag(lsXMLData, "T554804")
        puOut.PrintCardNo = GetTag(lsXMLData, "T0221")



        puOut.PrintCardNo2 = GetTag(lsXMLData, "T0220")

        puOut.RPN = GetTag(lsXMLData, "T3700")
        puOut.SettlementStatus = GetTag(lsXMLData, "T3912")
        puOut.SettlementCode = GetTag(lsXMLData, "T3911")

        ' T1101 echoes the host serial number that was sent in the request.
        lvDummy = GetTag(lsXMLData, "T1101")
        ' In CMas mode the next serial is this one plus 1, zero-padded to the same width, so
        ' "000123" becomes "000124"; it is saved to the registry for later runs.
        If (mvUCard_CMas = "Y") And (lvDummy <> "") Then
            lsSerialNo = ValFS(lvDummy) + 1
            mvHostSerialNo = FormatFS(lsSerialNo, New String("0", Len(lvDummy)))
            SaveSetting("BK3", "UCARD", "HostSerialNo", mvHostSerialNo)
        End If

        ' When T4110 is absent, the device ID is taken from characters 18 to 27 of the card log,
        ' and failing that from the same slice of the top-up log.
        If puOut.DeviceID = "" Then
            If puOut.CardLog <> "" Then
                puOut.DeviceID = Mid(puOut.CardLog, 18, 10)
            End If
        End If

        If puOut.DeviceID = "" Then
            If puOut.AddAmtLog <> "" Then
                puOut.DeviceID = Mid(puOut.AddAmtLog, 18, 10)
            End If
        End If

        ' The error class defaults to 3901; the three special API codes below point to a more
        ' detailed code in another tag and switch the class that ProcessErr will use.
        lvErrType = "3901"
        ' The parsing that follows this block (last-transaction data, top-up amount, expiry,
        ' carrier ID) is skipped on any error.
        If puOut.ErrCode <> "0" Then
            If puOut.ErrCode = "-101" Then
                puOut.ErrCode = GetTag(lsXMLData, "T3900")
                lvErrType = "3900"
            End If
            If puOut.ErrCode = "-102" Then
                puOut.ErrCode = GetTag(lsXMLData, "T3902")
                lvErrType = "3902"
            End If
            If puOut.ErrCode = "-119" Then
                puOut.ErrCode = GetTag(lsXMLData, "T3904")
                lvErrType = "3904"
            End If

            ' Returning True on a card error tells the caller that the file was read; the failure
            ' is signalled by ErrCode and ErrMsg.
            ProcessErr(lvErrType, puOut)
            blnRetVal = True
            GoTo L0
        End If


        ' When T554801 is present its content depends on the transaction type: for 296000 it holds
        ' fixed-width history records, otherwise it replaces the two card log fields.
        If puOut.QueryData <> "" Then
            ' Each history record is 77 characters long: the last record is taken as the last
            ' deduction and the record at offset 137 as the last top-up.
            If lvTxnType = "296000" Then
                lsLastCardLog = puOut.QueryData
                lsLastCardLogB = RightFS(lsLastCardLog, 77)
                lsLastCardLog = Mid(lsLastCardLog, 137, 77)

                ' Within a record, characters 9 to 22 hold the time, 25 to 32 the balance before,
                ' 33 to 40 the amount and 41 to 48 the balance after; the amounts are not divided
                ' by 100 here.
                puOut.LastDeduct_Time = Mid(lsLastCardLogB, 9, 14)
                puOut.LastDeduct_TxnAmt = ValFS(Mid(lsLastCardLogB, 33, 8))
                puOut.LastDeduct_Balance = ValFS(Mid(lsLastCardLogB, 41, 8))
                puOut.LastDeduct_BalanceB = ValFS(Mid(lsLastCardLogB, 25, 8)) 'Balance before
                puOut.LastAddAmt_Time = Mid(lsLastCardLog, 9, 14)
                puOut.LastAddAmt_TxnAmt = ValFS(Mid(lsLastCardLog, 33, 8))
                puOut.LastAddAmt_Balance = ValFS(Mid(lsLastCardLog, 41, 8))
                puOut.LastAddAmt_BalanceB = ValFS(Mid(lsLastCardLog, 25, 8)) 'Balance before

            Else

                ' For other types the first 399 characters become CardLog and the last 130 become
                ' CArdLog2, overwriting the values read from T554802 and T554805.
                puOut.CardLog = LeftFS(puOut.QueryData, 399)
                puOut.CArdLog2 = RightFS(puOut.QueryData, 130)
            End If
        End If


        ' The top-up amount comes in hundredths, like the other amounts. AuotAddAmt becomes False
        ' only when T0212 is exactly "0", so a missing T0212 (which GetTag returns as "") sets it
        ' to True.
        puOut.AddAmt = ValFS(GetTag(lsXMLData, "T0409")) / 100
        '補值欄位.
        If GetTag(lsXMLData, "T0212") = "0" Then
            puOut.AuotAddAmt = False
        Else
            puOut.AuotAddAmt = True
        End If


        ' T1402 is copied unchanged into ValidDate.
        puOut.ValidDate = GetTag(lsXMLData, "T1402")

        '代表儲存卡機.
        lsLine = GetTag(lsXMLData, "T0200")
        puOut.CarrierID = lsLine

        '代表卡機機器號碼.
        lsLine = GetTag(lsXMLData, "T0211")
        ' Both IDs are joined with "||", so the result always contains the separator, and is just
        ' "||" when both tags are missing.
        puOut.CarrierID = puOut.CarrierID & "||" & lsLine

        ' A .bak copy is made only when none exists yet, so the first response kept this way is
        ' not overwritten by later ones.
        lvDummy = GetFileNameNoExt(mvFileName_RES) & ".bak"
        If Not FileExists(lvDummy) Then
            FileCopy(mvFileName_RES, lvDummy)
        End If

        blnRetVal = True

L0:
        On Error Resume Next
        Return blnRetVal
L1:
        ErrorProc("fmUCardPay3_ReadXMLFile")
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Form-level counter incremented on each deduction; it is used as the transaction sequence
    ''' only when GetNextXXNo fails.
    ''' </summary>
    Dim r As Integer

    ''' <summary>
    ''' Runs one deduction end to end: build the request, start or reuse the external program, wait
    ''' for its reply, parse it, write UCardLog2 rows, and fill the receipt fields. Returns True
    ''' only when the reply code is "0" and no lock-card log was returned.
    ''' </summary>
    Private Function UCard_Deduct(ByVal psDeductAmt As String) As Boolean
        On Error GoTo L1
        Dim lsMsg As String
        Dim lsStopTime As String
        Dim i, liCnt As Integer
        Dim blnRetVal As Boolean
        Dim lvDummy As Object
        Dim lvNewSerialNo
        Dim lsBatchNo As String
        Dim lsDateTime As String
        Dim lvAddAmt As Decimal
        Dim loRs As FitsRS

        Dim salut As New udt_UCard_InData
        Dim uOut As New udt_UCard_OutData

        Dim lsMsg2 As String
        Dim liNewSerialNo As Integer
        Dim lsNoByDate As String = ""
        Dim lsVarKey As String
        Dim lvNewR As Long

        blnRetVal = False

        lsMsg = ""

        ' Amounts longer than five characters are rejected before anything is written.
        If Len(psDeductAmt) > 5 Then
            lsMsg = "金額欄位超過5碼"
            MsgBox(lsMsg)
            GoTo L0
        End If

        WriteLog(gPOSID & " 開始扣款:" & psDeductAmt)

        lvNewSerialNo = 0
        ' Fixed message type and process code for this request; only the amount, sequence, time,
        ' date and, in CMas mode, batch and host serial vary.
        salut.MessageType = "0200"
        salut.ProcessID = "606100"
        salut.TxnAmt = psDeductAmt
        ' The counter advances on every call, whether or not it ends up being used.
        r += 1

        lsVarKey = ""
        ' The sequence comes from the shared numbering keyed on gvNoByDate; if that fails, the
        ' local counter is used so the request can still be sent.
        If Not goFC.GetNextXXNo("US", gvNoByDate, liNewSerialNo, lsVarKey) Then
            lsMsg = "fmUCardPay3:取號錯誤"
            WriteLog(lsMsg)
            liNewSerialNo = r
        End If
        ' Padded to six digits, so 42 becomes "000042".
        salut.TxnSeq = FormatFS(liNewSerialNo, "000000")


        ' Batch and host serial numbers are sent only in CMas mode; otherwise the fields stay
        ' empty and WriteXMLFile leaves their tags out.
        If mvUCard_CMas = "Y" Then
            salut.BatchNO = mvUCard_BatchNo
            salut.HostSerialNo = mvHostSerialNo
        End If

        ' The same time and date are reused for TxnDateTime in every UCardLog2 row of this call,
        ' in the form "YYYYMMDD hhmmss".
        salut.TxnTime = FormatFS(Now, "hhmmss")
        salut.TxnDate = FormatFS(Now, "YYYYMMDD")
        lsDateTime = salut.TxnDate & " " & salut.TxnTime

        lvAddAmt = 0
        lvDummy = 0

        ' A failed write aborts before the program is started, so no stale response can be read.
        If Not WriteXMLFile(salut) Then GoTo L0

        lsMsg = "fmUCardPay3: Call EXE"
        WriteLog(lsMsg)
        ' If the program is already running it is not started a second time; the code waits one
        ' second and relies on the running instance to pick up the new REQ.OK.
        If IsProcessRunning(mvAPI_ExecFileName) Then
            Pause(1)
            DoEvents()
            lsMsg = "API is running."
            WriteLog(gPOSID & " " & lsMsg)
        Else
            StartDoc(mvAPI_ExecFile, 0)
        End If

        ' Polls up to 60 times at 0.5 s, about 30 seconds in all, and DoEvents keeps the form
        ' responsive while it waits.
        For i = 1 To 60
            If FileExists(mvFileName_RESCHK) Then Exit For
            Pause(0.5)
            DoEvents()
        Next

        ' With no marker after the wait, the call fails without reading RES and without showing a
        ' message to the user.
        If Not FileExists(mvFileName_RESCHK) Then
            lsMsg = "fmUCardPay3_NotFound: " & mvFileName_RESCHK
            WriteLog(lsMsg)
            GoTo L0
        End If

        '清除前筆特殊欄位.
        uOut.LockCardLog = ""
        ' The log fields are cleared before the read so that, even if ReadXMLFile exits early, the
        ' branches below do not act on old values.
        uOut.AddAmtLog = ""
        uOut.CardLog = ""
        uOut.CArdLog2 = ""
        uOut.AuotAddAmt = False
        lsMsg = "UCard_Deduct: EXE Done."
        WriteLog(lsMsg)

        ' The return value is ignored; the outcome is decided from uOut.ErrCode and
        ' uOut.LockCardLog below.
        ReadXMLFile(uOut)

        ' The error message prepared by ProcessErr is shown before any database write.
        If uOut.ErrCode <> "0" Then
            frmMsg.ShowMsg(uOut.ErrMsg, "", False)
        End If
        lsMsg = "UCard_Deduct: ReadXML Done."
        WriteLog(lsMsg)

        ' A lock-card log takes priority over everything else: it is recorded even when an error
        ' code is set, and the call still returns False.
        If uOut.LockCardLog <> "" Then
            vSQL = "INSERT INTO UCardLog2 ( "
            vSQL = vSQL & " StoreID, "
            vSQL = vSQL & " OPDate, "
            vSQL = vSQL & " TxnType, "
            vSQL = vSQL & " CardID, "
            vSQL = vSQL & " DeviceID, "
            vSQL = vSQL & " TxnSeq, "
            vSQL = vSQL & " TxnAmt, "
            vSQL = vSQL & " BalanceAmt, "
            vSQL = vSQL & " TxnDateTime, "
            vSQL = vSQL & " RefNo, "
            vSQL = vSQL & " LogData, "
            vSQL = vSQL & " AddAmtLog, "
            vSQL = vSQL & " POSID, "
            vSQL = vSQL & " UserID, "
            vSQL = vSQL & " Remark, "
            vSQL = vSQL & " FileDate "
            vSQL = vSQL & " ) VALUES ( "
            vSQL = vSQL & QuotStr(gStoreID, False) & ", "
            vSQL = vSQL & goFC.QuotDate(gOPDate) & ", "
            ' Lock rows carry zero sequence, amount and balance; the card error code is stored in
            ' the AddAmtLog column and the batch number in Remark.
            vSQL = vSQL & "  '鎖卡' , "
            vSQL = vSQL & QuotStr(uOut.CardNo, False) & ", "
            vSQL = vSQL & QuotStr(uOut.DeviceID, False) & ", "
            vSQL = vSQL & " 0 , "
            vSQL = vSQL & " 0 , "
            vSQL = vSQL & " 0 , "
            vSQL = vSQL & QuotStr(lsDateTime, False) & ", "
            vSQL = vSQL & "  '' , "
            vSQL = vSQL & QuotStr(uOut.LockCardLog, False) & ", "
            vSQL = vSQL & QuotStr(uOut.ErrCode, False) & " , "
            vSQL = vSQL & QuotStr(gPOSID, False) & ", "
            vSQL = vSQL & QuotStr(gUserID, False) & ", "
            vSQL = vSQL & QuotStr(mvUCard_BatchNo, False) & ", "
            vSQL = vSQL & gGetDate & ") "

            goFC.Execute(vSQL, 0)

            ' gGetNEWRNO reads back the key of the row just inserted, which becomes NewRNo when
            ' none has been set in this call.
            loRs = goFC.Execute(gGetNEWRNO, 0)
            lvNewR = ValFS(loRs("NewRNo") & "")
            If NewRNo = 0 Then
                NewRNo = lvNewR
            End If

        ElseIf uOut.ErrCode = "0" Then

            ' An automatic top-up produces its own row before the deduction row; its RNo is not
            ' read back, so NewRNo points at the deduction row.
            If ValFS(uOut.AddAmt) > 0 Then
                vSQL = "INSERT INTO UCardLog2 ( "
                vSQL = vSQL & " StoreID, "
                vSQL = vSQL & " OPDate, "
                vSQL = vSQL & " TxnType, "
                vSQL = vSQL & " CardID, "
                vSQL = vSQL & " DeviceID, "
                vSQL = vSQL & " TxnSeq, "
                vSQL = vSQL & " TxnAmt, "
                vSQL = vSQL & " BalanceAmt, "
                vSQL = vSQL & " TxnDateTime, "
                vSQL = vSQL & " RefNo, "
                vSQL = vSQL & " LogData, "
                vSQL = vSQL & " AddAmtLog, "
                vSQL = vSQL & " POSID, "
                vSQL = vSQL & " UserID, "
                vSQL = vSQL & " Remark, "
                vSQL = vSQL & " FileDate "
                vSQL = vSQL & " ) VALUES ( "
                vSQL = vSQL & QuotStr(gStoreID, False) & ", "
                vSQL = vSQL & goFC.QuotDate(gOPDate) & ", "
                vSQL = vSQL & "  '加值' , "
                vSQL = vSQL & QuotStr(uOut.CardNo, False) & ", "
                vSQL = vSQL & QuotStr(uOut.DeviceID, False) & ", "
                vSQL = vSQL & ValFS(uOut.TxnSeq) & ", "
                vSQL = vSQL & ValFS(uOut.AddAmt) & ", "
                ' Balance right after the top-up and before the deduction: with Balance 902 and
                ' TxnAmt 100 this stores 1002.
                vSQL = vSQL & ValFS(uOut.Balance) + ValFS(uOut.TxnAmt) & ", "
                vSQL = vSQL & QuotStr(lsDateTime, False) & ", "
                ' In this row RefNo holds the POS ID and the top-up log goes into LogData, with
                ' the AddAmtLog column left empty.
                vSQL = vSQL & QuotStr(gPOSID, False) & " , "
                vSQL = vSQL & QuotStr(uOut.AddAmtLog, False) & ", "
                vSQL = vSQL & " '', "
                vSQL = vSQL & QuotStr(gPOSID, False) & ", "

                ' In CMas mode the UserID column holds the RPN from T3700 instead of the logged-in
                ' user.
                If mvUCard_CMas = "Y" Then
                    vSQL = vSQL & QuotStr(uOut.RPN, False) & ", "
                Else
                    vSQL = vSQL & QuotStr(gUserID, False) & ", "
                End If

                vSQL = vSQL & QuotStr(mvUCard_BatchNo, False) & ", "
                vSQL = vSQL & gGetDate & ") "

                goFC.Execute(vSQL, 0)
            End If


            ' AddAmt is normalized to a number so an empty value becomes 0 on the receipt.
            uOut.AddAmt = ValFS(uOut.AddAmt & "")
            ' Balance before the transaction is reconstructed as Balance + TxnAmt - AddAmt; with
            ' 902, 100 and 500 this gives 502, which plus 500 minus 100 is 902 again.
            lvDummy = ValFS(uOut.Balance) + ValFS(uOut.TxnAmt) - ValFS(uOut.AddAmt)

            INV_UCARDMSG_1 = "悠遊卡" & uOut.CardNo
            INV_UCARDMSG_2 = "交易前餘額" & lvDummy & " 扣款" & uOut.TxnAmt & ""

            WriteLog(gPOSID & " " & INV_UCARDMSG_1)
            WriteLog(gPOSID & " " & INV_UCARDMSG_2)

            ' The top-up part is included only when a top-up happened, but the balance part is
            ' always appended.
            INV_UCARDMSG_3 = ""
            If ValFS(uOut.AddAmt) > 0 Then
                INV_UCARDMSG_3 = "自動加值:" & uOut.AddAmt & " "

                WriteLog(gPOSID & " " & INV_UCARDMSG_3)

            End If

            INV_UCARDMSG_3 = INV_UCARDMSG_3 & "餘額" & uOut.Balance

            ' In CMas mode the first fixed-width line also shows the batch number, and the amount
            ' field shrinks from 17 to 11 characters to make room for it.
            If mvUCard_CMas = "Y" Then
                INVE_UCARDMSG_1 = "批號 " & mvUCard_BatchNo & "    悠遊卡" & FixLenRight(uOut.TxnAmt, 11)
            Else
                INVE_UCARDMSG_1 = "悠遊卡           " & FixLenRight(uOut.TxnAmt, 17)
            End If

            INVE_UCARDMSG_2 = "悠遊卡號         " & FixLenRight(uOut.CardNo, 17)
            INVE_UCARDMSG_3 = "序號 " & uOut.TxnSeq & " 卡機  " & uOut.DeviceID
            ' Each amount is right-aligned by FixLenRight to its own column width.
            INVE_UCARDMSG_4 = "交易前餘額" & FixLenRight(lvDummy, 6) & " 自動加值  " & FixLenRight(uOut.AddAmt, 7)
            INVE_UCARDMSG_5 = "扣款      " & FixLenRight(uOut.TxnAmt, 6) & " 餘額      " & FixLenRight(uOut.Balance, 7)
            INVE_CARRIER_ID = uOut.CarrierID

            ' The deduction row itself: TxnType is empty, RefNo holds the POS ID, and both card
            ' log fields are stored.
            vSQL = "INSERT INTO UCardLog2 ( "
            vSQL = vSQL & " StoreID, "
            vSQL = vSQL & " OPDate, "
            vSQL = vSQL & " TxnType, "
            vSQL = vSQL & " CardID, "
            vSQL = vSQL & " DeviceID, "
            vSQL = vSQL & " TxnSeq, "
            vSQL = vSQL & " TxnAmt, "
            vSQL = vSQL & " BalanceAmt, "
            vSQL = vSQL & " TxnDateTime, "
            vSQL = vSQL & " RefNo, "
            vSQL = vSQL & " LogData, "
            vSQL = vSQL & " AddAmtLog, "
            vSQL = vSQL & " POSID, "
            vSQL = vSQL & " UserID, "
            vSQL = vSQL & " Remark, "
            vSQL = vSQL & " FileDate "
            vSQL = vSQL & " ) VALUES ( "
            vSQL = vSQL & QuotStr(gStoreID, False) & ", "
            vSQL = vSQL & goFC.QuotDate(gOPDate) & ", "
            vSQL = vSQL & "  '' , "
            vSQL = vSQL & QuotStr(uOut.CardNo, False) & ", "
            vSQL = vSQL & QuotStr(uOut.DeviceID, False) & ", "
            vSQL = vSQL & ValFS(uOut.TxnSeq) & ", "
            vSQL = vSQL & ValFS(uOut.TxnAmt) & ", "
            vSQL = vSQL & ValFS(uOut.Balance) & ", "
            vSQL = vSQL & QuotStr(lsDateTime, False) & ", "
            vSQL = vSQL & QuotStr(gPOSID, False) & ", "
            ' CardLog and CArdLog2 go into LogData and AddAmtLog, which are 650 characters wide in
            ' the table created by CreateTable.
            vSQL = vSQL & QuotStr(uOut.CardLog, False) & ", "
            vSQL = vSQL & QuotStr(uOut.CArdLog2, False) & ", "
            vSQL = vSQL & QuotStr(gPOSID, False) & ", "

            If mvUCard_CMas = "Y" Then
                vSQL = vSQL & QuotStr(uOut.RPN, False) & ", "
            Else
                vSQL = vSQL & QuotStr(gUserID, False) & ", "
            End If

            vSQL = vSQL & QuotStr(mvUCard_BatchNo, False) & ", "
            vSQL = vSQL & gGetDate & ") "

            goFC.Execute(vSQL, 0)
            ' NewRNo is taken from this insert because a top-up row, if any, did not set it.
            loRs = goFC.Execute(gGetNEWRNO, 0)
            lvNewR = ValFS(loRs("NewRNo") & "")
            If NewRNo = 0 Then
                NewRNo = lvNewR
            End If

            WriteLog(gPOSID & " 交易完成, NewRNo: " & NewRNo)

            ' These two fields are set only here, so ShowDeduct sees new values only after a
            ' successful deduction.
            mvDeductAmt = uOut.TxnAmt
            mvBalance = uOut.Balance

            blnRetVal = True

        End If

' Shared exit: a separator line is logged on every outcome, including after an exception.
L0:
        On Error Resume Next
        WriteLog("************")
        Return blnRetVal
L1:
        ErrorProc("UCard_Deduct")
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Only writes a log line and returns True; the actual setup happens in initForm from the
    ''' constructor.
    ''' </summary>
    Public Function LoadForm() As Boolean
        On Error GoTo L1
        Dim blnRetVal As Boolean : blnRetVal = False

        WriteLog("fmUCardPay3_Load")

        blnRetVal = True
L0:

        On Error Resume Next
        Return blnRetVal
L1:
        ErrorProc("LoadForm")
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Makes sure UCardLog2 exists, creating it with the schema for the current database type when
    ''' it is missing. Returns True only when it created the table, so an existing table also yields
    ''' False.
    ''' </summary>
    Public Function CreateTable() As Boolean
        On Error Resume Next
        Dim lsMsg As String = ""
        Dim loRs As FitsRS
        Dim blnRetVal As Boolean : blnRetVal = False
        ' "1 <> 1" returns no rows, so this query only tests whether the table can be selected; an
        ' error is taken to mean it does not exist.
        vSQL = "Select * from UCardLog2"
        vSQL = vSQL & " Where 1 <> 1 "

        loRs = goFC.Execute(vSQL, 0)
        ' On Error Resume Next is in force for the whole function, so every failure shows up only
        ' through Err.Number.
        If Err.Number <> 0 Then

            ' Postgres gets serial, numeric and timestamp columns; any other database gets
            ' IDENTITY, money and datetime with a named primary key.
            If goFC.Dscp = DBType.Postgres Then
                vSQL = " CREATE TABLE UCardLog2 ("
                vSQL = vSQL & " RNo serial PRIMARY KEY ,"
                vSQL = vSQL & " StoreID varchar (12)  NULL  ,"
                vSQL = vSQL & " OPDate date NULL  ,"
                vSQL = vSQL & " TxnType varchar (10)  NULL  ,"
                vSQL = vSQL & " CardID varchar (40)  ,"
                vSQL = vSQL & " DeviceID varchar (40)  ,"
                vSQL = vSQL & " TxnSeq integer NULL  ,"
                vSQL = vSQL & " TxnAmt numeric(15,4) NULL ,"
                vSQL = vSQL & " BalanceAmt numeric(15,4) NULL ,"
                vSQL = vSQL & " TxnDateTime varchar (20)  ,"
                vSQL = vSQL & " RefNo varchar (20)  NULL  ,"
                vSQL = vSQL & " LogData varchar (650)  ,"
                vSQL = vSQL & " AddAmtLog varchar (650)  ,"
                vSQL = vSQL & " POSID varchar (20)  ,"
                vSQL = vSQL & " UserID varchar (20)  ,"
                vSQL = vSQL & " Remark varchar (40)  NULL  ,"
                vSQL = vSQL & " filedate timestamp NULL )"
            Else
                vSQL = " CREATE TABLE UCardLog2 ("
                vSQL = vSQL & " RNo int IDENTITY (1, 1) NOT NULL ,"
                vSQL = vSQL & " StoreID nvarchar (12)  NULL  ,"
                vSQL = vSQL & " OPDate datetime null  , "
                vSQL = vSQL & " TxnType nvarchar (10)  NULL  ,"
                vSQL = vSQL & " CardID nvarchar (40)  ,"
                vSQL = vSQL & " DeviceID nvarchar (40)  ,"
                vSQL = vSQL & " TxnSeq int null  ,"
                vSQL = vSQL & " TxnAmt money null  ,"
                vSQL = vSQL & " BalanceAmt money null  ,"
                vSQL = vSQL & " TxnDateTime nvarchar (20)  ,"
                vSQL = vSQL & " RefNo nvarchar (20)  NULL  ,"
                vSQL = vSQL & " LogData nvarchar (650)  ,"
                vSQL = vSQL & " AddAmtLog nvarchar (650)  ,"
                vSQL = vSQL & " POSID nvarchar (20)  ,"
                vSQL = vSQL & " UserID nvarchar (20)  ,"
                vSQL = vSQL & " Remark nvarchar (40)  NULL  ,"
                vSQL = vSQL & " FileDate datetime NULL ,"
                vSQL = vSQL & " CONSTRAINT [PKeyUCardLog2] PRIMARY KEY ([RNo]) ) "
            End If

            ' The error from the probe query is cleared so that the check below reflects only the
            ' CREATE TABLE.
            Err.Number = 0
            goFC.Execute(vSQL, 0)
            If Err.Number <> 0 Then
                lsMsg = "未能建立悠遊卡記錄檔(UCardLog2),無法進行悠遊卡作業"
                WriteAPLog(App.EXEName, "建立UCardLog2", lsMsg, Nothing)
                frmMsg.ShowMsg(lsMsg, "", False)
            Else
                lsMsg = "成功建立悠遊卡記錄檔(UCardLog2)"
                WriteAPLog(App.EXEName, "建立UCardLog2", lsMsg, Nothing)


                ' Indexes are added only after a successful create, on OPDate, on StoreID with
                ' OPDate, and on CardID; failures here are ignored.
                vSQL = " CREATE INDEX idx_UCardLog21 ON UCardLog2 (OPDate) "
                goFC.Execute(vSQL, 0)

                vSQL = " CREATE INDEX idx_UCardLog22 ON UCardLog2 (StoreID, OPDate) "
                goFC.Execute(vSQL, 0)

                vSQL = " CREATE INDEX idx_UCardLog23 ON UCardLog2 (CardID) "
                goFC.Execute(vSQL, 0)

                blnRetVal = True
            End If

        End If

L0:
        On Error Resume Next
        Return blnRetVal
L1:
        ErrorProc("fmUCard_CreateTable")
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Called once from the constructor: it creates the log table, loads the mode, batch and host
    ''' serial numbers, sets up the file paths, refreshes the BLC files and fills the settings
    ''' fields. This order matters because UCard_Deduct uses every one of these fields.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo L1
        Dim lsMsg As String
        Dim loTip As ToolTip
        Dim v As Object

        ' Resizing is turned off and a wait cursor is shown for the duration of the setup, and
        ' both are restored at the end.
        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()
        Me.Text = ""

        loTip = New ToolTip
        loTip.SetToolTip(lblProgID, App.UpdateDate)

        Timer1.Interval = 1000
        Timer1.Enabled = True
        Call initCaption(Me, False)

        ' The result is ignored; if the table cannot be created the user has already been told
        ' inside CreateTable.
        CreateTable()

        ' A missing parameter defaults to CMas mode "Y"; a stored value is uppercased so that "y"
        ' also turns the mode on.
        If Not goFC.GetParamValue("UCard_CMAS", mvUCard_CMas) Then
            mvUCard_CMas = "Y"
        Else
            mvUCard_CMas = UCase(mvUCard_CMas)
        End If

        ' Done once per form instance, so every deduction from this instance uses the same batch
        ' number.
        mvUCard_BatchNo = GetBatchNo()
        mvHostSerialNo = GetSetting("BK3", "UCARD", "HostSerialNo", "")
        If mvHostSerialNo = "" Then mvHostSerialNo = "000001"

        ' A missing installation folder only produces a warning; the paths below are still set and
        ' later calls will fail to find the files.
        If Not DirExists("C:\UDongle2") Then
            lsMsg = "未安裝悠遊卡介面程式:(C:\UDongle2)"
            frmMsg.ShowMsg(lsMsg, "", False)
        End If

        mvAPI_ExecFileName = "ICERAPI.exe"
        mvAPI_ExecFile = "C:\UDongle2\" & mvAPI_ExecFileName

        ' All four exchange files live in the ICERData subfolder next to the executable.
        mvFileName_RESCHK = AddBackslash("C:\UDongle2\ICERData", "\") & "ICERAPI.RES.OK"
        mvFileName_RES = AddBackslash("C:\UDongle2\ICERData", "\") & "ICERAPI.RES"
        mvFileName_REQCHK = AddBackslash("C:\UDongle2\ICERData", "\") & "ICERAPI.REQ.OK"
        mvFileName_REQ = AddBackslash("C:\UDongle2\ICERData", "\") & "ICERAPI.REQ"


        Dim lsDat As String = App.Path & "\..\DAT"
        Dim lsBlc As String = App.Path & "\BlcFile"

        Dim sourcefilepath As Object
        Dim destfilepath As Object
        Dim lvDestDateTime As Object
        Dim dat_lvDestDateTime As Object
        Dim fileName As Object

        ' The destination folder is created if needed before any BLC file is copied into it.
        If Not DirExists(lsBlc) Then
            MkDir(FixPath(lsBlc))
        End If

        '複製dat檔到Blc資料夾
        fileName = Dir(lsDat & "\BLC*.bin")

        ' Dir walks all BLC*.bin files in the DAT folder one level above App.Path; calling Dir()
        ' with no pattern returns the next match, and "" once there are none left.
        Do While fileName <> ""
            sourcefilepath = lsDat & "\" & fileName
            dat_lvDestDateTime = FileDateTime(sourcefilepath)
            destfilepath = lsBlc & "\" & fileName
            lvDestDateTime = 0
            If FileExists(destfilepath) Then
                lvDestDateTime = FileDateTime(destfilepath)
                ' A copy is made whenever the timestamps differ in either direction, so an older
                ' source also replaces a newer destination.
                If dat_lvDestDateTime <> lvDestDateTime Then
                    FileCopy(sourcefilepath, destfilepath)
                    vMsg = "更新黑名單檔OK:" & destfilepath
                    WriteAPLog(App.EXEName, "UCARD", vMsg, Nothing)
                End If
            Else
                FileCopy(sourcefilepath, destfilepath)
                vMsg = "更新黑名單檔OK:" & destfilepath
                WriteAPLog(App.EXEName, "UCARD", vMsg, Nothing)
            End If
            DoEvents()
            fileName = Dir()  'Get next filename
        Loop

        ' The store ID defaults to "0000000001"; a stored value is passed through FixLenRightWith0
        ' with width 10 before it is shown.
        If Not GetParamValue("UCard_StoreID", mvUCardStoreID, Nothing) Then
            mvUCardStoreID = "0000000001"
        Else
            mvUCardStoreID = FixLenRightWith0(mvUCardStoreID, 10)
        End If
        txtTMLocationID.Text = mvUCardStoreID

        ' The port comes from the local registry, while host IP and TCP port come from the
        ' parameter store; missing parameters leave the fields empty.
        txtPort.Text = GetSetting("BK3", "SYS", "UCardPort", "")
        If Not GetParamValue("UCard_TCPHostIP", mvHostIP, Nothing) Then mvHostIP = ""
        txtHostIP.Text = mvHostIP
        If Not GetParamValue("UCard_TCPPort", mvTCPPort, Nothing) Then mvTCPPort = ""
        txtTCPPort.Text = mvTCPPort

        Me.Cursor = Cursors.Default
        DoEvents()
        C1SizerLight1.Enabled = True

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("initForm")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Hides instead of closing, which ends ShowDialog in ShowForm and keeps the instance and its
    ''' fields for later calls.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        Me.Hide()
    End Sub

    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Shows the current time every second, because initForm sets a 1000 ms interval.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim lsMsg As String
        lsMsg = Format(Now, "HH:mm:ss")
        lblMode.Text = lsMsg
    End Sub

    Private Sub cmdViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1
        Dim lsPath As String = Application.StartupPath

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdViewLog_Click")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows the creation time of the running executable as a tooltip; the file is looked up in the
    ''' startup folder by the assembly's own file name.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo L1
        Dim lsPath As String = Application.StartupPath
        Dim lsExePath As String
        Dim lsFullExeName As String
        Dim lsExeName As String
        Dim loEXE As IO.FileInfo

        '取得Application Name.
        lsFullExeName = Reflection.Assembly.GetExecutingAssembly.Location
        lsExeName = System.IO.Path.GetFileName(lsFullExeName)

        loEXE = My.Computer.FileSystem.GetFileInfo(lsPath & "\" & lsExeName)

        Dim lvDateTime As Object = loEXE.CreationTime
        ' Static keeps a single tooltip across clicks instead of creating a new one each time.
        Static tip As New ToolTip
        tip.SetToolTip(lblProgID, lvDateTime)

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("lblProgID_Click")
        Resume L0
        Resume Next

    End Sub


    ''' <summary>
    ''' initForm runs inside the constructor, so each new instance repeats the table check, the
    ''' registry reads and the BLC copy before it can be shown.
    ''' </summary>
    Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        initForm()
    End Sub

    ''' <summary>
    ''' Lets the operator pick the reader port from a list and saves the choice in the local
    ''' registry, where initForm reads it back.
    ''' </summary>
    Private Sub cmdPortNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPortNo.Click
        On Error GoTo L1

        Dim lsCode As String = ""
        Dim lsValue As String = ""
        Dim lsMsg As String = ""
        Dim blnRetVal As Boolean : blnRetVal = False

        Dim frm As New frmCombo

        ' The list starts empty and shows only its first column; the second column is hidden.
        frm.fgCode.Rows = 1
        frm.fgCode.ColWidth(0) = frm.fgCode.Width - 3

        frm.fgCode.ColHidden(1) = True

        frm.fgCode.AddItem("")
        frm.fgCode.AddItem("USB")
        frm.fgCode.AddItem("COM1")
        frm.fgCode.AddItem("COM2")
        frm.fgCode.AddItem("COM3")
        frm.fgCode.AddItem("COM4")
        frm.fgCode.AddItem("COM5")
        ' The "..." entry stands for "any other port": it opens a free-text prompt, so COM6 or
        ' higher can be typed in.
        frm.fgCode.AddItem("...")

        If Not frm.PickList(lsValue, lsMsg, "", "") Then GoTo L0
        ' Cancelling the free-text prompt keeps both the field and the stored setting unchanged.
        If lsValue = "..." Then
            If frmANumKey.ShowInput2(lsValue, "COM6/COM7/...", "") = False Then GoTo L0
        End If

        ' Picking the blank first entry stores an empty port, which makes cmdSaveCMASxml_Click
        ' refuse to generate the parameter file.
        txtPort.Text = lsValue
        '寫入COM PORT.
        SaveSetting("BK3", "SYS", "UCardPort", txtPort.Text)

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmUCardPay3_cmdPortNo_Click")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Asks for the host IP, trims it and saves it to the parameter store; the field and mvHostIP
    ''' change only if the save succeeds.
    ''' </summary>
    Private Sub cmdHostIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHostIP.Click

        On Error GoTo L1
        Dim lsMsg As String = ""
        Dim lsValue As String = ""

        If frmANumKey.ShowInput2(lsValue, "請輸入伺服器的IP位址", "") = False Then GoTo L0

        lsValue = Trim(lsValue)

        ' The value is not checked for format before it is saved.
        If Not goFC.SetParamValue("UCard_TCPHostIP", lsValue) Then
            lsMsg = "設定參數錯誤(UCard_TCPHostIP) "
            frmMsg.ShowMsg(lsMsg, "", False)
        Else
            mvHostIP = lsValue
            txtHostIP.Text = mvHostIP
        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmUCardPay3_cmdHostIP_Click")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Same flow as the host IP button, for the TCP port parameter.
    ''' </summary>
    Private Sub cmdTCPPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTCPPort.Click

        On Error GoTo L1
        Dim lsMsg As String = ""
        Dim lsValue As String = ""

        If frmANumKey.ShowInput2(lsValue, "請輸入TCP連接埠號", "") = False Then GoTo L0

        lsValue = Trim(lsValue)

        If Not goFC.SetParamValue("UCard_TCPPort", lsValue) Then
            lsMsg = "設定參數錯誤(UCard_TCPPort) "
            frmMsg.ShowMsg(lsMsg, "", False)
        Else
            mvTCPPort = lsValue
            txtTCPPort.Text = mvTCPPort
        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmUCardPay3_cmdTCPPort_Click")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Same flow for the store ID; here the value is saved as typed, while initForm passes it
    ''' through FixLenRightWith0 on the next load.
    ''' </summary>
    Private Sub cmdTMLocationID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTMLocationID.Click
        On Error GoTo L1
        Dim lsMsg As String = ""
        Dim lsValue As String = ""


        If frmANumKey.ShowInput2(lsValue, "請輸入特店店號代碼", "") = False Then GoTo L0

        lsValue = Trim(lsValue)

        ' The message text names this parameter so the operator can tell which save failed.
        If Not goFC.SetParamValue("UCard_StoreID", lsValue) Then
            lsMsg = "設定參數錯誤(UCard_StoreID) "
            frmMsg.ShowMsg(lsMsg, "", False)
        Else
            txtTMLocationID.Text = lsValue
            mvUCardStoreID = lsValue
        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmUCardPay2_cmdTMLocationID_Click")
        Resume L0
        Resume Next

    End Sub


    ''' <summary>
    ''' Writes a template parameter file whose bracketed placeholders are later replaced by
    ''' cmdSaveCMASxml_Click; the StreamWriter created with False overwrites any existing file.
    ''' </summary>
    Private Sub GenICERINIxml(ByVal psFileName As String)
        On Error GoTo L1
        Dim loSW As IO.StreamWriter
        Dim lsMsg As String

        ' The template is written in UTF-8, which matches the encoding cmdSaveCMASxml_Click uses
        ' to read it back.
        loSW = New IO.StreamWriter(psFileName, False, System.Text.Encoding.UTF8)

        lsMsg = ""
        lsMsg = "<?xml version=" & QuotStrDQ("1.0") & " encoding=" & QuotStrDQ("UTF-8") & " standalone=" & QuotStrDQ("yes") & "?>"
        lsMsg = lsMsg & vbCrLf & "<TransXML>"
        lsMsg = lsMsg & vbCrLf & "  <LogFlag>1</LogFlag>"
        lsMsg = lsMsg & vbCrLf & "  <DLLVersion>2</DLLVersion>"
        lsMsg = lsMsg & vbCrLf & "  <TCPIPTimeOut>10</TCPIPTimeOut>"
        lsMsg = lsMsg & vbCrLf & "  <LogCnt>30</LogCnt>"
        ' The bracketed names must match the Replace calls in cmdSaveCMASxml_Click exactly; a
        ' placeholder that does not match stays in the output as literal text.
        lsMsg = lsMsg & vbCrLf & "  <ComPort>[UCardPort]</ComPort>"
        lsMsg = lsMsg & vbCrLf & "  <ECC_IP>[UCard_TCPHostIP]</ECC_IP>"
        lsMsg = lsMsg & vbCrLf & "  <ECC_Port>[UCard_TCPPort]</ECC_Port>"
        lsMsg = lsMsg & vbCrLf & "  <ICER_IP>[UCard_TCPHostIP]</ICER_IP>"
        lsMsg = lsMsg & vbCrLf & "  <ICER_Port>[UCard_TCPPort]</ICER_Port>"
        lsMsg = lsMsg & vbCrLf & "  <CMAS_IP>[UCard_TCPHostIP]</CMAS_IP>"
        lsMsg = lsMsg & vbCrLf & "  <CMAS_Port>[UCard_TCPPort]</CMAS_Port>"
        lsMsg = lsMsg & vbCrLf & "  <TMLocationID>[UCard_StoreID]</TMLocationID>"
        lsMsg = lsMsg & vbCrLf & "  <TMID>01</TMID>"
        lsMsg = lsMsg & vbCrLf & "  <TMAgentNumber>0001</TMAgentNumber>"
        lsMsg = lsMsg & vbCrLf & "  <LocationID>0</LocationID>"
        lsMsg = lsMsg & vbCrLf & "  <NewLocationID>0</NewLocationID>"
        lsMsg = lsMsg & vbCrLf & "  <SPID>0</SPID>"
        lsMsg = lsMsg & vbCrLf & "  <NewSPID>0</NewSPID>"
        lsMsg = lsMsg & vbCrLf & "  <Slot>11</Slot>"
        lsMsg = lsMsg & vbCrLf & "  <BaudRate>115200</BaudRate>"
        lsMsg = lsMsg & vbCrLf & "  <OpenCom>4</OpenCom>"
        lsMsg = lsMsg & vbCrLf & "  <MustSettleDate>10</MustSettleDate>"
        lsMsg = lsMsg & vbCrLf & "  <ReaderMode>1</ReaderMode>"
        lsMsg = lsMsg & vbCrLf & "  <BatchFlag>1</BatchFlag>"
        lsMsg = lsMsg & vbCrLf & "  <OnlineFlag>1</OnlineFlag>"
        lsMsg = lsMsg & vbCrLf & "  <ICERDataFlag>1</ICERDataFlag>"
        lsMsg = lsMsg & vbCrLf & "  <MessageHeader>99909020</MessageHeader>"
        lsMsg = lsMsg & vbCrLf & "  <DLLMode>0</DLLMode>"
        lsMsg = lsMsg & vbCrLf & "  <AutoLoadMode>1</AutoLoadMode>"
        lsMsg = lsMsg & vbCrLf & "  <MaxALAmt>1000</MaxALAmt>"
        lsMsg = lsMsg & vbCrLf & "  <Dev_Info>1122334455</Dev_Info>"
        lsMsg = lsMsg & vbCrLf & "  <TCPIP_SSL>1</TCPIP_SSL>"
        lsMsg = lsMsg & vbCrLf & "  <CMASAdviceVerify>0</CMASAdviceVerify>"
        lsMsg = lsMsg & vbCrLf & "  <AutoSignOnPercnet>0</AutoSignOnPercnet>"
        lsMsg = lsMsg & vbCrLf & "  <AutoLoadFunction>0</AutoLoadFunction>"
        lsMsg = lsMsg & vbCrLf & "  <VerificationCode>0</VerificationCode>"
        lsMsg = lsMsg & vbCrLf & "  <ReSendReaderAVR>0</ReSendReaderAVR>"
        lsMsg = lsMsg & vbCrLf & "  <XMLHeaderFlag>1</XMLHeaderFlag>"
        lsMsg = lsMsg & vbCrLf & "  <FolderCreatFlag>1</FolderCreatFlag>"
        lsMsg = lsMsg & vbCrLf & "  <BLCName>BLC02200A_121207.BIG</BLCName>"
        lsMsg = lsMsg & vbCrLf & "  <CMASMode>0</CMASMode>"
        lsMsg = lsMsg & vbCrLf & "  <POS_ID>0</POS_ID>"
        lsMsg = lsMsg & vbCrLf & "  <AdditionalTcpipData>0</AdditionalTcpipData>"
        lsMsg = lsMsg & vbCrLf & "  <PacketLenFlag>0</PacketLenFlag>"
        lsMsg = lsMsg & vbCrLf & "  <CRT_FileName>"
        lsMsg = lsMsg & vbCrLf & "  </CRT_FileName>"
        lsMsg = lsMsg & vbCrLf & "  <Key_FileName>"
        lsMsg = lsMsg & vbCrLf & "  </Key_FileName>"
        lsMsg = lsMsg & vbCrLf & "  <ICERFlowDebug>0</ICERFlowDebug>"
        lsMsg = lsMsg & vbCrLf & "</TransXML>"

        loSW.WriteLine(lsMsg)
        loSW.Close()

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("GenICERINIxml")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Generates the reader parameter file from a sample template: it picks the sample by mode,
    ''' creates it if missing, checks that the four settings are filled in, replaces the
    ''' placeholders and writes the result.
    ''' </summary>
    Private Sub cmdSaveCMASxml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveCMASxml.Click
        On Error GoTo L1
        On Error GoTo L1

        Dim lsMsg As String
        Dim lsTmp, lsSample, lsAns, lsFile As String
        Dim loSR As IO.StreamReader
        Dim loSW As IO.StreamWriter

        ' CMas and non-CMas modes use different sample files, but when a sample is missing both
        ' are generated from the same template.
        If mvUCard_CMas = "Y" Then
            lsSample = "C:\UDongle2\CMASINI_Sample.txt"
        Else
            lsSample = "C:\UDongle2\ICERINI_Sample.txt"
        End If

        '若無參數檔樣版就自己產生一個
        If Not FileExists(lsSample) Then
            ' DoEvents lets the file write finish before the file is checked for existence.
            GenICERINIxml(lsSample)
            DoEvents()
        End If

        lsFile = "C:\UDongle2\ICERINI.xml"

        ' Reached only if generating the sample also failed.
        If Not FileExists(lsSample) Then
            lsMsg = "找不到參數檔樣本,無法產生參數檔"
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If

        ' The old parameter file is deleted before the field checks, so if a field is missing no
        ' parameter file is left at all.
        If FileExists(lsFile) Then
            Kill(lsFile)
        End If

        ' Each empty setting stops the process with a prompt that uses that button's caption as
        ' the field name.
        If txtPort.Text = "" Then
            lsMsg = "請輸入" & cmdPortNo.Text
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If

        If txtTMLocationID.Text = "" Then
            lsMsg = "請輸入" & cmdTMLocationID.Text
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If

        If txtHostIP.Text = "" Then
            lsMsg = "請輸入" & cmdHostIP.Text
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If

        If txtTCPPort.Text = "" Then
            lsMsg = "請輸入" & cmdTCPPort.Text
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If

        ' The form is disabled while the file is built, and L0 turns it back on on every path
        ' after this point.
        Me.Enabled = False

        lsTmp = ""
        lsAns = ""

        ' The whole sample is read into one string, with every line ending in CrLf.
        loSR = New IO.StreamReader(FixPath(lsSample), System.Text.Encoding.UTF8)
        Do While Not (loSR.EndOfStream)
            lsTmp = lsTmp & loSR.ReadLine() & vbCrLf
        Loop

        loSR.Close()

        ' "USB" is written as port 0; otherwise the "COM" prefix is removed from the port name,
        ' so "COM3" gives "3" and "COM10" gives "10".
        If txtPort.Text = "USB" Then
            lsTmp = Replace(lsTmp, "[UCardPort]", "0")
        Else
            lsTmp = Replace(lsTmp, "[UCardPort]", Replace(txtPort.Text, "COM", "", 1, -1, CompareMethod.Text))
        End If
        ' Every occurrence of each placeholder is replaced, so host IP and TCP port fill all three
        ' of their IP and port entries.
        lsTmp = Replace(lsTmp, "[UCard_StoreID]", txtTMLocationID.Text)
        lsTmp = Replace(lsTmp, "[UCard_TCPHostIP]", txtHostIP.Text)
        lsTmp = Replace(lsTmp, "[UCard_TCPPort]", txtTCPPort.Text)

        ' The output overwrites the target in UTF-8.
        loSW = New IO.StreamWriter(lsFile, False, System.Text.Encoding.UTF8)
        loSW.WriteLine(lsTmp)

        loSW.Close()

        lsMsg = "已產生卡機參數檔:" & lsFile
        frmMsg.ShowMsg(lsMsg, "", False)

' Both streams are closed again under Resume Next, so a stream that was never opened or was
' already closed raises nothing.
L0:
        On Error Resume Next
        loSR.Close()
        loSW.Close()

        Me.Enabled = True
        Exit Sub
L1:
        ErrorProc("cmdSaveCMASxml_Click")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Request fields for WriteXMLFile, each written to a fixed tag only when it is non-empty:
    ''' MessageType to T0100, ProcessID to T0300, TxnAmt to T0400 (whole units, "00" appended),
    ''' TxnSeq to T1100, TxnTime to T1200, TxnDate to T1300, LCDControlFlag to T4108, PurseFlag to
    ''' T4830, QueryNo to T5594, HostSerialNo to T1101, BatchNO to T5501, TotalTxn to T5591 and
    ''' TotalAmt to T559201.
    ''' </summary>
    Public Structure udt_UCard_InData
        Public MessageType As String
        Public ProcessID As String
        Public TxnAmt As String
        Public TxnSeq As String
        Public TxnTime As String
        Public TxnDate As String
        Public LCDControlFlag As String
        Public PurseFlag As String
        Public QueryNo As String
        Public BatchNO As String
        Public HostSerialNo As String
        Public TotalAmt As String
        Public TotalTxn As String
    End Structure

    ''' <summary>
    ''' Response fields filled by ReadXMLFile and ProcessErr. Every field is a String, so the
    ''' Boolean flags are stored as their text form, and the amount fields hold values already
    ''' divided by 100.
    ''' </summary>
    Public Structure udt_UCard_OutData
        Public DeviceID As String
        Public CardNo As String
        Public BeforeAmt As String
        Public TxnAmt As String
        Public Balance As String
        Public TxnSeq As String
        ''' <summary>
        ''' Reset to False at the start of ReadXMLFile and not set to True anywhere in this class;
        ''' success is judged by ErrCode = "0".
        ''' </summary>
        Public TxnOK As String
        Public ErrMsg As String
        Public ErrCode As String
        ''' <summary>
        ''' Set from T0212: False only when the tag value is exactly "0".
        ''' </summary>
        Public AuotAddAmt As String
        Public AddAmt As String
        ''' <summary>
        ''' CardLog and CArdLog2 come from T554802 and T554805, or from slices of QueryData for
        ''' non-296000 transactions, and end up in the LogData and AddAmtLog columns.
        ''' </summary>
        Public CardLog As String
        Public CArdLog2 As String
        Public AddAmtLog As String
        Public LockLog As String
        Public QueryData As String
        Public UCardData As String
        Public ValidDate As String
        Public BatchNO As String
        Public HostSerialNo As String
        ''' <summary>
        ''' The LastDeduct_ and LastAddAmt_ fields are filled only for transaction type 296000, from
        ''' fixed offsets in the query records.
        ''' </summary>
        Public LastDeduct_Time As String
        Public LastDeduct_TxnAmt As String
        Public LastDeduct_Balance As String
        Public LastDeduct_BalanceB As String
        Public LastAddAmt_Time As String
        Public LastAddAmt_TxnAmt As String
        Public LastAddAmt_Balance As String
        Public LastAddAmt_BalanceB As String
        Public LockCardLog As String
        ''' <summary>
        ''' RetryFlag is set for API code -125 and RetryFlag2 for reader codes 6201 to 6208, both
        ''' inside ProcessErr.
        ''' </summary>
        Public RetryFlag As String
        Public RetryFlag2 As String
        Public PrintCardNo As String
        Public PrintCardNo2 As String
        ''' <summary>
        ''' Both carrier IDs joined with "||" and copied to INVE_CARRIER_ID on a successful
        ''' deduction.
        ''' </summary>
        Public CarrierID As String
        Public RPN As String
        Public SettlementCode As String
        Public SettlementStatus As String
    End Structure

End Class
