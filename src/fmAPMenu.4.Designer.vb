Partial Class fmAPMenu
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Window Form Designer
    'It can be modified using the Window Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.pag2.Controls.Add(Me.txtINICustName)
        Me.pag2.Controls.Add(Me.cmdINICustName)
        Me.pag2.Controls.Add(Me.txtStoreID)
        Me.pag2.Controls.Add(Me.cmdStoreID)
        Me.pag2.Location = New System.Drawing.Point(2, 40)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(999, 610)
        Me.pag2.TabIndex = 2
        Me.pag2.Text = "管理設定"
        '
        'chkNoPreviewSR
        '
        Me.chkNoPreviewSR.AutoSize = True
        Me.chkNoPreviewSR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkNoPreviewSR.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkNoPreviewSR.Location = New System.Drawing.Point(155, 439)
        Me.chkNoPreviewSR.Name = "chkNoPreviewSR"
        Me.chkNoPreviewSR.Size = New System.Drawing.Size(123, 20)
        Me.chkNoPreviewSR.TabIndex = 105
        Me.chkNoPreviewSR.Text = "交班時不預覽"
        Me.chkNoPreviewSR.UseVisualStyleBackColor = False
        '
        'chkNoPreviewDR
        '
        Me.chkNoPreviewDR.AutoSize = True
        Me.chkNoPreviewDR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkNoPreviewDR.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkNoPreviewDR.Location = New System.Drawing.Point(15, 439)
        Me.chkNoPreviewDR.Name = "chkNoPreviewDR"
        Me.chkNoPreviewDR.Size = New System.Drawing.Size(123, 20)
        Me.chkNoPreviewDR.TabIndex = 104
        Me.chkNoPreviewDR.Text = "日結時不預覽"
        Me.chkNoPreviewDR.UseVisualStyleBackColor = False
        '
        'txtCheckAlertAmt
        '
        Me.txtCheckAlertAmt.BackColor = System.Drawing.Color.White
        Me.txtCheckAlertAmt.Location = New System.Drawing.Point(917, 350)
        Me.txtCheckAlertAmt.Name = "txtCheckAlertAmt"
        Me.txtCheckAlertAmt.ReadOnly = True
        Me.txtCheckAlertAmt.Size = New System.Drawing.Size(67, 30)
        Me.txtCheckAlertAmt.TabIndex = 103
        Me.txtCheckAlertAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCheckAlertAmt
        '
        Me.cmdCheckAlertAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCheckAlertAmt.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCheckAlertAmt.Location = New System.Drawing.Point(768, 346)
        Me.cmdCheckAlertAmt.Name = "cmdCheckAlertAmt"
        Me.cmdCheckAlertAmt.Size = New System.Drawing.Size(143, 35)
        Me.cmdCheckAlertAmt.TabIndex = 102
        Me.cmdCheckAlertAmt.Tag = ""
        Me.cmdCheckAlertAmt.Text = "收銀檢查金額"
        Me.cmdCheckAlertAmt.UseVisualStyleBackColor = False
        '
        'txtTblHold
        '
        Me.txtTblHold.BackColor = System.Drawing.Color.White
        Me.txtTblHold.Location = New System.Drawing.Point(917, 266)
        Me.txtTblHold.Name = "txtTblHold"
        Me.txtTblHold.ReadOnly = True
        Me.txtTblHold.Size = New System.Drawing.Size(67, 30)
        Me.txtTblHold.TabIndex = 101
        Me.txtTblHold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPOHead
        '
        Me.cmdPOHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPOHead.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPOHead.Location = New System.Drawing.Point(547, 508)
        Me.cmdPOHead.Name = "cmdPOHead"
        Me.cmdPOHead.Size = New System.Drawing.Size(142, 35)
        Me.cmdPOHead.TabIndex = 79
        Me.cmdPOHead.Tag = ""
        Me.cmdPOHead.Text = "分店訂單前置碼"
        Me.cmdPOHead.UseVisualStyleBackColor = False
        '
        'txtPOHead
        '
        Me.txtPOHead.BackColor = System.Drawing.Color.White
        Me.txtPOHead.Location = New System.Drawing.Point(695, 510)
        Me.txtPOHead.Name = "txtPOHead"
        Me.txtPOHead.ReadOnly = True
        Me.txtPOHead.Size = New System.Drawing.Size(67, 30)
        Me.txtPOHead.TabIndex = 57
        Me.txtPOHead.TabStop = False
        Me.txtPOHead.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdTblHold
        '
        Me.cmdTblHold.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdTblHold.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTblHold.Location = New System.Drawing.Point(768, 265)
        Me.cmdTblHold.Name = "cmdTblHold"
        Me.cmdTblHold.Size = New System.Drawing.Size(143, 35)
        Me.cmdTblHold.TabIndex = 100
        Me.cmdTblHold.Tag = ""
        Me.cmdTblHold.Text = "暫保留客製參數"
        Me.cmdTblHold.UseVisualStyleBackColor = False
        '
        'txtLastDayUpdate
        '
        Me.txtLastDayUpdate.BackColor = System.Drawing.Color.White
        Me.txtLastDayUpdate.Location = New System.Drawing.Point(917, 307)
        Me.txtLastDayUpdate.Name = "txtLastDayUpdate"
        Me.txtLastDayUpdate.ReadOnly = True
        Me.txtLastDayUpdate.Size = New System.Drawing.Size(67, 30)
        Me.txtLastDayUpdate.TabIndex = 99
        Me.txtLastDayUpdate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdLastDayUpdate
        '
        Me.cmdLastDayUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdLastDayUpdate.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdLastDayUpdate.Location = New System.Drawing.Point(769, 305)
        Me.cmdLastDayUpdate.Name = "cmdLastDayUpdate"
        Me.cmdLastDayUpdate.Size = New System.Drawing.Size(142, 35)
        Me.cmdLastDayUpdate.TabIndex = 98
        Me.cmdLastDayUpdate.Tag = ""
        Me.cmdLastDayUpdate.Text = "月調帳鎖定日期"
        Me.cmdLastDayUpdate.UseVisualStyleBackColor = False
        '
        'txtAP7EMail
        '
        Me.txtAP7EMail.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtAP7EMail.Location = New System.Drawing.Point(662, 51)
        Me.txtAP7EMail.Name = "txtAP7EMail"
        Me.txtAP7EMail.ReadOnly = True
        Me.txtAP7EMail.Size = New System.Drawing.Size(322, 30)
        Me.txtAP7EMail.TabIndex = 97
        '
        'cmdAP7EMail
        '
        Me.cmdAP7EMail.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAP7EMail.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAP7EMail.Location = New System.Drawing.Point(528, 51)
        Me.cmdAP7EMail.Name = "cmdAP7EMail"
        Me.cmdAP7EMail.Size = New System.Drawing.Size(128, 33)
        Me.cmdAP7EMail.TabIndex = 96
        Me.cmdAP7EMail.Tag = ""
        Me.cmdAP7EMail.Text = "主管EMail"
        Me.cmdAP7EMail.UseVisualStyleBackColor = False
        '
        'chkUseSplitCheck
        '
        Me.chkUseSplitCheck.AutoSize = True
        Me.chkUseSplitCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUseSplitCheck.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkUseSplitCheck.Location = New System.Drawing.Point(207, 400)
        Me.chkUseSplitCheck.Name = "chkUseSplitCheck"
        Me.chkUseSplitCheck.Size = New System.Drawing.Size(181, 20)
        Me.chkUseSplitCheck.TabIndex = 95
        Me.chkUseSplitCheck.Text = "使用帳單拆單(後結帳)"
        Me.chkUseSplitCheck.UseVisualStyleBackColor = False
        '
        'txtAP7CID
        '
        Me.txtAP7CID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtAP7CID.Location = New System.Drawing.Point(511, 10)
        Me.txtAP7CID.Name = "txtAP7CID"
        Me.txtAP7CID.ReadOnly = True
        Me.txtAP7CID.Size = New System.Drawing.Size(145, 30)
        Me.txtAP7CID.TabIndex = 68
        Me.txtAP7CID.TabStop = False
        Me.txtAP7CID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdAP7CID
        '
        Me.cmdAP7CID.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAP7CID.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAP7CID.Location = New System.Drawing.Point(373, 10)
        Me.cmdAP7CID.Name = "cmdAP7CID"
        Me.cmdAP7CID.Size = New System.Drawing.Size(132, 33)
        Me.cmdAP7CID.TabIndex = 84
        Me.cmdAP7CID.Tag = ""
        Me.cmdAP7CID.Text = "識別碼(AP7CID)"
        Me.cmdAP7CID.UseVisualStyleBackColor = False
        '
        'chkUseJoinCheck
        '
        Me.chkUseJoinCheck.AutoSize = True
        Me.chkUseJoinCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUseJoinCheck.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkUseJoinCheck.Location = New System.Drawing.Point(15, 400)
        Me.chkUseJoinCheck.Name = "chkUseJoinCheck"
        Me.chkUseJoinCheck.Size = New System.Drawing.Size(186, 20)
        Me.chkUseJoinCheck.TabIndex = 94
        Me.chkUseJoinCheck.Text = "使用併桌結帳((後結帳)"
        Me.chkUseJoinCheck.UseVisualStyleBackColor = False
        '
        'chkDiscountNDItem
        '
        Me.chkDiscountNDItem.AutoSize = True
        Me.chkDiscountNDItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkDiscountNDItem.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkDiscountNDItem.Location = New System.Drawing.Point(183, 360)
        Me.chkDiscountNDItem.Name = "chkDiscountNDItem"
        Me.chkDiscountNDItem.Size = New System.Drawing.Size(161, 20)
        Me.chkDiscountNDItem.TabIndex = 93
        Me.chkDiscountNDItem.Text = "ND項可作單項折扣"
        Me.chkDiscountNDItem.UseVisualStyleBackColor = False
        '
        'chkUseMultiDiscount
        '
        Me.chkUseMultiDiscount.AutoSize = True
        Me.chkUseMultiDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUseMultiDiscount.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkUseMultiDiscount.Location = New System.Drawing.Point(15, 328)
        Me.chkUseMultiDiscount.Name = "chkUseMultiDiscount"
        Me.chkUseMultiDiscount.Size = New System.Drawing.Size(155, 20)
        Me.chkUseMultiDiscount.TabIndex = 80
        Me.chkUseMultiDiscount.Text = "使用多項折扣功能"
        Me.chkUseMultiDiscount.UseVisualStyleBackColor = False
        '
        'chkUseItemDO
        '
        Me.chkUseItemDO.AutoSize = True
        Me.chkUseItemDO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUseItemDO.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkUseItemDO.Location = New System.Drawing.Point(189, 328)
        Me.chkUseItemDO.Name = "chkUseItemDO"
        Me.chkUseItemDO.Size = New System.Drawing.Size(155, 20)
        Me.chkUseItemDO.TabIndex = 82
        Me.chkUseItemDO.Text = "使用單項折價功能"
        Me.chkUseItemDO.UseVisualStyleBackColor = False
        '
        'chkUseItemDiscount
        '
        Me.chkUseItemDiscount.AutoSize = True
        Me.chkUseItemDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUseItemDiscount.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkUseItemDiscount.Location = New System.Drawing.Point(15, 361)
        Me.chkUseItemDiscount.Name = "chkUseItemDiscount"
        Me.chkUseItemDiscount.Size = New System.Drawing.Size(155, 20)
        Me.chkUseItemDiscount.TabIndex = 81
        Me.chkUseItemDiscount.Text = "使用單項折扣功能"
        Me.chkUseItemDiscount.UseVisualStyleBackColor = False
        '
        'txtMCDateE
        '
        Me.txtMCDateE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMCDateE.Location = New System.Drawing.Point(850, 10)
        Me.txtMCDateE.Name = "txtMCDateE"
        Me.txtMCDateE.ReadOnly = True
        Me.txtMCDateE.Size = New System.Drawing.Size(134, 30)
        Me.txtMCDateE.TabIndex = 91
        Me.txtMCDateE.TabStop = False
        Me.txtMCDateE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkTakeOutND
        '
        Me.chkTakeOutND.AutoSize = True
        Me.chkTakeOutND.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkTakeOutND.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkTakeOutND.Location = New System.Drawing.Point(171, 289)
        Me.chkTakeOutND.Name = "chkTakeOutND"
        Me.chkTakeOutND.Size = New System.Drawing.Size(107, 20)
        Me.chkTakeOutND.TabIndex = 47
        Me.chkTakeOutND.Text = "外帶不打折"
        Me.chkTakeOutND.UseVisualStyleBackColor = False
        '
        'cmdAuthAP7
        '
        Me.cmdAuthAP7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAuthAP7.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAuthAP7.Location = New System.Drawing.Point(662, 10)
        Me.cmdAuthAP7.Name = "cmdAuthAP7"
        Me.cmdAuthAP7.Size = New System.Drawing.Size(182, 33)
        Me.cmdAuthAP7.TabIndex = 90
        Me.cmdAuthAP7.Tag = ""
        Me.cmdAuthAP7.Text = "授權期限(連線更新)"
        Me.cmdAuthAP7.UseVisualStyleBackColor = False
        '
        'chkTakeOutNS
        '
        Me.chkTakeOutNS.AutoSize = True
        Me.chkTakeOutNS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkTakeOutNS.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkTakeOutNS.Location = New System.Drawing.Point(15, 289)
        Me.chkTakeOutNS.Name = "chkTakeOutNS"
        Me.chkTakeOutNS.Size = New System.Drawing.Size(139, 20)
        Me.chkTakeOutNS.TabIndex = 46
        Me.chkTakeOutNS.Text = "外帶不收服務費"
        Me.chkTakeOutNS.UseVisualStyleBackColor = False
        '
        'chkDiscountNoService
        '
        Me.chkDiscountNoService.AutoSize = True
        Me.chkDiscountNoService.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkDiscountNoService.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkDiscountNoService.Location = New System.Drawing.Point(171, 250)
        Me.chkDiscountNoService.Name = "chkDiscountNoService"
        Me.chkDiscountNoService.Size = New System.Drawing.Size(123, 20)
        Me.chkDiscountNoService.TabIndex = 71
        Me.chkDiscountNoService.Text = "服務費不打折"
        Me.chkDiscountNoService.UseVisualStyleBackColor = False
        '
        'txtVIPDiscount
        '
        Me.txtVIPDiscount.BackColor = System.Drawing.Color.White
        Me.txtVIPDiscount.Location = New System.Drawing.Point(695, 386)
        Me.txtVIPDiscount.Name = "txtVIPDiscount"
        Me.txtVIPDiscount.ReadOnly = True
        Me.txtVIPDiscount.Size = New System.Drawing.Size(67, 30)
        Me.txtVIPDiscount.TabIndex = 70
        Me.txtVIPDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkCalcService
        '
        Me.chkCalcService.AutoSize = True
        Me.chkCalcService.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkCalcService.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkCalcService.Location = New System.Drawing.Point(15, 250)
        Me.chkCalcService.Name = "chkCalcService"
        Me.chkCalcService.Size = New System.Drawing.Size(123, 20)
        Me.chkCalcService.TabIndex = 40
        Me.chkCalcService.Text = "是否收服務費"
        Me.chkCalcService.UseVisualStyleBackColor = False
        '
        'cmdVIPDiscount
        '
        Me.cmdVIPDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdVIPDiscount.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdVIPDiscount.Location = New System.Drawing.Point(547, 385)
        Me.cmdVIPDiscount.Name = "cmdVIPDiscount"
        Me.cmdVIPDiscount.Size = New System.Drawing.Size(143, 35)
        Me.cmdVIPDiscount.TabIndex = 69
        Me.cmdVIPDiscount.Tag = ""
        Me.cmdVIPDiscount.Text = "會員固定折扣率"
        Me.cmdVIPDiscount.UseVisualStyleBackColor = False
        '
        'txtMinAmtCalcService
        '
        Me.txtMinAmtCalcService.BackColor = System.Drawing.Color.White
        Me.txtMinAmtCalcService.Location = New System.Drawing.Point(830, 570)
        Me.txtMinAmtCalcService.Name = "txtMinAmtCalcService"
        Me.txtMinAmtCalcService.ReadOnly = True
        Me.txtMinAmtCalcService.Size = New System.Drawing.Size(139, 30)
        Me.txtMinAmtCalcService.TabIndex = 68
        Me.txtMinAmtCalcService.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMinAmtCalcService.Visible = False
        '
        'cmdMinAmtCalcService
        '
        Me.cmdMinAmtCalcService.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMinAmtCalcService.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMinAmtCalcService.Location = New System.Drawing.Point(642, 570)
        Me.cmdMinAmtCalcService.Name = "cmdMinAmtCalcService"
        Me.cmdMinAmtCalcService.Size = New System.Drawing.Size(182, 35)
        Me.cmdMinAmtCalcService.TabIndex = 67
        Me.cmdMinAmtCalcService.Tag = ""
        Me.cmdMinAmtCalcService.Text = "補低消項目也要收服務費"
        Me.cmdMinAmtCalcService.UseVisualStyleBackColor = False
        Me.cmdMinAmtCalcService.Visible = False
        '
        'txtMinAmtCust2
        '
        Me.txtMinAmtCust2.BackColor = System.Drawing.Color.White
        Me.txtMinAmtCust2.Location = New System.Drawing.Point(695, 466)
        Me.txtMinAmtCust2.Name = "txtMinAmtCust2"
        Me.txtMinAmtCust2.ReadOnly = True
        Me.txtMinAmtCust2.Size = New System.Drawing.Size(67, 30)
        Me.txtMinAmtCust2.TabIndex = 66
        Me.txtMinAmtCust2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMinAmtCust2
        '
        Me.cmdMinAmtCust2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMinAmtCust2.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMinAmtCust2.Location = New System.Drawing.Point(546, 465)
        Me.cmdMinAmtCust2.Name = "cmdMinAmtCust2"
        Me.cmdMinAmtCust2.Size = New System.Drawing.Size(143, 35)
        Me.cmdMinAmtCust2.TabIndex = 65
        Me.cmdMinAmtCust2.Tag = ""
        Me.cmdMinAmtCust2.Text = "最低消費(小孩)"
        Me.cmdMinAmtCust2.UseVisualStyleBackColor = False
        '
        'txtMinAmtCust
        '
        Me.txtMinAmtCust.BackColor = System.Drawing.Color.White
        Me.txtMinAmtCust.Location = New System.Drawing.Point(695, 426)
        Me.txtMinAmtCust.Name = "txtMinAmtCust"
        Me.txtMinAmtCust.ReadOnly = True
        Me.txtMinAmtCust.Size = New System.Drawing.Size(67, 30)
        Me.txtMinAmtCust.TabIndex = 64
        Me.txtMinAmtCust.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMinAmtCust
        '
        Me.cmdMinAmtCust.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMinAmtCust.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMinAmtCust.Location = New System.Drawing.Point(546, 424)
        Me.cmdMinAmtCust.Name = "cmdMinAmtCust"
        Me.cmdMinAmtCust.Size = New System.Drawing.Size(143, 35)
        Me.cmdMinAmtCust.TabIndex = 63
        Me.cmdMinAmtCust.Tag = ""
        Me.cmdMinAmtCust.Text = "每人最低消費額"
        Me.cmdMinAmtCust.UseVisualStyleBackColor = False
        '
        'txtClearOrderDOM
        '
        Me.txtClearOrderDOM.BackColor = System.Drawing.Color.White
        Me.txtClearOrderDOM.Location = New System.Drawing.Point(695, 346)
        Me.txtClearOrderDOM.Name = "txtClearOrderDOM"
        Me.txtClearOrderDOM.ReadOnly = True
        Me.txtClearOrderDOM.Size = New System.Drawing.Size(67, 30)
        Me.txtClearOrderDOM.TabIndex = 62
        Me.txtClearOrderDOM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdClearOrderDOM
        '
        Me.cmdClearOrderDOM.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdClearOrderDOM.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdClearOrderDOM.Location = New System.Drawing.Point(547, 346)
        Me.cmdClearOrderDOM.Name = "cmdClearOrderDOM"
        Me.cmdClearOrderDOM.Size = New System.Drawing.Size(143, 35)
        Me.cmdClearOrderDOM.TabIndex = 61
        Me.cmdClearOrderDOM.Tag = ""
        Me.cmdClearOrderDOM.Text = "交易資料保留天數"
        Me.cmdClearOrderDOM.UseVisualStyleBackColor = False
        '
        'chkReadCardOnly
        '
        Me.chkReadCardOnly.AutoSize = True
        Me.chkReadCardOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkReadCardOnly.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkReadCardOnly.Location = New System.Drawing.Point(333, 551)
        Me.chkReadCardOnly.Name = "chkReadCardOnly"
        Me.chkReadCardOnly.Size = New System.Drawing.Size(155, 20)
        Me.chkReadCardOnly.TabIndex = 57
        Me.chkReadCardOnly.Text = "出勤登入限用刷卡"
        Me.chkReadCardOnly.UseVisualStyleBackColor = False
        Me.chkReadCardOnly.Visible = False
        '
        'chkInputCustCheck
        '
        Me.chkInputCustCheck.AutoSize = True
        Me.chkInputCustCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkInputCustCheck.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkInputCustCheck.Location = New System.Drawing.Point(13, 114)
        Me.chkInputCustCheck.Name = "chkInputCustCheck"
        Me.chkInputCustCheck.Size = New System.Drawing.Size(155, 20)
        Me.chkInputCustCheck.TabIndex = 56
        Me.chkInputCustCheck.Text = "檢查客數必需輸入"
        Me.chkInputCustCheck.UseVisualStyleBackColor = False
        '
        'chkBKPunchNoPrint
        '
        Me.chkBKPunchNoPrint.AutoSize = True
        Me.chkBKPunchNoPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkBKPunchNoPrint.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkBKPunchNoPrint.Location = New System.Drawing.Point(280, 508)
        Me.chkBKPunchNoPrint.Name = "chkBKPunchNoPrint"
        Me.chkBKPunchNoPrint.Size = New System.Drawing.Size(235, 20)
        Me.chkBKPunchNoPrint.TabIndex = 54
        Me.chkBKPunchNoPrint.Text = "出勤打卡作業表不能查詢列印"
        Me.chkBKPunchNoPrint.UseVisualStyleBackColor = False
        Me.chkBKPunchNoPrint.Visible = False
        '
        'chkServiceNoAdjust
        '
        Me.chkServiceNoAdjust.AutoSize = True
        Me.chkServiceNoAdjust.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkServiceNoAdjust.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkServiceNoAdjust.Location = New System.Drawing.Point(312, 250)
        Me.chkServiceNoAdjust.Name = "chkServiceNoAdjust"
        Me.chkServiceNoAdjust.Size = New System.Drawing.Size(139, 20)
        Me.chkServiceNoAdjust.TabIndex = 51
        Me.chkServiceNoAdjust.Text = "服務費無法調整"
        Me.chkServiceNoAdjust.UseVisualStyleBackColor = False
        '
        'chkCasherNeedCard
        '
        Me.chkCasherNeedCard.AutoSize = True
        Me.chkCasherNeedCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkCasherNeedCard.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkCasherNeedCard.Location = New System.Drawing.Point(181, 153)
        Me.chkCasherNeedCard.Name = "chkCasherNeedCard"
        Me.chkCasherNeedCard.Size = New System.Drawing.Size(155, 20)
        Me.chkCasherNeedCard.TabIndex = 50
        Me.chkCasherNeedCard.Text = "收銀組也要先登入"
        Me.chkCasherNeedCard.UseVisualStyleBackColor = False
        Me.chkCasherNeedCard.Visible = False
        '
        'chkServiceNoCheck
        '
        Me.chkServiceNoCheck.AutoSize = True
        Me.chkServiceNoCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkServiceNoCheck.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkServiceNoCheck.Location = New System.Drawing.Point(13, 191)
        Me.chkServiceNoCheck.Name = "chkServiceNoCheck"
        Me.chkServiceNoCheck.Size = New System.Drawing.Size(203, 20)
        Me.chkServiceNoCheck.TabIndex = 49
        Me.chkServiceNoCheck.Text = "服務組不能進入結帳畫面"
        Me.chkServiceNoCheck.UseVisualStyleBackColor = False
        '
        'txtReturnPassword
        '
        Me.txtReturnPassword.BackColor = System.Drawing.Color.White
        Me.txtReturnPassword.Location = New System.Drawing.Point(695, 306)
        Me.txtReturnPassword.Name = "txtReturnPassword"
        Me.txtReturnPassword.ReadOnly = True
        Me.txtReturnPassword.Size = New System.Drawing.Size(67, 30)
        Me.txtReturnPassword.TabIndex = 48
        Me.txtReturnPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdReturnPassword
        '
        Me.cmdReturnPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdReturnPassword.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdReturnPassword.Location = New System.Drawing.Point(547, 305)
        Me.cmdReturnPassword.Name = "cmdReturnPassword"
        Me.cmdReturnPassword.Size = New System.Drawing.Size(143, 35)
        Me.cmdReturnPassword.TabIndex = 47
        Me.cmdReturnPassword.Tag = ""
        Me.cmdReturnPassword.Text = "退單檢查密碼"
        Me.cmdReturnPassword.UseVisualStyleBackColor = False
        '
        'txtCashDrawerPassword
        '
        Me.txtCashDrawerPassword.BackColor = System.Drawing.Color.White
        Me.txtCashDrawerPassword.Location = New System.Drawing.Point(695, 266)
        Me.txtCashDrawerPassword.Name = "txtCashDrawerPassword"
        Me.txtCashDrawerPassword.ReadOnly = True
        Me.txtCashDrawerPassword.Size = New System.Drawing.Size(67, 30)
        Me.txtCashDrawerPassword.TabIndex = 46
        Me.txtCashDrawerPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCashDrawerPassword
        '
        Me.cmdCashDrawerPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCashDrawerPassword.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCashDrawerPassword.Location = New System.Drawing.Point(547, 264)
        Me.cmdCashDrawerPassword.Name = "cmdCashDrawerPassword"
        Me.cmdCashDrawerPassword.Size = New System.Drawing.Size(142, 35)
        Me.cmdCashDrawerPassword.TabIndex = 45
        Me.cmdCashDrawerPassword.Tag = ""
        Me.cmdCashDrawerPassword.Text = "開錢箱密碼"
        Me.cmdCashDrawerPassword.UseVisualStyleBackColor = False
        '
        'chkServiceNoReturn
        '
        Me.chkServiceNoReturn.AutoSize = True
        Me.chkServiceNoReturn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkServiceNoReturn.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkServiceNoReturn.Location = New System.Drawing.Point(222, 191)
        Me.chkServiceNoReturn.Name = "chkServiceNoReturn"
        Me.chkServiceNoReturn.Size = New System.Drawing.Size(139, 20)
        Me.chkServiceNoReturn.TabIndex = 43
        Me.chkServiceNoReturn.Text = "服務組不能退單"
        Me.chkServiceNoReturn.UseVisualStyleBackColor = False
        '
        'chkLoginCheck
        '
        Me.chkLoginCheck.AutoSize = True
        Me.chkLoginCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkLoginCheck.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkLoginCheck.Location = New System.Drawing.Point(13, 152)
        Me.chkLoginCheck.Name = "chkLoginCheck"
        Me.chkLoginCheck.Size = New System.Drawing.Size(139, 20)
        Me.chkLoginCheck.TabIndex = 42
        Me.chkLoginCheck.Text = "點單時要先登入"
        Me.chkLoginCheck.UseVisualStyleBackColor = False
        '
        'chkLoginCard
        '
        Me.chkLoginCard.AutoSize = True
        Me.chkLoginCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkLoginCard.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkLoginCard.Location = New System.Drawing.Point(312, 527)
        Me.chkLoginCard.Name = "chkLoginCard"
        Me.chkLoginCard.Size = New System.Drawing.Size(203, 20)
        Me.chkLoginCard.TabIndex = 41
        Me.chkLoginCard.Text = "點單時使用刷卡確認身份"
        Me.chkLoginCard.UseVisualStyleBackColor = False
        Me.chkLoginCard.Visible = False
        '
        'cmdAddParam
        '
        Me.cmdAddParam.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAddParam.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAddParam.Location = New System.Drawing.Point(171, 553)
        Me.cmdAddParam.Name = "cmdAddParam"
        Me.cmdAddParam.Size = New System.Drawing.Size(139, 35)
        Me.cmdAddParam.TabIndex = 37
        Me.cmdAddParam.Tag = "BK0201"
        Me.cmdAddParam.Text = "新增作業參數"
        Me.cmdAddParam.UseVisualStyleBackColor = False
        Me.cmdAddParam.Visible = False
        '
        'cmdGroupRight
        '
        Me.cmdGroupRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdGroupRight.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdGroupRight.Location = New System.Drawing.Point(10, 551)
        Me.cmdGroupRight.Name = "cmdGroupRight"
        Me.cmdGroupRight.Size = New System.Drawing.Size(155, 37)
        Me.cmdGroupRight.TabIndex = 18
        Me.cmdGroupRight.Tag = "BK0201"
        Me.cmdGroupRight.Text = "組別人員權限設定"
        Me.cmdGroupRight.UseVisualStyleBackColor = False
        '
        'txtInvHead3
        '
        Me.txtInvHead3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvHead3.Location = New System.Drawing.Point(707, 218)
        Me.txtInvHead3.Name = "txtInvHead3"
        Me.txtInvHead3.ReadOnly = True
        Me.txtInvHead3.Size = New System.Drawing.Size(277, 30)
        Me.txtInvHead3.TabIndex = 32
        '
        'cmdInvHead3
        '
        Me.cmdInvHead3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvHead3.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvHead3.Location = New System.Drawing.Point(528, 213)
        Me.cmdInvHead3.Name = "cmdInvHead3"
        Me.cmdInvHead3.Size = New System.Drawing.Size(173, 35)
        Me.cmdInvHead3.TabIndex = 31
        Me.cmdInvHead3.Tag = ""
        Me.cmdInvHead3.Text = "店鋪資訊(其它)"
        Me.cmdInvHead3.UseVisualStyleBackColor = False
        '
        'txtInvHead2
        '
        Me.txtInvHead2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvHead2.Location = New System.Drawing.Point(707, 177)
        Me.txtInvHead2.Name = "txtInvHead2"
        Me.txtInvHead2.ReadOnly = True
        Me.txtInvHead2.Size = New System.Drawing.Size(277, 30)
        Me.txtInvHead2.TabIndex = 30
        '
        'cmdInvHead2
        '
        Me.cmdInvHead2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvHead2.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvHead2.Location = New System.Drawing.Point(528, 172)
        Me.cmdInvHead2.Name = "cmdInvHead2"
        Me.cmdInvHead2.Size = New System.Drawing.Size(173, 35)
        Me.cmdInvHead2.TabIndex = 29
        Me.cmdInvHead2.Tag = ""
        Me.cmdInvHead2.Text = "店鋪資訊(地址)"
        Me.cmdInvHead2.UseVisualStyleBackColor = False
        '
        'txtInvHead1
        '
        Me.txtInvHead1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvHead1.Location = New System.Drawing.Point(707, 136)
        Me.txtInvHead1.Name = "txtInvHead1"
        Me.txtInvHead1.ReadOnly = True
        Me.txtInvHead1.Size = New System.Drawing.Size(277, 30)
        Me.txtInvHead1.TabIndex = 28
        '
        'cmdInvHead1
        '
        Me.cmdInvHead1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvHead1.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvHead1.Location = New System.Drawing.Point(528, 131)
        Me.cmdInvHead1.Name = "cmdInvHead1"
        Me.cmdInvHead1.Size = New System.Drawing.Size(173, 35)
        Me.cmdInvHead1.TabIndex = 27
        Me.cmdInvHead1.Tag = ""
        Me.cmdInvHead1.Text = "店鋪資訊(電話)"
        Me.cmdInvHead1.UseVisualStyleBackColor = False
        '
        'txtInvHead0
        '
        Me.txtInvHead0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvHead0.Location = New System.Drawing.Point(707, 95)
        Me.txtInvHead0.Name = "txtInvHead0"
        Me.txtInvHead0.ReadOnly = True
        Me.txtInvHead0.Size = New System.Drawing.Size(277, 30)
        Me.txtInvHead0.TabIndex = 26
        '
        'cmdInvHead0
        '
        Me.cmdInvHead0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvHead0.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvHead0.Location = New System.Drawing.Point(528, 90)
        Me.cmdInvHead0.Name = "cmdInvHead0"
        Me.cmdInvHead0.Size = New System.Drawing.Size(173, 35)
        Me.cmdInvHead0.TabIndex = 25
        Me.cmdInvHead0.Tag = ""
        Me.cmdInvHead0.Text = "店鋪資訊(名稱)"
        Me.cmdInvHead0.UseVisualStyleBackColor = False
        '
        'txtINICustName
        '
        Me.txtINICustName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtINICustName.Location = New System.Drawing.Point(158, 58)
        Me.txtINICustName.Name = "txtINICustName"
        Me.txtINICustName.ReadOnly = True
        Me.txtINICustName.Size = New System.Drawing.Size(203, 30)
        Me.txtINICustName.TabIndex = 24
        '
        'cmdINICustName
        '
        Me.cmdINICustName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdINICustName.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdINICustName.Location = New System.Drawing.Point(13, 56)
        Me.cmdINICustName.Name = "cmdINICustName"
        Me.cmdINICustName.Size = New System.Drawing.Size(139, 35)
        Me.cmdINICustName.TabIndex = 23
        Me.cmdINICustName.Tag = ""
        Me.cmdINICustName.Text = "店名(報表抬頭)"
        Me.cmdINICustName.UseVisualStyleBackColor = False
        '
        'txtStoreID
        '
        Me.txtStoreID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtStoreID.Location = New System.Drawing.Point(104, 17)
        Me.txtStoreID.Name = "txtStoreID"
        Me.txtStoreID.ReadOnly = True
        Me.txtStoreID.Size = New System.Drawing.Size(151, 30)
        Me.txtStoreID.TabIndex = 22
        '
        'cmdStoreID
        '
        Me.cmdStoreID.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdStoreID.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdStoreID.Location = New System.Drawing.Point(13, 17)
        Me.cmdStoreID.Name = "cmdStoreID"
        Me.cmdStoreID.Size = New System.Drawing.Size(85, 33)
        Me.cmdStoreID.TabIndex = 21
        Me.cmdStoreID.Tag = ""
        Me.cmdStoreID.Text = "店代號"
        Me.cmdStoreID.UseVisualStyleBackColor = False
        '
        'pag3
        '
        Me.pag3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pag3.Controls.Add(Me.tabParam)
        Me.pag3.Location = New System.Drawing.Point(2, 40)
        Me.pag3.Name = "pag3"
        Me.pag3.Size = New System.Drawing.Size(999, 610)
        Me.pag3.TabIndex = 3
        Me.pag3.Text = "作業選項"
        '
        'tabParam
        '
        Me.tabParam.Controls.Add(Me.pagParam0)
        Me.tabParam.Controls.Add(Me.pagParam1)
        Me.tabParam.Controls.Add(Me.pagParam2)
        Me.tabParam.Controls.Add(Me.pagParam3)
        Me.tabParam.Controls.Add(Me.pagParam4)
        Me.tabParam.Controls.Add(Me.pagParam5)
        Me.tabParam.ItemSize = New System.Drawing.Size(120, 40)
        Me.tabParam.Location = New System.Drawing.Point(3, 25)
        Me.tabParam.Name = "tabParam"
        Me.tabParam.SelectedIndex = 5
        Me.tabParam.Size = New System.Drawing.Size(993, 578)
        Me.tabParam.TabAreaBackColor = System.Drawing.Color.White
        Me.tabParam.TabIndex = 35
        Me.tabParam.TabLayout = CType(1, C1.Win.C1Command.ButtonLayoutEnum)
        Me.tabParam.TabStyle = CType(1, C1.Win.C1Command.TabStyleEnum)
        Me.tabParam.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.tabParam.VisualStyleBase = CType(13, C1.Win.C1Command.VisualStyle)
        '
        'pagParam0
        '
        Me.pagParam0.BackColor = System.Drawing.Color.Blue
        Me.pagParam0.Controls.Add(Me.chkChangeMsgLF)
        Me.pagParam0.Controls.Add(Me.txtFgTmpFontSize)
        Me.pagParam0.Controls.Add(Me.cmdFgTmpFontSize)
        Me.pagParam0.Controls.Add(Me.chkUsePayExt)
        Me.pagParam0.Controls.Add(Me.chkShowTableAmt)
        Me.pagParam0.Controls.Add(Me.chkNoCashCheck)
        Me.pagParam0.Controls.Add(Me.chkCountItem)
        Me.pagParam0.Controls.Add(Me.txtMenuItemRow)
        Me.pagParam0.Controls.Add(Me.cmdMenuItemRow)
        Me.pagParam0.Controls.Add(Me.txtAP03TmpFmt)
        Me.pagParam0.Controls.Add(Me.cmdAP03TmpFmt)
        Me.pagParam0.Controls.Add(Me.txtPOSDefTblNo)
        Me.pagParam0.Controls.Add(Me.cmdPOSDefTblNo)
        Me.pagParam0.Controls.Add(Me.txtMenuButtonSpace)
        Me.pagParam0.Controls.Add(Me.cmdMenuButtonSpace)
        Me.pagParam0.Controls.Add(Me.txtTakeOutPriceType)
        Me.pagParam0.Controls.Add(Me.cmdTakeOutPriceType)
        Me.pagParam0.Controls.Add(Me.txtCustDispFmt)
        Me.pagParam0.Controls.Add(Me.cmdCustDispFmt)
        Me.pagParam0.Controls.Add(Me.chkInputCardNo)
        Me.pagParam0.Controls.Add(Me.chkCashDrawerOpen)
        Me.pagParam0.Controls.Add(Me.chkDispMENUByArea)
        Me.pagParam0.Controls.Add(Me.txtMenuTypeRow)
        Me.pagParam0.Controls.Add(Me.cmdMenuTypeRow)
        Me.pagParam0.Controls.Add(Me.chkUseItemUpDn)
        Me.pagParam0.Controls.Add(Me.chkUseDrawLine)
        Me.pagParam0.Controls.Add(Me.chkUseChangeItem)
        Me.pagParam0.Controls.Add(Me.txtMenuFontName)
        Me.pagParam0.Controls.Add(Me.cmdMenuFontName)
        Me.pagParam0.Controls.Add(Me.txtCalcCashDrawerAmt)
        Me.pagParam0.Controls.Add(Me.cmdCalcCashDrawerAmt)
        Me.pagParam0.Controls.Add(Me.txtMenuNoteRow)
        Me.pagParam0.Controls.Add(Me.cmdMenuNoteRow)
        Me.pagParam0.Controls.Add(Me.txtItemNoteFontSize)
        Me.pagParam0.Controls.Add(Me.cmdItemNoteFontSize)
        Me.pagParam0.Controls.Add(Me.txtMenuItemFontSize)
        Me.pagParam0.Controls.Add(Me.cmdMenuItemFontSize)
        Me.pagParam0.Controls.Add(Me.chkConfirmClearTbl)
        Me.pagParam0.Controls.Add(Me.txtMenuTypeFontSize)
        Me.pagParam0.Controls.Add(Me.cmdMenuTypeFontSize)
        Me.pagParam0.Controls.Add(Me.chkShowTableTime)
        Me.pagParam0.Controls.Add(Me.chkCalcWeekDayNS)
        Me.pagParam0.Location = New System.Drawing.Point(2, 44)
        Me.pagParam0.Name = "pagParam0"
        Me.pagParam0.Size = New System.Drawing.Size(987, 530)
        Me.pagParam0.TabIndex = 0
        Me.pagParam0.Text = "收銀操作"
        '
        'chkChangeMsgLF
        '
        Me.chkChangeMsgLF.AutoSize = True
        Me.chkChangeMsgLF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkChangeMsgLF.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkChangeMsgLF.Location = New System.Drawing.Point(275, 212)
        Me.chkChangeMsgLF.Name = "chkChangeMsgLF"
        Me.chkChangeMsgLF.Size = New System.Drawing.Size(171, 22)
        Me.chkChangeMsgLF.TabIndex = 106
        Me.chkChangeMsgLF.Text = "找零訊息字體放大"
        Me.chkChangeMsgLF.UseVisualStyleBackColor = False
        '
        'txtFgTmpFontSize
        '
        Me.txtFgTmpFontSize.BackColor = System.Drawing.Color.White
        Me.txtFgTmpFontSize.Location = New System.Drawing.Point(870, 372)
        Me.txtFgTmpFontSize.Name = "txtFgTmpFontSize"
        Me.txtFgTmpFontSize.ReadOnly = True
        Me.txtFgTmpFontSize.Size = New System.Drawing.Size(84, 30)
        Me.txtFgTmpFontSize.TabIndex = 105
        Me.txtFgTmpFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdFgTmpFontSize
        '
        Me.cmdFgTmpFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdFgTmpFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdFgTmpFontSize.Location = New System.Drawing.Point(653, 369)
        Me.cmdFgTmpFontSize.Name = "cmdFgTmpFontSize"
        Me.cmdFgTmpFontSize.Size = New System.Drawing.Size(211, 35)
        Me.cmdFgTmpFontSize.TabIndex = 104
        Me.cmdFgTmpFontSize.Tag = ""
        Me.cmdFgTmpFontSize.Text = "點單暫存區字型大小"
        Me.cmdFgTmpFontSize.UseVisualStyleBackColor = False
        '
        'chkUsePayExt
        '
        Me.chkUsePayExt.AutoSize = True
        Me.chkUsePayExt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkUsePayExt.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkUsePayExt.Location = New System.Drawing.Point(275, 171)
        Me.chkUsePayExt.Name = "chkUsePayExt"
        Me.chkUsePayExt.Size = New System.Drawing.Size(255, 22)
        Me.chkUsePayExt.TabIndex = 103
        Me.chkUsePayExt.Text = "使用其它付款按鍵(全額付款)"
        Me.chkUsePayExt.UseVisualStyleBackColor = False
        '
        'chkShowTableAmt
        '
        Me.chkShowTableAmt.AutoSize = True
        Me.chkShowTableAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkShowTableAmt.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkShowTableAmt.Location = New System.Drawing.Point(275, 40)
        Me.chkShowTableAmt.Name = "chkShowTableAmt"
        Me.chkShowTableAmt.Size = New System.Drawing.Size(135, 22)
        Me.chkShowTableAmt.TabIndex = 102
        Me.chkShowTableAmt.Text = "桌況顯示金額"
        Me.chkShowTableAmt.UseVisualStyleBackColor = False
        '
        'chkNoCashCheck
        '
        Me.chkNoCashCheck.AutoSize = True
        Me.chkNoCashCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkNoCashCheck.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkNoCashCheck.Location = New System.Drawing.Point(275, 129)
        Me.chkNoCashCheck.Name = "chkNoCashCheck"
        Me.chkNoCashCheck.Size = New System.Drawing.Size(189, 22)
        Me.chkNoCashCheck.TabIndex = 101
        Me.chkNoCashCheck.Text = "不使用快速收款按鍵"
        Me.chkNoCashCheck.UseVisualStyleBackColor = False
        '
        'chkCountItem
        '
        Me.chkCountItem.AutoSize = True
        Me.chkCountItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkCountItem.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkCountItem.Location = New System.Drawing.Point(275, 85)
        Me.chkCountItem.Name = "chkCountItem"
        Me.chkCountItem.Size = New System.Drawing.Size(135, 22)
        Me.chkCountItem.TabIndex = 100
        Me.chkCountItem.Text = "點餐計算數量"
        Me.chkCountItem.UseVisualStyleBackColor = False
        '
        'txtMenuItemRow
        '
        Me.txtMenuItemRow.BackColor = System.Drawing.Color.White
        Me.txtMenuItemRow.Location = New System.Drawing.Point(870, 202)
        Me.txtMenuItemRow.Name = "txtMenuItemRow"
        Me.txtMenuItemRow.ReadOnly = True
        Me.txtMenuItemRow.Size = New System.Drawing.Size(84, 30)
        Me.txtMenuItemRow.TabIndex = 99
        Me.txtMenuItemRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMenuItemRow
        '
        Me.cmdMenuItemRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMenuItemRow.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuItemRow.Location = New System.Drawing.Point(653, 199)
        Me.cmdMenuItemRow.Name = "cmdMenuItemRow"
        Me.cmdMenuItemRow.Size = New System.Drawing.Size(211, 35)
        Me.cmdMenuItemRow.TabIndex = 98
        Me.cmdMenuItemRow.Tag = ""
        Me.cmdMenuItemRow.Text = "品項區顯示列數"
        Me.cmdMenuItemRow.UseVisualStyleBackColor = False
        '
        'txtAP03TmpFmt
        '
        Me.txtAP03TmpFmt.BackColor = System.Drawing.Color.White
        Me.txtAP03TmpFmt.Location = New System.Drawing.Point(28, 447)
        Me.txtAP03TmpFmt.Name = "txtAP03TmpFmt"
        Me.txtAP03TmpFmt.ReadOnly = True
        Me.txtAP03TmpFmt.Size = New System.Drawing.Size(156, 30)
        Me.txtAP03TmpFmt.TabIndex = 97
        Me.txtAP03TmpFmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdAP03TmpFmt
        '
        Me.cmdAP03TmpFmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAP03TmpFmt.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAP03TmpFmt.Location = New System.Drawing.Point(28, 406)
        Me.cmdAP03TmpFmt.Name = "cmdAP03TmpFmt"
        Me.cmdAP03TmpFmt.Size = New System.Drawing.Size(156, 35)
        Me.cmdAP03TmpFmt.TabIndex = 96
        Me.cmdAP03TmpFmt.Tag = ""
        Me.cmdAP03TmpFmt.Text = "點單區欄寬設定"
        Me.cmdAP03TmpFmt.UseVisualStyleBackColor = False
        '
        'txtPOSDefTblNo
        '
        Me.txtPOSDefTblNo.BackColor = System.Drawing.Color.White
    End Sub

End Class
