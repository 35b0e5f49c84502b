' Point-of-sale routines for members, coupons and points. Most of them fill a UDT_CTK request,
' pass it to ProcCTK, split the comma-separated RMSG reply, show the outcome with frmMsg and store
' the remote transaction id in VCardLog through DRADAVEX_WriteVcardLog. Voiding a check runs
' HIQbm_VoidCheckItem over its ORDERI rows. It reverses each coupon purchase, coupon redemption
' and point deduction through HIQbm_CouponSendCancel, DRADAVEX_CouponProcess and HIQbm_PointADD,
' and each of these adds a new VCardLog row and relabels the original row found by its TxnDept.
' The picker helpers open their own FitsConnection from a parameter or a built-in connection
' string, while the other queries use the shared goFC connection. Every routine uses On Error GoTo
' PROC_ERR, so an error goes to ErrorProc and the caller gets whatever return value was held at
' that moment.
Imports C1.Win.C1FlexGrid
Imports System.IO
Module bmDRADAVEX
    Public Function DRADAVEX_getOCheckServID(ByVal psPayType As String) As String
        On Error GoTo PROC_ERR

        Dim sSelectSQL, sRetCode, sRetValue, sEmpCode, sEmpName As String
        Dim vRS As FitsRS
        Dim gvSYS_DB As FitsConnection
        Dim sCNN As String
        ' Empty is also what the caller gets when a picker is cancelled or an error occurs,
        ' because both of those paths leave without assigning the result again.
        DRADAVEX_getOCheckServID = ""

        'EHRMS
        sCNN = "Provider=SQLOLEDB.1;Password=<password>;Persist Security Info=True;User ID=POS;Initial Catalog=Switch;Data Source=192.168.1.72"
        ' Param DRADAVEX_ServIDCnt, when set, is the connection string used instead.
        Dim sParamCnt As String = ""
        ' Only a non-blank value overrides the built-in string, and it is trimmed first; a missing
        ' or whitespace-only parameter keeps the default.
        If GetParamValue("DRADAVEX_ServIDCnt", sParamCnt) AndAlso Trim(sParamCnt) <> "" Then sCNN = Trim(sParamCnt)
        gvSYS_DB = New FitsConnection(sCNN)

        vSQL = "select DEPARTMENT_CODE, DEPARTMENT_CNAME"
        vSQL = vSQL & " from eHRMS_Dept_POS"
        vRS = gvSYS_DB.Execute(vSQL)
        ' The department code picked here is the filter for the employee query below; a False
        ' result, such as a cancelled choice, exits with the empty result.
        If Not frmCombo.PickRST(vRS, sRetCode, sRetValue, _T("代碼"), _T("部門名稱")) Then
            Exit Function
        End If

        vSQL = "select EMPLOYEE_NO, EMPLOYEE_CNAME"
        vSQL = vSQL & " from eHRMS_EMP_POS"
        ' The employee list is narrowed to the department picked above.
        vSQL = vSQL & " where DEPARTMENT_CODE = " & QuotStr(sRetCode)
        vRS = gvSYS_DB.Execute(vSQL)
        If Not frmCombo.PickRST(vRS, sEmpCode, sEmpName, _T("代碼"), _T("員工名稱")) Then
            Exit Function
        End If

        ' Example: department D01 and employee 1234 give "D01/1234".
        DRADAVEX_getOCheckServID = sRetCode & "/" & sEmpCode


' Normal completion also falls through to this label, so the value assigned above is what the
' caller receives.
PROC_EXIT:
        On Error Resume Next
        Return DRADAVEX_getOCheckServID

PROC_ERR:
        ' ErrorProc gets the routine name, then control returns through PROC_EXIT with the current
        ' return value.
        ErrorProc("DRADAVEX_getOCheckServID")
        GoTo PROC_EXIT
        Resume Next

    End Function

    ''' <summary>
    ''' Lets the cashier pick an affiliated company and returns the first column of the chosen row
    ''' (VAT_Number), or an empty string on cancel or error.
    ''' </summary>
    Public Function DRADAVEX_getCompanyID(ByVal psPayType As String) As String
        On Error GoTo PROC_ERR

        Dim sSelectSQL, sRetCode, sRetName As String
        Dim vRS As FitsRS
        Dim vCMYId As FitsConnection
        Dim sCNN As String
        DRADAVEX_getCompanyID = ""
        'EHRMS
        sCNN = "Provider=SQLOLEDB.1;Password=<password>;Persist Security Info=True;User ID=POS;Initial Catalog=Switch;Data Source=192.168.1.72"
        ' Param DRADAVEX_CompanyCnt, when set, is the connection string used instead.
        Dim sParamCnt As String = ""
        ' As with the other pickers, a non-blank trimmed parameter replaces the built-in
        ' connection string.
        If GetParamValue("DRADAVEX_CompanyCnt", sParamCnt) AndAlso Trim(sParamCnt) <> "" Then sCNN = Trim(sParamCnt)
        vCMYId = New FitsConnection(sCNN)

        vSQL = "select VAT_Number, CMY_Name"
        vSQL = vSQL & " from Affiliated_CMY"
        vRS = vCMYId.Execute(vSQL)
        ' sRetName takes the first result slot, which is paired with VAT_Number and the 代碼 title,
        ' and it is the value returned; sRetCode receives the company name.
        If Not frmCombo.PickRST(vRS, sRetName, sRetCode, _T("代碼"), _T("公司名稱")) Then
            Exit Function
        End If

        DRADAVEX_getCompanyID = sRetName

PROC_EXIT:
        On Error Resume Next
        Return DRADAVEX_getCompanyID

PROC_ERR:
        ErrorProc("DRADAVEX_getCompanyID")
        GoTo PROC_EXIT
        Resume Next

    End Function
    'QueryCardNbr
    Public Function DRADAVEX_QryCardNbr(ByVal psMobile As String, ByRef psCardNbr As String) As Boolean
        ' Looks up a member card number by mobile number on its own connection. It returns True
        ' and fills psCardNbr only when a row exists; if several rows share the mobile, the first
        ' row returned is used.
        On Error GoTo PROC_ERR
        Dim vRS As FitsRS
        Dim sCNN As String
        DRADAVEX_QryCardNbr = False
        Dim vCard As FitsConnection

        sCNN = "Provider=SQLOLEDB.1;Password=<password>;Persist Security Info=True;User ID=POS;Initial Catalog=Switch;Data Source=192.168.1.48"
        ' Param DRADAVEX_CardNbrCnt, when set, is the connection string used instead.
        Dim sParamCnt As String = ""
        ' A non-blank trimmed DRADAVEX_CardNbrCnt value replaces the built-in string.
        If GetParamValue("DRADAVEX_CardNbrCnt", sParamCnt) AndAlso Trim(sParamCnt) <> "" Then sCNN = Trim(sParamCnt)
        vCard = New FitsConnection(sCNN)

        vSQL = "select card_nbr, local_name, mobile, member_id "
        vSQL = vSQL & " from Member_Data"
        vSQL = vSQL & " where mobile = " & QuotStr(psMobile)
        vRS = vCard.Execute(vSQL)
        ' No member for this mobile: the function returns False and leaves psCardNbr as the caller
        ' passed it.
        If vRS.EOF Then
            Exit Function
        End If

        ' Appending "" forces a string result before it is stored in the ByRef argument.
        psCardNbr = vRS("card_nbr") & ""
        DRADAVEX_QryCardNbr = True

PROC_EXIT:
        On Error Resume Next
        Return DRADAVEX_QryCardNbr

