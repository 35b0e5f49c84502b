' Sets up the order-entry form when it opens. initForm sizes the order grid fgTmp from stored
' parameters and shows or hides the pay-type buttons from the PayType codes. It also looks up the
' card and LINEPAY pay codes and switches buttons between table-service and counter modes, and in
' counter mode it opens table selection. Along the way, initForm calls SetBackStyle to recolour
' the form and initPayItemDisp to fill the pay-item panel. Each routine sends an error to
' bmBase.ErrorProc and returns, so any setup steps after the failing one do not run.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a wait cursor and disables the sizer while controls are rearranged. The sizer is
    ''' re-enabled just before the form is maximised. If an error occurs, the handler logs it and
    ''' exits, which leaves the cursor unchanged and any remaining setup undone.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo ErrorHandler
        bmBase.CheckIDE()

        Dim aryTmp() As String
        Dim i As Integer
        Dim o As Integer
        Dim s As Integer
        Dim v As Integer
        Dim w As Integer
        Dim x As Integer
        Dim y As FitsRS
        Dim sTmp As String
        Dim sMsg As String
        Dim dCharSize As Decimal

        Me.Cursor = Cursors.WaitCursor
        C1SizerLight1.Enabled = False
        bmBase.CheckIDE()
        Dim toolTip1 As New System.Windows.Forms.ToolTip()
        toolTip1.SetToolTip(lblProgID, App.UpdateDate)

        Me.Text = ""
        Me.ControlBox = False
        Me.Top = 0
        lblUserID.Text = bmBase.gUserID
        pnlMenu.Top = 3
        pnlMenu.Left = 3
        pnlCheck.Top = 3
        pnlCheck.Left = 3

        Call bmBase.initCaption(Me, gbUseCaptionFile)

        Call initParamReg()
        Call initMenuDisp()


        Timer1.Interval = 1000
        Timer1.Enabled = True

        ' These are the default column widths: i for column 0, o for the name, s for the price
        ' class, v for the quantity, w for the amount and x for the note column. i starts from the
        ' value of FGTMP_PromoFlag.
        With fgTmp
            i = FGTMP_PromoFlag
            o = 180
            s = 45
            v = 40
            w = 60
            x = 60
            '10/17 PARAM 當好設為0，也讀不到資料
            If Not goFC.GetParamValue("AP03TmpFmt", msAP03TmpFmt) Then msAP03TmpFmt = ""
            ' AP03TmpFmt holds widths separated by slashes. It is used only if it has at least
            ' five fields, and a sixth field sets the note column. A field that is zero or not a
            ' number keeps its default. For example, "20/200/0/50/70" gives widths 20, 200, 45,
            ' 50, 70 and a note width of 60, while "20/200" is ignored entirely.
            aryTmp = Split(msAP03TmpFmt, "/")
            If UBound(aryTmp) >= 4 Then
                If bmBase.ValFS(aryTmp(0)) > 0 Then i = bmBase.ValFS(aryTmp(0))
                If bmBase.ValFS(aryTmp(1)) > 0 Then o = bmBase.ValFS(aryTmp(1))
                If bmBase.ValFS(aryTmp(2)) > 0 Then s = bmBase.ValFS(aryTmp(2))
                If bmBase.ValFS(aryTmp(3)) > 0 Then v = bmBase.ValFS(aryTmp(3))
                If bmBase.ValFS(aryTmp(4)) > 0 Then w = bmBase.ValFS(aryTmp(4))
                If UBound(aryTmp) >= 5 Then
                    If bmBase.ValFS(aryTmp(5)) > 0 Then x = bmBase.ValFS(aryTmp(5))
                End If
            End If

            ' The font size defaults to 13 when the parameter is missing or empty.
            If Not goFC.GetParamValue("FgTmpFontSize", sTmp) Then sTmp = "13" 'default
            If sTmp = "" Then sTmp = "13" 'default
            dCharSize = bmBase.ValFS(sTmp)

            ' Any size outside 7 to 24 falls back to 13, so "30" or "5" both become 13.
            If dCharSize < 7 Or dCharSize > 24 Then dCharSize = 13

            ' The grid has 25 columns and starts with only the header row.
            .Cols = 25
            .Rows = 1
            .FontSize = dCharSize

            ' The GB language setting keeps the grid's current font. Every other language switches
            ' to a named Traditional Chinese font.
            If bmBase.LLID = "GB" Then
            Else
                .FontName = "新細明體"
            End If


            .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter

            .Item(0, 1) = bmBase._T("品名")
            .Item(0, 2) = bmBase._T("價別")
            .Item(0, 3) = bmBase._T("數")
            .Item(0, 4) = bmBase._T("金額")
            .Item(0, FGTMP_ItemNote) = bmBase._T("口味")

            ' Columns 5 through 9 and every named helper column are hidden. That leaves column 0,
            ' name, price class, quantity, amount and flavour note on screen.
            .ColHidden(8) = True
            .ColHidden(5) = True
            .ColHidden(6) = True
            .ColHidden(7) = True
            .ColHidden(9) = True

            '之後新加的
            .ColHidden(FGTMP_DelMark) = True
            .ColHidden(FGTMP_MenuRemark) = True
            .ColHidden(FGTMP_AvailQty) = True
            .ColHidden(Fgtmp_ItemCode) = True
            .ColHidden(Fgtmp_CtrlFlag) = True
            .ColHidden(16) = True
            .ColHidden(FGTMP_Price2) = True
            .ColHidden(FGTMP_Price3) = True
            .ColHidden(FGTMP_Price1Cap) = True
            .ColHidden(FGTMP_Price2Cap) = True
            .ColHidden(FGTMP_Price3Cap) = True
            .ColHidden(FGTMP_ServType) = True
            .ColHidden(FGTMP_RNo) = True
            .ColHidden(FGTMP_PromoFlag) = True

            .ColWidth(0) = i
            .ColWidth(1) = o
            .ColWidth(2) = s
            .ColWidth(3) = v
            .ColWidth(4) = w
            .ColWidth(FGTMP_ItemNote) = x
        End With

        ' The RPSC customer build uses a larger font and taller rows. It also shows column 5 as
        ' unit price, 5 narrower than the amount column, so an amount width of 60 gives 55.
        Select Case gvCustApp
            Case "RPSC"
                fgTmp.FontSize = 16
                fgTmp.RowHeightMin = 40
                fgTmp.Item(0, 5) = bmBase._T("單價")
                fgTmp.ColWidth(5) = w - 5
                fgTmp.ColHidden(5) = False
                lblCheckAmt.Font = New Font("Tahoma", 22, FontStyle.Bold)
        End Select

        lblDate.Text = gOPDate


        ' getMainPayType fills the captions of the first four pay buttons. An empty caption hides
        ' both the button and its label. A non-empty one is tagged "CASH" when IsCashPayType
        ' reports that slot as a cash type.
        Call bmBK3.getMainPayType(cmdPayAmt1.Text, cmdPayAmt2.Text, cmdPayAmt3.Text, cmdPayAmt4.Text)

        If cmdPayAmt1.Text = "" Then
            cmdPayAmt1.Visible = False
            lblPayAmt1.Visible = False
        Else
            If IsCashPayType("1") Then cmdPayAmt1.Tag = "CASH"
        End If
        If cmdPayAmt2.Text = "" Then
            cmdPayAmt2.Visible = False
            lblPayAmt2.Visible = False
        Else
            If IsCashPayType("2") Then cmdPayAmt2.Tag = "CASH"
        End If
        If cmdPayAmt3.Text = "" Then
            cmdPayAmt3.Visible = False
            lblPayAmt3.Visible = False
        Else
            If IsCashPayType("3") Then cmdPayAmt3.Tag = "CASH"
        End If
        If cmdPayAmt4.Text = "" Then
            cmdPayAmt4.Visible = False
            lblPayAmt4.Visible = False
        Else
            If IsCashPayType("4") Then cmdPayAmt4.Tag = "CASH"
        End If

        '讀取Payment參數設定
        If msUsePayExt = "Y" Then
            lblPayExt.Visible = True
            cmdPayExt.Visible = True
        Else

            ' When the extended-payment option is off, PayType codes 5 to 8 are read by code
            ' number. Each one with a description shows its button and label and gets the same
            ' cash tagging. A code with no description leaves its button as it was.
            For i = 5 To 8
                sTmp = ""
                sTmp = goFC.CodeDscp("PayType", i)
                If sTmp <> "" Then
                    Select Case i
                        Case 5
                            cmdPayAmt5.Text = sTmp
                            cmdPayAmt5.Visible = True
                            lblPayAmt5.Visible = True
                            If IsCashPayType("5") Then cmdPayAmt5.Tag = "CASH"
                        Case 6
                            cmdPayAmt6.Text = sTmp
                            cmdPayAmt6.Visible = True
                            lblPayAmt6.Visible = True
                            If IsCashPayType("6") Then cmdPayAmt6.Tag = "CASH"
                        Case 7
                            cmdPayAmt7.Text = sTmp
                            cmdPayAmt7.Visible = True
                            lblPayAmt7.Visible = True
                            If IsCashPayType("7") Then cmdPayAmt7.Tag = "CASH"
                        Case 8
                            cmdPayAmt8.Text = sTmp
                            cmdPayAmt8.Visible = True
                            lblPayAmt8.Visible = True
                            If IsCashPayType("8") Then cmdPayAmt8.Tag = "CASH"
                    End Select
                End If
            Next i
        End If

        ' mPayList receives buttons 2 to 8 in slot order, whether or not they are visible. Button
        ' 1 is not added.
        mPayList.Add(New Payment(cmdPayAmt2, lblPayAmt2))
        mPayList.Add(New Payment(cmdPayAmt3, lblPayAmt3))
        mPayList.Add(New Payment(cmdPayAmt4, lblPayAmt4))
        mPayList.Add(New Payment(cmdPayAmt5, lblPayAmt5))
        mPayList.Add(New Payment(cmdPayAmt6, lblPayAmt6))
        mPayList.Add(New Payment(cmdPayAmt7, lblPayAmt7))
        mPayList.Add(New Payment(cmdPayAmt8, lblPayAmt8))

        C1SizerLight1.Enabled = True
        Me.WindowState = FormWindowState.Maximized
        Me.KeyPreview = True

        If msCalcPromo = "Y" Then
            Call fmPromo.GetPromo()
        End If

        Call SetBackStyle()

        ' cmdItemNote gets its caption only in the non-product build. In the product build,
        ' cmdFree shows a two-line caption.
        If gvProdAPP = "Y" Then
            cmdFree.Text = bmBase._T("公關", "") & vbCrLf & bmBase._T("試吃")
        Else
            cmdFree.Text = bmBase._T("招待")
            cmdItemNote.Text = bmBase._T("口味") & vbCrLf & "備註"
        End If

        If mvDefTblNo <> "" Then
            Call initDefTblNo()
        End If

        '預設為IP, 可用registry取得現時使用的是那一種
        msEDC_TYPE = GetSetting("AP7", "IP", "EDC_Type", "")
        msEDC_TYPE = Trim(msEDC_TYPE)
        If msEDC_TYPE <> "" Then

        End If

        '取得信用卡的付款代號
        vSQL = "SELECT Code, Dscp FROM xxCODE"
        vSQL = vSQL & " WHERE CodeType = 'PayType'"
        vSQL = vSQL & "   And Dscp = " & bmBase.QuotStr(bmBase._T("信用卡"))
        ' Each lookup finds a PayType code whose description matches the translated label, and
        ' stores the first matching row's Code. Appending "" turns a null field into an empty
        ' string. When no row matches, the module variable keeps whatever value it had.
        y = goFC.Execute(vSQL, 0)
        If y.EOF = False Then
            msCCardPayType = y("Code") & ""
        End If
        vSQL = "SELECT Code, Dscp FROM xxCODE"
        vSQL = vSQL & " WHERE CodeType = 'PayType'"
        vSQL = vSQL & "   And Dscp = " & bmBase.QuotStr(bmBase._T("銀聯卡"))
        y = goFC.Execute(vSQL, 0)
        If y.EOF = False Then
            msCUP_PayType = y("Code") & ""
        End If

        vSQL = "SELECT Code, Dscp FROM xxCODE"
        vSQL = vSQL & " WHERE CodeType = 'PayType'"
        vSQL = vSQL & "   And Dscp = " & bmBase.QuotStr(bmBase._T("LINEPAY"))
        y = goFC.Execute(vSQL, 0)
        If y.EOF = False Then
            msLINEPAYCode = y("Code") & ""
        End If

        ' LINEPAY needs both the C:\CTK folder and C:\CTK\CTK.exe. Each missing item shows its own
        ' message and clears msLINEPAYCode. If the folder is missing, the exe check also fails, so
        ' two messages appear.
        If msLINEPAYCode <> "" Then
            If DirExists("C:\CTK") = False Then
                sMsg = "找不到C:\CTK資料夾!"
                sMsg = sMsg & vbCrLf & "無法進行LINEPAY抵扣"
                Call frmMsg.ShowMsg(sMsg)
                msLINEPAYCode = ""
            End If
            If FileExists("C:\CTK\CTK.exe") = False Then
                sMsg = "CTK介面程式C:\CTK\CTK.exe找不到!"
                sMsg = sMsg & vbCrLf & "無法進行LINEPAY抵扣"
                Call frmMsg.ShowMsg(sMsg)
                msLINEPAYCode = ""
            End If
        End If
        Call initWeightScale()


        ' A batch key writes the connection string to the BK3/ICCard registry key. The IC deduct
        ' function then appears on cmdICDeduct under table service, or on cmdExtPay otherwise.
        If gsBatchKey <> "" Then
            SaveSetting("BK3", "ICCard", "ADOCntStr", gCntStr)
            If bmBK3.gsTableService = "Y" Then
                cmdICDeduct.Text = bmBase._T("IC抵扣")
                cmdICDeduct.Visible = True
                cmdExtPay.Visible = False
            Else
                cmdExtPay.Text = bmBase._T("IC抵扣")
                cmdExtPay.Visible = True
            End If
        End If

        ' A missing ShowMPOStatus parameter becomes empty. A present one is upper-cased so later
        ' comparisons ignore case.
        If goFC.GetParamValue("ShowMPOStatus", mvShowMPOStatus) = False Then
            mvShowMPOStatus = ""
        Else
            mvShowMPOStatus = UCase(mvShowMPOStatus)
        End If

        ' The kitchen-print delay button is shown only when gsKPDelay is "Y" or "TO".
        Select Case bmBK3.gsKPDelay
            Case "Y", "TO"
                cmdKPDelay.Visible = True
            Case Else
                cmdKPDelay.Visible = False
        End Select
        ' Under table service, the print-check button is hidden when no bill printer is set in the
        ' registry. Take-out is shown, and join and split check follow their parameters. In
        ' counter mode, work data is cleared, check buttons are hidden, and default group rights
        ' are set before they are checked.
        If bmBK3.gsTableService = "Y" Then
            If GetSetting("AP7", "KP", "BillPrinter", "") = "" Then
                '有餐廳沒有Bill印表機(前台)
                cmdPrintCheck.Visible = False
            End If
            cmdTakeOut.Visible = True
            If goFC.Param("UseJoinCheck", "") = "Y" Then cmdJoinCheck.Visible = True
            If goFC.Param("UseSplitCheck", "") = "Y" Then cmdSplitCheck.Visible = True
        Else
            cmdPrintCheck.Visible = False 'ACCESS 不是有餐桌服務, 不需要使用本按鈕輸入資料存到服務器
            Call ClearWorkData()
            ' With the service-charge option on, the cash-check button is hidden without
            ' consulting NoCashCheck.
            If msCalcService = "Y" Then
                cmdCashCheck.Visible = False
            Else
                If goFC.Param("NoCashCheck", "") = "Y" Then cmdCashCheck.Visible = False
            End If

            Call SetDefaultGrpRight()
            Call ChkGrpRightCode()
            cmdTakeOut.Visible = False
            cmdJoinCheck.Visible = False
            cmdSplitCheck.Visible = False
        End If

        ' This runs after SetBackStyle. On a non-Access database, the light-yellow background
        ' replaces the gold that the SGREY style gives lblProgID. On Access, the label keeps its
        ' colour and gains an "[S]" suffix.
        If goFC.Dscp = DBType.Access Then
            lblProgID.Text = lblProgID.Text & "[S]"
        Else
            lblProgID.BackColor = Color.LightYellow
        End If
        WriteLog("initInvSetting...")
        Call initInvSetting()

        ' Setting the NoBillCheck registry value to "Y" skips the pay-item panel, which stays as
        ' designed.
        sTmp = GetSetting("AP7", "WS", "NoBillCheck", "")
        If sTmp = "Y" Then
        Else
            Call initPayItemDisp()
        End If
        '預載CUSTID
        Call fmTelCust.Init()

        Me.Cursor = Cursors.Default

