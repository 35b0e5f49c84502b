' Fills a check record's payment breakdown from amounts kept in the Tag properties of form labels,
' reads one payment slot's amount, and makes sure a customer row exists. SetCheckPayAmt fills the
' passed OCHECK record in one of three modes and returns True only when the paid total matches the
' amount due. Along the way it sets the form-level mdCCardPayAmt and mdCUP_PayAmt, whose target
' slot is chosen by msCCardPayType and msCUP_PayType. getPayTypeAmt maps the codes "1" to "8" onto
' the same labels, and CheckAddCust queries and inserts into CUST through goFC. Each routine sends
' errors to ErrorProc and then returns the value it set at its start.
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' There are three modes. A cash check puts the whole check amount into cash. A non-empty
    ''' psPayType puts the whole order amount into one slot. Otherwise the method reads every slot
    ''' from the labels and checks that the sum matches.
    ''' </summary>
    Private Function SetCheckPayAmt(ByVal puRec As OCHECK, _
                                    ByVal pbCashCheck As Boolean, _
                                    Optional ByVal psPayType As String = "") As Boolean
        On Error GoTo L1

        Dim ldPayCheckAmt As Decimal
        Dim lsMsg As String
        Dim liPayCnt As Integer

        ' Every early Exit Function below returns this False, so the caller sees failure for a
        ' total mismatch, a declined prompt or a rejected custom payment.
        SetCheckPayAmt = False

        ' Tax and discount come from the labels while Service is forced to 0.
        If pbCashCheck Then '現金結帳不用分付款方式
            puRec.OrderAmt = CDec(lblOrderAmt.Tag)
            puRec.CheckAmt = CDec(lblCheckAmt.Tag)
            puRec.PayType = ""
            puRec.CashAmt = CDec(lblCheckAmt.Tag)
            puRec.PayAmt1 = 0
            puRec.PayAmt2 = 0
            puRec.PayAmt3 = 0
            puRec.PayAmt4 = 0

            puRec.Tax = CDec(lblTax.Tag)
            puRec.Discount = CDec(lblDiscount.Tag)
            puRec.Service = 0

            SetCheckPayAmt = True
            Exit Function
        End If

        ' Tax, discount and service are zeroed and the check equals the order, e.g. order 250 with
        ' psPayType "3" gives CheckAmt 250 and PayAmt3 250; a code outside "1" to "4" still
        ' returns True with PayType set but no slot filled.
        If psPayType <> "" Then
            puRec.OrderAmt = CDec(lblOrderAmt.Tag)
            puRec.CheckAmt = puRec.OrderAmt
            puRec.PayType = psPayType
            puRec.CashAmt = 0
            puRec.PayAmt1 = 0 '付款1
            puRec.PayAmt2 = 0 '付款2
            puRec.PayAmt3 = 0 '付款3
            puRec.PayAmt4 = 0 '付款4
            puRec.Tax = 0
            puRec.Discount = 0
            puRec.Service = 0

            Select Case psPayType
                Case "1"
                    puRec.PayAmt1 = puRec.CheckAmt
                Case "2"
                    puRec.PayAmt2 = puRec.CheckAmt
                Case "3"
                    puRec.PayAmt3 = puRec.CheckAmt
                Case "4"
                    puRec.PayAmt4 = puRec.CheckAmt
            End Select

            SetCheckPayAmt = True
            Exit Function
        Else
            ' CDec converts each Tag, so an empty or non-numeric Tag raises an error that goes to
            ' L1.
            puRec.CheckAmt = CDec(lblCheckAmt.Tag)
            puRec.OrderAmt = CDec(lblOrderAmt.Tag)
            puRec.Tax = CDec(lblTax.Tag)
            puRec.Discount = CDec(lblDiscount.Tag)
            puRec.Service = CDec(lblService.Tag)
            puRec.CashAmt = CDec(lblCashAmt.Tag) '現金
            puRec.PayAmt1 = CDec(lblPayAmt1.Tag) '付款1
            puRec.PayAmt2 = CDec(lblPayAmt2.Tag) '付款2
            puRec.PayAmt3 = CDec(lblPayAmt3.Tag) '付款3
            puRec.PayAmt4 = CDec(lblPayAmt4.Tag) '付款4

            ' The check amount must equal order + tax + service − discount, e.g. 1000 + 50 + 100 −
            ' 30 = 1120; any other value is only logged and the method returns False.
            If puRec.CheckAmt <> puRec.OrderAmt + puRec.Tax + puRec.Service - puRec.Discount Then
                lsMsg = "SetCheckPayAmt:OrderAmt: " & puRec.OrderAmt & "/CheckAmt:" & puRec.CheckAmt
                WriteLog(lsMsg)
                Exit Function
            End If

            ' ldPayCheckAmt collects cash plus every non-zero slot and is compared with CheckAmt
            ' at the end.
            ldPayCheckAmt = 0
            ldPayCheckAmt = puRec.CashAmt

            ' Cleared each call so they hold only this check's amounts; if both type codes name
            ' the same slot, the ElseIf gives the amount to mdCCardPayAmt only.
            mdCCardPayAmt = 0
            mdCUP_PayAmt = 0

            ' liPayCnt counts non-zero slots 1 to 4, and PayType keeps the last one, e.g. PayAmt2
            ' and PayAmt4 non-zero give a count of 2 and PayType "4", which the test below then
            ' turns into "X".
            liPayCnt = 0
            If CDec(puRec.PayAmt1) <> 0 Then
                ldPayCheckAmt = ldPayCheckAmt + puRec.PayAmt1
                liPayCnt = liPayCnt + 1
                puRec.PayType = "1"
                If msCCardPayType = "1" Then
                    mdCCardPayAmt = puRec.PayAmt1
                ElseIf msCUP_PayType = "1" Then
                    mdCUP_PayAmt = puRec.PayAmt1
                End If
            End If
            If CDec(puRec.PayAmt2) <> 0 Then
                ldPayCheckAmt = ldPayCheckAmt + puRec.PayAmt2
                liPayCnt = liPayCnt + 1
                puRec.PayType = "2"
                If msCCardPayType = "2" Then
                    mdCCardPayAmt = puRec.PayAmt2
                ElseIf msCUP_PayType = "2" Then
                    mdCUP_PayAmt = puRec.PayAmt2
                End If
            End If
            If CDec(puRec.PayAmt3) <> 0 Then
                ldPayCheckAmt = ldPayCheckAmt + puRec.PayAmt3
                liPayCnt = liPayCnt + 1
                puRec.PayType = "3"
                If msCCardPayType = "3" Then
                    mdCCardPayAmt = puRec.PayAmt3
                ElseIf msCUP_PayType = "3" Then
                    mdCUP_PayAmt = puRec.PayAmt3
                End If
            End If
            If CDec(puRec.PayAmt4) <> 0 Then
                ldPayCheckAmt = ldPayCheckAmt + puRec.PayAmt4
                liPayCnt = liPayCnt + 1
                puRec.PayType = "4"
                If msCCardPayType = "4" Then
                    mdCCardPayAmt = puRec.PayAmt4
                ElseIf msCUP_PayType = "4" Then
                    mdCUP_PayAmt = puRec.PayAmt4
                End If
            End If
            If liPayCnt > 1 Then '多重付款
                puRec.PayType = "X"
            End If

            ' Slots 5 to 8 are added without being counted, and each non-zero one overrides
            ' PayType, even "X"; they are compared and added as Tag objects, without CDec.
            If lblPayAmt5.Tag <> 0 Then
                puRec.PayType = "5"
                ldPayCheckAmt += lblPayAmt5.Tag
            End If
            If lblPayAmt6.Tag <> 0 Then
                puRec.PayType = "6"
                ldPayCheckAmt += lblPayAmt6.Tag
            End If
            If lblPayAmt7.Tag <> 0 Then
                puRec.PayType = "7"
                ldPayCheckAmt += lblPayAmt7.Tag
            End If
            If lblPayAmt8.Tag <> 0 Then
                puRec.PayType = "8"
                ldPayCheckAmt += lblPayAmt8.Tag
            End If

            ' A custom payment must stand alone: any cash or slot amount already summed rejects it
            ' with a message. Otherwise PayType comes from lblPayExt.Tag and the paid total is set
            ' to CheckAmt, so the checks below pass.
            If lblPayExt.Text <> "" Then '自定義付款
                If ldPayCheckAmt > 0 Then
                    lsMsg = _T(lblPayExt.Text & "付款不能與其它付款合併使用, 請檢查修改!")
                    frmMsg.ShowMsg(lsMsg)
                    Exit Function
                End If
                puRec.PayType = lblPayExt.Tag
                ldPayCheckAmt = puRec.CheckAmt
            End If

            ' The excess is added to Tax, on top of the label tax, and CheckAmt is raised to
            ' match, e.g. check 100 paid 120 adds 20 to Tax and gives CheckAmt 120.
            If ldPayCheckAmt > puRec.CheckAmt Then '付款總額大於應收時
                lsMsg = _T("付款金額大於應收金額, 是否自動調整為溢收?")
                ' Declining returns False even though the record has already been filled from the
                ' labels.
                If frmSure.ShowMsg(lsMsg) = False Then Exit Function
                puRec.Tax = puRec.Tax + (ldPayCheckAmt - puRec.CheckAmt)
                puRec.CheckAmt = ldPayCheckAmt
            End If

            ' An underpayment, e.g. check 1120 paid 1000, ends here with False and no message.
            If ldPayCheckAmt <> puRec.CheckAmt Then
                Exit Function
            End If

            SetCheckPayAmt = True
        End If

' Normal completion and the error handler both arrive here before leaving.
L0:                 '輸入錯誤, 離開(不做任何動作)
        On Error Resume Next
        Exit Function

L1:
        ' The log tag combines gPOSID with the method name; Resume L0 leaves the result False.
        ErrorProc(gPOSID & "_SetCheckPayAmt")
        Resume L0
    End Function

    ''' <summary>
    ''' Returns the label amount for codes "1" to "8"; any other code, such as "X" or an empty
    ''' string, gives 0, as does an error.
    ''' </summary>
    Private Function getPayTypeAmt( _
                                   ByVal pvPayType As String, _
                                   ByVal pvCheckAmt As Decimal) As Decimal
        On Error GoTo L1

        Dim ldPayAmt As Decimal

        getPayTypeAmt = 0
        Select Case pvPayType
            Case "1"
                ldPayAmt = CDec(lblPayAmt1.Tag) '付款1
            Case "2"
                ldPayAmt = CDec(lblPayAmt2.Tag) '付款2
            Case "3"
                ldPayAmt = CDec(lblPayAmt3.Tag) '付款3
            Case "4"
                ldPayAmt = CDec(lblPayAmt4.Tag) '付款4
            Case "5"
                ldPayAmt = CDec(lblPayAmt5.Tag) '付款5
            Case "6"
                ldPayAmt = CDec(lblPayAmt6.Tag) '付款6
            Case "7"
                ldPayAmt = CDec(lblPayAmt7.Tag) '付款7
            Case "8"
                ldPayAmt = CDec(lblPayAmt8.Tag) '付款8
            Case Else
                ldPayAmt = 0
        End Select
        getPayTypeAmt = ldPayAmt

L0:
        On Error Resume Next
        Exit Function

L1:
        ErrorProc(gPOSID & "_fmAP03_getPayTypeAmt")
        Resume L0
    End Function

    ''' <summary>
    ''' An existing row only leads to a summary message being built, while a missing one is
    ''' inserted, possibly after a prompt. The result is True on both paths and False when the
    ''' prompt is cancelled or an error occurs.
    ''' </summary>
    Public Function CheckAddCust(ByVal pvVIPNo As String, Optional ByVal psVipName As String = "") As Boolean
        On Error GoTo L2
        Dim lrRec As FitsRS
        Dim lsCustNo, lsMsg, lsCustName, lsHPhone, lsMobile As String
        Dim lbShowMsg As Boolean = False

        CheckAddCust = False

        lsCustName = ""
        lsCustNo = pvVIPNo
        lsCustName = psVipName

        lsHPhone = ""

        lsMobile = ""
        ' The customer number doubles as the default mobile, so without a phone prompt the new row
        ' has Mobile equal to CustNo and an empty Tel1.
        lsMobile = lsCustNo

        lbShowMsg = False

        vSQL = "select * "
        vSQL = vSQL & " From CUST "
        vSQL = vSQL & " Where CustNo = " & QuotStr(lsCustNo)
        lrRec = goFC.Execute(vSQL)

        ' EOF with no rows means the number is new.
        If lrRec.EOF Then
            'Add New
            If gvCustCheckType = "A" Then
                ' Setting "A" asks for the name, with lsCustName already holding psVipName.
                ' Setting "B" asks for a phone that also replaces the mobile. Any other setting
                ' inserts without a prompt, and cancelling either prompt returns False without
                ' inserting.
                lsMsg = _T("請輸入客戶名稱")
                If frmANumKey.ShowInput2(lsCustName, lsMsg) = False Then Exit Function
            ElseIf gvCustCheckType = "B" Then
                lsMsg = _T("請輸入電話號碼")
                If frmANumKey.ShowInput2(lsHPhone, lsMsg) = False Then Exit Function
                lsMobile = lsHPhone
            End If

            ' FmComID takes the store ID, IsuDate the operating date gOPDate, and UserID the
            ' current user; unlike the other values, gGetDate is appended without quoting.
            vSQL = "INSERT INTO CUST ( "
            vSQL = vSQL & " CustNO, "
            vSQL = vSQL & " CustName, "
            vSQL = vSQL & " Tel1, "
            vSQL = vSQL & " IsuDate, "
            vSQL = vSQL & " Mobile, "
            vSQL = vSQL & " FmComID, "
            vSQL = vSQL & " UserID, "
            vSQL = vSQL & " FileDate "
            vSQL = vSQL & " ) VALUES ( "
            vSQL = vSQL & QuotStr(lsCustNo) & ", "
            vSQL = vSQL & QuotStr(lsCustName) & ", "
            vSQL = vSQL & QuotStr(lsHPhone) & ", "
            vSQL = vSQL & goFC.QuotDate(gOPDate) & ", "
            vSQL = vSQL & QuotStr(lsMobile) & ", "
            vSQL = vSQL & QuotStr(gStoreID) & ", " 'FmComID
            vSQL = vSQL & QuotStr(gUserID) & ", "
            vSQL = vSQL & gGetDate & ") "
            goFC.Execute(vSQL)

            ' The log entry is written for every insert, whatever lbShowMsg says.
            lsMsg = "新增會員資料:" & lsCustNo
            lsMsg = lsMsg & vbCrLf & "會員姓名:" & lsCustName
            WriteLog(lsMsg)
            If lbShowMsg Then
                frmMsg.ShowMsg(lsMsg)
            End If
        Else
            lsMsg = "會員編號:" & lrRec("CustNO")
            lsMsg = lsMsg & vbCrLf & "會員姓名:" & lrRec("CustName")
            ' Appending an empty string turns a null TPoint field into text before ValFS reads it.
            lsMsg = lsMsg & vbCrLf & "累積點數:" & ValFS(lrRec("TPoint") & "")
            If ValFS(lrRec("TPoint") & "") > 0 Then
                lsMsg = lsMsg & vbCrLf & "累積點數:" & ValFS(lrRec("TPoint") & "")
            End If
            If lbShowMsg Then
                frmMsg.ShowMsg(lsMsg)
            End If
        End If

        ' Reached after either the insert or the lookup of an existing row.
        CheckAddCust = True

' Shared exit for the success and error paths.
L1: '輸入錯誤離開
        On Error Resume Next
        Exit Function

L2:
        ' After logging, Resume L1 leaves the result False.
        ErrorProc(gPOSID & "_CheckAddCust")
        Resume L1
    End Function

End Class