PROC_ERR:
        ErrorProc("DRADAVEX_QryCardNbr")
        GoTo PROC_EXIT
        Resume Next

    End Function
    ''' <summary>
    ''' Writes two JSON files under C:\CTK for a cancelled check: S123Pay.txt with one
    ''' tool_id/payment_amount entry and S123Product.txt with one product entry. Nothing happens if
    ''' C:\CTK is missing. Both old files are deleted before the check number is tested, so a blank
    ''' check number leaves neither file behind.
    ''' </summary>
    Public Sub WriteS123CancelFile(ByVal psCheckNo As String, ByVal psCheckAmt As Integer)
        On Error GoTo PROC_ERR

        Dim DPath, DPayFile, DProductFile, s As String
        Dim vRS As FitsRS
        Dim sCard, sProduct, sProductDetail, dDiscount, sVipNo As String
        Dim dPrice, dqty As Decimal
        Dim bfirst As Boolean
        Dim iCheckAmt As Integer
        Dim checkdiscount As Integer

        iCheckAmt = psCheckAmt
        DPath = "C:\CTK"
        If Not IO.Directory.Exists(DPath) Then
            Exit Sub
        End If
        DPayFile = AddBackslash(DPath, "\") & "S123Pay.txt"
        DProductFile = AddBackslash(DPath, "\") & "S123Product.txt"
        ' Stale files from an earlier check are removed so they are not left for the reader when
        ' this call fails or exits early.
        If FileExists(DPayFile) Then
            File.Delete(DPayFile)
        End If
        If FileExists(DProductFile) Then
            File.Delete(DProductFile)
        End If

        If psCheckNo = "" Then
            Exit Sub
        End If

        goFC.Execute("")
        sCard = ""
        sProduct = ""
        sProductDetail = ""
        dqty = 0

        checkdiscount = 0

        ' Only open rows (opdate is null) of this check are read, in rno order.
        goFC.SQL = "select * from orderi where opdate is null " & _
                               " and refcheckno = " & QuotStr(psCheckNo) & " order by rno "
        vRS = goFC.Execute()
        Do While Not vRS.EOF
            s = vRS("ItemName")
            ' Each 健康幣抵扣 row adds its Amt to checkdiscount, which is then added to the check
            ' amount below.
            If s = "健康幣抵扣" Then
                checkdiscount = checkdiscount + Val(vRS("Amt"))
            End If

            vRS.MoveNext()
        Loop

        sProduct = "01000000"

        ' Example: iCheckAmt 900 and 健康幣抵扣 rows whose Amt totals -100 give a payment_amount of
        ' 800.
        dqty = iCheckAmt + checkdiscount

        If sCard <> "" Then
            sCard &= ","
        End If
        ' sCard is empty at this point, so the file holds a one-element array such as
        ' [{"tool_id":"01000000","payment_amount":"800"}], with the amount written through
        ' QuotDStr.
        sCard &= "{" & QuotDStr("tool_id") & ":" & QuotDStr(sProduct)
        sCard &= "," & QuotDStr("payment_amount") & ":" & QuotDStr(dqty)
        sCard &= "}"

        If sCard <> "" Then
            WriteText("[" & sCard & "]", DPayFile)
        End If

        sProduct = ""
        sProductDetail = "消費金額"
        dPrice = 1
        ' The product entry uses the check amount before the deduction, and checkdiscount is
        ' reused to hold that same amount for Unit_price.
        dqty = CDec(iCheckAmt)
        sVipNo = "001"
        checkdiscount = dqty
        If sProduct <> "" Then
            sProduct &= ","
        End If
        ' The numeric fields are appended without QuotDStr, e.g.
        ' {"Product_no":"001","Amount_of_goods":1,"sum":900,"Unit_price":900,"Taxable":"1"}.
        sProduct &= "{" & QuotDStr("Product_no") & ":" & QuotDStr(sVipNo)
        sProduct &= "," & QuotDStr("Amount_of_goods") & ":" & dPrice
        sProduct &= "," & QuotDStr("sum") & ":" & dqty
        sProduct &= "," & QuotDStr("Unit_price") & ":" & checkdiscount
        sProduct &= "," & QuotDStr("Taxable") & ":" & QuotDStr("1")
        sProduct &= "}"

        If sProduct <> "" Then
            WriteText("[" & sProduct & "]", DProductFile)
        End If

PROC_EXIT:
        On Error Resume Next
        Return

PROC_ERR:
        ErrorProc(gPOSID & "_WriteS123CancelFile")
        GoTo PROC_EXIT
        Resume Next

    End Sub

    ''' <summary>
    ''' Voids a check on the S123 side, then queries the member and shows the name, number, mobile,
    ''' point balance and the day's local sales. Nothing is sent unless both a check number and a
    ''' card number are given.
    ''' </summary>
    Public Sub CancelDataToS123(ByVal psCheckNo As String, ByVal psCheckAmt As String, _
                                  ByVal psPointDiscount As String, ByVal psCardNo As String, _
                                  ByVal psRedeemPoint As String, ByVal psOPDate As String, ByVal psPOSID As String)
        On Error GoTo PROC_ERR
        Dim gvCTK, uCTK As UDT_CTK
        Dim sErrMsg, sCancelFlag As String

        Dim sReplys() As String
        If psCheckNo = "" Then
            Exit Sub
        End If
        If psCardNo = "" Then
            Exit Sub
        End If

        sCancelFlag = "N"

        uCTK.TKAPID = "S123"
        uCTK.TxnType = "voidtxn "
        ' TKNo carries card, amount, check, opdate, POS ID twice and the flag N. Example: card C1,
        ' amount 900, check 0012, opdate D, POS P1 give "C1,900,0012,D,P1,P1,N".
        uCTK.TKNo = psCardNo & "," & psCheckAmt & "," + psCheckNo + "," + psOPDate + "," + psPOSID + "," + psPOSID + "," + sCancelFlag
        uCTK.CALL_TIME_OUT = 30

        If Not ProcCTK(uCTK) Then
            ' A failure whose CTK_RCode is four spaces is not reported, and the flow goes on to
            ' the member query; any other failure code shows the error and stops.
            If uCTK.CTK_RCode <> "    " Then
                sErrMsg = uCTK.ErrorMsg & vbCrLf & "帳單作廢後,發動健康幣返還與沖正失敗" & vbCrLf & "請與資訊單位聯繫"
                frmMsg.ShowMsg(sErrMsg)
                Exit Sub
            End If


        End If


        ' The member query also runs after a failure that carried the blank return code above.
        uCTK.TKAPID = "S123"
        uCTK.TxnType = "vipquery"
        uCTK.TKNo = psCardNo + ",C"
        uCTK.CALL_TIME_OUT = 30

        If Not ProcCTK(uCTK) Then
            frmMsg.ShowMsg(uCTK.ErrorMsg)
            Exit Sub
        End If


        ' The reply is read by position: field 1 member number, 2 mobile, 3 member name, 4 point
        ' balance. A reply with fewer than five fields raises an index error that ends in
        ' ErrorProc.
        sReplys = Split(uCTK.RMSG, ",")
        sErrMsg = "會員 : " & sReplys(3) & vbCrLf
        sErrMsg &= "會員編號 : " & sReplys(1) & vbCrLf
        sErrMsg &= "手機號碼 : " & sReplys(2) & vbCrLf & vbCrLf
        sErrMsg &= "退貨作業完成 " & vbCrLf & vbCrLf
        sErrMsg &= "健康幣餘額 : " & sReplys(4) & vbCrLf
        ' The day's sales are summed locally for the member number taken from reply field 1.
        sErrMsg &= "當日消費付款金額 : " & getVIPDaySales(sReplys(1)) & vbCrLf

        frmMsg.ShowMsg(sErrMsg)
PROC_EXIT:
        On Error Resume Next
        Return

PROC_ERR:
        ErrorProc(gPOSID & "_CancelDataToS123")
        GoTo PROC_EXIT
        Resume Next
    End Sub

    ''' <summary>
    ''' Sums CheckAmt of the open OCHECK rows (opdate is null) for one member. It returns 0 for an
    ''' empty member number and otherwise passes the sum as text to ValFS.
    ''' </summary>
    Public Function getVIPDaySales(ByVal psVipNo As String) As Decimal
        On Error GoTo PROC_ERR

        Dim vRS As FitsRS
        Dim pCheckAmt As Decimal = 0
        Dim vSQL As String

        If psVipNo = "" Then
            Return 0
        End If

        vSQL = "Select Sum(CheckAmt) as checkamt "
        vSQL &= " From OCHECK "
        vSQL &= " Where opdate is null "
        vSQL &= "   and VIPNo = " & QuotStr(psVipNo)

        vRS = goFC.Execute(vSQL)
        ' An aggregate without GROUP BY returns one row even when nothing matches; in that case
        ' the sum is NULL and reaches ValFS as an empty string.
        If vRS.EOF Then
            Return 0
        End If
        pCheckAmt = ValFS(vRS("checkamt") & "")

        Return pCheckAmt


PROC_EXIT:
        On Error Resume Next
        ' Reached only through the error path, where the function variable has not been assigned
        ' and is still 0.
        Return getVIPDaySales

PROC_ERR:
        ErrorProc("getVIPDaySales")
        GoTo PROC_EXIT
        Resume Next
    End Function
    '會員資料查詢輸入
    Public Function DRADAVEXVoidCheckItem(ByVal psCheckNo As String) As Boolean
        ' Scans the check's ORDERI rows for stored-value top-ups, 健康幣抵扣 deductions and T00Y/T00N
        ' service types, then tells the cashier what needs reversing. Only the stored-value case
        ' starts a reversal, through VoidVCardByCheck after confirmation; the other cases only
        ' show messages. Returns False when the cashier declines, and True otherwise, even if the
        ' reversal fails.
        DRADAVEXVoidCheckItem = False
        On Error GoTo PROC_ERR
        Dim bStoredCash, bServCard, bOntop, bTKbarcode, loyaltyTX As Boolean
        Dim vRS As FitsRS
        Dim sTypeNo, sCheckNo, sServType, sPayType, sMsg As String

        bStoredCash = False
        bOntop = False
        loyaltyTX = False
        bServCard = False
        bTKbarcode = False

        sCheckNo = psCheckNo
        ' Reads every row of the check, including rows whose opdate is set.
        vSQL = "Select ItemName, ServType FROM ORDERI "
        vSQL = vSQL & "WHERE RefCheckNo = " & QuotStr(sCheckNo)
        vRS = goFC.Execute(vSQL)
        Do While Not vRS.EOF
            sTypeNo = vRS("ItemName")
            ' Only these two exact item names set flags; other names leave them unchanged.
            Select Case sTypeNo
                Case "儲值卡加值"
                    bStoredCash = True
                Case "健康幣抵扣"
                    bServCard = True
            End Select
            sServType = vRS("ServType")
            Select Case sServType
                Case "T00Y"
                    bOntop = True
                Case "T00N"
                    bOntop = True
            End Select
            vRS.MoveNext()
        Loop


        vSQL = "Select * FROM OCHECK "
        vSQL = vSQL & "WHERE CheckNo = " & QuotStr(sCheckNo)

        vRS = goFC.Execute(vSQL)
        ' The OCHECK row is read without an EOF check; a PayAmt2 other than "0" marks a
        ' stored-card payment.
        If vRS("PayAmt2") <> "0" Then
            bTKbarcode = True
        End If

        ' A top-up chooses the message when both apply; in either case there is one confirmation
        ' and one VoidVCardByCheck call.
        If bStoredCash Or bTKbarcode Then
            If bStoredCash Then
                sMsg = "有儲值卡加值, 請確定是否要發動儲值卡沖正(加值取消)作業, 請準備好手機 QRCode"
            Else
                sMsg = "有儲值卡付款作業, 請確定是否要發動儲值卡退貨作業, 請準備好手機 QRCode" & vbCrLf & vbCrLf
                sMsg &= "本次消費的健康幣積點取消作業請至後臺調整"
            End If


            If Not frmSure.ShowMsg(sMsg) Then
                Exit Function
            End If

            ' A failed reversal is only shown on screen; the function still continues and returns
            ' True.
            If Not VoidVCardByCheck(psCheckNo) Then
                sMsg = "沖正失敗"
                frmMsg.ShowMsg(sMsg)
            End If


        End If

        If bOntop Then
            sMsg = "有墨攻禮券, 完成作廢請手動取消墨攻禮券"
            frmMsg.ShowMsg(sMsg)
        End If

        If loyaltyTX Then
            sMsg = "有TK禮券, 完成作廢後, 請至BHQ票券後台執行取銷作業"
            frmMsg.ShowMsg(sMsg)
        End If

        ' This only informs the cashier; no point reversal is started in this routine.
        If bServCard Then
            sMsg = "本交易有健康幣抵扣 , " & vbCrLf
            sMsg &= "系統將自動沖正加回抵扣的健康幣 , " & vbCrLf
            sMsg &= "因為本筆交易所產生的健康幣贈送也會取消, " & vbCrLf
            sMsg &= "如果有錯誤訊息出現, 可能是贈送的健康幣已經被使用無法沖正" & vbCrLf
            sMsg &= "請與後臺確認沖正餘額不足問題"
            frmMsg.ShowMsg(sMsg)
        End If

        DRADAVEXVoidCheckItem = True


PROC_EXIT:
        On Error Resume Next
        Return DRADAVEXVoidCheckItem

PROC_ERR:
        ErrorProc("DRADAVEXVoidCheckItem")
        GoTo PROC_EXIT
        Resume Next
    End Function
    '帳單作廢後寫入沖正資料 for Vcardlog
    Private Function VoidVCardByCheck(ByVal psCheckNo As String) As Boolean
        ' Reverses the stored-value transaction of a voided check. It takes the check's VCardLog
        ' row of TxnType 81 or 86 whose Remark does not contain 作廢, builds an SVC request from it
        ' and sends it with ProcSVC. Returns True only when ProcSVC succeeds, and then logs the
        ' card number and point balance.
        On Error GoTo PROC_ERR
        Dim vRS As FitsRS
        Dim sTemp, sMsg As String
        Dim sTransType
        VoidVCardByCheck = False
        Dim uVCR_IN As UDT_SVC_InData
        Dim uVCR_OUT As UDT_SVC_OutData

        ' SVC_DIR is only checked and reported; a directory that does not exist shows a message
        ' but does not stop the reversal.
        If Not GetParamValue("SVC_DIR", sTemp) Then
            sTemp = ""
        Else
            sTemp = UCase(sTemp)
            If Not DirExists(sTemp) Then
                sMsg = "SVC_DIR參數設定錯誤, 目錄不存在:" & sTemp
                frmMsg.ShowMsg(sMsg)
            End If
        End If
        Dim vSvcType
        If Not GetParamValue("SVCTYPE", vSvcType) Then
            vSvcType = ""
        Else
            vSvcType = UCase(vSvcType)
        End If

        vSQL = " Select * "
        vSQL = vSQL & " From VCardLog "
        vSQL = vSQL & " Where refCheckNo = " & QuotStr(psCheckNo)
        ' AND binds tighter than OR, so the filter reads (this check, type 81, not voided) OR
        ' (this check, type 86, not voided). When both exist, only the first row returned is
        ' reversed.
        vSQL = vSQL & " and TxnType = '81' and Remark NOT LIKE '%作廢%' "
        vSQL = vSQL & " or refCheckNo = " & QuotStr(psCheckNo)
        vSQL = vSQL & " and TxnType = '86' and Remark NOT LIKE '%作廢%'"

        vRS = goFC.Execute(vSQL)
        If vRS.EOF Then
            Exit Function
        End If

        sTransType = vRS("TxnType") & ""
        ' The logged Remark is sent as ROC; an empty one stops the reversal below with 無調閱編號.
        uVCR_IN.ROC = vRS("Remark") & ""
        uVCR_IN.CardType = "82"
        uVCR_IN.CouponID = gvSVC_CouponID


        uVCR_IN.CheckNo = psCheckNo
        uVCR_OUT.CheckNo = uVCR_IN.CheckNo

        ' A logged type 86 is sent as TransType 85, while type 81 falls to Case Else and is sent
        ' as 82.
        Select Case sTransType
            Case "86"
                uVCR_IN.TransType = "85"

            Case "92", "93"
                uVCR_IN.TransType = "85"
            Case Else
                uVCR_IN.TransType = "82"

        End Select

        If uVCR_IN.ROC = "" Then
            sMsg = "無調閱編號"
            frmMsg.ShowMsg(sMsg)
            Exit Function
        End If

        ' ProcSVC fills uVCR_OUT, whose CardNo and BalPoint go into the log line below.
        If Not ProcSVC(uVCR_IN, uVCR_OUT) Then
            sMsg = "沖正作業失敗!!"
            frmMsg.ShowMsg(sMsg)
            Exit Function
        End If

        sMsg = "卡號: " & uVCR_OUT.CardNo & "=>" & " 沖正, 點數餘額: " & uVCR_OUT.BalPoint
        WriteLog(sMsg)
        VoidVCardByCheck = True

PROC_EXIT:
        On Error Resume Next
        Return VoidVCardByCheck

PROC_ERR:
        ErrorProc("VoidVCardByCheck")
        GoTo PROC_EXIT
        Resume Next

    End Function
    ''' <summary>
    ''' Adds or updates VCardLog rows. With psProType ADD a new row is built from the arguments.
    ''' With UPDATE an earlier row is relabelled by one of four psTxnType cases, each matched on
    ''' TxnDept = psRMTID (核銷沖正 also matches CardNo). Any other psProType, or an UPDATE with an
    ''' unlisted psTxnType, writes nothing and still returns True.
    ''' </summary>
    Public Function DRADAVEX_WriteVcardLog(ByVal psTxnType As String, ByVal psCardNo As String, ByVal psCouponNo As String, ByRef psTicketQTY As String, _
                                      ByVal psTxnID As String, ByVal psTxnDept As String, ByVal psProType As String, ByVal psRMTID As String, _
                                      ByVal psTxnAmt As String, ByVal psCheckno As String) As Boolean
        On Error GoTo PROC_ERR

        DRADAVEX_WriteVcardLog = False
        Dim msg As String
        Dim vVCardLog As New VCardLog

        vVCardLog.TxnType = psTxnType
        ' Remark holds psCardNo (the member card) and CardNo holds psCouponNo; the void routines
        ' read the member back from Remark.
        vVCardLog.Remark = psCardNo
        vVCardLog.CardNo = psCouponNo
        vVCardLog.POSID = gPOSID

        ' psTicketQTY becomes the TxnPoint count, e.g. "3" gives 3.
        vVCardLog.TxnPoint = Convert.ToInt64(ValFS(psTicketQTY & ""))
        ' RefCheckNo comes from psTxnID and TxnDept from psTxnDept, which callers fill with the
        ' remote transaction id; later UPDATE calls and void lookups find this row by that
        ' TxnDept.
        vVCardLog.RefCheckNo = psTxnID
        vVCardLog.TxnDate = gOPDate
        vVCardLog.TxnDept = psTxnDept
        vVCardLog.UserID = gUserID
        vVCardLog.TxnAmt = ValFS(psTxnAmt & "")

        Select Case psProType
            Case "ADD"

                ' An AddNew failure is logged and returns False; the UPDATE branch has no such
                ' check and returns True whatever Execute does.
                If Not vVCardLog.AddNew(goFC) Then
                    msg = _T("扣抵票券作業, ") + psTxnID + ": " + "mmrm_tid:" + psTxnDept + _
                         _T(" :寫入 VcardLog失敗")

                    WriteLog(msg)
                    Exit Function
                End If

            Case "UPDATE"

                Select Case psTxnType
                    Case "核銷沖正"
                        ' The original redemption row for this coupon and remote id gets a new
                        ' TxnType and a Remark starting with 作廢, so lookups on TxnType 票券核銷 no
                        ' longer find it.
                        vSQL = "UPDATE VCARDLOG set TxnType = '票券核銷被沖正', Remark = " & QuotStr("作廢 :" & psCardNo)
                        vSQL = vSQL & " WHERE CardNo =" & QuotStr(psCouponNo)
                        vSQL = vSQL & " AND TxnDept = " & QuotStr(psRMTID)
                        goFC.Execute(vSQL)
                    Case "健康幣沖正"
                        vSQL = "UPDATE VCARDLOG set TxnType = '健康幣抵扣被沖正', Remark = " & QuotStr("作廢 :" & psCardNo)
                        vSQL = vSQL & " WHERE TxnDept =" & QuotStr(psRMTID)
                        vSQL = vSQL & " AND TxnType = '健康幣抵扣'"
                        goFC.Execute(vSQL)
                    Case "票券銷售沖正"
                        vSQL = "UPDATE VCARDLOG set TxnType = '票券購買被沖正', Remark = " & QuotStr("作廢 :" & psCardNo)
                        vSQL = vSQL & " WHERE TxnDept =" & QuotStr(psRMTID)
                        vSQL = vSQL & " AND TxnType = '票券購買'"
                        goFC.Execute(vSQL)

                    Case "上傳交易明細取消"
                        ' The check number follows a backslash, e.g. "作廢 :C1\0012".
                        vSQL = "UPDATE VCARDLOG set TxnType = '上傳交易明細被取消', Remark = " & QuotStr("作廢 :" & psCardNo & "\" & psCheckno)
                        vSQL = vSQL & " WHERE TxnDept =" & QuotStr(psRMTID)
                        vSQL = vSQL & " AND TxnType = '上傳交易明細'"
                        goFC.Execute(vSQL)

                End Select

        End Select

        DRADAVEX_WriteVcardLog = True

PROC_EXIT:
        On Error Resume Next
        Return DRADAVEX_WriteVcardLog


PROC_ERR:
        ErrorProc("DRADAVEX_WriteVcardLog")
        GoTo PROC_EXIT
        Resume Next
    End Function


    ''' <summary>
    ''' Returns False and warns when an open ORDERI row of type 989 with non-zero QTY exists, so a
    ''' second store-wide discount coupon is refused. The query is not limited to one check: any
    ''' such open row blocks a new one.
    ''' </summary>
    Public Function DRADAVEX_CheckDiscoutRatio() As Boolean
        On Error GoTo PROC_ERR

        DRADAVEX_CheckDiscoutRatio = False
        Dim vRS As FitsRS
        Dim sMessage As String

        vRS = goFC.Execute("")
        goFC.SQL = "select * from orderi where opdate is null " & _
                                " and typeno = '989' and QTY <> '0' "
        vRS = goFC.Execute()
        If vRS.EOF Then
        Else
            sMessage = "已經有全館折扣類的票券, 無法重複使用"
            frmMsg.ShowMsg(sMessage)
            Exit Function
        End If

        DRADAVEX_CheckDiscoutRatio = True
PROC_EXIT:
        On Error Resume Next
        Return DRADAVEX_CheckDiscoutRatio
PROC_ERR:
        ErrorProc("DRADAVEX_CheckDiscoutRatio")
        GoTo PROC_EXIT
        Resume Next
    End Function


    ''' <summary>
    ''' Sends COUPREDM for one coupon and records it. psPayinfo "cancel" reverses a redemption, adds
    ''' a 票券沖正 row and relabels the original row whose TxnDept is psOld_RMM_TID; "normal" adds a
    ''' 票券核銷 row; any other value only sends the request. psCTK is ByRef, so the caller can read the
    ''' reply afterwards.
    ''' </summary>
    Public Function DRADAVEX_CouponProcess(ByVal psCardNo As String, ByVal psCouponNo As String, ByVal psTicketQTY As String, _
                                      ByRef psTxnID As String, ByVal psPayinfo As String, ByRef psCTK As UDT_CTK, ByVal psOld_RMM_TID As String) As Boolean

        On Error GoTo PROC_ERR
        DRADAVEX_CouponProcess = False
        Dim sCTK_Reply() As String
        Dim sMsg As String

        psCTK.TKAPID = "DRADAVEX2"
        psCTK.TxnType = "COUPREDM"
        psCTK.TKNo = psCardNo
        psCTK.CALL_TIME_OUT = 30
        psCTK.TKType = "C"
        psCTK.LINE_CardNo = psCouponNo
        psCTK.Quantity = psTicketQTY
        ' The caller's transaction id goes in LINE_PayInfo and the mode string in JKOS_PayInfo.
        psCTK.LINE_PayInfo = psTxnID
        psCTK.JKOS_PayInfo = psPayinfo

        If Not ProcCTK(psCTK) Then
            frmMsg.ShowMsg(psCTK.ErrorMsg)
            Exit Function
        End If

        ' Reply field 3 is the remote transaction id stored as TxnDept in the log rows; a reply
        ' with fewer than four fields raises an error that ends in ErrorProc.
        sCTK_Reply = Split(psCTK.RMSG, ",")


        Select Case psPayinfo

            Case "cancel"
                sMsg = vbCrLf & _T("票券沖正完成: ") & vbCrLf & vbCrLf
                sMsg = sMsg & psCTK.RMSG

                frmMsg.ShowMsg(sMsg)

                WriteAPLog(App.EXEName, _T("票券使用沖正完成"), psCouponNo + "\" + psCardNo + ":" + sCTK_Reply(3))

                ' A failed log write is only recorded with WriteAPLog; the remote operation has
                ' already succeeded, so the function still returns True.
                If Not DRADAVEX_WriteVcardLog("票券沖正", psCardNo, psCouponNo, psTicketQTY, psTxnID, sCTK_Reply(3), "ADD", sCTK_Reply(3), "", "") Then

                    WriteAPLog(App.EXEName, _T("沖正完成後寫入VcarLog 失敗"), psCouponNo + "\" + psCardNo)

                End If

                ' psOld_RMM_TID is the TxnDept of the original 票券核銷 row that gets relabelled.
                If Not DRADAVEX_WriteVcardLog("核銷沖正", psCardNo, psCouponNo, psTicketQTY, psTxnID, sCTK_Reply(3), "UPDATE", psOld_RMM_TID, "", "") Then

                    WriteAPLog(App.EXEName, _T("沖正完成更新原交易VcarLog核銷資料失敗"), psCouponNo + "\" + psCardNo)

                End If

            Case "normal"

                WriteAPLog(App.EXEName, _T("票券核銷完成"), psCouponNo + "\" + psCardNo)

                If Not DRADAVEX_WriteVcardLog("票券核銷", psCardNo, psCouponNo, psTicketQTY, psTxnID, sCTK_Reply(3), "ADD", sCTK_Reply(3), "", "") Then
                    WriteAPLog(App.EXEName, _T("核銷完成後寫入VcarLog 失敗"), psCouponNo + "\" + psCardNo)
                End If


        End Select
        DRADAVEX_CouponProcess = True
PROC_EXIT:
        On Error Resume Next
        Return DRADAVEX_CouponProcess
PROC_ERR:
        ErrorProc("DRADAVEX_CouponProcess")
        GoTo PROC_EXIT
        Resume Next
    End Function

    ''' <summary>
    ''' Adds points through POINTADD. Messages, logging and VCardLog rows exist only for
    ''' psFunctionType 沖正, where the original 健康幣抵扣 row found by psRMM_TID is relabelled 健康幣抵扣被沖正.
    ''' Other types just return the call's result. Errors are logged as DRADAVEX_PointCancel.
    ''' </summary>
    Public Function HIQbm_PointADD(ByVal psCardNo As String, ByVal psPointTxnID As String, ByVal psPointCode As String, ByVal psPointQTY As String, ByVal psExpireDate As String, ByVal psTxnID As String, ByRef psuCTK As UDT_CTK, ByRef psNote As String, ByVal psFunctionType As String, ByVal psRMM_TID As String) As Boolean
        On Error GoTo PROC_ERR

        HIQbm_PointADD = False
        Dim sMsg As String
        Dim sCTK_Reply() As String

        psuCTK.LINE_PayInfo = ""
        psuCTK.TKAPID = "DRADAVEX2"
        psuCTK.TxnType = "POINTADD"
        ' The payload order is C, card, point txn id, point code, quantity, expiry, txn id, note,
        ' e.g. "C,M1,T1,Hi-QPoint001,50,<expiry>,T1,-".
        psuCTK.LINE_PayInfo = "C," & psCardNo & "," & psPointTxnID & "," & psPointCode & "," & _
                                                         psPointQTY & "," & psExpireDate & "," & psTxnID & "," & psNote
        psuCTK.CALL_TIME_OUT = 30

        If Not ProcCTK(psuCTK) Then
            Select Case psFunctionType
                Case "沖正"
                    sMsg = vbCrLf & "健康幣沖正作業發動失敗" & vbCrLf & vbCrLf
                    sMsg = sMsg & "請重新操作, 錯誤訊息 : " & vbCrLf & vbCrLf
                    sMsg = sMsg & psuCTK.ErrorMsg

                    frmMsg.ShowMsg(sMsg)

                    WriteAPLog(App.EXEName, "沖正健康幣CTK錯誤", psRMM_TID + "\" + psCardNo)
            End Select
            Exit Function
        End If

        Select Case psFunctionType

            Case "沖正"
                sMsg = vbCrLf & " 健康幣沖正 : " & psPointQTY & vbCrLf & vbCrLf
                sMsg = sMsg & " 健康幣沖正成功" & vbCrLf & vbCrLf
                sMsg = sMsg & psuCTK.RMSG

                frmMsg.ShowMsg(sMsg)

                WriteAPLog(App.EXEName, _T("健康幣沖正成功"), psCardNo + "\" + psPointQTY)

                sCTK_Reply = Split(psuCTK.RMSG, ",")
                ' The new row takes reply field 2 as RefCheckNo and field 3 as TxnDept.
                If Not DRADAVEX_WriteVcardLog("健康幣沖正", psCardNo, "HI-QPoint001", psPointQTY, sCTK_Reply(2), sCTK_Reply(3), "ADD", sCTK_Reply(3), "", "") Then

                    WriteAPLog(App.EXEName, _T("健康幣沖正完成後寫入VcarLog 失敗"), psCardNo + "\" + psPointQTY)

                End If

                If Not DRADAVEX_WriteVcardLog("健康幣沖正", psCardNo, "HI-QPoint001", psPointQTY, psPointTxnID, sCTK_Reply(3), "UPDATE", psRMM_TID, "", "") Then

                    WriteAPLog(App.EXEName, _T("沖正完成更新原交易VcarLog核銷資料失敗"), psRMM_TID + "\" + psPointQTY)
                End If

        End Select

        HIQbm_PointADD = True
PROC_EXIT:
        On Error Resume Next
        Return HIQbm_PointADD

PROC_ERR:
        ErrorProc("DRADAVEX_PointCancel")
        GoTo PROC_EXIT
        Resume Next
    End Function


    ''' <summary>
    ''' Deducts points with POINTRED, shows the outcome and, on success, writes a 健康幣抵扣 VCardLog
    ''' row. psTxnID returns the id generated from the clock, so two calls in the same second share
    ''' an id.
    ''' </summary>
    Public Function DRADAVEX_PointRedeem(ByVal psCardNo As String, ByVal psPoint_Code As String, ByVal psTransactionType As String, ByVal psRedeemUnit As String, ByVal psQuantity As String, ByVal psNote As String, ByRef psuCTK As UDT_CTK, ByRef psTxnID As String) As Boolean

        On Error GoTo PROC_ERR
        ' Twelve digits: two-digit year, month, day, hour, minute, second.
        psTxnID = Format(Now, "yyMMddHHmmss")
        DRADAVEX_PointRedeem = False
        Dim sMsg As String, sCTK_Reply() As String

        psuCTK.LINE_PayInfo = ""
        psuCTK.TKAPID = "DRADAVEX2"
        psuCTK.TxnType = "POINTRED"
        ' psTxnID appears twice, in the third and fifth positions.
        psuCTK.LINE_PayInfo = "C," & psCardNo & "," & psTxnID & "," & psPoint_Code & "," & _
                              psTxnID & "," & psTransactionType & "," & psRedeemUnit & "," & _
                              psQuantity & "," & psNote
        psuCTK.CALL_TIME_OUT = 30

        If Not ProcCTK(psuCTK) Then
            sMsg = vbCrLf & " 健康幣抵扣失敗" & vbCrLf & vbCrLf
            sMsg = sMsg & psuCTK.ErrorMsg & vbCrLf & vbCrLf
            sMsg = sMsg & psuCTK.RMSG

            frmMsg.ShowMsg(sMsg)

            WriteAPLog(App.EXEName, _T("健康幣兌換失敗"), psCardNo + "\" + psQuantity)
            Exit Function
        End If

        sMsg = vbCrLf & " 健康幣抵扣 : " & psQuantity & vbCrLf & vbCrLf
        sMsg = sMsg & " 健康幣抵扣成功" & vbCrLf & vbCrLf
        sMsg = sMsg & psuCTK.RMSG

        frmMsg.ShowMsg(sMsg)

        WriteAPLog(App.EXEName, _T("健康幣兌換成功"), psCardNo + "\" + psQuantity)
        sCTK_Reply = Split(psuCTK.RMSG, ",")
        ' HIQbm_VoidCheckItem later finds this row by TxnDept (reply field 3) and RefCheckNo
        ' (reply field 2), taken from the first and second "~" parts of the ORDERI remark.
        If Not DRADAVEX_WriteVcardLog("健康幣抵扣", psCardNo, "HI-QPoint001", psQuantity, sCTK_Reply(2), sCTK_Reply(3), "ADD", sCTK_Reply(3), "", "") Then

            WriteAPLog(App.EXEName, _T("健康幣抵扣完成後寫入VcarLog 失敗"), psCardNo + "\" + psQuantity)

        End If
        DRADAVEX_PointRedeem = True
PROC_EXIT:
        On Error Resume Next
        Return DRADAVEX_PointRedeem
PROC_ERR:
        ErrorProc("DRADAVEX_PointRedeem")
        GoTo PROC_EXIT
        Resume Next
    End Function

    ''' <summary>
    ''' Uploads a check's item lines with UPLOADTX and logs a 上傳交易明細 VCardLog row. The payload is a
    ''' comma header followed by "@"-separated items of the form name|tag|type|price|price|qty, plus
    ''' service and discount lines. A check with no non-zero quantity skips the upload and still
    ''' returns True.
    ''' </summary>
    Public Function HIQbm_UploadDetail(ByVal psRec As OCHECK, ByVal psTxnAmt As String) As Boolean
        On Error GoTo PROC_ERR

        Dim gvCTK As UDT_CTK
        HIQbm_UploadDetail = False
        Dim sMsg, sCTK_Reply() As String
        Dim vRS, vDiscount As FitsRS
        Dim itemcount As Integer
        Dim sPayinfo As String
        Dim arr() As String
        Dim sPostionNo, sInvNo, sInvAmt, sCardBarcode, TXNID, gvCTK_Payinfo, itemlist, PayType As String

        gvCTK.TKAPID = "DRADAVEX2"
        gvCTK.TxnType = "UPLOADTX"
        gvCTK.CALL_TIME_OUT = 30
        gvCTK.TKType = "C"
        itemlist = ""

        Dim pCTK_Cust_Service As String = psRec.Service
        Dim pCTK_Cust_Discount As String = psRec.Discount

        goFC.Execute("")
        goFC.SQL = "select * from INVOICE where CheckNo = " & QuotStr(psRec.CheckNo)
        vRS = goFC.Execute()
        ' Only the first INVOICE row of the check is used; without one, the invoice number is
        ' empty and the amount is "0".
        If Not vRS.EOF Then
            sInvNo = vRS("InvNo")
            sInvAmt = vRS("InvAmt")
        Else
            sInvNo = ""
            sInvAmt = "0"
        End If

        ' An empty PayType counts as cash, "1" as credit card, and any other value as 其他.
        Select Case psRec.PayType
            Case ""
                PayType = "現金"
            Case "1"
                PayType = "信用卡"
            Case Else
                PayType = "其他"
        End Select

        goFC.Execute("")
        ' Rows are grouped by name, code, type and price, so repeated orders of one item become
        ' one line with a summed quantity.
        goFC.SQL = "select itemname, sum(Qty) as SumQty, itemcode, typeno, price from orderi where opdate is null " & _
                               " and refcheckno = " & QuotStr(psRec.CheckNo) & " group by itemname, itemcode, typeno, price"
        vRS = goFC.Execute()
        sPayinfo = "N"
        itemcount = 0

        ' pTxnAmt is psTxnAmt minus the price of each gift-coupon line; e.g. 6200 with one such
        ' line priced 5000 gives 1200. The price is taken once per grouped line, whatever its
        ' quantity.
        Dim pTxnAmt As Integer = Convert.ToInt32(ValFS(psTxnAmt))

        Do While Not vRS.EOF
            ' A group whose quantities net to zero jumps back before the counter moves, so it
            ' neither sets sPayinfo nor adds to itemlist.
            If vRS("sumqty") = 0 Then
                vRS.MoveNext()
                Continue Do
            End If
            sPayinfo = "Y"

            If vRS("ItemName") = "HiQ禮物券(5000面額)" Then
                pTxnAmt -= ValFS(vRS("price"))
            End If


            goFC.Execute("")
            ' The tag is the fourth "/" part of the item's MENUITEM remark. A missing item, an
            ' empty remark, another part count or an empty fourth part gives "-"; e.g. "a/b/c/X"
            ' gives X.
            goFC.SQL = "SELECT ItemName, ItemCode, remark FROM MENUITEM where itemname =" & QuotStr(vRS("Itemname")) & " and remark like '%/%/%/%'"
            vDiscount = goFC.Execute()
            If vDiscount.EOF = False Then
                If vDiscount("remark") = "" Then
                    sMsg = "-"
                Else
                    arr = Split(vDiscount("remark"), "/")
                    If UBound(arr) = 3 Then
                        If arr(3) = "" Then
                            sMsg = "-"
                        Else
                            sMsg = arr(3)
                        End If
                    Else
                        sMsg = "-"
                    End If
                End If
            Else
                sMsg = "-"
            End If

            If vRS("SumQty") = "0" Then
            Else
                ' "@" separates items from the second one on; itemcount grows only for rows that
                ' reach this point.
                If itemcount > 0 Then
                    itemlist = itemlist & "@"
                End If
                ' The price is sent twice, e.g. "Tea|X|10|50|50|2".
                itemlist = itemlist & vRS("ItemName") & "|" & sMsg & "|" & vRS("TypeNo") & "|" & vRS("Price") & "|" & vRS("Price") & "|" & vRS("SumQty")
            End If
            vRS.MoveNext()
            itemcount += 1
        Loop
        '帳單有發生服務費
        If pCTK_Cust_Service <> "0" Then
            ' Service is compared as text with "0". These extra lines always start with "@", and
            ' they are only sent when at least one item line set sPayinfo.
            itemlist = itemlist & "@" & "服務費|service|0|" & pCTK_Cust_Service & "|" & pCTK_Cust_Service & "|" & "1"
        End If

        '帳單有發生優惠折扣
        If pCTK_Cust_Discount <> "0" Then
            ' The discount is sent as a negative value, e.g. 100 becomes -100.
            pCTK_Cust_Discount = "-" & pCTK_Cust_Discount
            itemlist = itemlist & "@" & "總價折扣|Discount|0|" & pCTK_Cust_Discount & "|" & pCTK_Cust_Discount & "|" & "1"
        End If

        ' The header fields are: an empty first field, VIP number, check number, "normal", invoice
        ' number, card barcode, invoice amount, original amount, amount after gift coupons, pay
        ' type, TXNID, then the item list.
        gvCTK_Payinfo = ","
        gvCTK_Payinfo = gvCTK_Payinfo & psRec.VIPNO
        gvCTK_Payinfo = gvCTK_Payinfo & ","
        gvCTK_Payinfo = gvCTK_Payinfo & psRec.CheckNo
        gvCTK_Payinfo = gvCTK_Payinfo & ",normal,"
        gvCTK_Payinfo = gvCTK_Payinfo & sInvNo & ","
        gvCTK_Payinfo = gvCTK_Payinfo & sCardBarcode & ","
        gvCTK_Payinfo = gvCTK_Payinfo & sInvAmt & ","
        gvCTK_Payinfo = gvCTK_Payinfo & psTxnAmt & ","
        gvCTK_Payinfo = gvCTK_Payinfo & pTxnAmt & ","
        gvCTK_Payinfo = gvCTK_Payinfo & PayType & ","
        gvCTK_Payinfo = gvCTK_Payinfo & TXNID & ","
        gvCTK.LINE_PayInfo = gvCTK_Payinfo
        gvCTK.LINE_PayInfo += itemlist
        If sPayinfo = "Y" Then

            If Not ProcCTK(gvCTK) Then
                frmMsg.ShowMsg(gvCTK.ErrorMsg)
                WriteAPLog(App.EXEName, _T("CTK上傳交易明細失敗"), psRec.CheckNo + "\" + psRec.VIPNO)
                Exit Function
            End If

            arr = Split(gvCTK.RMSG, ",")

            ' The new row stores the check number in CardNo, the invoice number in RefCheckNo and
            ' the invoice amount in TxnAmt; HIQbm_VoidUploadDetail later finds it by CardNo.
            If Not DRADAVEX_WriteVcardLog("上傳交易明細", psRec.VIPNO, psRec.CheckNo, "", sInvNo, arr(3), "ADD", "", sInvAmt, "") Then

                WriteAPLog(App.EXEName, _T("上傳交易明細失敗"), sInvNo + "\" + psRec.CheckNo + ":" + sInvAmt + ":" + arr(3))
            End If

            sMsg = vbCrLf & _T("CTK上傳會員交易明細成功")
            frmMsg.ShowMsg(sMsg)
            WriteAPLog(App.EXEName, _T("CTK上傳交易明細成功"), psRec.CheckNo + "\" + psRec.VIPNO)
        Else
            sMsg = vbCrLf & _T("無內容帳單, 不用上傳明細")
            frmMsg.ShowMsg(sMsg)
        End If

        HIQbm_UploadDetail = True


PROC_EXIT:
        On Error Resume Next
        Return HIQbm_UploadDetail

PROC_ERR:
        ErrorProc("HIQbm_UploadDetail")
        GoTo PROC_EXIT
        Resume Next

    End Function

    ''' <summary>
    ''' Gets the card and coupon from a scanned JSON string by splitting on double quotes. A last
    ''' index of exactly 24 gives the card at element 23 and no coupon; a last index above 26 gives
    ''' the card at 23 and the coupon at 27; any other count is rejected. For {"a":"1"} the split
    ''' gives {, a, :, 1, } so quoted values sit at odd indexes.
    ''' </summary>
    Public Function DRADAVEX_ParseJSON(ByVal sQRCode As String, ByRef psCardNo As String, ByRef psCouponNo As String) As Boolean
        On Error GoTo PROC_ERR

        DRADAVEX_ParseJSON = False
        Dim sMsg As String, sReplys() As String

        sReplys = Split(sQRCode, """")
        If UBound(sReplys) <= 26 Then
            If UBound(sReplys) = 24 Then
                psCardNo = sReplys(23)
                psCouponNo = ""
            Else
                sMsg = "條碼格式錯誤, 請重新掃描手機條碼"
                frmMsg.ShowMsg(sMsg)
                Exit Function
            End If
        Else
            psCardNo = sReplys(23)
            psCouponNo = sReplys(27)
        End If
        DRADAVEX_ParseJSON = True
PROC_EXIT:
        On Error Resume Next
        Return DRADAVEX_ParseJSON

PROC_ERR:
        ErrorProc("DRADAVEX_ParseJSON")
        GoTo PROC_EXIT
        Resume Next

    End Function

    ''' <summary>
    ''' Queries a member by mobile with VIPQUERY, shows a summary, can list the member's coupons,
    ''' and logs a 中介會員 VCardLog row. fmAP03 is disabled on entry and re-enabled at PROC_EXIT, which
    ''' every exit path reaches, including errors. Returns True once the query succeeds, even if the
    ''' coupon listing later fails.
    ''' </summary>
    Public Function DRADAVEX_NVQuery(ByVal psMobile As String, ByRef psCardNbr As String, ByVal psType As String) As Boolean

        On Error GoTo PROC_ERR

        Dim uCTK, uCoupon As UDT_CTK
        DRADAVEX_NVQuery = False
        Dim sCTK_Reply() As String, sMsg As String

        fmAP03.Enabled = False

        Dim sMemPoint As String = psCardNbr

        uCTK.TKAPID = "DRADAVEX2"
        uCTK.TxnType = "VIPQUERY"
        uCTK.TKNo = psMobile
        uCTK.CALL_TIME_OUT = 30
        uCTK.TKType = psType

        If Not ProcCTK(uCTK) Then
            sCTK_Reply = Split(uCTK.RMSG, ",")
            ' The reply is split even on failure; a C01 code is reported with its own member
            ' message instead of the error text.
            If sCTK_Reply(0) = "C01" Then
                sMsg = vbCrLf & _T("本會員為海鑽石會員")
                frmMsg.ShowMsg(sMsg)
            Else
                frmMsg.ShowMsg(uCTK.ErrorMsg)
                frmMsg.ShowMsg(uCTK.RMSG)
            End If
            GoTo PROC_EXIT
        End If


        sCTK_Reply = Split(uCTK.RMSG, ",")
        Dim msg As String

        ' psCardNbr gets reply field 3 for every successful reply code; the summary text is built
        ' only for C01.
        psCardNbr = sCTK_Reply(3)

        Select Case sCTK_Reply(0)
            Case "C01"
                ' Amount still needed to upgrade = field 9 (upgrade threshold) minus field 12
                ' (current spend); e.g. 10000 and 7500 give 2500.
                Dim aa = ValFS(sCTK_Reply(9)) - ValFS(sCTK_Reply(12))
                sMsg = _T("會員 : ") & sCTK_Reply(6) & vbCrLf
                sMsg = sMsg & _T("會員編號 : ") & sCTK_Reply(3) & vbCrLf
                sMsg = sMsg & _T("手機號碼 : ") & sCTK_Reply(2) & vbCrLf
                sMsg = sMsg & _T("會員生日 : ") & sCTK_Reply(5) & vbCrLf & vbCrLf
                sMsg = sMsg & _T("目前會員資格 : ") & sCTK_Reply(7) & vbCrLf
                sMsg = sMsg & _T("升階會員資格 : ") & sCTK_Reply(8) & vbCrLf
                sMsg = sMsg & _T("目前本階消費金額 : ") & sCTK_Reply(12) & vbCrLf
                sMsg = sMsg & _T("升階滿額金額 : ") & sCTK_Reply(9) & vbCrLf
                sMsg = sMsg & _T("尚餘金額才可升級 : ") & aa & vbCrLf & vbCrLf
                sMsg = sMsg & _T("點數類型 : ") & sCTK_Reply(10) & vbCrLf
                sMsg = sMsg & _T("點數餘額 : ") & sCTK_Reply(11)

                fmAP03.lblVipNo.Tag = sCTK_Reply(11)
        End Select


        ' The result is set before the dialog, so the coupon listing below does not change the
        ' return value.
        DRADAVEX_NVQuery = True

        ' A False answer from this dialog starts the coupon listing; a True answer goes straight
        ' to the VCardLog write.
        If frmSure.ShowMsg(sMsg, "", "Y", "離開", "查詢票券") = False Then

            sMsg = vbCrLf & "查詢時間會依照票券數量而延長," & vbCrLf & vbCrLf
            sMsg = sMsg & "超過30張以上大約15-25秒," & vbCrLf & vbCrLf
            sMsg = sMsg & "螢幕將會暫時被鎖住, 並非當掉," & vbCrLf & vbCrLf
            sMsg = sMsg & "請耐心等候查詢結果"
            frmMsg.ShowMsg(sMsg)

            fmAP03.Enabled = False

            Dim aList As New List(Of String)
            Dim aTitle, aStr, TempItem() As String
            Dim TempTitle() As String
            Dim i, j As Integer
            aTitle = "券名稱|到期日|可兌換次數|兌換商品|折扣比例|兌換方式"

            uCoupon.TKAPID = "DRADAVEX2"
            uCoupon.TxnType = "COUPONQY"
            uCoupon.TKNo = psMobile
            uCoupon.CALL_TIME_OUT = 30
            uCoupon.TKType = psType
            uCoupon.StoreNo = "0"

            ' Paging: StoreNo starts at "0", each reply's field 2 becomes the next StoreNo, and
            ' the loop ends when it is "-". Fields from index 3 are pipe-separated coupons.
            Do Until uCoupon.StoreNo = "-"
                If Not ProcCTK(uCoupon) Then
                    frmMsg.ShowMsg(uCoupon.ErrorMsg)
                    GoTo PROC_EXIT
                End If
                TempItem = Split(uCoupon.RMSG, ",")
                For i = 3 To UBound(TempItem)
                    TempTitle = Split(TempItem(i), "|")
                    Dim Tempremarj = Split(TempTitle(6), "@")
                    ' Example: "A|B|2|X|y|z|P@10" becomes A, X, 2, P, 10, B in the title order; a
                    ' field 6 without "@" raises an index error that ends in ErrorProc.
                    aStr = TempTitle(0) & vbTab & TempTitle(3) & vbTab & TempTitle(2) & vbTab & Tempremarj(0) & vbTab & Tempremarj(1) & vbTab & TempTitle(1)
                    aList.Add(aStr)
                Next
                uCoupon.StoreNo = TempItem(2)
            Loop

            Dim fm = New frmSelect()
            fm.ShowList(aList, aTitle, App.EXEName)
        End If

        ' Reply fields 3 and 4 go into Remark and CardNo. A failed coupon page jumps to PROC_EXIT
        ' and skips this write.
        If Not DRADAVEX_WriteVcardLog("中介會員", sCTK_Reply(3), sCTK_Reply(4), "", "", "中介", "ADD", "", "", "") Then
            WriteAPLog(App.EXEName, _T("寫入中介會員號碼失敗"), sCTK_Reply(3) + "\" + sCTK_Reply(4))
        End If

PROC_EXIT:
        fmAP03.Enabled = True
        On Error Resume Next
        Return DRADAVEX_NVQuery

PROC_ERR:
        ErrorProc("DRADAVEX_NVQuery")
        GoTo PROC_EXIT
        Resume Next
    End Function

    ''' <summary>
    ''' Shows one warning for each type 97 coupon in fmPromo.NotUseItemList that still has no
    ''' matching item; it changes no data.
    ''' </summary>
    Public Function HIQbm_DiscountItemCheck()
        On Error GoTo PROC_ERR

        Dim msg As String

        For Each n In fmPromo.NotUseItemList
            If n.TypeNo = "97" Then
                msg = vbCrLf & vbCrLf
                msg = msg & " 票券 : " & n.ItemName & vbCrLf & vbCrLf
                msg = msg & " 尚未點選符合條件的品項" & vbCrLf & vbCrLf
                msg = msg & " 請於結帳付款前輸入品項, 或是沖正票券"

                frmMsg.ShowMsg(msg)
            End If
        Next

PROC_EXIT:
        On Error Resume Next
        Return HIQbm_DiscountItemCheck

PROC_ERR:
        ErrorProc("HIQbm_DiscountItem")
        GoTo PROC_EXIT
        Resume Next

    End Function

    ''' <summary>
    ''' Computes the store-wide discount from fmPromo.NotUseItemList. A type 989 row with non-zero
    ''' Qty names the coupon, and every other row with a positive Amt adds to the base. The rate
    ''' comes from the first four characters of the coupon name: 0.1 for 全館九折 and 0.2 for 全館八折. The
    ''' ByRef outputs are filled and True returned only when such a coupon exists.
    ''' </summary>
    Public Function HIQbm_TotalDiscountCoupon(ByRef psItemName As String, ByRef psDisountAmt As Integer, ByRef psItemNote As String) As Boolean
        On Error GoTo PROC_ERR
        HIQbm_TotalDiscountCoupon = False
        Dim dAmt As Integer
        Dim sFind As String
        Dim sMsg As String
        Dim discount As Integer
        Dim prod
        Dim disratio, Discountname, sItemNote As String

        For Each n In fmPromo.NotUseItemList
            If n.TypeNo = "989" And n.Qty <> "0" Then
                sFind = "Y"
                Discountname = n.ItemName
                ' If several 989 rows exist, the last one in the list decides the name, rate and
                ' note.
                disratio = Mid(n.ItemName, 1, 4)
                sItemNote = n.ItemNote
                Select Case disratio
                    Case "全館九折"
                        prod = 0.1
                    Case "全館八折"
                        prod = 0.2
                End Select
            ElseIf ValFS(n.Amt) > 0 Then
                dAmt = dAmt + ValFS(n.Amt)
            End If
        Next

        If sFind = "Y" Then
            ' Example: items of 600 and 400 with 全館九折 give -(1000 × 0.1) = -100. Storing the value
            ' in an Integer rounds halves to even, so a base of 1005 also gives -100.
            discount = -1 * (dAmt * prod)
            sMsg = vbCrLf & _T("有全館折扣票券 : ") & Discountname & vbCrLf
            sMsg = sMsg & _T("折扣金額為 : ") & CStr(discount)
            frmMsg.ShowMsg(sMsg)
            psItemName = Discountname
            psDisountAmt = discount
            psItemNote = sItemNote
            HIQbm_TotalDiscountCoupon = True
        End If
PROC_EXIT:
        On Error Resume Next
        Return HIQbm_TotalDiscountCoupon
PROC_ERR:
        ErrorProc("HIQbm_DiscountItem")
        GoTo PROC_EXIT
        Resume Next

    End Function


    ''' <summary>
    ''' Sells a coupon to the member shown on fmAP03. It refreshes the member through cmdVipNo, asks
    ''' for confirmation, finds the service id in MENUITEM, sends COUPSEND and logs a 票券購買 row. On
    ''' success the ByRef outputs get the member, the remote id (reply field 4) and the coupon
    ''' number (reply field 5).
    ''' </summary>
    Public Function HIQbm_CouponSend(ByRef psItemName As String, ByVal psCoupQty As String, ByRef psCardNo As String, ByRef psRMM_TID As String, ByRef psCoupon_NO As String) As Boolean
        On Error GoTo PROC_ERR

        Dim sMsg, sServIDs() As String

        Dim uCTK As UDT_CTK
        Dim sTxnID, sServID, sCTK_Reply() As String
        Dim vRS As FitsRS
        HIQbm_CouponSend = False


        If fmAP03.lblVipNo.Text = "" Then
            sMsg = _T("請先輸入會員資料")
            frmMsg.ShowMsg(sMsg)
        End If

        ' The member button is clicked even when a member is already shown; an empty label
        ' afterwards aborts with False.
        fmAP03.cmdVipNo.PerformClick()

        If fmAP03.lblVipNo.Text = "" Then
            Exit Function
        End If


        sMsg = vbCrLf & _T("將發動購買票券 : ") & psItemName & vbCrLf & vbCrLf
        sMsg = sMsg + _T("請確認是否繼續 ? ")

        If Not frmSure.ShowMsg(sMsg) Then
            Exit Function
        End If


        ' The service id is the first "/" part of the type 119 menu item's Remark, e.g. "S10/x/y"
        ' gives S10.
        vSQL = "Select * from menuitem  where  typeno = '119' and itemname = " & QuotStr(psItemName)
        vRS = goFC.Execute(vSQL)

        If Not vRS.EOF Then
            sServIDs = Split(vRS("Remark"), "/")
            sServID = sServIDs(0)
        Else
            sMsg = vbCrLf & _T("找不到購買票券對應的設定") & vbCrLf & vbCrLf
            sMsg = sMsg + _T("請與資訊部門聯繫")

            frmMsg.ShowMsg(sMsg)

            Exit Function
        End If

        sTxnID = Format(Now, "yyMMddHHmmss")

        uCTK.TKAPID = "DRADAVEX2"
        uCTK.TxnType = "COUPSEND"
        ' The payload is C, member, 12-digit clock id, service id, quantity.
        uCTK.LINE_PayInfo = "C," & fmAP03.lblVipNo.Text & "," & sTxnID & "," & sServID & "," & psCoupQty
        uCTK.CALL_TIME_OUT = 30

        If Not ProcCTK(uCTK) Then

            sMsg = vbCrLf & _T("票券購買 失敗") & vbCrLf & vbCrLf
            sMsg = sMsg & uCTK.ErrorMsg & vbCrLf & vbCrLf
            sMsg = sMsg & uCTK.RMSG

            frmMsg.ShowMsg(sMsg)

            WriteAPLog(App.EXEName, _T("票券購買失敗"), fmAP03.lblVipNo.Text + "\" + psItemName + ":" + sTxnID)

            Exit Function
        End If

        sMsg = vbCrLf & _T("票券購買 : ") & psItemName & vbCrLf & vbCrLf
        sMsg = sMsg + _T("購買成功") & vbCrLf & vbCrLf
        sMsg = sMsg & uCTK.RMSG

        frmMsg.ShowMsg(sMsg)

        sCTK_Reply = Split(uCTK.RMSG, ",")

        WriteAPLog(App.EXEName, _T("票券購買成功"), fmAP03.lblVipNo.Text + "\" + sCTK_Reply(5) + ":" + sCTK_Reply(4))
        '購買成功, 寫入VcardLog 
        If Not DRADAVEX_WriteVcardLog("票券購買", fmAP03.lblVipNo.Text, sCTK_Reply(5), "1", sCTK_Reply(2), sCTK_Reply(4), "ADD", "", "", "") Then

            WriteAPLog(App.EXEName, _T("票券買完成後寫入VcarLog 失敗"), fmAP03.lblVipNo.Text + "\" + psItemName + ":" + sTxnID + ":" + sCTK_Reply(4))
        End If

        ' HIQbm_VoidCheckItem expects a purchase line's ORDERI remark as "<coupon>~<remote id>",
        ' matching these outputs.
        psCardNo = fmAP03.lblVipNo.Text
        psRMM_TID = sCTK_Reply(4)
        psCoupon_NO = sCTK_Reply(5)
        HIQbm_CouponSend = True

PROC_EXIT:
        On Error Resume Next
        Return HIQbm_CouponSend
PROC_ERR:
        ErrorProc("HIQbm_CouponSend")
        GoTo PROC_EXIT
        Resume Next

    End Function


    ''' <summary>
    ''' Voids a coupon purchase with COUPVOID, then adds a 票券銷售發動沖正 row and relabels the original
    ''' 票券購買 row whose TxnDept is psRMMTID. Returns False only when the request fails; failed log
    ''' writes are only recorded.
    ''' </summary>
    Public Function HIQbm_CouponSendCancel(ByVal psCardNo As String, ByVal psCoupon_NO As String, ByRef psRMMTID As String) As Boolean
        On Error GoTo PROC_ERR

        Dim sTxnID, sMsg, sCTK_Reply() As String
        Dim uCTK As UDT_CTK
        HIQbm_CouponSendCancel = False

        sTxnID = Format(Now, "yyMMddHHmmss")

        uCTK.TKAPID = "DRADAVEX2"
        uCTK.TxnType = "COUPVOID"
        uCTK.LINE_PayInfo = "C," & psCardNo & "," & sTxnID & "," & psCoupon_NO
        uCTK.CALL_TIME_OUT = 30


        If Not ProcCTK(uCTK) Then

            sMsg = vbCrLf & _T("票券沖正 失敗") & vbCrLf & vbCrLf
            sMsg = sMsg & uCTK.ErrorMsg & vbCrLf & vbCrLf
            sMsg = sMsg & uCTK.RMSG

            frmMsg.ShowMsg(sMsg)

            WriteAPLog(App.EXEName, _T("票券沖正失敗"), psCardNo + "\" + psCoupon_NO + ":" + psRMMTID)

            Exit Function
        End If

        sCTK_Reply = Split(uCTK.RMSG, ",")

        sMsg = vbCrLf & _T("票券沖正 : ") & psCoupon_NO & vbCrLf & vbCrLf
        sMsg = sMsg + _T("沖正成功") & vbCrLf & vbCrLf
        sMsg = sMsg & uCTK.RMSG

        frmMsg.ShowMsg(sMsg)

        WriteAPLog(App.EXEName, _T("票券購買沖正成功"), psCardNo + "\" + psCoupon_NO + ":" + sCTK_Reply(3))

        ' Reply field 4 is stored as CardNo, field 2 as RefCheckNo and field 3 as TxnDept.
        If Not DRADAVEX_WriteVcardLog("票券銷售發動沖正", psCardNo, sCTK_Reply(4), "1", sCTK_Reply(2), sCTK_Reply(3), "ADD", sCTK_Reply(3), "", "") Then

            WriteAPLog(App.EXEName, _T("健康幣沖正完成後寫入VcarLog 失敗"), psCardNo + "\" + psCoupon_NO + ":" + sCTK_Reply(3))

        End If


        If Not DRADAVEX_WriteVcardLog("票券銷售沖正", psCardNo, sCTK_Reply(4), "1", sCTK_Reply(2), sCTK_Reply(3), "UPDATE", psRMMTID, "", "") Then

            WriteAPLog(App.EXEName, _T("票券沖正後寫入VcarLog 失敗"), psCardNo + "\" + psCoupon_NO + ":" + sCTK_Reply(3))

        End If


        HIQbm_CouponSendCancel = True

PROC_EXIT:
        On Error Resume Next
        Return HIQbm_CouponSendCancel
PROC_ERR:
        ErrorProc("HIQbm_CouponSendCancel")
        GoTo PROC_EXIT
        Resume Next

    End Function
    '重新編排作廢帳單檢查流程與LOGIC


    Public Function HIQbm_VoidCheckItem(ByVal psCheckNo As String) As Boolean
        ' Walks every ORDERI row of the check and reverses, in row order, each coupon purchase,
        ' coupon redemption and point deduction through its VCardLog row. Each reversed row is
        ' marked 作廢取消 so a rerun skips it. 健康幣兌換 rows are summed and reversed in one POINTADD
        ' afterwards, and stored-value cases are handled as in DRADAVEXVoidCheckItem. A failed or
        ' unmatched redemption exits at once with False; other failures let the loop continue but
        ' make the result False.
        Dim bStoredCash, bOntop, bTKbarcode, HIQbarcode, bCouponSend As Boolean
        Dim ssplit() As String
        HIQbm_VoidCheckItem = False
        On Error GoTo PROC_ERR
        Dim vRS, vRSx As FitsRS
        Dim sTypeNo, sCheckNo, sServType, sMsg, sVoidType, aa As String
        Dim iPointCancel As Integer
        Dim sPointQty, sCouponQty As String
        Dim psCoupon_NO, psRMMTID, ggl_TxnId, wwgl_ExpireDate, msg As String
        Dim gUCTK As UDT_CTK
        Dim loyaltyTX As Boolean

        bStoredCash = False
        bOntop = False
        loyaltyTX = False
        ' HIQbarcode and bCouponSend start True, are cleared by a failed point or purchase
        ' reversal, and together decide the return value.
        HIQbarcode = True
        bTKbarcode = False
        bCouponSend = True
        Dim sPointCode As String = "HI-QPoint001"
        wwgl_ExpireDate = "2099/12/31 23:59:59"
        sVoidType = "沖正"
        sCheckNo = psCheckNo
        bmADODB.vSQL = "Select * FROM ORDERI "
        bmADODB.vSQL = bmADODB.vSQL & "WHERE RefCheckNo = " & QuotStr(sCheckNo)
        vRS = goFC.Execute(bmADODB.vSQL)
        Dim rNo As String
        Do While Not vRS.EOF

            rNo = vRS("rNo")
            ' Purchases are recognised by the first four characters of Tblname; rows already
            ' marked 操作取消 or 作廢取消 are skipped so a repeated void does not reverse them twice.
            If Mid(vRS("Tblname"), 1, 4) = "票券購買" Then
                If vRS("remark") = "操作取消" Or vRS("remark") = "作廢取消" Then
                    vRS.MoveNext()
                    Continue Do
                End If
                sMsg = vbCrLf & _T("本帳單有票券購買, 必須先進行取消購買票券沖正作業")
                frmMsg.ShowMsg(sMsg)


                ' The remark layout is "<coupon>~<remote id>"; a remark without "~" raises an
                ' index error that ends in ErrorProc.
                ssplit = Split(vRS("remark"), "~")
                psCoupon_NO = ssplit(0)

                bmADODB.vSQL = "SELECT * "
                bmADODB.vSQL = bmADODB.vSQL & "FROM VCARDLOG "
                bmADODB.vSQL = bmADODB.vSQL & "WHERE TxnDept = " & QuotStr(ssplit(1))
                bmADODB.vSQL = bmADODB.vSQL & " AND TxnType = '票券購買'"
                vRSx = goFC.Execute(bmADODB.vSQL)
                If Not vRSx.EOF Then
                    aa = vRSx("Remark") & ""
                    sPointQty = vRSx("TxnPoint")
                    psRMMTID = Format(Now, "yyMMddHHmmss")
                    ggl_TxnId = vRSx("TxnDept") & ""
                    ' The member (from Remark), the coupon and the original remote id (TxnDept) go
                    ' to HIQbm_CouponSendCancel.
                    If Not HIQbm_CouponSendCancel(aa, psCoupon_NO, ggl_TxnId) Then
                        msg = vbCrLf & _T("作廢帳單, 票券購買沖正發動失敗, 請重新作廢")
                        frmMsg.ShowMsg(msg)
                        ' A failed purchase reversal does not stop the loop; the row stays
                        ' unmarked, so a later void retries it, and the function returns False.
                        bCouponSend = False
                        vRS.MoveNext()
                        Continue Do
                    End If
                    ' SET writes the "開始作廢作業" entry only once per day and check, however many
                    ' reversals succeed.
                    HIQbm_VoidFlagCheck(psCheckNo, "SET")
                    bmADODB.vSQL = "UPDATE ORDERI set Remark = '作廢取消'"
                    bmADODB.vSQL = bmADODB.vSQL & " WHERE RNO =" & QuotStr(rNo)
                    goFC.Execute(bmADODB.vSQL)
                    WriteAPLog(App.EXEName, _T("票券購買作廢完成"), ssplit(1) + "\" + ssplit(0))
                Else
                    msg = _T("無對應票券購買交易資料: VCardLog, 請與資訊部門聯繫 : ") & ssplit(1)
                    frmMsg.ShowMsg(msg)
                    WriteAPLog(App.EXEName, _T("票券購買無對應vCardLog"), ssplit(1) + "\" + ssplit(0))
                    bCouponSend = False
                    vRS.MoveNext()
                    Continue Do
                End If
            End If

            ' Type numbers 97, 98, 988 and 989 mark coupon redemptions; this block runs after the
            ' purchase block for the same row.
            Select Case vRS("typeno")
                Case "97", "98", "988", "989"
                    If vRS("remark") = "操作取消" Or vRS("remark") = "作廢取消" Then
                        vRS.MoveNext()
                        Continue Do
                    End If
                    sMsg = vbCrLf & _T("本帳單有使用票券, 必須先進行抵扣沖正作業")
                    frmMsg.ShowMsg(sMsg)


                    ssplit = Split(vRS("remark"), "~")
                    bmADODB.vSQL = "SELECT * "
                    bmADODB.vSQL = bmADODB.vSQL & "FROM VCARDLOG "
                    bmADODB.vSQL = bmADODB.vSQL & "WHERE TxnDept = " & QuotStr(ssplit(1))
                    bmADODB.vSQL = bmADODB.vSQL & " AND TxnType = '票券核銷'"
                    vRSx = goFC.Execute(bmADODB.vSQL)
                    If Not vRSx.EOF Then
                        aa = vRSx("Remark") & ""
                        psCoupon_NO = vRSx("Cardno") & ""
                        sCouponQty = vRSx("TxnPoint")
                        psRMMTID = Format(Now, "yyMMddHHmmss")
                        ggl_TxnId = ssplit(1)
                        ' A new clock id goes in as the transaction id and the remark's remote id
                        ' as the original row to relabel. Unlike the other reversals, a failure
                        ' here aborts the whole void.
                        If Not DRADAVEX_CouponProcess(aa, psCoupon_NO, sCouponQty, psRMMTID, "cancel", gUCTK, ggl_TxnId) Then
                            WriteAPLog(App.EXEName, "沖正票券發動CTK錯誤", psCoupon_NO + "\" + aa)
                            Exit Function
                        End If
                        HIQbm_VoidFlagCheck(psCheckNo, "SET")
                    Else
                        msg = _T("無對應沖正票券資料, 請與資訊部門聯繫 : ") & psCoupon_NO
                        frmMsg.ShowMsg(msg)
                        msg = _T("票券沖正作業, ") + psRMMTID + ": " + "Coupon_id:" + psCoupon_NO + _T(" : VCardLog 無對應資料")
                        WriteLog(msg)
                        WriteAPLog(App.EXEName, _T("沖正票券無對應vCardLog"), psCoupon_NO + "\" + aa)
                        Exit Function
                    End If
                    '票券作廢取消
                    bmADODB.vSQL = "UPDATE ORDERI set Remark = '作廢取消'"
                    ' Redemption rows also have Qty and Amt set to 0, not only the remark.
                    bmADODB.vSQL = bmADODB.vSQL & ",Qty=0"
                    bmADODB.vSQL = bmADODB.vSQL & ",Amt=0"
                    bmADODB.vSQL = bmADODB.vSQL & " WHERE RNO =" & QuotStr(rNo)
                    goFC.Execute(bmADODB.vSQL)

            End Select


            ' After the coupon blocks, the same row is checked by item name.
            sTypeNo = vRS("ItemName")
            Select Case sTypeNo
                Case "儲值卡加值"
                    bStoredCash = True
                Case "健康幣抵扣"
                    If vRS("remark") = "操作取消" Or vRS("remark") = "作廢取消" Then
                        vRS.MoveNext()
                        Continue Do
                    End If
                    sMsg = vbCrLf & _T("本帳單有健康幣抵扣, 必須先進行抵扣沖正作業")
                    frmMsg.ShowMsg(sMsg)

                    ssplit = Split(vRS("remark"), "~")

                    bmADODB.vSQL = "SELECT * "
                    bmADODB.vSQL = bmADODB.vSQL & "FROM VCARDLOG "
                    ' For a deduction the remark is "<remote id>~<ref no>", matched against
                    ' TxnDept and RefCheckNo of the 健康幣抵扣 row written by DRADAVEX_PointRedeem.
                    bmADODB.vSQL = bmADODB.vSQL & "WHERE TxnDept = " & QuotStr(ssplit(0))
                    bmADODB.vSQL = bmADODB.vSQL & " AND RefCheckNo = " & QuotStr(ssplit(1))
                    bmADODB.vSQL = bmADODB.vSQL & " AND TxnType = '健康幣抵扣'"
                    vRSx = goFC.Execute(bmADODB.vSQL)
                    If Not vRSx.EOF Then
                        aa = vRSx("Remark") & ""
                        sPointQty = vRSx("TxnPoint")
                        psRMMTID = Format(Now, "yyMMddHHmmss")
                        ggl_TxnId = vRSx("TxnDept") & ""
                        ' The deducted quantity is added back with POINTADD, using one clock id as
                        ' both the point txn id and the txn id, note "-", and the original TxnDept
                        ' as the row to relabel.
                        If Not HIQbm_PointADD(aa, psRMMTID, "Hi-QPoint001", sPointQty, "2099/12/13 23:59:59", psRMMTID, gUCTK, "-", "沖正", ggl_TxnId) Then
                            HIQbarcode = False
                            vRS.MoveNext()
                            Continue Do
                        End If
                        HIQbm_VoidFlagCheck(psCheckNo, "SET")
                        bmADODB.vSQL = "UPDATE ORDERI set Remark = '作廢取消'"
                        bmADODB.vSQL = bmADODB.vSQL & " WHERE RNO =" & QuotStr(rNo)
                        goFC.Execute(bmADODB.vSQL)
                        WriteAPLog(App.EXEName, _T("健康幣作廢完成"), ssplit(0) + "\" + aa)
                    Else
                        msg = _T("無對應作廢健康幣交易資料: VCardLog, 請與資訊部門聯繫 : ") & ssplit(0)
                        frmMsg.ShowMsg(msg)
                        WriteAPLog(App.EXEName, _T("健康幣最廢無對應vCardLog"), ssplit(0) + "\" + aa)
                        HIQbarcode = False
                        vRS.MoveNext()
                        Continue Do
                    End If
                ' Exchange rows add qty × price to iPointCancel and skip the service-type check;
                ' e.g. 2 × 30 adds 60. Only 作廢取消 is skipped here, not 操作取消.
                Case "健康幣兌換"
                    If vRS("remark") = "作廢取消" Then
                        vRS.MoveNext()
                        Continue Do
                    End If
                    iPointCancel += ValFS(vRS("qty")) * ValFS(vRS("price"))
                    vRS.MoveNext()
                    Continue Do
            End Select

            sServType = vRS("ServType")
            Select Case sServType
                Case "T00Y"
                    bOntop = True
                Case "T00N"
                    bOntop = True
            End Select
            vRS.MoveNext()
        Loop
        ' The total is negated, e.g. 60 becomes -60, and sent as one POINTADD for the check's VIP
        ' number.
        If iPointCancel <> 0 Then
            msg = vbCrLf & _T("本帳單有健康幣兌換作業") & vbCrLf & vbCrLf
            msg = msg & _T("將發動健康幣兌換沖正作業")
            frmMsg.ShowMsg(msg)
            iPointCancel = iPointCancel * -1
            psRMMTID = Format(Now, "yyMMddHHmmss")
            bmADODB.vSQL = "Select * FROM OCHECK "
            bmADODB.vSQL = bmADODB.vSQL & "WHERE CheckNo = " & QuotStr(sCheckNo)

            vRS = goFC.Execute(bmADODB.vSQL)
            If Not vRS.EOF Then
                aa = vRS("vipno")


                If Not HIQbm_PointADD(aa, psRMMTID, "Hi-QPoint001", iPointCancel, "2099/12/13 23:59:59", psRMMTID, gUCTK, "-", "沖正", ggl_TxnId) Then
                    HIQbarcode = False
                Else
                    ' On success, every 健康幣兌換 row of the check not marked 操作取消 is marked 作廢取消 in
                    ' one parameterised update.
                    goFC.ExecuteP("UPDATE ORDERI set Remark = '作廢取消' WHERE RefCheckNo = ? AND ItemName = '健康幣兌換' AND (Remark IS NULL OR Remark <> '操作取消')", sCheckNo)
                End If

            End If
        End If


        bmADODB.vSQL = "Select * FROM OCHECK "
        bmADODB.vSQL = bmADODB.vSQL & "WHERE CheckNo = " & QuotStr(sCheckNo)

        vRS = goFC.Execute(bmADODB.vSQL)
        ' Same stored-card test as in DRADAVEXVoidCheckItem: either a 儲值卡加值 row or a non-zero
        ' OCHECK.PayAmt2 leads to VoidVCardByCheck.
        If vRS("PayAmt2") <> "0" Then
            bTKbarcode = True
        End If

        If bStoredCash Or bTKbarcode Then
            If bStoredCash Then
                sMsg = "有儲值卡加值, 請確定是否要發動儲值卡沖正(加值取消)作業, 請準備好手機 QRCode"
            Else
                sMsg = "有儲值卡付款作業, 請確定是否要發動儲值卡退貨作業, 請準備好手機 QRCode" & vbCrLf & vbCrLf
                sMsg &= "本次消費的健康幣積點取消作業請至後臺調整"
            End If
            ' Declining here returns False, after any coupon and point reversals above have
            ' already been made.
            If Not frmSure.ShowMsg(sMsg) Then
                Exit Function
            End If

            '儲值卡退貨或沖正作業
            If Not VoidVCardByCheck(psCheckNo) Then
                sMsg = "沖正失敗"
                frmMsg.ShowMsg(sMsg)
            End If


        End If

        If bOntop Then
            sMsg = "有墨攻禮券, 完成作廢請手動取消墨攻禮券"
            frmMsg.ShowMsg(sMsg)
        End If

        If loyaltyTX Then
            sMsg = "有TK禮券, 完成作廢後, 請至BHQ票券後台執行取銷作業"
            frmMsg.ShowMsg(sMsg)
        End If

        ' A failed stored-value reversal does not affect this result; only HIQbarcode and
        ' bCouponSend do.
        If HIQbarcode = False Or bCouponSend = False Then
            HIQbm_VoidCheckItem = False
        Else
            HIQbm_VoidCheckItem = True
        End If


PROC_EXIT:
        On Error Resume Next
        Return HIQbm_VoidCheckItem

PROC_ERR:
        ErrorProc("HIQbm_VoidCheckItem")
        GoTo PROC_EXIT
        Resume Next
    End Function
    '健康幣票券沖正作業


    Public Function HIQbm_VoidUploadDetail(ByVal psCheckNo As String, ByVal psCardNo As String) As Boolean

        ' Cancels an uploaded transaction detail. It finds the 上傳交易明細 VCardLog row whose CardNo is
        ' the check number, sends UPLOADCA with its member and amount, then adds a 交易明細發動取消 row
        ' and relabels the original. Returns False when no row exists or the request fails.
        Dim TXAmt As String
        Dim gvCTK As UDT_CTK
        HIQbm_VoidUploadDetail = False
        On Error GoTo PROC_ERR
        Dim vResult As FitsRS
        Dim TXdept, CardNo As String
        Dim msg As String
        Dim sReplys() As String
        Dim gvResult As String
        Dim ROCD As String = psCheckNo
        bmADODB.vSQL = "SELECT * "
        bmADODB.vSQL = bmADODB.vSQL & "FROM VCARDLOG "
        bmADODB.vSQL = bmADODB.vSQL & "WHERE Cardno = " & QuotStr(ROCD)
        bmADODB.vSQL = bmADODB.vSQL & " AND TxnType = '上傳交易明細'"
        vResult = goFC.Execute(bmADODB.vSQL)
        ' Only the first matching row is used; a relabelled row no longer matches, so a second
        ' cancel of the same check finds nothing.
        If Not vResult.EOF Then
            TXAmt = vResult("TxnAmt") & ""
            CardNo = vResult("Remark") & ""
            TXdept = vResult("TxnDept") & ""
            gvResult = vResult("refcheckno") & ""
            msg = Format(Now, "yyMMddHHmmss")
            gvCTK.TKAPID = "DRADAVEX2"
            gvCTK.TxnType = "UPLOADCA"
            ' The payload is C, member (from Remark), clock id, "cancel", check number, amount.
            gvCTK.LINE_PayInfo = "C," + CardNo + "," + msg + ",cancel," + ROCD + "," + TXAmt
            gvCTK.CALL_TIME_OUT = 30
            If Not ProcCTK(gvCTK) Then
                msg = vbCrLf & _T("交易明細上傳取消 失敗") & vbCrLf & vbCrLf
                msg = msg & gvCTK.ErrorMsg & vbCrLf & vbCrLf
                msg = msg & gvCTK.RMSG
                frmMsg.ShowMsg(msg)
                WriteAPLog(App.EXEName, _T("交易明細取消上傳失敗"), ROCD + "\" + psCardNo + ":" + TXAmt)
                Exit Function
            End If

            sReplys = Split(gvCTK.RMSG, ",")
            msg = vbCrLf & _T("帳單號碼 : ") & ROCD & vbCrLf
            msg = msg & _T("金額 : ") & TXAmt & vbCrLf & vbCrLf
            msg = msg & _T("交易取消上傳成功") & vbCrLf & vbCrLf
            msg = msg & gvCTK.RMSG
            frmMsg.ShowMsg(msg)
            WriteAPLog(App.EXEName, _T("交易明細上傳取消成功"), ROCD + "\" + psCardNo + ":" + TXAmt)


            If Not DRADAVEX_WriteVcardLog("交易明細發動取消", CardNo, ROCD, "", gvResult, sReplys(3), "ADD", "", TXAmt, psCheckNo) Then
                WriteAPLog(App.EXEName, _T("取消上傳交易寫入vCardLog失敗"), gvResult + "\" + ROCD + ":" + TXAmt + ":" + sReplys(3))
            End If

            ' The original row is found by its TxnDept, and psCheckNo is appended to its Remark
            ' after a backslash.
            If Not DRADAVEX_WriteVcardLog("上傳交易明細取消", CardNo, ROCD, "", gvResult, sReplys(3), "UPDATE", TXdept, "", psCheckNo) Then
                WriteAPLog(App.EXEName, _T("取消上傳交易更新原VcarLog 失敗"), gvResult + "\" + ROCD + ":" + TXAmt + ":" + TXdept)
            End If

        Else
            msg = vbCrLf & _T("帳單號碼 : ") & ROCD
            msg = msg & _T("找不到對應的VCARDLOG 交易資料") & vbCrLf
            msg = msg & _T("請與資訊單位聯繫後台沖正明細")
            frmMsg.ShowMsg(msg)
            WriteAPLog(App.EXEName, _T("交易明細上傳找不到對應帳單"), ROCD + "\" + psCardNo + ":" + TXAmt)
            Exit Function
        End If

        HIQbm_VoidUploadDetail = True

PROC_EXIT:
        On Error Resume Next
        Return HIQbm_VoidUploadDetail

PROC_ERR:
        ErrorProc("HIQbm_VoidUploadDetail")
        GoTo PROC_EXIT
        Resume Next
    End Function


    ''' <summary>
    ''' Keeps a per-day marker in xxAPLOG for a check being voided. SET writes a "開始作廢作業" entry
    ''' through WriteAPLog unless one already exists for today; UNSET relabels today's entry to
    ''' "作廢完成". Both match ActionID against today's yyyyMMdd and LogMsg against the check number, so
    ''' a void that runs past midnight starts a new marker.
    ''' </summary>
    Public Function HIQbm_VoidFlagCheck(ByVal psCheckNo As String, ByVal psFlagStatus As String)
        On Error GoTo PROC_ERR
        Dim vAPRS As FitsRS

        Select Case psFlagStatus
            Case "SET"
                bmADODB.vSQL = "SELECT * FROM xxAPLOG"
                bmADODB.vSQL = bmADODB.vSQL & " WHERE ActionID = '" & Format(Now, "yyyyMMdd") & "'"
                bmADODB.vSQL = bmADODB.vSQL & " AND LogMsg = " & QuotStr(psCheckNo)
                bmADODB.vSQL = bmADODB.vSQL & " AND Remark = '開始作廢作業'"
                vAPRS = goFC.Execute(bmADODB.vSQL)
                If Not vAPRS.EOF Then
                    Exit Function
                Else
                    WriteAPLog(App.EXEName, _T("開始作廢作業"), psCheckNo)
                End If

            Case "UNSET"
                bmADODB.vSQL = "UPDATE xxAPLOG set Remark = '作廢完成'"
                bmADODB.vSQL = bmADODB.vSQL & " WHERE ActionID = '" & Format(Now, "yyyyMMdd") & "'"
                bmADODB.vSQL = bmADODB.vSQL & " AND LogMsg = " & QuotStr(psCheckNo)
                bmADODB.vSQL = bmADODB.vSQL & " AND Remark = '開始作廢作業'"

                goFC.Execute(bmADODB.vSQL)

        End Select
PROC_EXIT:
        On Error Resume Next
        Exit Function

PROC_ERR:
        ErrorProc("HIQbm_VoidFlagCheck")
        GoTo PROC_EXIT
        Resume Next

    End Function

    ''' <summary>
    ''' Deducts psQty points through DRADAVEX_PointRedeem in normal/point mode; a zero quantity
    ''' skips the call and counts as success.
    ''' </summary>
    Public Function HIQbm_FullCoinRedeem(ByVal psCardNo As String, ByVal psQty As Integer) As Boolean
        Dim uCTK As UDT_CTK
        Dim sTxnID As String
        On Error GoTo PROC_ERR

        HIQbm_FullCoinRedeem = False
        If psQty <> 0 Then
            If Not DRADAVEX_PointRedeem(psCardNo, "HI-QPoint001", "normal", "point", psQty, "-", uCTK, sTxnID) Then
                Exit Function
            End If
        End If

        HIQbm_FullCoinRedeem = True

PROC_EXIT:
        On Error Resume Next
        Return HIQbm_FullCoinRedeem
PROC_ERR:
        ErrorProc("FullCoinRedeem")
        GoTo PROC_EXIT
        Resume Next

    End Function

    ''' <summary>
    ''' Queries the member, then asks for the coupon code and redeems it. psCouponCode receives the
    ''' member query reply, not the scanned coupon. Returns True only when the coupon is redeemed.
    ''' </summary>
    Public Function HIQbm_MilkCouponRedeem(ByRef psCouponCode As String, ByRef psVipNo As String) As Boolean
        Dim sCouponCode As String
        Dim uCTK As UDT_CTK
        On Error GoTo PROC_ERR

        Dim sTxnID, sCTK_Reply(), sMsg As String
        HIQbm_MilkCouponRedeem = False

        ' The label is cleared so a member from an earlier sale is not reused; if nothing is
        ' entered, an empty number is sent to QUERYVIP.
        fmAP03.lblVipNo.Text = ""


        fmAP03.cmdVipNo.PerformClick()

        uCTK.TKAPID = "MILK"
        uCTK.TxnType = "QUERYVIP"
        uCTK.LINE_PayInfo = fmAP03.lblVipNo.Text
        uCTK.CALL_TIME_OUT = 30

        If Not ProcCTK(uCTK) Then
            sMsg = vbCrLf & _T("快一點會員條碼查詢 失敗") & vbCrLf & vbCrLf
            sMsg = sMsg & uCTK.ErrorMsg & vbCrLf & vbCrLf
            sMsg = sMsg & uCTK.RMSG
            frmMsg.ShowMsg(sMsg)

            WriteAPLog(App.EXEName, _T("快一點會員條碼查詢失敗"), fmAP03.lblVipNo.Text)
            Exit Function
        End If

        '查詢到會員卡號
        fmAP03.lblVipNo.Text = uCTK.RMSG
        psCouponCode = uCTK.RMSG
        sMsg = vbCrLf & _T("快一點會員查詢成功 號碼 : ") & fmAP03.lblVipNo.Text & vbCrLf & vbCrLf
        sMsg = sMsg & _T("請準備手機上電子票券條碼提供掃描") & vbCrLf & vbCrLf
        frmMsg.ShowMsg(sMsg)

        WriteAPLog(App.EXEName, _T("快一點會員查詢成功"), fmAP03.lblVipNo.Text)


        sMsg = vbCrLf & _T("請消費者準備好手機, 掃描手機上的優惠券條碼")
        frmMsg.ShowMsg(sMsg)
        sMsg = _T("請掃描手機會員條碼")
        ' sCouponCode is handed to ShowInput and then sent as the coupon code; a False result ends
        ' with no redemption.
        If frmANumKey.ShowInput(sCouponCode) = False Then
            Exit Function
        End If

        sTxnID = Format(Now, "yyMMddHHmmss")

        uCTK.TKAPID = "MILK"
        uCTK.TxnType = "COUPONRE"
        ' The payload is the member from the label (now the query reply), the coupon code and a
        ' clock id.
        uCTK.LINE_PayInfo = fmAP03.lblVipNo.Text & "," & sCouponCode & "," & sTxnID
        uCTK.CALL_TIME_OUT = 30

        If Not ProcCTK(uCTK) Then

            sMsg = vbCrLf & _T("快一點優惠券核銷 失敗") & vbCrLf & vbCrLf
            sMsg = sMsg + _T("券號 : ") & sCouponCode & vbCrLf & vbCrLf
            sMsg = sMsg + _T("請與發券單位聯繫") & vbCrLf

            sMsg = sMsg + _T("錯誤代碼: ") & uCTK.ErrorMsg & vbCrLf & vbCrLf
            sMsg = sMsg + uCTK.RMSG


            frmMsg.ShowMsg(sMsg)

            WriteAPLog(App.EXEName, _T("快一點會員條碼查詢失敗"), sCouponCode)

        Else

            sCTK_Reply = Split(uCTK.RMSG, ",")

            '快一點票券核銷註冊狀態
            'registered, redeemed, canceled, expired, depleted
            Select Case sCTK_Reply(1)

                ' Only status "redeemed" in reply field 1 counts as success; any other status is
                ' shown as 核銷失敗 and the function returns False. Reply field 0 is stored as
                ' TxnDept.
                Case "redeemed"
                    sMsg = vbCrLf & _T("優惠券券號 : ") & sCouponCode & vbCrLf & vbCrLf
                    sMsg = sMsg & _T("核銷成功") & vbCrLf & vbCrLf
                    sMsg = sMsg + uCTK.RMSG

                    frmMsg.ShowMsg(sMsg)

                    WriteAPLog(App.EXEName, _T("快一點優惠券核銷成功"), sCouponCode + "\" + sTxnID + ":" + sCTK_Reply(0))

                    If Not DRADAVEX_WriteVcardLog("快一點票券核銷", fmAP03.lblVipNo.Text, sCouponCode, "1", sTxnID, sCTK_Reply(0), "ADD", sCTK_Reply(0), "", "") Then

                        WriteAPLog(App.EXEName, _T("快一點核銷後寫入VcarLog 失敗"), fmAP03.lblVipNo.Text + "\" + sCouponCode + ":" + sCTK_Reply(0))

                    End If
                    HIQbm_MilkCouponRedeem = True

                Case Else
                    sMsg = vbCrLf & _T("優惠券券號 : ") & sCouponCode & vbCrLf & vbCrLf
                    sMsg = sMsg & _T("核銷失敗") & vbCrLf & vbCrLf
                    sMsg = sMsg + uCTK.RMSG

                    frmMsg.ShowMsg(sMsg)

                    WriteAPLog(App.EXEName, _T("快一點優惠券核銷失敗"), sCouponCode + "\" + sTxnID + ":" + sCTK_Reply(1))

            End Select

        End If

PROC_EXIT:
        On Error Resume Next
        Return HIQbm_MilkCouponRedeem
PROC_ERR:
        ErrorProc("HIQbm_MilkCouponRedeem")
        GoTo PROC_EXIT
        Resume Next

    End Function


End Module
