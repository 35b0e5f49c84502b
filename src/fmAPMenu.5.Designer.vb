Partial Class fmAPMenu
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'txtPOSDefTblNo
        '
        Me.txtPOSDefTblNo.Location = New System.Drawing.Point(553, 408)
        Me.txtPOSDefTblNo.Name = "txtPOSDefTblNo"
        Me.txtPOSDefTblNo.ReadOnly = True
        Me.txtPOSDefTblNo.Size = New System.Drawing.Size(50, 30)
        Me.txtPOSDefTblNo.TabIndex = 95
        Me.txtPOSDefTblNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPOSDefTblNo
        '
        Me.cmdPOSDefTblNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPOSDefTblNo.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPOSDefTblNo.Location = New System.Drawing.Point(428, 406)
        Me.cmdPOSDefTblNo.Name = "cmdPOSDefTblNo"
        Me.cmdPOSDefTblNo.Size = New System.Drawing.Size(119, 35)
        Me.cmdPOSDefTblNo.TabIndex = 94
        Me.cmdPOSDefTblNo.Tag = ""
        Me.cmdPOSDefTblNo.Text = "作業預設桌號"
        Me.cmdPOSDefTblNo.UseVisualStyleBackColor = False
        '
        'txtMenuButtonSpace
        '
        Me.txtMenuButtonSpace.BackColor = System.Drawing.Color.White
        Me.txtMenuButtonSpace.Location = New System.Drawing.Point(870, 330)
        Me.txtMenuButtonSpace.Name = "txtMenuButtonSpace"
        Me.txtMenuButtonSpace.ReadOnly = True
        Me.txtMenuButtonSpace.Size = New System.Drawing.Size(84, 30)
        Me.txtMenuButtonSpace.TabIndex = 93
        Me.txtMenuButtonSpace.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMenuButtonSpace
        '
        Me.cmdMenuButtonSpace.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMenuButtonSpace.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuButtonSpace.Location = New System.Drawing.Point(653, 328)
        Me.cmdMenuButtonSpace.Name = "cmdMenuButtonSpace"
        Me.cmdMenuButtonSpace.Size = New System.Drawing.Size(211, 35)
        Me.cmdMenuButtonSpace.TabIndex = 92
        Me.cmdMenuButtonSpace.Tag = ""
        Me.cmdMenuButtonSpace.Text = "Menu區按鍵間隔"
        Me.cmdMenuButtonSpace.UseVisualStyleBackColor = False
        '
        'txtTakeOutPriceType
        '
        Me.txtTakeOutPriceType.BackColor = System.Drawing.Color.White
        Me.txtTakeOutPriceType.Location = New System.Drawing.Point(553, 356)
        Me.txtTakeOutPriceType.Name = "txtTakeOutPriceType"
        Me.txtTakeOutPriceType.ReadOnly = True
        Me.txtTakeOutPriceType.Size = New System.Drawing.Size(50, 30)
        Me.txtTakeOutPriceType.TabIndex = 91
        Me.txtTakeOutPriceType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdTakeOutPriceType
        '
        Me.cmdTakeOutPriceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdTakeOutPriceType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTakeOutPriceType.Location = New System.Drawing.Point(428, 354)
        Me.cmdTakeOutPriceType.Name = "cmdTakeOutPriceType"
        Me.cmdTakeOutPriceType.Size = New System.Drawing.Size(119, 35)
        Me.cmdTakeOutPriceType.TabIndex = 90
        Me.cmdTakeOutPriceType.Tag = ""
        Me.cmdTakeOutPriceType.Text = "外帶預設價別"
        Me.cmdTakeOutPriceType.UseVisualStyleBackColor = False
        '
        'txtCustDispFmt
        '
        Me.txtCustDispFmt.BackColor = System.Drawing.Color.White
        Me.txtCustDispFmt.Location = New System.Drawing.Point(653, 454)
        Me.txtCustDispFmt.Name = "txtCustDispFmt"
        Me.txtCustDispFmt.ReadOnly = True
        Me.txtCustDispFmt.Size = New System.Drawing.Size(180, 30)
        Me.txtCustDispFmt.TabIndex = 89
        Me.txtCustDispFmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCustDispFmt
        '
        Me.cmdCustDispFmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCustDispFmt.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCustDispFmt.Location = New System.Drawing.Point(653, 413)
        Me.cmdCustDispFmt.Name = "cmdCustDispFmt"
        Me.cmdCustDispFmt.Size = New System.Drawing.Size(180, 35)
        Me.cmdCustDispFmt.TabIndex = 88
        Me.cmdCustDispFmt.Tag = ""
        Me.cmdCustDispFmt.Text = "客顯屏點單欄寬設定"
        Me.cmdCustDispFmt.UseVisualStyleBackColor = False
        '
        'chkInputCardNo
        '
        Me.chkInputCardNo.AutoSize = True
        Me.chkInputCardNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkInputCardNo.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkInputCardNo.Location = New System.Drawing.Point(28, 346)
        Me.chkInputCardNo.Name = "chkInputCardNo"
        Me.chkInputCardNo.Size = New System.Drawing.Size(171, 22)
        Me.chkInputCardNo.TabIndex = 87
        Me.chkInputCardNo.Text = "要求輸入信用卡號"
        Me.chkInputCardNo.UseVisualStyleBackColor = False
        '
        'chkCashDrawerOpen
        '
        Me.chkCashDrawerOpen.AutoSize = True
        Me.chkCashDrawerOpen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkCashDrawerOpen.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkCashDrawerOpen.Location = New System.Drawing.Point(28, 301)
        Me.chkCashDrawerOpen.Name = "chkCashDrawerOpen"
        Me.chkCashDrawerOpen.Size = New System.Drawing.Size(171, 22)
        Me.chkCashDrawerOpen.TabIndex = 86
        Me.chkCashDrawerOpen.Text = "收款時一律開錢箱"
        Me.chkCashDrawerOpen.UseVisualStyleBackColor = False
        '
        'chkDispMENUByArea
        '
        Me.chkDispMENUByArea.AutoSize = True
        Me.chkDispMENUByArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkDispMENUByArea.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkDispMENUByArea.Location = New System.Drawing.Point(28, 212)
        Me.chkDispMENUByArea.Name = "chkDispMENUByArea"
        Me.chkDispMENUByArea.Size = New System.Drawing.Size(156, 22)
        Me.chkDispMENUByArea.TabIndex = 85
        Me.chkDispMENUByArea.Text = "依區別顯示Menu"
        Me.chkDispMENUByArea.UseVisualStyleBackColor = False
        '
        'txtMenuTypeRow
        '
        Me.txtMenuTypeRow.BackColor = System.Drawing.Color.White
        Me.txtMenuTypeRow.Location = New System.Drawing.Point(870, 161)
        Me.txtMenuTypeRow.Name = "txtMenuTypeRow"
        Me.txtMenuTypeRow.ReadOnly = True
        Me.txtMenuTypeRow.Size = New System.Drawing.Size(84, 30)
        Me.txtMenuTypeRow.TabIndex = 84
        Me.txtMenuTypeRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMenuTypeRow
        '
        Me.cmdMenuTypeRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMenuTypeRow.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuTypeRow.Location = New System.Drawing.Point(653, 158)
        Me.cmdMenuTypeRow.Name = "cmdMenuTypeRow"
        Me.cmdMenuTypeRow.Size = New System.Drawing.Size(211, 35)
        Me.cmdMenuTypeRow.TabIndex = 83
        Me.cmdMenuTypeRow.Tag = ""
        Me.cmdMenuTypeRow.Text = "類別區顯示列數"
        Me.cmdMenuTypeRow.UseVisualStyleBackColor = False
        '
        'chkUseItemUpDn
        '
        Me.chkUseItemUpDn.AutoSize = True
        Me.chkUseItemUpDn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUseItemUpDn.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkUseItemUpDn.Location = New System.Drawing.Point(28, 171)
        Me.chkUseItemUpDn.Name = "chkUseItemUpDn"
        Me.chkUseItemUpDn.Size = New System.Drawing.Size(207, 22)
        Me.chkUseItemUpDn.TabIndex = 82
        Me.chkUseItemUpDn.Text = "使用調整品項順序功能"
        Me.chkUseItemUpDn.UseVisualStyleBackColor = False
        '
        'chkUseDrawLine
        '
        Me.chkUseDrawLine.AutoSize = True
        Me.chkUseDrawLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUseDrawLine.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkUseDrawLine.Location = New System.Drawing.Point(28, 130)
        Me.chkUseDrawLine.Name = "chkUseDrawLine"
        Me.chkUseDrawLine.Size = New System.Drawing.Size(171, 22)
        Me.chkUseDrawLine.TabIndex = 81
        Me.chkUseDrawLine.Text = "使用菜單劃線功能"
        Me.chkUseDrawLine.UseVisualStyleBackColor = False
        '
        'chkUseChangeItem
        '
        Me.chkUseChangeItem.AutoSize = True
        Me.chkUseChangeItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUseChangeItem.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkUseChangeItem.Location = New System.Drawing.Point(28, 85)
        Me.chkUseChangeItem.Name = "chkUseChangeItem"
        Me.chkUseChangeItem.Size = New System.Drawing.Size(171, 22)
        Me.chkUseChangeItem.TabIndex = 80
        Me.chkUseChangeItem.Text = "使用套餐換菜功能"
        Me.chkUseChangeItem.UseVisualStyleBackColor = False
        '
        'txtMenuFontName
        '
        Me.txtMenuFontName.BackColor = System.Drawing.Color.White
        Me.txtMenuFontName.Location = New System.Drawing.Point(870, 289)
        Me.txtMenuFontName.Name = "txtMenuFontName"
        Me.txtMenuFontName.ReadOnly = True
        Me.txtMenuFontName.Size = New System.Drawing.Size(84, 30)
        Me.txtMenuFontName.TabIndex = 79
        Me.txtMenuFontName.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMenuFontName
        '
        Me.cmdMenuFontName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMenuFontName.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuFontName.Location = New System.Drawing.Point(653, 287)
        Me.cmdMenuFontName.Name = "cmdMenuFontName"
        Me.cmdMenuFontName.Size = New System.Drawing.Size(211, 35)
        Me.cmdMenuFontName.TabIndex = 78
        Me.cmdMenuFontName.Tag = ""
        Me.cmdMenuFontName.Text = "Menu區顯示字型名稱"
        Me.cmdMenuFontName.UseVisualStyleBackColor = False
        '
        'txtCalcCashDrawerAmt
        '
        Me.txtCalcCashDrawerAmt.BackColor = System.Drawing.Color.White
        Me.txtCalcCashDrawerAmt.Location = New System.Drawing.Point(275, 454)
        Me.txtCalcCashDrawerAmt.Name = "txtCalcCashDrawerAmt"
        Me.txtCalcCashDrawerAmt.ReadOnly = True
        Me.txtCalcCashDrawerAmt.Size = New System.Drawing.Size(84, 30)
        Me.txtCalcCashDrawerAmt.TabIndex = 77
        Me.txtCalcCashDrawerAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCalcCashDrawerAmt.Visible = False
        '
        'cmdCalcCashDrawerAmt
        '
        Me.cmdCalcCashDrawerAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCalcCashDrawerAmt.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCalcCashDrawerAmt.Location = New System.Drawing.Point(348, 454)
        Me.cmdCalcCashDrawerAmt.Name = "cmdCalcCashDrawerAmt"
        Me.cmdCalcCashDrawerAmt.Size = New System.Drawing.Size(211, 35)
        Me.cmdCalcCashDrawerAmt.TabIndex = 76
        Me.cmdCalcCashDrawerAmt.Tag = ""
        Me.cmdCalcCashDrawerAmt.Text = "檢大鈔金額設定"
        Me.cmdCalcCashDrawerAmt.UseVisualStyleBackColor = False
        Me.cmdCalcCashDrawerAmt.Visible = False
        '
        'txtMenuNoteRow
        '
        Me.txtMenuNoteRow.BackColor = System.Drawing.Color.White
        Me.txtMenuNoteRow.Location = New System.Drawing.Point(870, 248)
        Me.txtMenuNoteRow.Name = "txtMenuNoteRow"
        Me.txtMenuNoteRow.ReadOnly = True
        Me.txtMenuNoteRow.Size = New System.Drawing.Size(84, 30)
        Me.txtMenuNoteRow.TabIndex = 75
        Me.txtMenuNoteRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMenuNoteRow
        '
        Me.cmdMenuNoteRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMenuNoteRow.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuNoteRow.Location = New System.Drawing.Point(653, 246)
        Me.cmdMenuNoteRow.Name = "cmdMenuNoteRow"
        Me.cmdMenuNoteRow.Size = New System.Drawing.Size(211, 35)
        Me.cmdMenuNoteRow.TabIndex = 74
        Me.cmdMenuNoteRow.Tag = ""
        Me.cmdMenuNoteRow.Text = "口味區顯示列數"
        Me.cmdMenuNoteRow.UseVisualStyleBackColor = False
        '
        'txtItemNoteFontSize
        '
        Me.txtItemNoteFontSize.BackColor = System.Drawing.Color.White
        Me.txtItemNoteFontSize.Location = New System.Drawing.Point(870, 120)
        Me.txtItemNoteFontSize.Name = "txtItemNoteFontSize"
        Me.txtItemNoteFontSize.ReadOnly = True
        Me.txtItemNoteFontSize.Size = New System.Drawing.Size(84, 30)
        Me.txtItemNoteFontSize.TabIndex = 52
        Me.txtItemNoteFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdItemNoteFontSize
        '
        Me.cmdItemNoteFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemNoteFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdItemNoteFontSize.Location = New System.Drawing.Point(653, 117)
        Me.cmdItemNoteFontSize.Name = "cmdItemNoteFontSize"
        Me.cmdItemNoteFontSize.Size = New System.Drawing.Size(211, 35)
        Me.cmdItemNoteFontSize.TabIndex = 51
        Me.cmdItemNoteFontSize.Tag = ""
        Me.cmdItemNoteFontSize.Text = "口味備註區字型大小"
        Me.cmdItemNoteFontSize.UseVisualStyleBackColor = False
        '
        'txtMenuItemFontSize
        '
        Me.txtMenuItemFontSize.BackColor = System.Drawing.Color.White
        Me.txtMenuItemFontSize.Location = New System.Drawing.Point(870, 74)
        Me.txtMenuItemFontSize.Name = "txtMenuItemFontSize"
        Me.txtMenuItemFontSize.ReadOnly = True
        Me.txtMenuItemFontSize.Size = New System.Drawing.Size(84, 30)
        Me.txtMenuItemFontSize.TabIndex = 50
        Me.txtMenuItemFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMenuItemFontSize
        '
        Me.cmdMenuItemFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMenuItemFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuItemFontSize.Location = New System.Drawing.Point(653, 71)
        Me.cmdMenuItemFontSize.Name = "cmdMenuItemFontSize"
        Me.cmdMenuItemFontSize.Size = New System.Drawing.Size(211, 35)
        Me.cmdMenuItemFontSize.TabIndex = 49
        Me.cmdMenuItemFontSize.Tag = ""
        Me.cmdMenuItemFontSize.Text = "Menu品項區字型大小"
        Me.cmdMenuItemFontSize.UseVisualStyleBackColor = False
        '
        'chkConfirmClearTbl
        '
        Me.chkConfirmClearTbl.AutoSize = True
        Me.chkConfirmClearTbl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkConfirmClearTbl.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkConfirmClearTbl.Location = New System.Drawing.Point(28, 259)
        Me.chkConfirmClearTbl.Name = "chkConfirmClearTbl"
        Me.chkConfirmClearTbl.Size = New System.Drawing.Size(225, 22)
        Me.chkConfirmClearTbl.TabIndex = 48
        Me.chkConfirmClearTbl.Text = "收款時確認客人是否離座"
        Me.chkConfirmClearTbl.UseVisualStyleBackColor = False
        '
        'txtMenuTypeFontSize
        '
        Me.txtMenuTypeFontSize.BackColor = System.Drawing.Color.White
        Me.txtMenuTypeFontSize.Location = New System.Drawing.Point(870, 30)
        Me.txtMenuTypeFontSize.Name = "txtMenuTypeFontSize"
        Me.txtMenuTypeFontSize.ReadOnly = True
        Me.txtMenuTypeFontSize.Size = New System.Drawing.Size(84, 30)
        Me.txtMenuTypeFontSize.TabIndex = 44
        Me.txtMenuTypeFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMenuTypeFontSize
        '
        Me.cmdMenuTypeFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdMenuTypeFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuTypeFontSize.Location = New System.Drawing.Point(653, 27)
        Me.cmdMenuTypeFontSize.Name = "cmdMenuTypeFontSize"
        Me.cmdMenuTypeFontSize.Size = New System.Drawing.Size(211, 35)
        Me.cmdMenuTypeFontSize.TabIndex = 43
        Me.cmdMenuTypeFontSize.Tag = ""
        Me.cmdMenuTypeFontSize.Text = "Menu類別區字型大小"
        Me.cmdMenuTypeFontSize.UseVisualStyleBackColor = False
        '
        'chkShowTableTime
        '
        Me.chkShowTableTime.AutoSize = True
        Me.chkShowTableTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkShowTableTime.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkShowTableTime.Location = New System.Drawing.Point(28, 39)
        Me.chkShowTableTime.Name = "chkShowTableTime"
        Me.chkShowTableTime.Size = New System.Drawing.Size(171, 22)
        Me.chkShowTableTime.TabIndex = 42
        Me.chkShowTableTime.Text = "是否顯示入座時間"
        Me.chkShowTableTime.UseVisualStyleBackColor = False
        '
        'chkCalcWeekDayNS
        '
        Me.chkCalcWeekDayNS.AutoSize = True
        Me.chkCalcWeekDayNS.BackColor = System.Drawing.Color.LightPink
        Me.chkCalcWeekDayNS.Font = New System.Drawing.Font("新細明體", 13.25!)
        Me.chkCalcWeekDayNS.Location = New System.Drawing.Point(252, 454)
        Me.chkCalcWeekDayNS.Name = "chkCalcWeekDayNS"
        Me.chkCalcWeekDayNS.Size = New System.Drawing.Size(187, 22)
        Me.chkCalcWeekDayNS.TabIndex = 41
        Me.chkCalcWeekDayNS.Text = "平日(1-5)不收服務費"
        Me.chkCalcWeekDayNS.UseVisualStyleBackColor = False
        Me.chkCalcWeekDayNS.Visible = False
        '
        'pagParam1
        '
        Me.pagParam1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pagParam1.Controls.Add(Me.chkPrintCheckVipName)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckGroupND)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckHRemark)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderSort)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderNoNeg)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckDeductPay)
        Me.pagParam1.Controls.Add(Me.chkPrintKListWithAmt)
        Me.pagParam1.Controls.Add(Me.chkPrintKListTotal)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderOpenCode)
        Me.pagParam1.Controls.Add(Me.chkTblHoldPrint)
        Me.pagParam1.Controls.Add(Me.chkKPNoChgList)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderListAll)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderTableAgain)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckInvNo)
        Me.pagParam1.Controls.Add(Me.chkNoChgList)
        Me.pagParam1.Controls.Add(Me.txtKPListTopMargin)
        Me.pagParam1.Controls.Add(Me.cmdKPListTopMargin)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderSVC)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderTotal)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckItemRemark)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckNoNo)
        Me.pagParam1.Controls.Add(Me.chkPrintNoSeqNo)
        Me.pagParam1.Controls.Add(Me.cmdKPListFontSize)
        Me.pagParam1.Controls.Add(Me.chkPrintPackCopy)
        Me.pagParam1.Controls.Add(Me.txtKPListFontSize)
        Me.pagParam1.Controls.Add(Me.txtPrintLabelFontSize)
        Me.pagParam1.Controls.Add(Me.cmdPrintLabelFontSize)
        Me.pagParam1.Controls.Add(Me.txtPrintCheckFontSize)
        Me.pagParam1.Controls.Add(Me.cmdPrintCheckFontSize)
        Me.pagParam1.Controls.Add(Me.txtPrintOrderFontSize)
        Me.pagParam1.Controls.Add(Me.cmdPrintOrderFontSize)
        Me.pagParam1.Controls.Add(Me.txtSlipRemark4)
        Me.pagParam1.Controls.Add(Me.cmdSlipRemark4)
        Me.pagParam1.Controls.Add(Me.txtSlipRemark3)
        Me.pagParam1.Controls.Add(Me.cmdSlipRemark3)
        Me.pagParam1.Controls.Add(Me.txtSlipRemark2)
        Me.pagParam1.Controls.Add(Me.cmdSlipRemark2)
        Me.pagParam1.Controls.Add(Me.txtSlipRemark1)
        Me.pagParam1.Controls.Add(Me.cmdSlipRemark1)
        Me.pagParam1.Controls.Add(Me.txtSlipRemark)
        Me.pagParam1.Controls.Add(Me.cmdSlipRemark)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckNoTime)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckCustName)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckInvHead)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckChange)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderIN)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderNoAmt)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckOFF)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckSkip)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckSort)
        Me.pagParam1.Controls.Add(Me.chkPrintCheckCopy)
        Me.pagParam1.Controls.Add(Me.chkPrintOrderCopy)
        Me.pagParam1.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.pagParam1.Location = New System.Drawing.Point(2, 44)
        Me.pagParam1.Name = "pagParam1"
        Me.pagParam1.Size = New System.Drawing.Size(987, 530)
        Me.pagParam1.TabIndex = 1
        Me.pagParam1.Text = "單據列印"
        '
        'chkPrintCheckVipName
        '
        Me.chkPrintCheckVipName.AutoSize = True
        Me.chkPrintCheckVipName.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckVipName.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckVipName.Location = New System.Drawing.Point(253, 449)
        Me.chkPrintCheckVipName.Name = "chkPrintCheckVipName"
        Me.chkPrintCheckVipName.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintCheckVipName.TabIndex = 90
        Me.chkPrintCheckVipName.Text = "帳單加印會員名稱"
        Me.chkPrintCheckVipName.UseVisualStyleBackColor = False
        '
        'chkPrintCheckGroupND
        '
        Me.chkPrintCheckGroupND.AutoSize = True
        Me.chkPrintCheckGroupND.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckGroupND.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckGroupND.Location = New System.Drawing.Point(253, 413)
        Me.chkPrintCheckGroupND.Name = "chkPrintCheckGroupND"
        Me.chkPrintCheckGroupND.Size = New System.Drawing.Size(237, 23)
        Me.chkPrintCheckGroupND.TabIndex = 89
        Me.chkPrintCheckGroupND.Text = "帳單不能折扣項分組列印"
        Me.chkPrintCheckGroupND.UseVisualStyleBackColor = False
        '
        'chkPrintCheckHRemark
        '
        Me.chkPrintCheckHRemark.AutoSize = True
        Me.chkPrintCheckHRemark.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckHRemark.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckHRemark.Location = New System.Drawing.Point(253, 125)
        Me.chkPrintCheckHRemark.Name = "chkPrintCheckHRemark"
        Me.chkPrintCheckHRemark.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintCheckHRemark.TabIndex = 88
        Me.chkPrintCheckHRemark.Text = "帳單加印桌次備註"
        Me.chkPrintCheckHRemark.UseVisualStyleBackColor = False
        '
        'chkPrintOrderSort
        '
        Me.chkPrintOrderSort.AutoSize = True
        Me.chkPrintOrderSort.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderSort.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderSort.Location = New System.Drawing.Point(12, 392)
        Me.chkPrintOrderSort.Name = "chkPrintOrderSort"
        Me.chkPrintOrderSort.Size = New System.Drawing.Size(142, 23)
        Me.chkPrintOrderSort.TabIndex = 87
        Me.chkPrintOrderSort.Text = "點單彙總列印"
        Me.chkPrintOrderSort.UseVisualStyleBackColor = False
        '
        'chkPrintOrderNoNeg
        '
        Me.chkPrintOrderNoNeg.AutoSize = True
        Me.chkPrintOrderNoNeg.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderNoNeg.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderNoNeg.Location = New System.Drawing.Point(12, 353)
        Me.chkPrintOrderNoNeg.Name = "chkPrintOrderNoNeg"
        Me.chkPrintOrderNoNeg.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintOrderNoNeg.TabIndex = 86
        Me.chkPrintOrderNoNeg.Text = "只點負項不印點單"
        Me.chkPrintOrderNoNeg.UseVisualStyleBackColor = False
        '
        'chkPrintCheckDeductPay
        '
        Me.chkPrintCheckDeductPay.AutoSize = True
        Me.chkPrintCheckDeductPay.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckDeductPay.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckDeductPay.Location = New System.Drawing.Point(253, 377)
        Me.chkPrintCheckDeductPay.Name = "chkPrintCheckDeductPay"
        Me.chkPrintCheckDeductPay.Size = New System.Drawing.Size(199, 23)
        Me.chkPrintCheckDeductPay.TabIndex = 85
        Me.chkPrintCheckDeductPay.Text = "帳單抵扣項列印調整"
        Me.chkPrintCheckDeductPay.UseVisualStyleBackColor = False
        '
        'chkPrintKListWithAmt
        '
        Me.chkPrintKListWithAmt.AutoSize = True
        Me.chkPrintKListWithAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintKListWithAmt.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintKListWithAmt.Location = New System.Drawing.Point(12, 475)
        Me.chkPrintKListWithAmt.Name = "chkPrintKListWithAmt"
        Me.chkPrintKListWithAmt.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintKListWithAmt.TabIndex = 84
        Me.chkPrintKListWithAmt.Text = "菜口單印品項金額"
        Me.chkPrintKListWithAmt.UseVisualStyleBackColor = False
        '
        'chkPrintKListTotal
        '
        Me.chkPrintKListTotal.AutoSize = True
        Me.chkPrintKListTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintKListTotal.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintKListTotal.Location = New System.Drawing.Point(12, 504)
        Me.chkPrintKListTotal.Name = "chkPrintKListTotal"
        Me.chkPrintKListTotal.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintKListTotal.TabIndex = 83
        Me.chkPrintKListTotal.Text = "菜口單印合計金額"
        Me.chkPrintKListTotal.UseVisualStyleBackColor = False
        '
        'chkPrintOrderOpenCode
        '
        Me.chkPrintOrderOpenCode.AutoSize = True
        Me.chkPrintOrderOpenCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderOpenCode.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderOpenCode.Location = New System.Drawing.Point(12, 126)
        Me.chkPrintOrderOpenCode.Name = "chkPrintOrderOpenCode"
        Me.chkPrintOrderOpenCode.Size = New System.Drawing.Size(148, 23)
        Me.chkPrintOrderOpenCode.TabIndex = 82
        Me.chkPrintOrderOpenCode.Text = "點單印QRCode"
        Me.chkPrintOrderOpenCode.UseVisualStyleBackColor = False
        '
        'chkTblHoldPrint
        '
        Me.chkTblHoldPrint.AutoSize = True
        Me.chkTblHoldPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkTblHoldPrint.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkTblHoldPrint.Location = New System.Drawing.Point(488, 20)
        Me.chkTblHoldPrint.Name = "chkTblHoldPrint"
        Me.chkTblHoldPrint.Size = New System.Drawing.Size(123, 23)
        Me.chkTblHoldPrint.TabIndex = 81
        Me.chkTblHoldPrint.Text = "暫保留印單"
        Me.chkTblHoldPrint.UseVisualStyleBackColor = False
        '
        'chkKPNoChgList
        '
        Me.chkKPNoChgList.AutoSize = True
        Me.chkKPNoChgList.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkKPNoChgList.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkKPNoChgList.Location = New System.Drawing.Point(488, 119)
        Me.chkKPNoChgList.Name = "chkKPNoChgList"
        Me.chkKPNoChgList.Size = New System.Drawing.Size(199, 23)
        Me.chkKPNoChgList.TabIndex = 78
        Me.chkKPNoChgList.Text = "換桌不印廚房通知單"
        Me.chkKPNoChgList.UseVisualStyleBackColor = False
        '
        'chkPrintOrderListAll
        '
        Me.chkPrintOrderListAll.AutoSize = True
        Me.chkPrintOrderListAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderListAll.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderListAll.Location = New System.Drawing.Point(12, 316)
        Me.chkPrintOrderListAll.Name = "chkPrintOrderListAll"
        Me.chkPrintOrderListAll.Size = New System.Drawing.Size(218, 23)
        Me.chkPrintOrderListAll.TabIndex = 80
        Me.chkPrintOrderListAll.Text = "點單每次都印完整明細"
        Me.chkPrintOrderListAll.UseVisualStyleBackColor = False
        '
        'chkPrintOrderTableAgain
        '
        Me.chkPrintOrderTableAgain.AutoSize = True
        Me.chkPrintOrderTableAgain.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderTableAgain.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderTableAgain.Location = New System.Drawing.Point(12, 242)
        Me.chkPrintOrderTableAgain.Name = "chkPrintOrderTableAgain"
        Me.chkPrintOrderTableAgain.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintOrderTableAgain.TabIndex = 79
        Me.chkPrintOrderTableAgain.Text = "點單底部列印桌次"
        Me.chkPrintOrderTableAgain.UseVisualStyleBackColor = False
        '
        'chkPrintCheckInvNo
        '
        Me.chkPrintCheckInvNo.AutoSize = True
        Me.chkPrintCheckInvNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckInvNo.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckInvNo.Location = New System.Drawing.Point(253, 305)
        Me.chkPrintCheckInvNo.Name = "chkPrintCheckInvNo"
        Me.chkPrintCheckInvNo.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintCheckInvNo.TabIndex = 78
        Me.chkPrintCheckInvNo.Text = "帳單列印發票號碼"
        Me.chkPrintCheckInvNo.UseVisualStyleBackColor = False
        '
        'chkNoChgList
        '
        Me.chkNoChgList.AutoSize = True
        Me.chkNoChgList.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkNoChgList.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkNoChgList.Location = New System.Drawing.Point(488, 73)
        Me.chkNoChgList.Name = "chkNoChgList"
        Me.chkNoChgList.Size = New System.Drawing.Size(161, 23)
        Me.chkNoChgList.TabIndex = 77
        Me.chkNoChgList.Text = "換桌不印通知單"
        Me.chkNoChgList.UseVisualStyleBackColor = False
        '
        'txtKPListTopMargin
        '
        Me.txtKPListTopMargin.BackColor = System.Drawing.Color.White
        Me.txtKPListTopMargin.Location = New System.Drawing.Point(890, 198)
        Me.txtKPListTopMargin.Name = "txtKPListTopMargin"
        Me.txtKPListTopMargin.ReadOnly = True
        Me.txtKPListTopMargin.Size = New System.Drawing.Size(67, 30)
        Me.txtKPListTopMargin.TabIndex = 76
        Me.txtKPListTopMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdKPListTopMargin
        '
        Me.cmdKPListTopMargin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdKPListTopMargin.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdKPListTopMargin.Location = New System.Drawing.Point(714, 196)
        Me.cmdKPListTopMargin.Name = "cmdKPListTopMargin"
        Me.cmdKPListTopMargin.Size = New System.Drawing.Size(158, 35)
        Me.cmdKPListTopMargin.TabIndex = 75
        Me.cmdKPListTopMargin.Tag = ""
        Me.cmdKPListTopMargin.Text = "菜口單上邊界"
        Me.cmdKPListTopMargin.UseVisualStyleBackColor = False
        '
        'chkPrintOrderSVC
        '
        Me.chkPrintOrderSVC.AutoSize = True
        Me.chkPrintOrderSVC.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderSVC.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderSVC.Location = New System.Drawing.Point(54, 187)
        Me.chkPrintOrderSVC.Name = "chkPrintOrderSVC"
        Me.chkPrintOrderSVC.Size = New System.Drawing.Size(154, 23)
        Me.chkPrintOrderSVC.TabIndex = 74
        Me.chkPrintOrderSVC.Text = "(點單印服務費)"
        Me.chkPrintOrderSVC.UseVisualStyleBackColor = False
        '
        'chkPrintOrderTotal
        '
        Me.chkPrintOrderTotal.AutoSize = True
        Me.chkPrintOrderTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintOrderTotal.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderTotal.Location = New System.Drawing.Point(12, 158)
        Me.chkPrintOrderTotal.Name = "chkPrintOrderTotal"
        Me.chkPrintOrderTotal.Size = New System.Drawing.Size(223, 23)
        Me.chkPrintOrderTotal.TabIndex = 73
        Me.chkPrintOrderTotal.Text = "點單/打包單印合計金額"
        Me.chkPrintOrderTotal.UseVisualStyleBackColor = False
        '
        'chkPrintCheckItemRemark
        '
        Me.chkPrintCheckItemRemark.AutoSize = True
        Me.chkPrintCheckItemRemark.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckItemRemark.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckItemRemark.Location = New System.Drawing.Point(253, 161)
        Me.chkPrintCheckItemRemark.Name = "chkPrintCheckItemRemark"
        Me.chkPrintCheckItemRemark.Size = New System.Drawing.Size(180, 23)
        Me.chkPrintCheckItemRemark.TabIndex = 72
        Me.chkPrintCheckItemRemark.Text = "帳單列印品項備註"
        Me.chkPrintCheckItemRemark.UseVisualStyleBackColor = False
        '
        'chkPrintCheckNoNo
        '
        Me.chkPrintCheckNoNo.AutoSize = True
        Me.chkPrintCheckNoNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCheckNoNo.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckNoNo.Location = New System.Drawing.Point(253, 341)
        Me.chkPrintCheckNoNo.Name = "chkPrintCheckNoNo"
        Me.chkPrintCheckNoNo.Size = New System.Drawing.Size(142, 23)
        Me.chkPrintCheckNoNo.TabIndex = 71
        Me.chkPrintCheckNoNo.Text = "帳單不印單號"
        Me.chkPrintCheckNoNo.UseVisualStyleBackColor = False
        '
        'chkPrintNoSeqNo
        '
        Me.chkPrintNoSeqNo.AutoSize = True
        Me.chkPrintNoSeqNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintNoSeqNo.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintNoSeqNo.Location = New System.Drawing.Point(12, 279)
        Me.chkPrintNoSeqNo.Name = "chkPrintNoSeqNo"
        Me.chkPrintNoSeqNo.Size = New System.Drawing.Size(142, 23)
        Me.chkPrintNoSeqNo.TabIndex = 70
        Me.chkPrintNoSeqNo.Text = "單據不印番號"
        Me.chkPrintNoSeqNo.UseVisualStyleBackColor = False
        '
        'cmdKPListFontSize
        '
        Me.cmdKPListFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdKPListFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdKPListFontSize.Location = New System.Drawing.Point(714, 155)
        Me.cmdKPListFontSize.Name = "cmdKPListFontSize"
        Me.cmdKPListFontSize.Size = New System.Drawing.Size(158, 35)
        Me.cmdKPListFontSize.TabIndex = 62
        Me.cmdKPListFontSize.Tag = ""
        Me.cmdKPListFontSize.Text = "菜口單列印字體Size"
        Me.cmdKPListFontSize.UseVisualStyleBackColor = False
        '
        'chkPrintPackCopy
        '
        Me.chkPrintPackCopy.AutoSize = True
        Me.chkPrintPackCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintPackCopy.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintPackCopy.Location = New System.Drawing.Point(488, 167)
        Me.chkPrintPackCopy.Name = "chkPrintPackCopy"
        Me.chkPrintPackCopy.Size = New System.Drawing.Size(161, 23)
        Me.chkPrintPackCopy.TabIndex = 69
        Me.chkPrintPackCopy.Text = "打包單列印副本"
        Me.chkPrintPackCopy.UseVisualStyleBackColor = False
        '
        'txtKPListFontSize
        '
        Me.txtKPListFontSize.BackColor = System.Drawing.Color.White
        Me.txtKPListFontSize.Location = New System.Drawing.Point(890, 158)
        Me.txtKPListFontSize.Name = "txtKPListFontSize"
        Me.txtKPListFontSize.ReadOnly = True
        Me.txtKPListFontSize.Size = New System.Drawing.Size(67, 30)
        Me.txtKPListFontSize.TabIndex = 63
        Me.txtKPListFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrintLabelFontSize
        '
        Me.txtPrintLabelFontSize.BackColor = System.Drawing.Color.White
        Me.txtPrintLabelFontSize.Location = New System.Drawing.Point(890, 116)
        Me.txtPrintLabelFontSize.Name = "txtPrintLabelFontSize"
        Me.txtPrintLabelFontSize.ReadOnly = True
        Me.txtPrintLabelFontSize.Size = New System.Drawing.Size(67, 30)
        Me.txtPrintLabelFontSize.TabIndex = 68
        Me.txtPrintLabelFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPrintLabelFontSize
        '
        Me.cmdPrintLabelFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPrintLabelFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrintLabelFontSize.Location = New System.Drawing.Point(714, 111)
        Me.cmdPrintLabelFontSize.Name = "cmdPrintLabelFontSize"
        Me.cmdPrintLabelFontSize.Size = New System.Drawing.Size(158, 35)
        Me.cmdPrintLabelFontSize.TabIndex = 67
        Me.cmdPrintLabelFontSize.Tag = ""
        Me.cmdPrintLabelFontSize.Text = "標籤列印字體Size"
        Me.cmdPrintLabelFontSize.UseVisualStyleBackColor = False
        '
        'txtPrintCheckFontSize
        '
        Me.txtPrintCheckFontSize.BackColor = System.Drawing.Color.White
        Me.txtPrintCheckFontSize.Location = New System.Drawing.Point(890, 70)
        Me.txtPrintCheckFontSize.Name = "txtPrintCheckFontSize"
        Me.txtPrintCheckFontSize.ReadOnly = True
        Me.txtPrintCheckFontSize.Size = New System.Drawing.Size(67, 30)
        Me.txtPrintCheckFontSize.TabIndex = 66
        Me.txtPrintCheckFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPrintCheckFontSize
        '
        Me.cmdPrintCheckFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPrintCheckFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrintCheckFontSize.Location = New System.Drawing.Point(714, 65)
        Me.cmdPrintCheckFontSize.Name = "cmdPrintCheckFontSize"
        Me.cmdPrintCheckFontSize.Size = New System.Drawing.Size(158, 35)
        Me.cmdPrintCheckFontSize.TabIndex = 65
        Me.cmdPrintCheckFontSize.Tag = ""
        Me.cmdPrintCheckFontSize.Text = "帳單列印字體Size"
        Me.cmdPrintCheckFontSize.UseVisualStyleBackColor = False
        '
        'txtPrintOrderFontSize
        '
        Me.txtPrintOrderFontSize.BackColor = System.Drawing.Color.White
        Me.txtPrintOrderFontSize.Location = New System.Drawing.Point(890, 22)
        Me.txtPrintOrderFontSize.Name = "txtPrintOrderFontSize"
        Me.txtPrintOrderFontSize.ReadOnly = True
        Me.txtPrintOrderFontSize.Size = New System.Drawing.Size(67, 30)
        Me.txtPrintOrderFontSize.TabIndex = 64
        Me.txtPrintOrderFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPrintOrderFontSize
        '
        Me.cmdPrintOrderFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPrintOrderFontSize.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrintOrderFontSize.Location = New System.Drawing.Point(714, 17)
        Me.cmdPrintOrderFontSize.Name = "cmdPrintOrderFontSize"
        Me.cmdPrintOrderFontSize.Size = New System.Drawing.Size(158, 35)
        Me.cmdPrintOrderFontSize.TabIndex = 63
        Me.cmdPrintOrderFontSize.Tag = ""
        Me.cmdPrintOrderFontSize.Text = "點單列印字體Size"
        Me.cmdPrintOrderFontSize.UseVisualStyleBackColor = False
        '
        'txtSlipRemark4
        '
        Me.txtSlipRemark4.BackColor = System.Drawing.Color.White
        Me.txtSlipRemark4.Location = New System.Drawing.Point(674, 452)
        Me.txtSlipRemark4.Name = "txtSlipRemark4"
        Me.txtSlipRemark4.ReadOnly = True
        Me.txtSlipRemark4.Size = New System.Drawing.Size(296, 30)
        Me.txtSlipRemark4.TabIndex = 62
        Me.txtSlipRemark4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSlipRemark4.Visible = False
        '
        'cmdSlipRemark4
        '
        Me.cmdSlipRemark4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSlipRemark4.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSlipRemark4.Location = New System.Drawing.Point(518, 447)
        Me.cmdSlipRemark4.Name = "cmdSlipRemark4"
        Me.cmdSlipRemark4.Size = New System.Drawing.Size(149, 35)
        Me.cmdSlipRemark4.TabIndex = 61
        Me.cmdSlipRemark4.Tag = ""
        Me.cmdSlipRemark4.Text = "單據底部備註(4)"
        Me.cmdSlipRemark4.UseVisualStyleBackColor = False
        Me.cmdSlipRemark4.Visible = False
        '
        'txtSlipRemark3
        '
        Me.txtSlipRemark3.BackColor = System.Drawing.Color.White
        Me.txtSlipRemark3.Location = New System.Drawing.Point(674, 406)
        Me.txtSlipRemark3.Name = "txtSlipRemark3"
        Me.txtSlipRemark3.ReadOnly = True
        Me.txtSlipRemark3.Size = New System.Drawing.Size(296, 30)
        Me.txtSlipRemark3.TabIndex = 60
        Me.txtSlipRemark3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdSlipRemark3
        '
        Me.cmdSlipRemark3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSlipRemark3.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSlipRemark3.Location = New System.Drawing.Point(518, 401)
        Me.cmdSlipRemark3.Name = "cmdSlipRemark3"
        Me.cmdSlipRemark3.Size = New System.Drawing.Size(149, 35)
        Me.cmdSlipRemark3.TabIndex = 59
        Me.cmdSlipRemark3.Tag = ""
        Me.cmdSlipRemark3.Text = "單據底部備註(3)"
        Me.cmdSlipRemark3.UseVisualStyleBackColor = False
        '
        'txtSlipRemark2
        '
        Me.txtSlipRemark2.BackColor = System.Drawing.Color.White
        Me.txtSlipRemark2.Location = New System.Drawing.Point(674, 358)
        Me.txtSlipRemark2.Name = "txtSlipRemark2"
        Me.txtSlipRemark2.ReadOnly = True
        Me.txtSlipRemark2.Size = New System.Drawing.Size(296, 30)
        Me.txtSlipRemark2.TabIndex = 58
        Me.txtSlipRemark2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdSlipRemark2
        '
        Me.cmdSlipRemark2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSlipRemark2.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSlipRemark2.Location = New System.Drawing.Point(518, 353)
        Me.cmdSlipRemark2.Name = "cmdSlipRemark2"
        Me.cmdSlipRemark2.Size = New System.Drawing.Size(149, 35)
        Me.cmdSlipRemark2.TabIndex = 57
        Me.cmdSlipRemark2.Tag = ""
        Me.cmdSlipRemark2.Text = "單據底部備註(2)"
        Me.cmdSlipRemark2.UseVisualStyleBackColor = False
        '
        'txtSlipRemark1
        '
        Me.txtSlipRemark1.BackColor = System.Drawing.Color.White
        Me.txtSlipRemark1.Location = New System.Drawing.Point(674, 312)
        Me.txtSlipRemark1.Name = "txtSlipRemark1"
        Me.txtSlipRemark1.ReadOnly = True
        Me.txtSlipRemark1.Size = New System.Drawing.Size(296, 30)
        Me.txtSlipRemark1.TabIndex = 56
        Me.txtSlipRemark1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdSlipRemark1
        '
        Me.cmdSlipRemark1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSlipRemark1.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSlipRemark1.Location = New System.Drawing.Point(518, 307)
        Me.cmdSlipRemark1.Name = "cmdSlipRemark1"
        Me.cmdSlipRemark1.Size = New System.Drawing.Size(149, 35)
        Me.cmdSlipRemark1.TabIndex = 55
        Me.cmdSlipRemark1.Tag = ""
        Me.cmdSlipRemark1.Text = "單據底部備註(1)"
        Me.cmdSlipRemark1.UseVisualStyleBackColor = False
        '
        'txtSlipRemark
        '
        Me.txtSlipRemark.BackColor = System.Drawing.Color.White
        Me.txtSlipRemark.Location = New System.Drawing.Point(674, 268)
        Me.txtSlipRemark.Name = "txtSlipRemark"
        Me.txtSlipRemark.ReadOnly = True
        Me.txtSlipRemark.Size = New System.Drawing.Size(296, 30)
        Me.txtSlipRemark.TabIndex = 54
        Me.txtSlipRemark.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdSlipRemark
        '
        Me.cmdSlipRemark.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSlipRemark.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSlipRemark.Location = New System.Drawing.Point(518, 263)
        Me.cmdSlipRemark.Name = "cmdSlipRemark"
        Me.cmdSlipRemark.Size = New System.Drawing.Size(149, 35)
        Me.cmdSlipRemark.TabIndex = 53
        Me.cmdSlipRemark.Tag = ""
        Me.cmdSlipRemark.Text = "單據底部備註欄"
        Me.cmdSlipRemark.UseVisualStyleBackColor = False
        '
        'chkPrintCheckNoTime
        '
        Me.chkPrintCheckNoTime.AutoSize = True
        Me.chkPrintCheckNoTime.BackColor = System.Drawing.Color.SkyBlue
        Me.chkPrintCheckNoTime.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckNoTime.Location = New System.Drawing.Point(518, 504)
        Me.chkPrintCheckNoTime.Name = "chkPrintCheckNoTime"
        Me.chkPrintCheckNoTime.Size = New System.Drawing.Size(185, 23)
        Me.chkPrintCheckNoTime.TabIndex = 40
        Me.chkPrintCheckNoTime.Text = "帳單不印時間/單號"
        Me.chkPrintCheckNoTime.UseVisualStyleBackColor = False
        Me.chkPrintCheckNoTime.Visible = False
        '
        'chkPrintCheckCustName
        '
        Me.chkPrintCheckCustName.AutoSize = True
        Me.chkPrintCheckCustName.BackColor = System.Drawing.Color.SkyBlue
    End Sub
End Class
