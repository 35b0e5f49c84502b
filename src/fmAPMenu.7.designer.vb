Partial Class fmAPMenu
    Inherits System.Windows.Forms.Form

    'NOTE: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmAPMenu))
        '
        'pagParam5
        '
        Me.pagParam5.Size = New System.Drawing.Size(987, 530)
        Me.pagParam5.TabIndex = 5
        Me.pagParam5.Text = "標籤列印"
        '
        'chkPrintLabelOFF
        '
        Me.chkPrintLabelOFF.AutoSize = True
        Me.chkPrintLabelOFF.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintLabelOFF.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkPrintLabelOFF.Location = New System.Drawing.Point(49, 280)
        Me.chkPrintLabelOFF.Name = "chkPrintLabelOFF"
        Me.chkPrintLabelOFF.Size = New System.Drawing.Size(191, 26)
        Me.chkPrintLabelOFF.TabIndex = 87
        Me.chkPrintLabelOFF.Text = "預設印標籤選項不勾"
        Me.chkPrintLabelOFF.UseVisualStyleBackColor = False
        '
        'chkPrintLabelAddSeq
        '
        Me.chkPrintLabelAddSeq.AutoSize = True
        Me.chkPrintLabelAddSeq.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintLabelAddSeq.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkPrintLabelAddSeq.Location = New System.Drawing.Point(49, 232)
        Me.chkPrintLabelAddSeq.Name = "chkPrintLabelAddSeq"
        Me.chkPrintLabelAddSeq.Size = New System.Drawing.Size(191, 26)
        Me.chkPrintLabelAddSeq.TabIndex = 86
        Me.chkPrintLabelAddSeq.Text = "標籤下方加印桌次號"
        Me.chkPrintLabelAddSeq.UseVisualStyleBackColor = False
        '
        'txtPrintLabelDept
        '
        Me.txtPrintLabelDept.BackColor = System.Drawing.Color.White
        Me.txtPrintLabelDept.Location = New System.Drawing.Point(237, 48)
        Me.txtPrintLabelDept.Name = "txtPrintLabelDept"
        Me.txtPrintLabelDept.ReadOnly = True
        Me.txtPrintLabelDept.Size = New System.Drawing.Size(210, 30)
        Me.txtPrintLabelDept.TabIndex = 85
        Me.txtPrintLabelDept.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPrintLabelDept
        '
        Me.cmdPrintLabelDept.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPrintLabelDept.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrintLabelDept.Location = New System.Drawing.Point(41, 46)
        Me.cmdPrintLabelDept.Name = "cmdPrintLabelDept"
        Me.cmdPrintLabelDept.Size = New System.Drawing.Size(190, 35)
        Me.cmdPrintLabelDept.TabIndex = 84
        Me.cmdPrintLabelDept.Tag = ""
        Me.cmdPrintLabelDept.Text = "指定要印標籤的部門"
        Me.cmdPrintLabelDept.UseVisualStyleBackColor = False
        '
        'chkPrintLabelTakeOut
        '
        Me.chkPrintLabelTakeOut.AutoSize = True
        Me.chkPrintLabelTakeOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintLabelTakeOut.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkPrintLabelTakeOut.Location = New System.Drawing.Point(49, 132)
        Me.chkPrintLabelTakeOut.Name = "chkPrintLabelTakeOut"
        Me.chkPrintLabelTakeOut.Size = New System.Drawing.Size(155, 26)
        Me.chkPrintLabelTakeOut.TabIndex = 39
        Me.chkPrintLabelTakeOut.Text = "內用桌不印標籤"
        Me.chkPrintLabelTakeOut.UseVisualStyleBackColor = False
        '
        'chkPrintLabel_K
        '
        Me.chkPrintLabel_K.AutoSize = True
        Me.chkPrintLabel_K.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintLabel_K.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkPrintLabel_K.Location = New System.Drawing.Point(49, 183)
        Me.chkPrintLabel_K.Name = "chkPrintLabel_K"
        Me.chkPrintLabel_K.Size = New System.Drawing.Size(166, 26)
        Me.chkPrintLabel_K.TabIndex = 4
        Me.chkPrintLabel_K.Text = "K部門要列印標籤"
        Me.chkPrintLabel_K.UseVisualStyleBackColor = False
        '
        'pag4
        '
        Me.pag4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pag4.CaptionText = "代碼設定"
        Me.pag4.Controls.Add(Me.cmdCode_AreaPayType)
        Me.pag4.Controls.Add(Me.cmdCode_TSColor)
        Me.pag4.Controls.Add(Me.txtPayCode8)
        Me.pag4.Controls.Add(Me.cmdPayCode8)
        Me.pag4.Controls.Add(Me.txtPayCode7)
        Me.pag4.Controls.Add(Me.cmdPayCode7)
        Me.pag4.Controls.Add(Me.txtPayCode6)
        Me.pag4.Controls.Add(Me.cmdPayCode6)
        Me.pag4.Controls.Add(Me.txtPayCode5)
        Me.pag4.Controls.Add(Me.cmdPayCode5)
        Me.pag4.Controls.Add(Me.pnlXXCode)
        Me.pag4.Controls.Add(Me.cmdHQSyncCode)
        Me.pag4.Controls.Add(Me.cmdCode_Set)
        Me.pag4.Controls.Add(Me.cmdCode_KPType)
        Me.pag4.Controls.Add(Me.cmdCode_FreeTypeCode)
        Me.pag4.Controls.Add(Me.cmdCode_Discount)
        Me.pag4.Controls.Add(Me.txtPayCode4)
        Me.pag4.Controls.Add(Me.cmdPayCode4)
        Me.pag4.Controls.Add(Me.txtPayCode3)
        Me.pag4.Controls.Add(Me.cmdPayCode3)
        Me.pag4.Controls.Add(Me.txtPayCode2)
        Me.pag4.Controls.Add(Me.cmdPayCode2)
        Me.pag4.Controls.Add(Me.txtPayCode1)
        Me.pag4.Controls.Add(Me.cmdPayCode1)
        Me.pag4.Location = New System.Drawing.Point(2, 40)
        Me.pag4.Name = "pag4"
        Me.pag4.Size = New System.Drawing.Size(999, 610)
        Me.pag4.TabIndex = 4
        Me.pag4.Text = "代碼設定"
        '
        'cmdCode_AreaPayType
        '
        Me.cmdCode_AreaPayType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCode_AreaPayType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCode_AreaPayType.Location = New System.Drawing.Point(723, 71)
        Me.cmdCode_AreaPayType.Name = "cmdCode_AreaPayType"
        Me.cmdCode_AreaPayType.Size = New System.Drawing.Size(107, 35)
        Me.cmdCode_AreaPayType.TabIndex = 57
        Me.cmdCode_AreaPayType.Tag = ""
        Me.cmdCode_AreaPayType.Text = "區別付款代碼"
        Me.cmdCode_AreaPayType.UseVisualStyleBackColor = False
        '
        'cmdCode_TSColor
        '
        Me.cmdCode_TSColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCode_TSColor.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCode_TSColor.Location = New System.Drawing.Point(610, 71)
        Me.cmdCode_TSColor.Name = "cmdCode_TSColor"
        Me.cmdCode_TSColor.Size = New System.Drawing.Size(107, 35)
        Me.cmdCode_TSColor.TabIndex = 56
        Me.cmdCode_TSColor.Tag = ""
        Me.cmdCode_TSColor.Text = "桌況顯示代碼"
        Me.cmdCode_TSColor.UseVisualStyleBackColor = False
        '
        'txtPayCode8
        '
        Me.txtPayCode8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPayCode8.Location = New System.Drawing.Point(180, 383)
        Me.txtPayCode8.Name = "txtPayCode8"
        Me.txtPayCode8.ReadOnly = True
        Me.txtPayCode8.Size = New System.Drawing.Size(129, 30)
        Me.txtPayCode8.TabIndex = 55
        '
        'cmdPayCode8
        '
        Me.cmdPayCode8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPayCode8.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPayCode8.Location = New System.Drawing.Point(34, 378)
        Me.cmdPayCode8.Name = "cmdPayCode8"
        Me.cmdPayCode8.Size = New System.Drawing.Size(140, 35)
        Me.cmdPayCode8.TabIndex = 54
        Me.cmdPayCode8.Tag = ""
        Me.cmdPayCode8.Text = "全額付款別8"
        Me.cmdPayCode8.UseVisualStyleBackColor = False
        '
        'txtPayCode7
        '
        Me.txtPayCode7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPayCode7.Location = New System.Drawing.Point(180, 342)
        Me.txtPayCode7.Name = "txtPayCode7"
        Me.txtPayCode7.ReadOnly = True
        Me.txtPayCode7.Size = New System.Drawing.Size(129, 30)
        Me.txtPayCode7.TabIndex = 53
        '
        'cmdPayCode7
        '
        Me.cmdPayCode7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPayCode7.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPayCode7.Location = New System.Drawing.Point(34, 337)
        Me.cmdPayCode7.Name = "cmdPayCode7"
        Me.cmdPayCode7.Size = New System.Drawing.Size(140, 35)
        Me.cmdPayCode7.TabIndex = 52
        Me.cmdPayCode7.Tag = ""
        Me.cmdPayCode7.Text = "全額付款別7"
        Me.cmdPayCode7.UseVisualStyleBackColor = False
        '
        'txtPayCode6
        '
        Me.txtPayCode6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPayCode6.Location = New System.Drawing.Point(180, 301)
        Me.txtPayCode6.Name = "txtPayCode6"
        Me.txtPayCode6.ReadOnly = True
        Me.txtPayCode6.Size = New System.Drawing.Size(129, 30)
        Me.txtPayCode6.TabIndex = 51
        '
        'cmdPayCode6
        '
        Me.cmdPayCode6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPayCode6.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPayCode6.Location = New System.Drawing.Point(34, 296)
        Me.cmdPayCode6.Name = "cmdPayCode6"
        Me.cmdPayCode6.Size = New System.Drawing.Size(140, 35)
        Me.cmdPayCode6.TabIndex = 50
        Me.cmdPayCode6.Tag = ""
        Me.cmdPayCode6.Text = "全額付款別6"
        Me.cmdPayCode6.UseVisualStyleBackColor = False
        '
        'txtPayCode5
        '
        Me.txtPayCode5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPayCode5.Location = New System.Drawing.Point(180, 260)
        Me.txtPayCode5.Name = "txtPayCode5"
        Me.txtPayCode5.ReadOnly = True
        Me.txtPayCode5.Size = New System.Drawing.Size(129, 30)
        Me.txtPayCode5.TabIndex = 49
        '
        'cmdPayCode5
        '
        Me.cmdPayCode5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPayCode5.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPayCode5.Location = New System.Drawing.Point(34, 255)
        Me.cmdPayCode5.Name = "cmdPayCode5"
        Me.cmdPayCode5.Size = New System.Drawing.Size(140, 35)
        Me.cmdPayCode5.TabIndex = 48
        Me.cmdPayCode5.Tag = ""
        Me.cmdPayCode5.Text = "全額付款別5"
        Me.cmdPayCode5.UseVisualStyleBackColor = False
        '
        'pnlXXCode
        '
        Me.pnlXXCode.Controls.Add(Me.cmdSetTSColor)
        Me.pnlXXCode.Controls.Add(Me.fgCode)
        Me.pnlXXCode.Controls.Add(Me.cmdQryCode)
        Me.pnlXXCode.Controls.Add(Me.cmdSetCodeSU)
        Me.pnlXXCode.Controls.Add(Me.cmdDelCode)
        Me.pnlXXCode.Controls.Add(Me.cmdAddCode)
        Me.pnlXXCode.Location = New System.Drawing.Point(344, 112)
        Me.pnlXXCode.Name = "pnlXXCode"
        Me.pnlXXCode.Size = New System.Drawing.Size(641, 491)
        Me.pnlXXCode.TabIndex = 47
        '
        'cmdSetTSColor
        '
        Me.cmdSetTSColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSetTSColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSetTSColor.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetTSColor.Location = New System.Drawing.Point(11, 440)
        Me.cmdSetTSColor.Name = "cmdSetTSColor"
        Me.cmdSetTSColor.Size = New System.Drawing.Size(100, 42)
        Me.cmdSetTSColor.TabIndex = 53
        Me.cmdSetTSColor.Text = "顏色代碼"
        Me.cmdSetTSColor.UseVisualStyleBackColor = False
        '
        'fgCode
        '
        Me.fgCode.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgCode.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.None
        Me.fgCode.ExtendLastCol = True
        Me.fgCode.FixedCols = 0
        Me.fgCode.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgCode.Location = New System.Drawing.Point(11, 8)
        Me.fgCode.Name = "fgCode"
        Me.fgCode.NodeClosedPicture = Nothing
        Me.fgCode.NodeOpenPicture = Nothing
        Me.fgCode.OutlineCol = -1
        Me.fgCode.RowHeightMin = 30
        Me.fgCode.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ByRow
        Me.fgCode.Size = New System.Drawing.Size(615, 426)
        Me.fgCode.StyleInfo = resources.GetString("fgCode.StyleInfo")
        Me.fgCode.TabIndex = 52
        Me.fgCode.TreeColor = System.Drawing.Color.DarkGray
        Me.fgCode.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'cmdQryCode
        '
        Me.cmdQryCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdQryCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdQryCode.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQryCode.Location = New System.Drawing.Point(386, 440)
        Me.cmdQryCode.Name = "cmdQryCode"
        Me.cmdQryCode.Size = New System.Drawing.Size(100, 42)
        Me.cmdQryCode.TabIndex = 51
        Me.cmdQryCode.Text = "全部查詢"
        Me.cmdQryCode.UseVisualStyleBackColor = False
        '
        'cmdSetCodeSU
        '
        Me.cmdSetCodeSU.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSetCodeSU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSetCodeSU.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetCodeSU.Location = New System.Drawing.Point(492, 440)
        Me.cmdSetCodeSU.Name = "cmdSetCodeSU"
        Me.cmdSetCodeSU.Size = New System.Drawing.Size(134, 42)
        Me.cmdSetCodeSU.TabIndex = 50
        Me.cmdSetCodeSU.Text = "設為本店自用"
        Me.cmdSetCodeSU.UseVisualStyleBackColor = False
        Me.cmdSetCodeSU.Visible = False
        '
        'cmdDelCode
        '
        Me.cmdDelCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdDelCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelCode.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelCode.Location = New System.Drawing.Point(258, 440)
        Me.cmdDelCode.Name = "cmdDelCode"
        Me.cmdDelCode.Size = New System.Drawing.Size(100, 42)
        Me.cmdDelCode.TabIndex = 49
        Me.cmdDelCode.Text = "&D 刪除"
        Me.cmdDelCode.UseVisualStyleBackColor = False
        '
        'cmdAddCode
        '
        Me.cmdAddCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAddCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddCode.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddCode.Location = New System.Drawing.Point(152, 440)
        Me.cmdAddCode.Name = "cmdAddCode"
        Me.cmdAddCode.Size = New System.Drawing.Size(100, 42)
        Me.cmdAddCode.TabIndex = 48
        Me.cmdAddCode.Text = "&A 新增"
        Me.cmdAddCode.UseVisualStyleBackColor = False
        '
        'cmdHQSyncCode
        '
        Me.cmdHQSyncCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdHQSyncCode.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdHQSyncCode.Location = New System.Drawing.Point(34, 492)
        Me.cmdHQSyncCode.Name = "cmdHQSyncCode"
        Me.cmdHQSyncCode.Size = New System.Drawing.Size(173, 47)
        Me.cmdHQSyncCode.TabIndex = 45
        Me.cmdHQSyncCode.Tag = ""
        Me.cmdHQSyncCode.Text = "總部代碼設定同步"
        Me.cmdHQSyncCode.UseVisualStyleBackColor = False
        Me.cmdHQSyncCode.Visible = False
        '
        'cmdCode_Set
        '
        Me.cmdCode_Set.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCode_Set.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCode_Set.Location = New System.Drawing.Point(863, 29)
        Me.cmdCode_Set.Name = "cmdCode_Set"
        Me.cmdCode_Set.Size = New System.Drawing.Size(122, 35)
        Me.cmdCode_Set.TabIndex = 44
        Me.cmdCode_Set.Tag = ""
        Me.cmdCode_Set.Text = "其它代碼設定"
        Me.cmdCode_Set.UseVisualStyleBackColor = False
        '
        'cmdCode_KPType
        '
        Me.cmdCode_KPType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCode_KPType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCode_KPType.Location = New System.Drawing.Point(437, 71)
        Me.cmdCode_KPType.Name = "cmdCode_KPType"
        Me.cmdCode_KPType.Size = New System.Drawing.Size(79, 35)
        Me.cmdCode_KPType.TabIndex = 43
        Me.cmdCode_KPType.Tag = ""
        Me.cmdCode_KPType.Text = "部門代碼"
        Me.cmdCode_KPType.UseVisualStyleBackColor = False
        '
        'cmdCode_FreeTypeCode
        '
        Me.cmdCode_FreeTypeCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCode_FreeTypeCode.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCode_FreeTypeCode.Location = New System.Drawing.Point(522, 71)
        Me.cmdCode_FreeTypeCode.Name = "cmdCode_FreeTypeCode"
        Me.cmdCode_FreeTypeCode.Size = New System.Drawing.Size(82, 35)
        Me.cmdCode_FreeTypeCode.TabIndex = 42
        Me.cmdCode_FreeTypeCode.Tag = ""
        Me.cmdCode_FreeTypeCode.Text = "招待代碼"
        Me.cmdCode_FreeTypeCode.UseVisualStyleBackColor = False
        '
        'cmdCode_Discount
        '
        Me.cmdCode_Discount.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCode_Discount.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCode_Discount.Location = New System.Drawing.Point(344, 71)
        Me.cmdCode_Discount.Name = "cmdCode_Discount"
        Me.cmdCode_Discount.Size = New System.Drawing.Size(87, 35)
        Me.cmdCode_Discount.TabIndex = 41
        Me.cmdCode_Discount.Tag = ""
        Me.cmdCode_Discount.Text = "折扣代碼"
        Me.cmdCode_Discount.UseVisualStyleBackColor = False
        '
        'txtPayCode4
        '
        Me.txtPayCode4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPayCode4.Location = New System.Drawing.Point(180, 219)
        Me.txtPayCode4.Name = "txtPayCode4"
        Me.txtPayCode4.ReadOnly = True
        Me.txtPayCode4.Size = New System.Drawing.Size(129, 30)
        Me.txtPayCode4.TabIndex = 40
        '
        'cmdPayCode4
        '
        Me.cmdPayCode4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPayCode4.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPayCode4.Location = New System.Drawing.Point(34, 214)
        Me.cmdPayCode4.Name = "cmdPayCode4"
        Me.cmdPayCode4.Size = New System.Drawing.Size(140, 35)
        Me.cmdPayCode4.TabIndex = 39
        Me.cmdPayCode4.Tag = ""
        Me.cmdPayCode4.Text = "主要付款別4"
        Me.cmdPayCode4.UseVisualStyleBackColor = False
        '
        'txtPayCode3
        '
        Me.txtPayCode3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPayCode3.Location = New System.Drawing.Point(180, 178)
        Me.txtPayCode3.Name = "txtPayCode3"
        Me.txtPayCode3.ReadOnly = True
        Me.txtPayCode3.Size = New System.Drawing.Size(129, 30)
        Me.txtPayCode3.TabIndex = 38
        '
        'cmdPayCode3
        '
        Me.cmdPayCode3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPayCode3.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPayCode3.Location = New System.Drawing.Point(34, 173)
        Me.cmdPayCode3.Name = "cmdPayCode3"
        Me.cmdPayCode3.Size = New System.Drawing.Size(140, 35)
        Me.cmdPayCode3.TabIndex = 37
        Me.cmdPayCode3.Tag = ""
        Me.cmdPayCode3.Text = "主要付款別3"
        Me.cmdPayCode3.UseVisualStyleBackColor = False
        '
        'txtPayCode2
        '
        Me.txtPayCode2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPayCode2.Location = New System.Drawing.Point(180, 137)
        Me.txtPayCode2.Name = "txtPayCode2"
        Me.txtPayCode2.ReadOnly = True
        Me.txtPayCode2.Size = New System.Drawing.Size(129, 30)
        Me.txtPayCode2.TabIndex = 36
        '
        'cmdPayCode2
        '
        Me.cmdPayCode2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPayCode2.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPayCode2.Location = New System.Drawing.Point(34, 132)
        Me.cmdPayCode2.Name = "cmdPayCode2"
        Me.cmdPayCode2.Size = New System.Drawing.Size(140, 35)
        Me.cmdPayCode2.TabIndex = 35
        Me.cmdPayCode2.Tag = ""
        Me.cmdPayCode2.Text = "主要付款別2"
        Me.cmdPayCode2.UseVisualStyleBackColor = False
        '
        'txtPayCode1
        '
        Me.txtPayCode1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPayCode1.Location = New System.Drawing.Point(180, 96)
        Me.txtPayCode1.Name = "txtPayCode1"
        Me.txtPayCode1.ReadOnly = True
        Me.txtPayCode1.Size = New System.Drawing.Size(129, 30)
        Me.txtPayCode1.TabIndex = 34
        '
        'cmdPayCode1
        '
        Me.cmdPayCode1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPayCode1.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPayCode1.Location = New System.Drawing.Point(34, 91)
        Me.cmdPayCode1.Name = "cmdPayCode1"
        Me.cmdPayCode1.Size = New System.Drawing.Size(140, 35)
        Me.cmdPayCode1.TabIndex = 33
        Me.cmdPayCode1.Tag = ""
        Me.cmdPayCode1.Text = "主要付款別1"
        Me.cmdPayCode1.UseVisualStyleBackColor = False
        '
        'pag5
        '
        Me.pag5.Controls.Add(Me.tabCustPage)
        Me.pag5.Location = New System.Drawing.Point(2, 40)
        Me.pag5.Name = "pag5"
        Me.pag5.Size = New System.Drawing.Size(999, 610)
        Me.pag5.TabIndex = 5
        Me.pag5.Text = "客製設定"
        '
        'tabCustPage
        '
        Me.tabCustPage.Controls.Add(Me.pagCustAVM)
        Me.tabCustPage.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustPage.ItemSize = New System.Drawing.Size(150, 35)
        Me.tabCustPage.Location = New System.Drawing.Point(28, 18)
        Me.tabCustPage.Name = "tabCustPage"
        Me.tabCustPage.Size = New System.Drawing.Size(667, 576)
        Me.tabCustPage.TabIndex = 66
        Me.tabCustPage.TabStyle = C1.Win.C1Command.TabStyleEnum.[Default]
        Me.tabCustPage.VisualStyle = C1.Win.C1Command.VisualStyle.System
        Me.tabCustPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.System
        '
        'pagCustAVM
        '
        Me.pagCustAVM.BackColor = System.Drawing.Color.Blue
        Me.pagCustAVM.Controls.Add(Me.cmdPrintMPOQRCode)
        Me.pagCustAVM.Controls.Add(Me.cmdAP220)
        Me.pagCustAVM.Controls.Add(Me.cmdClear01)
        Me.pagCustAVM.Controls.Add(Me.chkAVM_LINEPAY)
        Me.pagCustAVM.Controls.Add(Me.cmdClear05)
        Me.pagCustAVM.Controls.Add(Me.cmdClear10)
        Me.pagCustAVM.Controls.Add(Me.cmdClear50)
        Me.pagCustAVM.Controls.Add(Me.txtPayTimeOut)
        Me.pagCustAVM.Controls.Add(Me.cmdPayTimeOut)
        Me.pagCustAVM.Controls.Add(Me.txtAVM_TimeOut)
        Me.pagCustAVM.Controls.Add(Me.cmdAVM_TimeOut)
        Me.pagCustAVM.Controls.Add(Me.cmdResetCOIN)
        Me.pagCustAVM.Controls.Add(Me.cmdUpdateAVM01)
        Me.pagCustAVM.Controls.Add(Me.cmdAVMClear)
        Me.pagCustAVM.Controls.Add(Me.txtCheckPrinterIP)
        Me.pagCustAVM.Controls.Add(Me.cmdAVMReport1)
        Me.pagCustAVM.Controls.Add(Me.cmdCheckPrinterIP)
        Me.pagCustAVM.Controls.Add(Me.txtAVMTestPath)
        Me.pagCustAVM.Controls.Add(Me.cmdAVMTestPath)
        Me.pagCustAVM.Location = New System.Drawing.Point(2, 39)
        Me.pagCustAVM.Name = "pagCustAVM"
        Me.pagCustAVM.Size = New System.Drawing.Size(661, 533)
        Me.pagCustAVM.TabBackColor = System.Drawing.SystemColors.ButtonFace
        Me.pagCustAVM.TabBackColorSelected = System.Drawing.Color.Blue
        Me.pagCustAVM.TabIndex = 0
        Me.pagCustAVM.Text = "AVM系統設定"
        '
        'cmdPrintMPOQRCode
        '
        Me.cmdPrintMPOQRCode.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrintMPOQRCode.Location = New System.Drawing.Point(502, 167)
        Me.cmdPrintMPOQRCode.Name = "cmdPrintMPOQRCode"
        Me.cmdPrintMPOQRCode.Size = New System.Drawing.Size(119, 42)
        Me.cmdPrintMPOQRCode.TabIndex = 101
        Me.cmdPrintMPOQRCode.Text = "MPO二維碼"
        Me.cmdPrintMPOQRCode.UseVisualStyleBackColor = True
        '
        'cmdAP220
        '
        Me.cmdAP220.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdAP220.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAP220.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAP220.Location = New System.Drawing.Point(42, 51)
        Me.cmdAP220.Name = "cmdAP220"
        Me.cmdAP220.Size = New System.Drawing.Size(173, 35)
        Me.cmdAP220.TabIndex = 100
        Me.cmdAP220.Tag = "BK0220"
        Me.cmdAP220.Text = "帳務查詢"
        Me.cmdAP220.UseVisualStyleBackColor = False
        '
        'cmdClear01
        '
        Me.cmdClear01.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdClear01.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdClear01.Location = New System.Drawing.Point(417, 330)
        Me.cmdClear01.Name = "cmdClear01"
        Me.cmdClear01.Size = New System.Drawing.Size(119, 38)
        Me.cmdClear01.TabIndex = 99
        Me.cmdClear01.Tag = ""
        Me.cmdClear01.Text = "清退1元硬幣"
        Me.cmdClear01.UseVisualStyleBackColor = False
        '
        'chkAVM_LINEPAY
        '
        Me.chkAVM_LINEPAY.AutoSize = True
        Me.chkAVM_LINEPAY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkAVM_LINEPAY.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAVM_LINEPAY.Location = New System.Drawing.Point(440, 124)
        Me.chkAVM_LINEPAY.Name = "chkAVM_LINEPAY"
        Me.chkAVM_LINEPAY.Size = New System.Drawing.Size(181, 23)
        Me.chkAVM_LINEPAY.TabIndex = 98
        Me.chkAVM_LINEPAY.Text = "支援LINEPAY付款"
        Me.chkAVM_LINEPAY.UseVisualStyleBackColor = False
        '
        'cmdClear05
        '
        Me.cmdClear05.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdClear05.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdClear05.Location = New System.Drawing.Point(292, 330)
        Me.cmdClear05.Name = "cmdClear05"
        Me.cmdClear05.Size = New System.Drawing.Size(119, 38)
        Me.cmdClear05.TabIndex = 97
        Me.cmdClear05.Tag = ""
        Me.cmdClear05.Text = "清退5元硬幣"
        Me.cmdClear05.UseVisualStyleBackColor = False
        '
        'cmdClear10
        '
        Me.cmdClear10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdClear10.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdClear10.Location = New System.Drawing.Point(167, 330)
        Me.cmdClear10.Name = "cmdClear10"
        Me.cmdClear10.Size = New System.Drawing.Size(119, 38)
        Me.cmdClear10.TabIndex = 96
        Me.cmdClear10.Tag = ""
        Me.cmdClear10.Text = "清退10元硬幣"
        Me.cmdClear10.UseVisualStyleBackColor = False
        '
        'cmdClear50
        '
        Me.cmdClear50.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdClear50.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdClear50.Location = New System.Drawing.Point(42, 330)
        Me.cmdClear50.Name = "cmdClear50"
        Me.cmdClear50.Size = New System.Drawing.Size(119, 38)
        Me.cmdClear50.TabIndex = 95
        Me.cmdClear50.Tag = ""
        Me.cmdClear50.Text = "清退50元硬幣"
        Me.cmdClear50.UseVisualStyleBackColor = False
        '
        'txtPayTimeOut
        '
        Me.txtPayTimeOut.BackColor = System.Drawing.Color.White
        Me.txtPayTimeOut.Location = New System.Drawing.Point(221, 209)
        Me.txtPayTimeOut.Name = "txtPayTimeOut"
        Me.txtPayTimeOut.ReadOnly = True
        Me.txtPayTimeOut.Size = New System.Drawing.Size(61, 27)
        Me.txtPayTimeOut.TabIndex = 94
        Me.txtPayTimeOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPayTimeOut
        '
        Me.cmdPayTimeOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPayTimeOut.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPayTimeOut.Location = New System.Drawing.Point(42, 201)
        Me.cmdPayTimeOut.Name = "cmdPayTimeOut"
        Me.cmdPayTimeOut.Size = New System.Drawing.Size(173, 35)
        Me.cmdPayTimeOut.TabIndex = 93
        Me.cmdPayTimeOut.Tag = ""
        Me.cmdPayTimeOut.Text = "收款等候秒數"
        Me.cmdPayTimeOut.UseVisualStyleBackColor = False
        '
        'txtAVM_TimeOut
        '
        Me.txtAVM_TimeOut.BackColor = System.Drawing.Color.White
        Me.txtAVM_TimeOut.Location = New System.Drawing.Point(220, 156)
        Me.txtAVM_TimeOut.Name = "txtAVM_TimeOut"
        Me.txtAVM_TimeOut.ReadOnly = True
        Me.txtAVM_TimeOut.Size = New System.Drawing.Size(61, 27)
        Me.txtAVM_TimeOut.TabIndex = 92
        Me.txtAVM_TimeOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdAVM_TimeOut
        '
        Me.cmdAVM_TimeOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAVM_TimeOut.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAVM_TimeOut.Location = New System.Drawing.Point(41, 148)
        Me.cmdAVM_TimeOut.Name = "cmdAVM_TimeOut"
        Me.cmdAVM_TimeOut.Size = New System.Drawing.Size(173, 35)
        Me.cmdAVM_TimeOut.TabIndex = 91
        Me.cmdAVM_TimeOut.Tag = ""
        Me.cmdAVM_TimeOut.Text = "點餐等候秒數"
        Me.cmdAVM_TimeOut.UseVisualStyleBackColor = False
        '
        'cmdResetCOIN
        '
        Me.cmdResetCOIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdResetCOIN.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdResetCOIN.Location = New System.Drawing.Point(502, 269)
        Me.cmdResetCOIN.Name = "cmdResetCOIN"
        Me.cmdResetCOIN.Size = New System.Drawing.Size(119, 38)
        Me.cmdResetCOIN.TabIndex = 34
        Me.cmdResetCOIN.Tag = ""
        Me.cmdResetCOIN.Text = "重置錢幣機"
        Me.cmdResetCOIN.UseVisualStyleBackColor = False
        '
        'cmdUpdateAVM01
        '
        Me.cmdUpdateAVM01.BackColor = System.Drawing.Color.Yellow
        Me.cmdUpdateAVM01.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdUpdateAVM01.Location = New System.Drawing.Point(40, 433)
        Me.cmdUpdateAVM01.Name = "cmdUpdateAVM01"
        Me.cmdUpdateAVM01.Size = New System.Drawing.Size(175, 45)
        Me.cmdUpdateAVM01.TabIndex = 33
        Me.cmdUpdateAVM01.Text = "更新AVM"
        Me.cmdUpdateAVM01.UseVisualStyleBackColor = False
        '
        'cmdAVMClear
        '
        Me.cmdAVMClear.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAVMClear.Location = New System.Drawing.Point(292, 393)
        Me.cmdAVMClear.Name = "cmdAVMClear"
        Me.cmdAVMClear.Size = New System.Drawing.Size(163, 42)
        Me.cmdAVMClear.TabIndex = 0
        Me.cmdAVMClear.Text = "退幣作業"
        Me.cmdAVMClear.UseVisualStyleBackColor = True
        Me.cmdAVMClear.Visible = False
        '
        'txtCheckPrinterIP
        '
        Me.txtCheckPrinterIP.BackColor = System.Drawing.Color.White
        Me.txtCheckPrinterIP.Location = New System.Drawing.Point(221, 269)
        Me.txtCheckPrinterIP.Name = "txtCheckPrinterIP"
        Me.txtCheckPrinterIP.ReadOnly = True
        Me.txtCheckPrinterIP.Size = New System.Drawing.Size(159, 27)
        Me.txtCheckPrinterIP.TabIndex = 20
        Me.txtCheckPrinterIP.Text = "192.168.0.33"
        Me.txtCheckPrinterIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdAVMReport1
        '
        Me.cmdAVMReport1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAVMReport1.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAVMReport1.Location = New System.Drawing.Point(249, 40)
        Me.cmdAVMReport1.Name = "cmdAVMReport1"
        Me.cmdAVMReport1.Size = New System.Drawing.Size(162, 46)
        Me.cmdAVMReport1.TabIndex = 1
        Me.cmdAVMReport1.Text = "收款檢查表"
        Me.cmdAVMReport1.UseVisualStyleBackColor = False
        '
        'cmdCheckPrinterIP
        '
        Me.cmdCheckPrinterIP.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCheckPrinterIP.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCheckPrinterIP.Location = New System.Drawing.Point(41, 258)
        Me.cmdCheckPrinterIP.Name = "cmdCheckPrinterIP"
        Me.cmdCheckPrinterIP.Size = New System.Drawing.Size(174, 38)
        Me.cmdCheckPrinterIP.TabIndex = 19
        Me.cmdCheckPrinterIP.Tag = ""
        Me.cmdCheckPrinterIP.Text = "廚房出單機IP"
        Me.cmdCheckPrinterIP.UseVisualStyleBackColor = False
        '
        'txtAVMTestPath
        '
        Me.txtAVMTestPath.BackColor = System.Drawing.Color.White
        Me.txtAVMTestPath.Location = New System.Drawing.Point(293, 441)
        Me.txtAVMTestPath.Name = "txtAVMTestPath"
        Me.txtAVMTestPath.ReadOnly = True
        Me.txtAVMTestPath.Size = New System.Drawing.Size(281, 27)
        Me.txtAVMTestPath.TabIndex = 2
        Me.txtAVMTestPath.Visible = False
        '
        'cmdAVMTestPath
        '
        Me.cmdAVMTestPath.Location = New System.Drawing.Point(580, 434)
        Me.cmdAVMTestPath.Name = "cmdAVMTestPath"
        Me.cmdAVMTestPath.Size = New System.Drawing.Size(41, 34)
        Me.cmdAVMTestPath.TabIndex = 3
        Me.cmdAVMTestPath.Text = "..."
        Me.cmdAVMTestPath.UseVisualStyleBackColor = True
        Me.cmdAVMTestPath.Visible = False
        '
        'pag6
        '
        Me.pag6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pag6.Controls.Add(Me.chkInvE_NoList2)
        Me.pag6.Controls.Add(Me.chkInvE_D)
        Me.pag6.Controls.Add(Me.cmdOpenInvE)
        Me.pag6.Controls.Add(Me.chkInvEPrintLogo)
        Me.pag6.Controls.Add(Me.cmdInvPostlog)
        Me.pag6.Controls.Add(Me.cmdInvTXTCheck)
        Me.pag6.Controls.Add(Me.cmdInvE_init)
        Me.pag6.Controls.Add(Me.cmdUpdateInvProg)
        Me.pag6.Controls.Add(Me.chkWPT810)
        Me.pag6.Controls.Add(Me.cmdTestInvPrinter)
        Me.pag6.Controls.Add(Me.chkInvE_AP7)
        Me.pag6.Controls.Add(Me.cmdPrintInvTest)
        Me.pag6.Controls.Add(Me.pnlInvSet)
        Me.pag6.Controls.Add(Me.cmdCheckInvSetting)
        Me.pag6.Controls.Add(Me.cmdInvPostDU)
        Me.pag6.Controls.Add(Me.cmdBK0214)
        Me.pag6.Controls.Add(Me.cmdBK0003)
        Me.pag6.Location = New System.Drawing.Point(2, 40)
        Me.pag6.Name = "pag6"
        Me.pag6.Size = New System.Drawing.Size(999, 610)
        Me.pag6.TabBackColor = System.Drawing.Color.White
        Me.pag6.TabBackColorSelected = System.Drawing.Color.White
        Me.pag6.TabIndex = 6
        Me.pag6.Text = "發票設定"
        '
        'chkInvE_NoList2
        '
        Me.chkInvE_NoList2.AutoSize = True
        Me.chkInvE_NoList2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkInvE_NoList2.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkInvE_NoList2.Location = New System.Drawing.Point(394, 280)
        Me.chkInvE_NoList2.Name = "chkInvE_NoList2"
        Me.chkInvE_NoList2.Size = New System.Drawing.Size(155, 26)
        Me.chkInvE_NoList2.TabIndex = 85
        Me.chkInvE_NoList2.Text = "信用卡不印明細"
        Me.chkInvE_NoList2.UseVisualStyleBackColor = False
        '
        'chkInvE_D
        '
        Me.chkInvE_D.AutoSize = True
        Me.chkInvE_D.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkInvE_D.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkInvE_D.Location = New System.Drawing.Point(621, 96)
        Me.chkInvE_D.Name = "chkInvE_D"
        Me.chkInvE_D.Size = New System.Drawing.Size(173, 26)
        Me.chkInvE_D.TabIndex = 84
        Me.chkInvE_D.Text = "電子發票上傳明細"
        Me.chkInvE_D.UseVisualStyleBackColor = False
        '
        'cmdOpenInvE
        '
        Me.cmdOpenInvE.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdOpenInvE.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOpenInvE.Location = New System.Drawing.Point(43, 480)
        Me.cmdOpenInvE.Name = "cmdOpenInvE"
        Me.cmdOpenInvE.Size = New System.Drawing.Size(173, 42)
        Me.cmdOpenInvE.TabIndex = 69
        Me.cmdOpenInvE.Tag = ""
        Me.cmdOpenInvE.Text = "InvE資料夾檢查"
        Me.cmdOpenInvE.UseVisualStyleBackColor = False
        '
        'chkInvEPrintLogo
        '
        Me.chkInvEPrintLogo.AutoSize = True
        Me.chkInvEPrintLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkInvEPrintLogo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInvEPrintLogo.Location = New System.Drawing.Point(394, 198)
        Me.chkInvEPrintLogo.Name = "chkInvEPrintLogo"
        Me.chkInvEPrintLogo.Size = New System.Drawing.Size(95, 23)
        Me.chkInvEPrintLogo.TabIndex = 68
        Me.chkInvEPrintLogo.Text = "列印Logo"
        Me.chkInvEPrintLogo.UseVisualStyleBackColor = False
        '
        'cmdInvPostlog
        '
        Me.cmdInvPostlog.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdInvPostlog.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvPostlog.Location = New System.Drawing.Point(43, 384)
        Me.cmdInvPostlog.Name = "cmdInvPostlog"
        Me.cmdInvPostlog.Size = New System.Drawing.Size(173, 42)
        Me.cmdInvPostlog.TabIndex = 65
        Me.cmdInvPostlog.Tag = ""
        Me.cmdInvPostlog.Text = "上傳記錄檔檢查"
        Me.cmdInvPostlog.UseVisualStyleBackColor = False
        '
        'cmdInvTXTCheck
        '
        Me.cmdInvTXTCheck.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdInvTXTCheck.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvTXTCheck.Location = New System.Drawing.Point(43, 432)
        Me.cmdInvTXTCheck.Name = "cmdInvTXTCheck"
        Me.cmdInvTXTCheck.Size = New System.Drawing.Size(173, 42)
        Me.cmdInvTXTCheck.TabIndex = 64
        Me.cmdInvTXTCheck.Tag = ""
        Me.cmdInvTXTCheck.Text = "發票文字檔檢查"
        Me.cmdInvTXTCheck.UseVisualStyleBackColor = False
        '
        'cmdInvE_init
        '
        Me.cmdInvE_init.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdInvE_init.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvE_init.Location = New System.Drawing.Point(394, 77)
        Me.cmdInvE_init.Name = "cmdInvE_init"
        Me.cmdInvE_init.Size = New System.Drawing.Size(173, 45)
        Me.cmdInvE_init.TabIndex = 15
        Me.cmdInvE_init.Tag = "BK0003"
        Me.cmdInvE_init.Text = "電子發票初始化"
        Me.cmdInvE_init.UseVisualStyleBackColor = False
        '
        'cmdUpdateInvProg
        '
        Me.cmdUpdateInvProg.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdUpdateInvProg.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdUpdateInvProg.Location = New System.Drawing.Point(43, 544)
        Me.cmdUpdateInvProg.Name = "cmdUpdateInvProg"
        Me.cmdUpdateInvProg.Size = New System.Drawing.Size(173, 45)
        Me.cmdUpdateInvProg.TabIndex = 64
        Me.cmdUpdateInvProg.Text = "更新發票模組"
        Me.cmdUpdateInvProg.UseVisualStyleBackColor = False
        '
        'chkWPT810
        '
        Me.chkWPT810.AutoSize = True
        Me.chkWPT810.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkWPT810.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWPT810.Location = New System.Drawing.Point(394, 238)
        Me.chkWPT810.Name = "chkWPT810"
        Me.chkWPT810.Size = New System.Drawing.Size(164, 23)
        Me.chkWPT810.TabIndex = 67
        Me.chkWPT810.Text = "WP-810電子發票機"
        Me.chkWPT810.UseVisualStyleBackColor = False
        '
        'cmdTestInvPrinter
        '
        Me.cmdTestInvPrinter.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdTestInvPrinter.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTestInvPrinter.Location = New System.Drawing.Point(43, 151)
        Me.cmdTestInvPrinter.Name = "cmdTestInvPrinter"
        Me.cmdTestInvPrinter.Size = New System.Drawing.Size(173, 45)
        Me.cmdTestInvPrinter.TabIndex = 20
        Me.cmdTestInvPrinter.Tag = ""
        Me.cmdTestInvPrinter.Text = "發票機檢測"
        Me.cmdTestInvPrinter.UseVisualStyleBackColor = False
        '
        'chkInvE_AP7
        '
        Me.chkInvE_AP7.AutoSize = True
        Me.chkInvE_AP7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkInvE_AP7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInvE_AP7.Location = New System.Drawing.Point(394, 151)
        Me.chkInvE_AP7.Name = "chkInvE_AP7"
        Me.chkInvE_AP7.Size = New System.Drawing.Size(153, 23)
        Me.chkInvE_AP7.TabIndex = 64
        Me.chkInvE_AP7.Text = "使用AP7發票模組"
        Me.chkInvE_AP7.UseVisualStyleBackColor = False
        '
        'cmdPrintInvTest
        '
        Me.cmdPrintInvTest.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdPrintInvTest.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrintInvTest.Location = New System.Drawing.Point(394, 364)
        Me.cmdPrintInvTest.Name = "cmdPrintInvTest"
        Me.cmdPrintInvTest.Size = New System.Drawing.Size(173, 42)
        Me.cmdPrintInvTest.TabIndex = 22
        Me.cmdPrintInvTest.Tag = ""
        Me.cmdPrintInvTest.Text = "電子發票列印測試"
        Me.cmdPrintInvTest.UseVisualStyleBackColor = False
        '
        'pnlInvSet
        '
        Me.pnlInvSet.Controls.Add(Me.cmdReadInvSrv)
        Me.pnlInvSet.Controls.Add(Me.cmdInvE_Next)
        Me.pnlInvSet.Controls.Add(Me.cmdInvPostINI)
        Me.pnlInvSet.Controls.Add(Me.chkWP_K650)
        Me.pnlInvSet.Controls.Add(Me.cmdInvE_Restore)
        Me.pnlInvSet.Controls.Add(Me.cmdClearInvSetting)
        Me.pnlInvSet.Location = New System.Drawing.Point(621, 151)
        Me.pnlInvSet.Name = "pnlInvSet"
        Me.pnlInvSet.Size = New System.Drawing.Size(332, 438)
        Me.pnlInvSet.TabIndex = 19
        '
        'cmdReadInvSrv
        '
        Me.cmdReadInvSrv.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdReadInvSrv.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdReadInvSrv.Location = New System.Drawing.Point(94, 281)
        Me.cmdReadInvSrv.Name = "cmdReadInvSrv"
        Me.cmdReadInvSrv.Size = New System.Drawing.Size(146, 45)
        Me.cmdReadInvSrv.TabIndex = 67
        Me.cmdReadInvSrv.Tag = ""
        Me.cmdReadInvSrv.Text = "轉入InvSrv設定"
        Me.cmdReadInvSrv.UseVisualStyleBackColor = False
        '
        'cmdInvE_Next
        '
        Me.cmdInvE_Next.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdInvE_Next.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvE_Next.Location = New System.Drawing.Point(94, 37)
        Me.cmdInvE_Next.Name = "cmdInvE_Next"
        Me.cmdInvE_Next.Size = New System.Drawing.Size(146, 45)
        Me.cmdInvE_Next.TabIndex = 66
        Me.cmdInvE_Next.Tag = ""
        Me.cmdInvE_Next.Text = "切換下一批號碼"
        Me.cmdInvE_Next.UseVisualStyleBackColor = False
        '
    End Sub

End Class