CheckPayInit:
        Call initCDport()


SelectTableCheck:
        ' Under table service, the routine stops here, because a table is chosen later through the
        ' table button. In counter mode, the table picker opens only when no default table name is
        ' set.
        If bmBK3.gsTableService = "Y" Then
            '有桌台服務不需要選表號, 選單一上鎖後點選桌台按鈕才進行
            Exit Sub
        End If
        If mvDefTblName = "" Then Call SelectTable()

        Exit Sub

' ErrorProc gets a name built from the POS id plus this routine's name, so the log shows which POS
' failed.
ErrorHandler:
        Call bmBase.ErrorProc(bmBK3.gPOSID & "_initForm")
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Recolours the panels, buttons and grid background from the BackStyle parameter. Only "SGREY"
    ''' is recognised. An empty or any other value leaves the designer colours unchanged.
    ''' </summary>
    Private Sub SetBackStyle()
        On Error GoTo ErrorHandler
        Dim sStyle As String
        sStyle = ""
        Call goFC.GetParamValue("BackStyle", sStyle)
        If sStyle = "" Then Exit Sub
        Select Case sStyle
            Case "SGREY"
                pnlMenuType.BackColor = Color.FromArgb(214, 230, 232)
                pnlFunc.BackColor = Color.FromArgb(214, 230, 232)
                pnlMenuNote.BackColor = Color.FromArgb(214, 230, 232)
                pnlMenuItem.BackColor = Color.FromArgb(214, 230, 232)
                pnlItemAdjust.BackColor = Color.FromArgb(214, 230, 232)
                pnlCheck.BackColor = Color.FromArgb(214, 230, 232)
                pnlOrder.BackColor = Color.FromArgb(214, 230, 232)
                pnlPayItem.BackColor = Color.FromArgb(214, 230, 232)

                cmdPrevPage.BackColor = Color.FromArgb(243, 243, 243)
                cmdNextPage.BackColor = Color.FromArgb(243, 243, 243)

                ' The main function buttons and lblProgID are set to gold. initForm may later
                ' override lblProgID's colour.
                cmdCashDrawer.BackColor = Color.Gold
                lblProgID.BackColor = Color.Gold
                cmdShowCheck.BackColor = Color.Gold
                cmdOK.BackColor = Color.Gold
                cmdMultiDiscount.BackColor = Color.Gold
                cmdItemDO.BackColor = Color.Gold
                cmdItemDiscount.BackColor = Color.Gold
                cmdCashCheck.BackColor = Color.Gold
                cmdLogOut.BackColor = Color.Gold
                cmdItemReturn.BackColor = Color.Gold

                pnlTop.BackColor = Color.FromArgb(239, 246, 253)
                cmdTakeOut.BackColor = Color.FromArgb(255, 255, 192)
                cmdFree.BackColor = Color.FromArgb(255, 255, 192)
                cmdQtyMinus.BackColor = Color.FromArgb(192, 255, 255)
                cmdQtyAdd.BackColor = Color.FromArgb(192, 255, 255)
                cmdQty.BackColor = Color.FromArgb(192, 255, 255)
                chkChangeItem.BackColor = Color.FromArgb(255, 255, 192)
                cmdItemNote.BackColor = Color.FromArgb(255, 255, 192)
                cmdHold.BackColor = Color.FromArgb(255, 255, 192)
                cmdExtPay.BackColor = Color.FromArgb(255, 192, 192)
                lblTitle.BackColor = Color.FromArgb(172, 209, 209)
                cmdJoinCheck.BackColor = Color.FromArgb(255, 224, 192)
                cmdSplitCheck.BackColor = Color.FromArgb(255, 224, 192)
                lblInvAlert.BackColor = Color.FromArgb(255, 192, 255)
                cmdSplitOrder.BackColor = Color.FromArgb(255, 255, 192)
                chkNoPrintKB.BackColor = Color.FromArgb(239, 246, 253)
                chkPrintOrder.BackColor = Color.FromArgb(239, 246, 253)
                chkPrintLabel.BackColor = Color.FromArgb(239, 246, 253)
                ' BackColorBkg colours the grid area below the last row, matching the surrounding
                ' panels.
                fgTmp.BackColorBkg = Color.FromArgb(214, 230, 232)
        End Select
        Exit Sub

