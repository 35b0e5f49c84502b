Partial Class fmAPMenu
    Inherits System.Windows.Forms.Form

    'NOTE: 以下為設計工具所需的程序
    '可以使用設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        '
        'chkPrintCheckCustName
        '
        Me.chkPrintCheckCustName.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckCustName.Location = New System.Drawing.Point(253, 504)
        Me.chkPrintCheckCustName.Name = "chkPrintCheckCustName"
        Me.chkPrintCheckCustName.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintCheckCustName.TabIndex = 41
        Me.chkPrintCheckCustName.Text = "帳單列印客戶名稱"
        Me.chkPrintCheckCustName.UseVisualStyleBackColor = False
        Me.chkPrintCheckCustName.Visible = False
        '
        'chkPrintCheckInvHead
        '
        Me.chkPrintCheckInvHead.AutoSize = True
        Me.chkPrintCheckInvHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckInvHead.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckInvHead.Location = New System.Drawing.Point(253, 233)
        Me.chkPrintCheckInvHead.Name = "chkPrintCheckInvHead"
        Me.chkPrintCheckInvHead.Size = New System.Drawing.Size(161, 23)
        Me.chkPrintCheckInvHead.TabIndex = 38
        Me.chkPrintCheckInvHead.Text = "帳單列印店抬頭"
        Me.chkPrintCheckInvHead.UseVisualStyleBackColor = False
        '
        'chkPrintCheckChange
        '
        Me.chkPrintCheckChange.AutoSize = True
        Me.chkPrintCheckChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckChange.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckChange.Location = New System.Drawing.Point(253, 269)
        Me.chkPrintCheckChange.Name = "chkPrintCheckChange"
        Me.chkPrintCheckChange.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintCheckChange.TabIndex = 37
        Me.chkPrintCheckChange.Text = "帳單列印找零訊息"
        Me.chkPrintCheckChange.UseVisualStyleBackColor = False
        '
        'chkPrintOrderIN
        '
        Me.chkPrintOrderIN.AutoSize = True
        Me.chkPrintOrderIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderIN.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderIN.Location = New System.Drawing.Point(12, 89)
        Me.chkPrintOrderIN.Name = "chkPrintOrderIN"
        Me.chkPrintOrderIN.Size = New System.Drawing.Size(161, 23)
        Me.chkPrintOrderIN.TabIndex = 35
        Me.chkPrintOrderIN.Text = "點單只印內用桌"
        Me.chkPrintOrderIN.UseVisualStyleBackColor = False
        '
        'chkPrintOrderNoAmt
        '
        Me.chkPrintOrderNoAmt.AutoSize = True
        Me.chkPrintOrderNoAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderNoAmt.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderNoAmt.Location = New System.Drawing.Point(12, 57)
        Me.chkPrintOrderNoAmt.Name = "chkPrintOrderNoAmt"
        Me.chkPrintOrderNoAmt.Size = New System.Drawing.Size(161, 23)
        Me.chkPrintOrderNoAmt.TabIndex = 36
        Me.chkPrintOrderNoAmt.Text = "點單不列印金額"
        Me.chkPrintOrderNoAmt.UseVisualStyleBackColor = False
        '
        'chkPrintCheckOFF
        '
        Me.chkPrintCheckOFF.AutoSize = True
        Me.chkPrintCheckOFF.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckOFF.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckOFF.Location = New System.Drawing.Point(253, 197)
        Me.chkPrintCheckOFF.Name = "chkPrintCheckOFF"
        Me.chkPrintCheckOFF.Size = New System.Drawing.Size(199, 23)
        Me.chkPrintCheckOFF.TabIndex = 34
        Me.chkPrintCheckOFF.Text = "預設印帳單選項不勾"
        Me.chkPrintCheckOFF.UseVisualStyleBackColor = False
        '
        'chkPrintCheckSkip
        '
        Me.chkPrintCheckSkip.AutoSize = True
        Me.chkPrintCheckSkip.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckSkip.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckSkip.Location = New System.Drawing.Point(253, 89)
        Me.chkPrintCheckSkip.Name = "chkPrintCheckSkip"
        Me.chkPrintCheckSkip.Size = New System.Drawing.Size(161, 23)
        Me.chkPrintCheckSkip.TabIndex = 1
        Me.chkPrintCheckSkip.Text = "帳單不印附餐項"
        Me.chkPrintCheckSkip.UseVisualStyleBackColor = False
        '
        'chkPrintCheckSort
        '
        Me.chkPrintCheckSort.AutoSize = True
        Me.chkPrintCheckSort.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckSort.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckSort.Location = New System.Drawing.Point(253, 53)
        Me.chkPrintCheckSort.Name = "chkPrintCheckSort"
        Me.chkPrintCheckSort.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintCheckSort.TabIndex = 2
        Me.chkPrintCheckSort.Text = "帳單菜式彙總列印"
        Me.chkPrintCheckSort.UseVisualStyleBackColor = False
        '
        'chkPrintCheckCopy
        '
        Me.chkPrintCheckCopy.AutoSize = True
        Me.chkPrintCheckCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckCopy.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckCopy.Location = New System.Drawing.Point(253, 17)
        Me.chkPrintCheckCopy.Name = "chkPrintCheckCopy"
        Me.chkPrintCheckCopy.Size = New System.Drawing.Size(142, 23)
        Me.chkPrintCheckCopy.TabIndex = 0
        Me.chkPrintCheckCopy.Text = "帳單列印副本"
        Me.chkPrintCheckCopy.UseVisualStyleBackColor = False
        '
        'chkPrintOrderCopy
        '
        Me.chkPrintOrderCopy.AutoSize = True
        Me.chkPrintOrderCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderCopy.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkPrintOrderCopy.Location = New System.Drawing.Point(12, 20)
        Me.chkPrintOrderCopy.Name = "chkPrintOrderCopy"
        Me.chkPrintOrderCopy.Size = New System.Drawing.Size(137, 26)
        Me.chkPrintOrderCopy.TabIndex = 3
        Me.chkPrintOrderCopy.Text = "點單列印副本"
        Me.chkPrintOrderCopy.UseVisualStyleBackColor = False
        '
        'pagParam2
        '
        Me.pagParam2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pagParam2.Controls.Add(Me.chkShiftReportCashCount)
        Me.pagParam2.Controls.Add(Me.chkAP209MAX)
        Me.pagParam2.Controls.Add(Me.chkProdAPP)
        Me.pagParam2.Controls.Add(Me.chkDailyCheckShift)
        Me.pagParam2.Controls.Add(Me.chkDailyAutoShift)
        Me.pagParam2.Controls.Add(Me.chkDailyResetKPType)
        Me.pagParam2.Controls.Add(Me.txtSign0301)
        Me.pagParam2.Controls.Add(Me.cmdSign0301)
        Me.pagParam2.Controls.Add(Me.txtSign0213)
        Me.pagParam2.Controls.Add(Me.cmdSign0213)
        Me.pagParam2.Controls.Add(Me.chkDRCountS1)
        Me.pagParam2.Controls.Add(Me.chkDRPrintCashCount)
        Me.pagParam2.Controls.Add(Me.chkDRNoDOItemDetail)
        Me.pagParam2.Controls.Add(Me.chkDRInvoiceSum)
        Me.pagParam2.Controls.Add(Me.chkDRPrintTimeRpt)
        Me.pagParam2.Controls.Add(Me.chkShiftReportItemSum)
        Me.pagParam2.Controls.Add(Me.chkDRTaxIsSales)
        Me.pagParam2.Controls.Add(Me.chkDRPrintFreeAmtSum)
        Me.pagParam2.Controls.Add(Me.chkDRPrintTblType)
        Me.pagParam2.Controls.Add(Me.chkDailyReportItemSum)
        Me.pagParam2.Location = New System.Drawing.Point(2, 44)
        Me.pagParam2.Name = "pagParam2"
        Me.pagParam2.Size = New System.Drawing.Size(987, 530)
        Me.pagParam2.TabIndex = 2
        Me.pagParam2.Text = "交班/日結"
        '
        'chkShiftReportCashCount
        '
        Me.chkShiftReportCashCount.AutoSize = True
        Me.chkShiftReportCashCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkShiftReportCashCount.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShiftReportCashCount.Location = New System.Drawing.Point(40, 406)
        Me.chkShiftReportCashCount.Name = "chkShiftReportCashCount"
        Me.chkShiftReportCashCount.Size = New System.Drawing.Size(180, 23)
        Me.chkShiftReportCashCount.TabIndex = 66
        Me.chkShiftReportCashCount.Text = "交班需作點鈔作業"
        Me.chkShiftReportCashCount.UseVisualStyleBackColor = False
        '
        'chkAP209MAX
        '
        Me.chkAP209MAX.AutoSize = True
        Me.chkAP209MAX.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkAP209MAX.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAP209MAX.Location = New System.Drawing.Point(486, 216)
        Me.chkAP209MAX.Name = "chkAP209MAX"
        Me.chkAP209MAX.Size = New System.Drawing.Size(199, 23)
        Me.chkAP209MAX.TabIndex = 65
        Me.chkAP209MAX.Text = "日結前關閉所有程式"
        Me.chkAP209MAX.UseVisualStyleBackColor = False
        '
        'chkProdAPP
        '
        Me.chkProdAPP.AutoSize = True
        Me.chkProdAPP.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkProdAPP.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProdAPP.Location = New System.Drawing.Point(619, 32)
        Me.chkProdAPP.Name = "chkProdAPP"
        Me.chkProdAPP.Size = New System.Drawing.Size(161, 23)
        Me.chkProdAPP.TabIndex = 64
        Me.chkProdAPP.Text = "計算生產進銷存"
        Me.chkProdAPP.UseVisualStyleBackColor = False
        '
        'chkDailyCheckShift
        '
        Me.chkDailyCheckShift.AutoSize = True
        Me.chkDailyCheckShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDailyCheckShift.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDailyCheckShift.Location = New System.Drawing.Point(40, 216)
        Me.chkDailyCheckShift.Name = "chkDailyCheckShift"
        Me.chkDailyCheckShift.Size = New System.Drawing.Size(199, 23)
        Me.chkDailyCheckShift.TabIndex = 63
        Me.chkDailyCheckShift.Text = "日結檢查未交班資料"
        Me.chkDailyCheckShift.UseVisualStyleBackColor = False
        '
        'chkDailyAutoShift
        '
        Me.chkDailyAutoShift.AutoSize = True
        Me.chkDailyAutoShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDailyAutoShift.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDailyAutoShift.Location = New System.Drawing.Point(275, 216)
        Me.chkDailyAutoShift.Name = "chkDailyAutoShift"
        Me.chkDailyAutoShift.Size = New System.Drawing.Size(180, 23)
        Me.chkDailyAutoShift.TabIndex = 62
        Me.chkDailyAutoShift.Text = "日結自動設定班別"
        Me.chkDailyAutoShift.UseVisualStyleBackColor = False
        '
        'chkDailyResetKPType
        '
        Me.chkDailyResetKPType.AutoSize = True
        Me.chkDailyResetKPType.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDailyResetKPType.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDailyResetKPType.Location = New System.Drawing.Point(40, 174)
        Me.chkDailyResetKPType.Name = "chkDailyResetKPType"
        Me.chkDailyResetKPType.Size = New System.Drawing.Size(218, 23)
        Me.chkDailyResetKPType.TabIndex = 61
        Me.chkDailyResetKPType.Text = "日結清除暫停銷售設定"
        Me.chkDailyResetKPType.UseVisualStyleBackColor = False
        '
        'txtSign0301
        '
        Me.txtSign0301.BackColor = System.Drawing.Color.White
        Me.txtSign0301.Location = New System.Drawing.Point(727, 139)
        Me.txtSign0301.Name = "txtSign0301"
        Me.txtSign0301.ReadOnly = True
        Me.txtSign0301.Size = New System.Drawing.Size(162, 30)
        Me.txtSign0301.TabIndex = 56
        Me.txtSign0301.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdSign0301
        '
        Me.cmdSign0301.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSign0301.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSign0301.Location = New System.Drawing.Point(566, 134)
        Me.cmdSign0301.Name = "cmdSign0301"
        Me.cmdSign0301.Size = New System.Drawing.Size(155, 35)
        Me.cmdSign0301.TabIndex = 55
        Me.cmdSign0301.Tag = ""
        Me.cmdSign0301.Text = "日報表簽名欄"
        Me.cmdSign0301.UseVisualStyleBackColor = False
        '
        'txtSign0213
        '
        Me.txtSign0213.BackColor = System.Drawing.Color.White
        Me.txtSign0213.Location = New System.Drawing.Point(727, 289)
        Me.txtSign0213.Name = "txtSign0213"
        Me.txtSign0213.ReadOnly = True
        Me.txtSign0213.Size = New System.Drawing.Size(162, 30)
        Me.txtSign0213.TabIndex = 54
        Me.txtSign0213.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdSign0213
        '
        Me.cmdSign0213.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSign0213.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSign0213.Location = New System.Drawing.Point(566, 284)
        Me.cmdSign0213.Name = "cmdSign0213"
        Me.cmdSign0213.Size = New System.Drawing.Size(155, 35)
        Me.cmdSign0213.TabIndex = 53
        Me.cmdSign0213.Tag = ""
        Me.cmdSign0213.Text = "交班表簽名欄"
        Me.cmdSign0213.UseVisualStyleBackColor = False
        '
        'chkDRCountS1
        '
        Me.chkDRCountS1.AutoSize = True
        Me.chkDRCountS1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDRCountS1.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDRCountS1.Location = New System.Drawing.Point(275, 32)
        Me.chkDRCountS1.Name = "chkDRCountS1"
        Me.chkDRCountS1.Size = New System.Drawing.Size(268, 23)
        Me.chkDRCountS1.TabIndex = 48
        Me.chkDRCountS1.Text = "日報列印重要單品統計(S1項)"
        Me.chkDRCountS1.UseVisualStyleBackColor = False
        '
        'chkDRPrintCashCount
        '
        Me.chkDRPrintCashCount.AutoSize = True
        Me.chkDRPrintCashCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDRPrintCashCount.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDRPrintCashCount.Location = New System.Drawing.Point(275, 174)
        Me.chkDRPrintCashCount.Name = "chkDRPrintCashCount"
        Me.chkDRPrintCashCount.Size = New System.Drawing.Size(180, 23)
        Me.chkDRPrintCashCount.TabIndex = 46
        Me.chkDRPrintCashCount.Text = "日結需作點鈔作業"
        Me.chkDRPrintCashCount.UseVisualStyleBackColor = False
        '
        'chkDRNoDOItemDetail
        '
        Me.chkDRNoDOItemDetail.AutoSize = True
        Me.chkDRNoDOItemDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDRNoDOItemDetail.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDRNoDOItemDetail.Location = New System.Drawing.Point(275, 123)
        Me.chkDRNoDOItemDetail.Name = "chkDRNoDOItemDetail"
        Me.chkDRNoDOItemDetail.Size = New System.Drawing.Size(237, 23)
        Me.chkDRNoDOItemDetail.TabIndex = 44
        Me.chkDRNoDOItemDetail.Text = "日報不列印折價項目明細"
        Me.chkDRNoDOItemDetail.UseVisualStyleBackColor = False
        '
        'chkDRInvoiceSum
        '
        Me.chkDRInvoiceSum.AutoSize = True
        Me.chkDRInvoiceSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDRInvoiceSum.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDRInvoiceSum.Location = New System.Drawing.Point(41, 254)
        Me.chkDRInvoiceSum.Name = "chkDRInvoiceSum"
        Me.chkDRInvoiceSum.Size = New System.Drawing.Size(180, 23)
        Me.chkDRInvoiceSum.TabIndex = 45
        Me.chkDRInvoiceSum.Text = "列印發票彙總資料"
        Me.chkDRInvoiceSum.UseVisualStyleBackColor = False
        '
        'chkDRPrintTimeRpt
        '
        Me.chkDRPrintTimeRpt.AutoSize = True
        Me.chkDRPrintTimeRpt.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDRPrintTimeRpt.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDRPrintTimeRpt.Location = New System.Drawing.Point(40, 80)
        Me.chkDRPrintTimeRpt.Name = "chkDRPrintTimeRpt"
        Me.chkDRPrintTimeRpt.Size = New System.Drawing.Size(180, 23)
        Me.chkDRPrintTimeRpt.TabIndex = 41
        Me.chkDRPrintTimeRpt.Text = "日報列印時段統計"
        Me.chkDRPrintTimeRpt.UseVisualStyleBackColor = False
        '
        'chkShiftReportItemSum
        '
        Me.chkShiftReportItemSum.AutoSize = True
        Me.chkShiftReportItemSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkShiftReportItemSum.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShiftReportItemSum.Location = New System.Drawing.Point(40, 363)
        Me.chkShiftReportItemSum.Name = "chkShiftReportItemSum"
        Me.chkShiftReportItemSum.Size = New System.Drawing.Size(199, 23)
        Me.chkShiftReportItemSum.TabIndex = 42
        Me.chkShiftReportItemSum.Text = "交班表列印單品統計"
        Me.chkShiftReportItemSum.UseVisualStyleBackColor = False
        '
        'chkDRTaxIsSales
        '
        Me.chkDRTaxIsSales.AutoSize = True
        Me.chkDRTaxIsSales.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDRTaxIsSales.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDRTaxIsSales.Location = New System.Drawing.Point(41, 123)
        Me.chkDRTaxIsSales.Name = "chkDRTaxIsSales"
        Me.chkDRTaxIsSales.Size = New System.Drawing.Size(180, 23)
        Me.chkDRTaxIsSales.TabIndex = 40
        Me.chkDRTaxIsSales.Text = "溢收金額列入營收"
        Me.chkDRTaxIsSales.UseVisualStyleBackColor = False
        '
        'chkDRPrintFreeAmtSum
        '
        Me.chkDRPrintFreeAmtSum.AutoSize = True
        Me.chkDRPrintFreeAmtSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDRPrintFreeAmtSum.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDRPrintFreeAmtSum.Location = New System.Drawing.Point(275, 254)
        Me.chkDRPrintFreeAmtSum.Name = "chkDRPrintFreeAmtSum"
        Me.chkDRPrintFreeAmtSum.Size = New System.Drawing.Size(199, 23)
        Me.chkDRPrintFreeAmtSum.TabIndex = 38
        Me.chkDRPrintFreeAmtSum.Text = "列印各部門招待金額"
        Me.chkDRPrintFreeAmtSum.UseVisualStyleBackColor = False
        '
        'chkDRPrintTblType
        '
        Me.chkDRPrintTblType.AutoSize = True
        Me.chkDRPrintTblType.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDRPrintTblType.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDRPrintTblType.Location = New System.Drawing.Point(275, 80)
        Me.chkDRPrintTblType.Name = "chkDRPrintTblType"
        Me.chkDRPrintTblType.Size = New System.Drawing.Size(218, 23)
        Me.chkDRPrintTblType.TabIndex = 37
        Me.chkDRPrintTblType.Text = "日報列印桌號類別統計"
        Me.chkDRPrintTblType.UseVisualStyleBackColor = False
        '
        'chkDailyReportItemSum
        '
        Me.chkDailyReportItemSum.AutoSize = True
        Me.chkDailyReportItemSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDailyReportItemSum.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDailyReportItemSum.Location = New System.Drawing.Point(40, 32)
        Me.chkDailyReportItemSum.Name = "chkDailyReportItemSum"
        Me.chkDailyReportItemSum.Size = New System.Drawing.Size(180, 23)
        Me.chkDailyReportItemSum.TabIndex = 39
        Me.chkDailyReportItemSum.Text = "日報列印單品統計"
        Me.chkDailyReportItemSum.UseVisualStyleBackColor = False
        '
        'pagParam3
        '
        Me.pagParam3.BackColor = System.Drawing.Color.Green
        Me.pagParam3.Controls.Add(Me.txtKPortTopMargin)
        Me.pagParam3.Controls.Add(Me.cmdKPortTopMargin)
        Me.pagParam3.Controls.Add(Me.chkKPByArea)
        Me.pagParam3.Controls.Add(Me.txtKPSlipMinLen)
        Me.pagParam3.Controls.Add(Me.cmdKPSlipMinLen)
        Me.pagParam3.Controls.Add(Me.txtKPItemFontSize)
        Me.pagParam3.Controls.Add(Me.cmdKPItemFontSize)
        Me.pagParam3.Controls.Add(Me.txtKPFontSize)
        Me.pagParam3.Controls.Add(Me.cmdKPFontSize)
        Me.pagParam3.Controls.Add(Me.chkKPTakeOutRED)
        Me.pagParam3.Controls.Add(Me.chkKPPrintPrice)
        Me.pagParam3.Controls.Add(Me.chkKPChangeItemRed)
        Me.pagParam3.Controls.Add(Me.chkKPSplitS1item)
        Me.pagParam3.Controls.Add(Me.chkKPSortByType)
        Me.pagParam3.Controls.Add(Me.chkKPAddTblName)
        Me.pagParam3.Controls.Add(Me.chkKPPrintMenuRemark)
        Me.pagParam3.Controls.Add(Me.chkKPSplitS2item)
        Me.pagParam3.Controls.Add(Me.chkKPAlertQty)
        Me.pagParam3.Location = New System.Drawing.Point(2, 44)
        Me.pagParam3.Name = "pagParam3"
        Me.pagParam3.Size = New System.Drawing.Size(987, 530)
        Me.pagParam3.TabIndex = 3
        Me.pagParam3.Text = "送廚服務"
        '
        'txtKPortTopMargin
        '
        Me.txtKPortTopMargin.BackColor = System.Drawing.Color.White
        Me.txtKPortTopMargin.Location = New System.Drawing.Point(680, 33)
        Me.txtKPortTopMargin.Name = "txtKPortTopMargin"
        Me.txtKPortTopMargin.ReadOnly = True
        Me.txtKPortTopMargin.Size = New System.Drawing.Size(103, 30)
        Me.txtKPortTopMargin.TabIndex = 81
        Me.txtKPortTopMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdKPortTopMargin
        '
        Me.cmdKPortTopMargin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdKPortTopMargin.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdKPortTopMargin.Location = New System.Drawing.Point(463, 30)
        Me.cmdKPortTopMargin.Name = "cmdKPortTopMargin"
        Me.cmdKPortTopMargin.Size = New System.Drawing.Size(211, 35)
        Me.cmdKPortTopMargin.TabIndex = 80
        Me.cmdKPortTopMargin.Tag = ""
        Me.cmdKPortTopMargin.Text = "出菜單上邊界調整"
        Me.cmdKPortTopMargin.UseVisualStyleBackColor = False
        '
        'chkKPByArea
        '
        Me.chkKPByArea.AutoSize = True
        Me.chkKPByArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPByArea.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPByArea.Location = New System.Drawing.Point(463, 329)
        Me.chkKPByArea.Name = "chkKPByArea"
        Me.chkKPByArea.Size = New System.Drawing.Size(137, 26)
        Me.chkKPByArea.TabIndex = 79
        Me.chkKPByArea.Text = "使用分區送廚"
        Me.chkKPByArea.UseVisualStyleBackColor = False
        '
        'txtKPSlipMinLen
        '
        Me.txtKPSlipMinLen.BackColor = System.Drawing.Color.White
        Me.txtKPSlipMinLen.Location = New System.Drawing.Point(680, 169)
        Me.txtKPSlipMinLen.Name = "txtKPSlipMinLen"
        Me.txtKPSlipMinLen.ReadOnly = True
        Me.txtKPSlipMinLen.Size = New System.Drawing.Size(103, 30)
        Me.txtKPSlipMinLen.TabIndex = 67
        Me.txtKPSlipMinLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdKPSlipMinLen
        '
        Me.cmdKPSlipMinLen.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdKPSlipMinLen.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdKPSlipMinLen.Location = New System.Drawing.Point(463, 166)
        Me.cmdKPSlipMinLen.Name = "cmdKPSlipMinLen"
        Me.cmdKPSlipMinLen.Size = New System.Drawing.Size(211, 35)
        Me.cmdKPSlipMinLen.TabIndex = 66
        Me.cmdKPSlipMinLen.Tag = ""
        Me.cmdKPSlipMinLen.Text = "出菜條最小長度"
        Me.cmdKPSlipMinLen.UseVisualStyleBackColor = False
        '
        'txtKPItemFontSize
        '
        Me.txtKPItemFontSize.BackColor = System.Drawing.Color.White
        Me.txtKPItemFontSize.Location = New System.Drawing.Point(680, 123)
        Me.txtKPItemFontSize.Name = "txtKPItemFontSize"
        Me.txtKPItemFontSize.ReadOnly = True
        Me.txtKPItemFontSize.Size = New System.Drawing.Size(103, 30)
        Me.txtKPItemFontSize.TabIndex = 65
        Me.txtKPItemFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdKPItemFontSize
        '
        Me.cmdKPItemFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdKPItemFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdKPItemFontSize.Location = New System.Drawing.Point(463, 120)
        Me.cmdKPItemFontSize.Name = "cmdKPItemFontSize"
        Me.cmdKPItemFontSize.Size = New System.Drawing.Size(211, 35)
        Me.cmdKPItemFontSize.TabIndex = 64
        Me.cmdKPItemFontSize.Tag = ""
        Me.cmdKPItemFontSize.Text = "出菜條字型大小"
        Me.cmdKPItemFontSize.UseVisualStyleBackColor = False
        '
        'txtKPFontSize
        '
        Me.txtKPFontSize.BackColor = System.Drawing.Color.White
        Me.txtKPFontSize.Location = New System.Drawing.Point(680, 77)
        Me.txtKPFontSize.Name = "txtKPFontSize"
        Me.txtKPFontSize.ReadOnly = True
        Me.txtKPFontSize.Size = New System.Drawing.Size(103, 30)
        Me.txtKPFontSize.TabIndex = 61
        Me.txtKPFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdKPFontSize
        '
        Me.cmdKPFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdKPFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdKPFontSize.Location = New System.Drawing.Point(463, 74)
        Me.cmdKPFontSize.Name = "cmdKPFontSize"
        Me.cmdKPFontSize.Size = New System.Drawing.Size(211, 35)
        Me.cmdKPFontSize.TabIndex = 60
        Me.cmdKPFontSize.Tag = ""
        Me.cmdKPFontSize.Text = "出菜單列印字體Size"
        Me.cmdKPFontSize.UseVisualStyleBackColor = False
        '
        'chkKPTakeOutRED
        '
        Me.chkKPTakeOutRED.AutoSize = True
        Me.chkKPTakeOutRED.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPTakeOutRED.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPTakeOutRED.Location = New System.Drawing.Point(43, 430)
        Me.chkKPTakeOutRED.Name = "chkKPTakeOutRED"
        Me.chkKPTakeOutRED.Size = New System.Drawing.Size(191, 26)
        Me.chkKPTakeOutRED.TabIndex = 57
        Me.chkKPTakeOutRED.Text = "外帶菜條用紅色列印"
        Me.chkKPTakeOutRED.UseVisualStyleBackColor = False
        '
        'chkKPPrintPrice
        '
        Me.chkKPPrintPrice.AutoSize = True
        Me.chkKPPrintPrice.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPPrintPrice.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPPrintPrice.Location = New System.Drawing.Point(43, 379)
        Me.chkKPPrintPrice.Name = "chkKPPrintPrice"
        Me.chkKPPrintPrice.Size = New System.Drawing.Size(137, 26)
        Me.chkKPPrintPrice.TabIndex = 56
        Me.chkKPPrintPrice.Text = "菜條列印價格"
        Me.chkKPPrintPrice.UseVisualStyleBackColor = False
        '
        'chkKPChangeItemRed
        '
        Me.chkKPChangeItemRed.AutoSize = True
        Me.chkKPChangeItemRed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPChangeItemRed.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPChangeItemRed.Location = New System.Drawing.Point(43, 329)
        Me.chkKPChangeItemRed.Name = "chkKPChangeItemRed"
        Me.chkKPChangeItemRed.Size = New System.Drawing.Size(263, 26)
        Me.chkKPChangeItemRed.TabIndex = 55
        Me.chkKPChangeItemRed.Text = "套餐換菜時出菜單用紅色列印"
        Me.chkKPChangeItemRed.UseVisualStyleBackColor = False
        '
        'chkKPSplitS1item
        '
        Me.chkKPSplitS1item.AutoSize = True
        Me.chkKPSplitS1item.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPSplitS1item.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPSplitS1item.Location = New System.Drawing.Point(42, 129)
        Me.chkKPSplitS1item.Name = "chkKPSplitS1item"
        Me.chkKPSplitS1item.Size = New System.Drawing.Size(173, 26)
        Me.chkKPSplitS1item.TabIndex = 53
        Me.chkKPSplitS1item.Text = "套餐菜條自動分單"
        Me.chkKPSplitS1item.UseVisualStyleBackColor = False
        '
        'chkKPSortByType
        '
        Me.chkKPSortByType.AutoSize = True
        Me.chkKPSortByType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPSortByType.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPSortByType.Location = New System.Drawing.Point(43, 81)
        Me.chkKPSortByType.Name = "chkKPSortByType"
        Me.chkKPSortByType.Size = New System.Drawing.Size(234, 26)
        Me.chkKPSortByType.TabIndex = 54
        Me.chkKPSortByType.Text = "菜口單/出菜單依類別排序"
        Me.chkKPSortByType.UseVisualStyleBackColor = False
        '
        'chkKPAddTblName
        '
        Me.chkKPAddTblName.AutoSize = True
        Me.chkKPAddTblName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPAddTblName.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPAddTblName.Location = New System.Drawing.Point(42, 279)
        Me.chkKPAddTblName.Name = "chkKPAddTblName"
        Me.chkKPAddTblName.Size = New System.Drawing.Size(155, 26)
        Me.chkKPAddTblName.TabIndex = 52
        Me.chkKPAddTblName.Text = "出菜條加印桌號"
        Me.chkKPAddTblName.UseVisualStyleBackColor = False
        '
        'chkKPPrintMenuRemark
        '
        Me.chkKPPrintMenuRemark.AutoSize = True
        Me.chkKPPrintMenuRemark.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPPrintMenuRemark.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPPrintMenuRemark.Location = New System.Drawing.Point(42, 228)
        Me.chkKPPrintMenuRemark.Name = "chkKPPrintMenuRemark"
        Me.chkKPPrintMenuRemark.Size = New System.Drawing.Size(245, 26)
        Me.chkKPPrintMenuRemark.TabIndex = 50
        Me.chkKPPrintMenuRemark.Text = "出菜單或菜條列印備註欄位"
        Me.chkKPPrintMenuRemark.UseVisualStyleBackColor = False
        '
        'chkKPSplitS2item
        '
        Me.chkKPSplitS2item.AutoSize = True
        Me.chkKPSplitS2item.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPSplitS2item.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPSplitS2item.Location = New System.Drawing.Point(42, 178)
        Me.chkKPSplitS2item.Name = "chkKPSplitS2item"
        Me.chkKPSplitS2item.Size = New System.Drawing.Size(209, 26)
        Me.chkKPSplitS2item.TabIndex = 49
        Me.chkKPSplitS2item.Text = "套餐附餐菜條自動分單"
        Me.chkKPSplitS2item.UseVisualStyleBackColor = False
        '
        'chkKPAlertQty
        '
        Me.chkKPAlertQty.AutoSize = True
        Me.chkKPAlertQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkKPAlertQty.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkKPAlertQty.Location = New System.Drawing.Point(42, 33)
        Me.chkKPAlertQty.Name = "chkKPAlertQty"
        Me.chkKPAlertQty.Size = New System.Drawing.Size(191, 26)
        Me.chkKPAlertQty.TabIndex = 51
        Me.chkKPAlertQty.Text = "出菜單數量顯示在前"
        Me.chkKPAlertQty.UseVisualStyleBackColor = False
        '
        'pagParam4
        '
        Me.pagParam4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pagParam4.Controls.Add(Me.chkInvESetAmt)
        Me.pagParam4.Controls.Add(Me.chkInvLoginCheck)
        Me.pagParam4.Controls.Add(Me.txtNoInvPayType)
        Me.pagParam4.Controls.Add(Me.cmdNoInvPayType)
        Me.pagParam4.Controls.Add(Me.txtInvHeadSkip)
        Me.pagParam4.Controls.Add(Me.cmdInvHeadSkip)
        Me.pagParam4.Controls.Add(Me.txtInvAdjustIA)
        Me.pagParam4.Controls.Add(Me.cmdInvAdjustIA)
        Me.pagParam4.Controls.Add(Me.txtInvNoPrintS2)
        Me.pagParam4.Controls.Add(Me.cmdInvNoPrintS2)
        Me.pagParam4.Controls.Add(Me.txtInvNoPrintQty)
        Me.pagParam4.Controls.Add(Me.cmdInvNoPrintQty)
        Me.pagParam4.Controls.Add(Me.txtInvPrintPoint)
        Me.pagParam4.Controls.Add(Me.cmdInvPrintPoint)
        Me.pagParam4.Controls.Add(Me.txtInvPrintMark)
        Me.pagParam4.Controls.Add(Me.cmdInvPrintMark)
        Me.pagParam4.Controls.Add(Me.txtInvType)
        Me.pagParam4.Controls.Add(Me.cmdInvType)
        Me.pagParam4.Controls.Add(Me.chkInvPrintConfirm)
        Me.pagParam4.Controls.Add(Me.chkInvNoCheckNo)
        Me.pagParam4.Controls.Add(Me.chkInvNoPrintAmt0)
        Me.pagParam4.Controls.Add(Me.chkInvTaxNo)
        Me.pagParam4.Location = New System.Drawing.Point(2, 44)
        Me.pagParam4.Name = "pagParam4"
        Me.pagParam4.Size = New System.Drawing.Size(987, 530)
        Me.pagParam4.TabIndex = 4
        Me.pagParam4.Text = "發票選項"
        '
        'chkInvESetAmt
        '
        Me.chkInvESetAmt.AutoSize = True
        Me.chkInvESetAmt.BackColor = System.Drawing.Color.White
        Me.chkInvESetAmt.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkInvESetAmt.Location = New System.Drawing.Point(34, 271)
        Me.chkInvESetAmt.Name = "chkInvESetAmt"
        Me.chkInvESetAmt.Size = New System.Drawing.Size(191, 26)
        Me.chkInvESetAmt.TabIndex = 85
        Me.chkInvESetAmt.Text = "電子發票可設定金額"
        Me.chkInvESetAmt.UseVisualStyleBackColor = False
        '
        'chkInvLoginCheck
        '
        Me.chkInvLoginCheck.AutoSize = True
        Me.chkInvLoginCheck.BackColor = System.Drawing.Color.White
        Me.chkInvLoginCheck.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkInvLoginCheck.Location = New System.Drawing.Point(35, 225)
        Me.chkInvLoginCheck.Name = "chkInvLoginCheck"
        Me.chkInvLoginCheck.Size = New System.Drawing.Size(173, 26)
        Me.chkInvLoginCheck.TabIndex = 84
        Me.chkInvLoginCheck.Text = "登入發票號碼檢查"
        Me.chkInvLoginCheck.UseVisualStyleBackColor = False
        '
        'txtNoInvPayType
        '
        Me.txtNoInvPayType.BackColor = System.Drawing.Color.White
        Me.txtNoInvPayType.Location = New System.Drawing.Point(684, 302)
        Me.txtNoInvPayType.Name = "txtNoInvPayType"
        Me.txtNoInvPayType.ReadOnly = True
        Me.txtNoInvPayType.Size = New System.Drawing.Size(118, 30)
        Me.txtNoInvPayType.TabIndex = 83
        Me.txtNoInvPayType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdNoInvPayType
        '
        Me.cmdNoInvPayType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdNoInvPayType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdNoInvPayType.Location = New System.Drawing.Point(467, 299)
        Me.cmdNoInvPayType.Name = "cmdNoInvPayType"
        Me.cmdNoInvPayType.Size = New System.Drawing.Size(211, 35)
        Me.cmdNoInvPayType.TabIndex = 82
        Me.cmdNoInvPayType.Tag = ""
        Me.cmdNoInvPayType.Text = "預設不印發票付款方式"
        Me.cmdNoInvPayType.UseVisualStyleBackColor = False
        '
        'txtInvHeadSkip
        '
        Me.txtInvHeadSkip.BackColor = System.Drawing.Color.White
        Me.txtInvHeadSkip.Location = New System.Drawing.Point(684, 256)
        Me.txtInvHeadSkip.Name = "txtInvHeadSkip"
        Me.txtInvHeadSkip.ReadOnly = True
        Me.txtInvHeadSkip.Size = New System.Drawing.Size(118, 30)
        Me.txtInvHeadSkip.TabIndex = 81
        Me.txtInvHeadSkip.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdInvHeadSkip
        '
        Me.cmdInvHeadSkip.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvHeadSkip.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvHeadSkip.Location = New System.Drawing.Point(467, 253)
        Me.cmdInvHeadSkip.Name = "cmdInvHeadSkip"
        Me.cmdInvHeadSkip.Size = New System.Drawing.Size(211, 35)
        Me.cmdInvHeadSkip.TabIndex = 80
        Me.cmdInvHeadSkip.Tag = ""
        Me.cmdInvHeadSkip.Text = "InvHeadSkip(行數)"
        Me.cmdInvHeadSkip.UseVisualStyleBackColor = False
        '
        'txtInvAdjustIA
        '
        Me.txtInvAdjustIA.BackColor = System.Drawing.Color.White
        Me.txtInvAdjustIA.Location = New System.Drawing.Point(684, 385)
        Me.txtInvAdjustIA.Name = "txtInvAdjustIA"
        Me.txtInvAdjustIA.ReadOnly = True
        Me.txtInvAdjustIA.Size = New System.Drawing.Size(118, 30)
        Me.txtInvAdjustIA.TabIndex = 79
        Me.txtInvAdjustIA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInvAdjustIA.Visible = False
        '
        'cmdInvAdjustIA
        '
        Me.cmdInvAdjustIA.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvAdjustIA.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvAdjustIA.Location = New System.Drawing.Point(467, 382)
        Me.cmdInvAdjustIA.Name = "cmdInvAdjustIA"
        Me.cmdInvAdjustIA.Size = New System.Drawing.Size(211, 35)
        Me.cmdInvAdjustIA.TabIndex = 78
        Me.cmdInvAdjustIA.Tag = ""
        Me.cmdInvAdjustIA.Text = "發票金額調整IA項"
        Me.cmdInvAdjustIA.UseVisualStyleBackColor = False
        Me.cmdInvAdjustIA.Visible = False
        '
        'txtInvNoPrintS2
        '
        Me.txtInvNoPrintS2.BackColor = System.Drawing.Color.White
        Me.txtInvNoPrintS2.Location = New System.Drawing.Point(684, 206)
        Me.txtInvNoPrintS2.Name = "txtInvNoPrintS2"
        Me.txtInvNoPrintS2.ReadOnly = True
        Me.txtInvNoPrintS2.Size = New System.Drawing.Size(118, 30)
        Me.txtInvNoPrintS2.TabIndex = 77
        Me.txtInvNoPrintS2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdInvNoPrintS2
        '
        Me.cmdInvNoPrintS2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvNoPrintS2.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvNoPrintS2.Location = New System.Drawing.Point(467, 203)
        Me.cmdInvNoPrintS2.Name = "cmdInvNoPrintS2"
        Me.cmdInvNoPrintS2.Size = New System.Drawing.Size(211, 35)
        Me.cmdInvNoPrintS2.TabIndex = 76
        Me.cmdInvNoPrintS2.Tag = ""
        Me.cmdInvNoPrintS2.Text = "發票不列印S2項目"
        Me.cmdInvNoPrintS2.UseVisualStyleBackColor = False
        '
        'txtInvNoPrintQty
        '
        Me.txtInvNoPrintQty.BackColor = System.Drawing.Color.White
        Me.txtInvNoPrintQty.Location = New System.Drawing.Point(684, 160)
        Me.txtInvNoPrintQty.Name = "txtInvNoPrintQty"
        Me.txtInvNoPrintQty.ReadOnly = True
        Me.txtInvNoPrintQty.Size = New System.Drawing.Size(118, 30)
        Me.txtInvNoPrintQty.TabIndex = 75
        Me.txtInvNoPrintQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdInvNoPrintQty
        '
        Me.cmdInvNoPrintQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvNoPrintQty.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvNoPrintQty.Location = New System.Drawing.Point(467, 157)
        Me.cmdInvNoPrintQty.Name = "cmdInvNoPrintQty"
        Me.cmdInvNoPrintQty.Size = New System.Drawing.Size(211, 35)
        Me.cmdInvNoPrintQty.TabIndex = 74
        Me.cmdInvNoPrintQty.Tag = ""
        Me.cmdInvNoPrintQty.Text = "發票不印數量"
        Me.cmdInvNoPrintQty.UseVisualStyleBackColor = False
        '
        'txtInvPrintPoint
        '
        Me.txtInvPrintPoint.BackColor = System.Drawing.Color.White
        Me.txtInvPrintPoint.Location = New System.Drawing.Point(684, 112)
        Me.txtInvPrintPoint.Name = "txtInvPrintPoint"
        Me.txtInvPrintPoint.ReadOnly = True
        Me.txtInvPrintPoint.Size = New System.Drawing.Size(118, 30)
        Me.txtInvPrintPoint.TabIndex = 73
        Me.txtInvPrintPoint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdInvPrintPoint
        '
        Me.cmdInvPrintPoint.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvPrintPoint.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvPrintPoint.Location = New System.Drawing.Point(467, 109)
        Me.cmdInvPrintPoint.Name = "cmdInvPrintPoint"
        Me.cmdInvPrintPoint.Size = New System.Drawing.Size(211, 35)
        Me.cmdInvPrintPoint.TabIndex = 72
        Me.cmdInvPrintPoint.Tag = ""
        Me.cmdInvPrintPoint.Text = "發票上列印會員累計點數"
        Me.cmdInvPrintPoint.UseVisualStyleBackColor = False
        '
        'txtInvPrintMark
        '
        Me.txtInvPrintMark.BackColor = System.Drawing.Color.White
        Me.txtInvPrintMark.Location = New System.Drawing.Point(684, 66)
        Me.txtInvPrintMark.Name = "txtInvPrintMark"
        Me.txtInvPrintMark.ReadOnly = True
        Me.txtInvPrintMark.Size = New System.Drawing.Size(118, 30)
        Me.txtInvPrintMark.TabIndex = 71
        Me.txtInvPrintMark.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdInvPrintMark
        '
        Me.cmdInvPrintMark.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvPrintMark.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvPrintMark.Location = New System.Drawing.Point(467, 63)
        Me.cmdInvPrintMark.Name = "cmdInvPrintMark"
        Me.cmdInvPrintMark.Size = New System.Drawing.Size(211, 35)
        Me.cmdInvPrintMark.TabIndex = 70
        Me.cmdInvPrintMark.Tag = ""
        Me.cmdInvPrintMark.Text = "列印發票公司資料"
        Me.cmdInvPrintMark.UseVisualStyleBackColor = False
        '
        'txtInvType
        '
        Me.txtInvType.BackColor = System.Drawing.Color.White
        Me.txtInvType.Location = New System.Drawing.Point(684, 22)
        Me.txtInvType.Name = "txtInvType"
        Me.txtInvType.ReadOnly = True
        Me.txtInvType.Size = New System.Drawing.Size(118, 30)
        Me.txtInvType.TabIndex = 69
        Me.txtInvType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdInvType
        '
        Me.cmdInvType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvType.Location = New System.Drawing.Point(467, 19)
        Me.cmdInvType.Name = "cmdInvType"
        Me.cmdInvType.Size = New System.Drawing.Size(211, 35)
        Me.cmdInvType.TabIndex = 68
        Me.cmdInvType.Tag = ""
        Me.cmdInvType.Text = "發票型式"
        Me.cmdInvType.UseVisualStyleBackColor = False
        '
        'chkInvPrintConfirm
        '
        Me.chkInvPrintConfirm.AutoSize = True
        Me.chkInvPrintConfirm.BackColor = System.Drawing.Color.White
        Me.chkInvPrintConfirm.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkInvPrintConfirm.Location = New System.Drawing.Point(34, 124)
        Me.chkInvPrintConfirm.Name = "chkInvPrintConfirm"
        Me.chkInvPrintConfirm.Size = New System.Drawing.Size(173, 26)
        Me.chkInvPrintConfirm.TabIndex = 57
        Me.chkInvPrintConfirm.Text = "確認發票列印選項"
        Me.chkInvPrintConfirm.UseVisualStyleBackColor = False
        '
        'chkInvNoCheckNo
        '
        Me.chkInvNoCheckNo.AutoSize = True
        Me.chkInvNoCheckNo.BackColor = System.Drawing.Color.White
        Me.chkInvNoCheckNo.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkInvNoCheckNo.Location = New System.Drawing.Point(35, 76)
        Me.chkInvNoCheckNo.Name = "chkInvNoCheckNo"
        Me.chkInvNoCheckNo.Size = New System.Drawing.Size(173, 26)
        Me.chkInvNoCheckNo.TabIndex = 58
        Me.chkInvNoCheckNo.Text = "發票不印帳單號碼"
        Me.chkInvNoCheckNo.UseVisualStyleBackColor = False
        '
        'chkInvNoPrintAmt0
        '
        Me.chkInvNoPrintAmt0.AutoSize = True
        Me.chkInvNoPrintAmt0.BackColor = System.Drawing.Color.White
        Me.chkInvNoPrintAmt0.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkInvNoPrintAmt0.Location = New System.Drawing.Point(34, 173)
        Me.chkInvNoPrintAmt0.Name = "chkInvNoPrintAmt0"
        Me.chkInvNoPrintAmt0.Size = New System.Drawing.Size(291, 26)
        Me.chkInvNoPrintAmt0.TabIndex = 55
        Me.chkInvNoPrintAmt0.Text = "結帳金額為0時自動取消不印發票"
        Me.chkInvNoPrintAmt0.UseVisualStyleBackColor = False
        '
        'chkInvTaxNo
        '
        Me.chkInvTaxNo.AutoSize = True
        Me.chkInvTaxNo.BackColor = System.Drawing.Color.White
        Me.chkInvTaxNo.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkInvTaxNo.Location = New System.Drawing.Point(34, 28)
        Me.chkInvTaxNo.Name = "chkInvTaxNo"
        Me.chkInvTaxNo.Size = New System.Drawing.Size(101, 26)
        Me.chkInvTaxNo.TabIndex = 56
        Me.chkInvTaxNo.Text = "稅籍編號"
        Me.chkInvTaxNo.UseVisualStyleBackColor = False
        '
        'pagParam5
        '
        Me.pagParam5.Controls.Add(Me.chkPrintLabelOFF)
        Me.pagParam5.Controls.Add(Me.chkPrintLabelAddSeq)
        Me.pagParam5.Controls.Add(Me.txtPrintLabelDept)
        Me.pagParam5.Controls.Add(Me.cmdPrintLabelDept)
        Me.pagParam5.Controls.Add(Me.chkPrintLabelTakeOut)
        Me.pagParam5.Controls.Add(Me.chkPrintLabel_K)
        Me.pagParam5.Location = New System.Drawing.Point(2, 44)
        Me.pagParam5.Name = "pagParam5"
    End Sub

End Class
