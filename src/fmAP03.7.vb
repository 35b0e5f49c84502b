' Part of the order-entry form that loads an open order into the fgTmp grid and then works out the
' charges derived from that grid. DispOrderI reads the order header and its item rows and then
' calls CalcTotal. CalcService and CheckMinAmt work from values that loading sets up: the order
' amount kept in lblOrderAmt.Tag, the guest counts, the entry time and the table name. CheckMinAmt
' can append a top-up row and recalculate. SetTypeRow and SetNoteRow read layout parameters for
' the menu button rows.
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form


    Public Sub DispOrderI(pvOrderPID As String)
        'DISPLAY原點單內容
        '  參數: pvOrderPID  點單PID
        On Error GoTo ErrorHandler
        Dim loRs As FitsRS      'ADODB.Recordset
        Dim loRs2 As FitsRS     'ADODB.Recordset
        Dim lvCustTotal As Integer
        Dim lvItemNote As Object
        Dim lcMemberNo As String
        Dim lcFileDate As String
        Dim lcEMPNoStr As String
        Dim loItem As OrderItem
        Dim lcErrMsg As String
        Dim lcCheckNo As String
        Dim ldItemChg As Decimal, ldTempAmt As Decimal, ldCustAmt As Decimal
        Dim ldStayTime As Decimal
        Dim lcOldTblName As String

        ' Clears any earlier pick so the loaded order starts with no pending selection.
        Me.mvPO_PICK = ""

        Me.cmdTbl.Text = pvOrderPID


        loItem = New OrderItem

        ' Only an order whose OPDate is still NULL is read here, so an order that is already
        ' closed is treated as not found.
        vSQL = "Select * From ORDERH"
        vSQL &= " WHERE OrderPID = " & QuotStr(Me.cmdTbl.Text, False)
        vSQL &= "   AND OPDate is NULL"
        loRs = goFC.Execute(vSQL, 0)

        If loRs.EOF Then
            ' If no open header row exists, the form shows the message and leaves the grid as it
            ' was.
            lcErrMsg = _T("無法讀取點單資料:", "") & Me.cmdTbl.Text
            DisplblMsg(lblMsg, lcErrMsg, 0)
            Exit Sub
        End If

        '讀出原document元素
        lvCustTotal = CInt(ValFS(loRs("CustTotal") & ""))
        lcFileDate = Format(loRs("FileDate") & "", "HH:mm")
        lvItemNote = loRs("Remark") & ""
        'memo: 增加確認是否客人的VIP Card NO
        If Mid(lvItemNote, 1, 3) = "CN:" Then
            lblVipNo.Text = Mid(lvItemNote, 4)
        Else
            If LeftFS(lvItemNote, 1) <> "" Then
                lcErrMsg = lvItemNote
                DisplblMsg(lblMsg, lcErrMsg, 0)
            End If
        End If

        lcCheckNo = loRs("CheckNo") & ""
        'memo: 增加會員點單的顯示
        If Len(lcCheckNo) > 6 Then
            cmdCheck.Tag = lcCheckNo

            lcErrMsg = "帳單號碼: " & lcCheckNo
            lblMsg.Text = lcErrMsg

            vSQL = "Select * From OCHECK Where CheckNo = " & QuotStr(lcCheckNo, False)
            loRs2 = goFC.Execute(vSQL, 0)
            If Not loRs2.EOF Then
                lcMemberNo = loRs2("VipNo") & ""
                lcEMPNoStr = loRs2("CustNo") & ""
                lblVipNo.Text = lcMemberNo
                '增加發票密碼檢查
                If lcEMPNoStr.Length = 8 Then lblInvBNo.Text = lcEMPNoStr
            End If
        End If

        ' The entry time is stored as zero-padded HH:mm text, because CheckMinAmt compares it as a
        ' string against other HH:mm values.
        mvTblEnterTime = FormatFS(loRs("FileDate") & "", "HH:mm")

        cmdCustTotal.Tag = lvCustTotal
        ' A zero guest total resets all four per-group counters, so values from a previously shown
        ' order cannot carry over into the minimum-charge calculation.
        If lvCustTotal = 0 Then
            cmdCustTotal.Text = _T("客數", "")
            mvCustCount01 = 0
            mvCustCount02 = 0
            mvCustCount03 = 0
            mvCustCount04 = 0
        Else
            cmdCustTotal.Text = lvCustTotal & _T("人", "")
            mvCustCount01 = CInt(ValFS(loRs("CustCount01") & ""))
            mvCustCount02 = CInt(ValFS(loRs("CustCount02") & ""))
            mvCustCount03 = CInt(ValFS(loRs("CustCount03") & ""))
            mvCustCount04 = CInt(ValFS(loRs("CustCount04") & ""))
        End If

        ' Keeps only the header row, so the grid is rebuilt from scratch.
        fgTmp.Rows = 1

        ' Rows with a negative quantity and rows of type S3 are left out, and the remaining rows
        ' are appended in RNo order.
        vSQL = "SELECT * FROM ORDERI"
        vSQL &= " WHERE  OPDate is NULL "
        vSQL &= "   AND ORDERPID = " & QuotStr(pvOrderPID, False)
        vSQL &= "   And Qty >= 0 "
        vSQL &= "   And ItemType <> 'S3' "
        vSQL &= " ORDER BY RNo "
        loRs = goFC.Execute(vSQL, 0)

        ldItemChg = 0
        ldTempAmt = 0
        ldCustAmt = 0
        ldStayTime = 0
        With loItem

            ' The same OrderItem object is reused for every row, so each field is assigned again
            ' on each pass before AddFgTmp appends the row.
            Do Until loRs.EOF
                lcOldTblName = ""

                .ListNo = loRs("ListNo")
                .ItemName = loRs("ItemName")
                .TypeNo = loRs("TypeNo")
                .ItemCode = loRs("ItemCode")
                .KPType = loRs("RefKPtype")
                .ItemType = loRs("ItemType")
                .DelMark = loRs("DelMark")
                .Price = loRs("Price")
                .PriceCap = loRs("PriceCap")
                .PriceType = loRs("PriceType")
                .Qty = ValFS(loRs("Qty"))
                .Amt = loRs("Amt")
                .ServType = loRs("ServType")
                .RNo = loRs("RNo")
                .ItemNote = loRs("Remark")
                .RowData = ""

                ' For S2, S2 and SX rows the control flag comes from the row's StoreID; for every
                ' other type it is looked up through getItemInfo by type number.
                Select Case .ItemType
                    Case "S2", "S3", "SX"
                        '2005/06/02 增加類別判斷
                        .CtrlFlag = loRs("StoreID")
                    Case Else
                        '讀取buff key setfile
                        getItemInfo("" & .TypeNo, .ItemName, .CtrlFlag, .Remark)

                End Select

                ' Rows whose control flag starts with TK, TM, P+ or P- get the row-data mark "LK".
                Select Case LeftFS(.CtrlFlag, 2)
                    Case "TK", "TM", "P+", "P-"
                        .RowData = "LK"
                End Select

                AddFgTmp(loItem, 0)

                ' A new row is hidden when column 3 is zero. It is also hidden when the price and
                ' amount are both zero and the item name ends with "..".
                If ValFS(fgTmp.Item(fgTmp.Rows - 1, 3)) = 0 Then
                    fgTmp.RowHidden(fgTmp.Rows - 1) = True
                Else
                    '增加當單價 = 0元時, 且數量 >0
                    '金額 = 0 時, 顯示為隱藏
                    If .Price = 0 Then
                        If .Amt = 0 And RightFS(.ItemName, 2) = ".." Then
                            fgTmp.RowHidden(fgTmp.Rows - 1) = True
                        End If
                    End If
                End If

                loRs.MoveNext()

            Loop
        End With

        DoEvents()
        '計算總計金額 2006/06/01
        fgTmp.Tag = fgTmp.Rows - 1
        CalcTotal()

        fgTmp.Row = 0