ErrorHandler:
        Call bmBase.ErrorProc("SetBackStyle")
        Exit Sub
        Resume Next
    End Sub
    ''' <summary>
    ''' Finds the menu type that holds pay items and displays it in pnlPayItem. The panel becomes
    ''' visible only when a type number is found.
    ''' </summary>
    Private Sub initPayItemDisp()
        On Error GoTo ErrorHandler
        Dim iTmp As Integer
        Dim y As FitsRS
        Dim sCode As String
        Dim sDscp As String

        sCode = ""
        sDscp = ""

        '先找支付類項目
        msPayTypeNo = ""
        ' The query matches menu types whose names start with the translated "支付" or "付款", and
        ' takes the TypeNo of the first row returned.
        vSQL = "SELECT TypeNO FROM MENUTYPE"
        vSQL = vSQL + " WHERE TypeName Like " & QuotStr(bmBase._T("支付") & "%")
        vSQL = vSQL & "    or TypeName Like " & QuotStr(bmBase._T("付款") & "%")
        y = goFC.Execute(vSQL, 0)
        If y.EOF = False Then msPayTypeNo = y("TypeNo")
        ' If no menu type matches, the CheckPayTypeNo parameter supplies the number. If it is also
        ' missing, the routine logs a message and exits with the panel unchanged.
        If msPayTypeNo = "" Then
            '沒有支付類項目的時候, 改用其他Param查詢支付項目
            If Not goFC.GetParamValue("CheckPayTypeNo", msPayTypeNo) Then msPayTypeNo = ""
        End If
        If msPayTypeNo = "" Then
            WriteLog("沒有支付類項目")
            Exit Sub
        End If

        ' A list of type numbers may be separated by slashes or commas. Only the first entry is
        ' kept, so "12/15" or "12,15" both become "12".
        msPayTypeNo = msPayTypeNo.Replace("/", ",")
        iTmp = InStr(msPayTypeNo, ",")
        If iTmp > 0 Then
            msPayTypeNo = Mid(msPayTypeNo, 1, iTmp - 1)
        End If

        ' DispPayItem receives the single type number and an empty second argument.
        Call DispPayItem(msPayTypeNo, "")

        pnlPayItem.Visible = True
        Exit Sub

ErrorHandler:
        Call bmBase.ErrorProc(bmBK3.gPOSID & "_initPayItemDisp")
        Exit Sub
        Resume Next
    End Sub


End Class