Cleanup:
        On Error Resume Next
        Exit Sub

' Any runtime error is reported under this method's tag, and the method then exits through
' Cleanup.
ErrorHandler:
        'PG: Error Proc...
        ErrorProc(gPOSID & "_fmAP03_DispOrderI")
        Resume Cleanup
        Resume Next

    End Sub


    ''' <summary>
    ''' Takes the order amount from lblOrderAmt.Tag, removes the part not subject to service and
    ''' applies mvServiceRate as a percentage rounded to a whole number. Example: an amount of 1000,
    ''' 200 exempt and a rate of "10" give Int(800*10/100+0.5) = 80.
    ''' </summary>
    Private Sub CalcService(ByVal pdNoServiceAmt As Decimal)
        On Error GoTo ErrorHandler

        Dim lcError As String = ""
        Dim lcMsg As String = ""
        Dim ldNoServiceAmt As Decimal
        Dim ldServiceAmt As Decimal
        Dim ldAmt As Decimal

        ldServiceAmt = 0
        ldNoServiceAmt = pdNoServiceAmt
        ldAmt = CDec(lblOrderAmt.Tag)

        If msCalcService = "Y" Then
            'Y表示計算服務費
            '依設定的百分比計算但只有內用才會計算服務費
            '增加所謂台式(X2)的服務費比例不同. 因此, 需要獨立計算
            '台式(X2) + [服務費比例] * mvServiceRate
            '2007-11-09.
            If RightFS(msTblName, 2) = "+S" Then
                ldServiceAmt = Int(((ldAmt - ldNoServiceAmt) * Val(mvServiceRate) * 2 / 100) + 0.5)
            Else
                '非台式(X2)
                ldServiceAmt = Int(((ldAmt - ldNoServiceAmt) * Val(mvServiceRate) / 100) + 0.5)
            End If
        Else
            ' When service is disabled, a "+S" table still gets the single rate; every other table
            ' gets zero.
            If RightFS(msTblName, 2) = "+S" Then
                '  在switch檔內有收服務費,且此桌號有使用服務費列印但是並不顯示
                '  在整單時要顯示出來增加台功能
                ldServiceAmt = Int(((ldAmt - ldNoServiceAmt) * Val(mvServiceRate) / 100) + 0.5)
            Else
                ldServiceAmt = 0
            End If
        End If

        lblService.Tag = ldServiceAmt
        ' A zero service amount leaves the label blank instead of showing a formatted 0.
        If lblService.Tag = 0 Then
            lblService.Text = ""
        Else
            lblService.Text = FormatFS(lblService.Tag, gAmtFmt)
        End If

Cleanup:
        On Error Resume Next

        Exit Sub

ErrorHandler:
        'ua: error display
        ErrorProc(gPOSID & "_CalcService")
        Resume Cleanup:
        Resume Next

    End Sub


    ''' <summary>
    ''' Returns True when no top-up is needed or after the top-up row has been added. Returns False
    ''' if the user declines the top-up or an error occurs.
    ''' </summary>
    Private Function CheckMinAmt() As Boolean
        On Error GoTo ErrorHandler

        Dim llRet As Boolean
        Dim ldDiff As Decimal, ldMinAmt As Decimal, ldAmt As Decimal, ldItemAmt As Decimal
        Dim ldMinAmt2 As Decimal
        Dim lcMsg As String, lcCustMinAmt As String, lcAmtCalcFlag As String
        Dim lvCustTotal As Integer
        Dim i As Integer
        Dim loItem As OrderItem
        Dim loRs As FitsRS      'ADODB.Recordset
        Dim ldRoomPrice As Decimal
        Dim lcMinAmtTryTime As String
        Dim ldItemChg As Decimal

        llRet = False

        lvCustTotal = CInt(ValFS(cmdCustTotal.Tag))

        ldItemAmt = 0
        ldMinAmt = 0
        ' Column 4 is added up as the spend that counts toward the minimum. Rows flagged NI or NM
        ' in column 7, and rows with a negative column 5, are skipped.
        For i = 1 To fgTmp.Rows - 1
            lcAmtCalcFlag = fgTmp.Item(i, 7)
            ldAmt = ValFS(fgTmp.Item(i, 5))
            ldItemChg = ValFS(fgTmp.Item(i, 4))
            Select Case lcAmtCalcFlag
                Case "NI", "NM"
                Case Else
                    If ldAmt < 0 Then
                    Else
                        ldItemAmt = ldItemAmt + ldItemChg
                    End If
            End Select
        Next

        ldRoomPrice = 0
        '依包廂設定來計算低消
        vSQL = "Select * From TBLINFO"
        vSQL &= " WHERE TblName = " & QuotStr(Me.msTblName, False)
        loRs = goFC.Execute(vSQL, 0)

        If Not loRs.EOF Then
            ldRoomPrice = ValFS(loRs("RoomPrice") & "")
        End If

        ' A positive room price for this table becomes the starting minimum.
        If ldRoomPrice > 0 Then
            ldMinAmt = ldRoomPrice
            lcCustMinAmt = _T("補包廂低消", "")
        End If

        '-----------------------------------------------------
        '依時段設定
        If Not msMinAmtTimeB = "" And Not mvTblEnterTime = "" Then
            lcMinAmtTryTime = "05:30"

            If mvTblEnterTime > lcMinAmtTryTime And mvTblEnterTime < msMinAmtTimeB Then
                'do nothing
            Else
                If miMinAmtCust > 0 Then
                    If miMinAmtCust2 > 0 Then
                        '指定桌人數
                        ldMinAmt2 = (lvCustTotal - mvCustCount02) * miMinAmtCust + mvCustCount02 * miMinAmtCust2
                    Else
                        ldMinAmt2 = lvCustTotal * miMinAmtCust
                    End If
                    ' The per-guest minimum replaces the room minimum only if it is larger, and
                    ' the label changes with it.
                    If ldMinAmt2 > 0 And ldMinAmt2 > ldMinAmt Then
                        ldMinAmt = ldMinAmt2
                        lcCustMinAmt = _T("補個人低消", "")
                    End If
                End If
            End If
        Else
            If miMinAmtCust > 0 Then
                If miMinAmtCust2 > 0 Then
                    ldMinAmt2 = (lvCustTotal - mvCustCount02) * miMinAmtCust + mvCustCount02 * miMinAmtCust2
                Else
                    ldMinAmt2 = lvCustTotal * miMinAmtCust
                End If
                If ldMinAmt2 > 0 And ldMinAmt2 > ldMinAmt Then
                    ldMinAmt = ldMinAmt2
                    lcCustMinAmt = _T("補個人低消", "")
                End If
            End If
        End If
        '-----------------------------------------------------
        If ldMinAmt > 0 And ldMinAmt > ldItemAmt Then
            ldDiff = ldMinAmt - ldItemAmt
            lcMsg = lcCustMinAmt & vbCrLf & _T("  原消費額:", "") & ldItemAmt
            lcMsg = lcMsg & vbCrLf & _T(" 最低消費:", "") & ldMinAmt '最低金額 '
            lcMsg = lcMsg & vbCrLf & _T(" 是否要補差額:", "") & ldDiff  '與低消金額差額
            If Not frmSure.ShowMsg(lcMsg, _T("是否要補低消", ""), True) Then GoTo Cleanup

            '補低消
            loItem = New OrderItem

            loItem.ListNo = 1
            loItem.ItemName = lcCustMinAmt
            loItem.TypeNo = 111 '顯示為不合計數量之項目
            loItem.ItemNote = _T("最低消費:", "") & ldMinAmt '最低金額 '
            loItem.ItemCode = ""
            loItem.CtrlFlag = ""
            loItem.KPType = ""
            loItem.ItemType = "NS"
            loItem.Price1 = 0.01
            loItem.Price2 = 0.01
            loItem.Price3 = 0.01
            loItem.Price1Cap = ""
            loItem.Price2Cap = ""
            loItem.Price3Cap = ""

            loItem.Price = ldDiff
            loItem.PriceCap = ""
            loItem.PriceType = "1"
            loItem.Qty = 1
            loItem.Amt = loItem.Price
            AddFgTmp(loItem, 0)

            CalcTotal() '依fgTmp計算total值
        End If

        llRet = True

Cleanup:
        On Error Resume Next

        Return llRet

ErrorHandler:
        'ua: error display
        ErrorProc(gPOSID & "_CheckMinAmt")
        Resume Cleanup:
        Resume Next

        Return llRet

    End Function


    Private Function SetTypeRow() As Integer
        On Error GoTo ErrorHandler
        Dim lcPara As String
        Dim loRs As FitsRS      'ADODB.Recordset
        Dim lnCount As Integer
        Dim lnPara As Integer
        Dim lnReturn As Integer
        Dim lcId As String
        Dim lcSql As String

        '建立commandbutton圖示數量
        If goFC.GetParamValue("MenuTypeRow", lcPara) Then
            lcPara = Trim(lcPara)
        Else
            lcPara = ""
        End If

        ' A parameter value from 1 to 6 is used as is. A missing, non-numeric or out-of-range
        ' value falls back to sizing the menu rows by counting menu types.
        lnPara = Val(lcPara)

        If lnPara >= 1 AndAlso lnPara <= 6 Then
            lnReturn = lnPara
            GoTo Cleanup
        Else
            lnReturn = 5

            lcSql = ""
            lcSql = "Select Count(*) as TypeCount From MenuType"

            lcId = ""
            If goFC.GetParamValue("MenuID", lcId) Then
                lcId = UCase(Trim(lcId))
            Else
                lcId = ""
            End If

            ' Counts types numbered below 900 whose remark is not 'X'. When a MenuID is set, only
            ' types with an empty remark or a remark containing that ID are counted.
            lcSql = "SELECT Count(TypeName) as CountType FROM MENUTYPE"
            lcSql &= " WHERE TypeNo < 900 "
            lcSql &= " and remark <> 'X' "
            If lcId <> "" Then
                lcSql = lcSql & " and ( remark = '' or remark like " & QuotStr("%" & lcId & "%", False) & " ) "
            End If

            loRs = goFC.Execute(lcSql, 0)

            ' If the count query returns no row, the default of 5 is kept.
            If loRs.EOF Then
                GoTo Cleanup
            End If

            lnCount = CInt(loRs("CountType"))

            ' The thresholds are checked from the top down: more than 30 types gives 6, and each
            ' following constant threshold gives 5, 4 and 3, with 2 as the lowest result.
            If lnCount > 30 Then
                lnReturn = 6
            ElseIf lnCount > FGTMP_PromoFlag Then
                lnReturn = 5
            ElseIf lnCount > FGTMP_Price3 Then
                lnReturn = 4
            ElseIf lnCount > FGTMP_MenuRemark Then
                lnReturn = 3
            Else
                lnReturn = 2
            End If

        End If
        '*****************************************************************
Cleanup:
        On Error Resume Next

        Return lnReturn

ErrorHandler:
        'PG: Error Proc...
        ErrorProc(gPOSID & "_SetTypeRow")
        Resume Cleanup
        Resume Next

    End Function

    ''' <summary>
    ''' Returns 0 when MenuNoteRow is missing or blank. Otherwise it returns the numeric value of
    ''' the parameter, and non-numeric text becomes 0 through Val.
    ''' </summary>
    Private Function SetNoteRow() As Integer
        On Error GoTo ErrorHandler
        Dim lcPara As String
        Dim lnReturn As Integer

        lnReturn = 0

        lcPara = ""
        '建立commandbutton圖示數量
        If goFC.GetParamValue("MenuNoteRow", lcPara) Then
            lcPara = Trim(lcPara)
        Else
            lcPara = ""
        End If

        If lcPara = "" Then
            Exit Function
        Else
            lnReturn = Val(lcPara)
        End If
        '*****************************************************************
Cleanup:
        On Error Resume Next
        Return lnReturn
ErrorHandler:
        'PG: Error Proc...
        ErrorProc(gPOSID & "_SetNoteRow")
        Resume Cleanup
        Resume Next

    End Function


End Class
