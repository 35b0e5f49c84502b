Partial Class fmAPMenu
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'pnlEDC
        '
        Me.pnlEDC.Controls.Add(Me.cmdEDCPortSetting)
        Me.pnlEDC.Location = New System.Drawing.Point(12, 65)
        Me.pnlEDC.Name = "pnlEDC"
        Me.pnlEDC.Size = New System.Drawing.Size(510, 268)
        Me.pnlEDC.TabIndex = 47
        '
        'txtDirectType
        '
        Me.txtDirectType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDirectType.Location = New System.Drawing.Point(392, 58)
        Me.txtDirectType.Name = "txtDirectType"
        Me.txtDirectType.ReadOnly = True
        Me.txtDirectType.Size = New System.Drawing.Size(92, 27)
        Me.txtDirectType.TabIndex = 55
        Me.txtDirectType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdDirectType
        '
        Me.cmdDirectType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdDirectType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDirectType.Location = New System.Drawing.Point(295, 55)
        Me.cmdDirectType.Name = "cmdDirectType"
        Me.cmdDirectType.Size = New System.Drawing.Size(91, 32)
        Me.cmdDirectType.TabIndex = 54
        Me.cmdDirectType.Tag = ""
        Me.cmdDirectType.Text = "特殊型別"
        Me.cmdDirectType.UseVisualStyleBackColor = False
        '
        'txtEDCAmountLen
        '
        Me.txtEDCAmountLen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEDCAmountLen.Location = New System.Drawing.Point(347, 154)
        Me.txtEDCAmountLen.Name = "txtEDCAmountLen"
        Me.txtEDCAmountLen.ReadOnly = True
        Me.txtEDCAmountLen.Size = New System.Drawing.Size(61, 27)
        Me.txtEDCAmountLen.TabIndex = 53
        Me.txtEDCAmountLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEDCAmountLen
        '
        Me.cmdEDCAmountLen.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEDCAmountLen.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEDCAmountLen.Location = New System.Drawing.Point(269, 147)
        Me.cmdEDCAmountLen.Name = "cmdEDCAmountLen"
        Me.cmdEDCAmountLen.Size = New System.Drawing.Size(72, 35)
        Me.cmdEDCAmountLen.TabIndex = 52
        Me.cmdEDCAmountLen.Tag = ""
        Me.cmdEDCAmountLen.Text = "長度"
        Me.cmdEDCAmountLen.UseVisualStyleBackColor = False
        '
        'txtEDCAmountPos
        '
        Me.txtEDCAmountPos.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEDCAmountPos.Location = New System.Drawing.Point(191, 150)
        Me.txtEDCAmountPos.Name = "txtEDCAmountPos"
        Me.txtEDCAmountPos.ReadOnly = True
        Me.txtEDCAmountPos.Size = New System.Drawing.Size(61, 27)
        Me.txtEDCAmountPos.TabIndex = 51
        Me.txtEDCAmountPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEDCAmountPos
        '
        Me.cmdEDCAmountPos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEDCAmountPos.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEDCAmountPos.Location = New System.Drawing.Point(12, 144)
        Me.cmdEDCAmountPos.Name = "cmdEDCAmountPos"
        Me.cmdEDCAmountPos.Size = New System.Drawing.Size(173, 35)
        Me.cmdEDCAmountPos.TabIndex = 50
        Me.cmdEDCAmountPos.Tag = ""
        Me.cmdEDCAmountPos.Text = "金額欄起始位置"
        Me.cmdEDCAmountPos.UseVisualStyleBackColor = False
        '
        'txtEDCTransType
        '
        Me.txtEDCTransType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEDCTransType.Location = New System.Drawing.Point(98, 102)
        Me.txtEDCTransType.Name = "txtEDCTransType"
        Me.txtEDCTransType.ReadOnly = True
        Me.txtEDCTransType.Size = New System.Drawing.Size(58, 27)
        Me.txtEDCTransType.TabIndex = 42
        Me.txtEDCTransType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEDCTransType
        '
        Me.cmdEDCTransType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEDCTransType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEDCTransType.Location = New System.Drawing.Point(12, 94)
        Me.cmdEDCTransType.Name = "cmdEDCTransType"
        Me.cmdEDCTransType.Size = New System.Drawing.Size(80, 35)
        Me.cmdEDCTransType.TabIndex = 41
        Me.cmdEDCTransType.Tag = ""
        Me.cmdEDCTransType.Text = "交易別"
        Me.cmdEDCTransType.UseVisualStyleBackColor = False
        '
        'txtRespCodeLen
        '
        Me.txtRespCodeLen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRespCodeLen.Location = New System.Drawing.Point(347, 233)
        Me.txtRespCodeLen.Name = "txtRespCodeLen"
        Me.txtRespCodeLen.ReadOnly = True
        Me.txtRespCodeLen.Size = New System.Drawing.Size(61, 27)
        Me.txtRespCodeLen.TabIndex = 40
        Me.txtRespCodeLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdRespCodeLen
        '
        Me.cmdRespCodeLen.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdRespCodeLen.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdRespCodeLen.Location = New System.Drawing.Point(269, 228)
        Me.cmdRespCodeLen.Name = "cmdRespCodeLen"
        Me.cmdRespCodeLen.Size = New System.Drawing.Size(72, 35)
        Me.cmdRespCodeLen.TabIndex = 39
        Me.cmdRespCodeLen.Tag = ""
        Me.cmdRespCodeLen.Text = "長度"
        Me.cmdRespCodeLen.UseVisualStyleBackColor = False
        '
        'txtApprCodeLen
        '
        Me.txtApprCodeLen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtApprCodeLen.Location = New System.Drawing.Point(347, 192)
        Me.txtApprCodeLen.Name = "txtApprCodeLen"
        Me.txtApprCodeLen.ReadOnly = True
        Me.txtApprCodeLen.Size = New System.Drawing.Size(61, 27)
        Me.txtApprCodeLen.TabIndex = 38
        Me.txtApprCodeLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdApprCodeLen
        '
        Me.cmdApprCodeLen.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdApprCodeLen.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdApprCodeLen.Location = New System.Drawing.Point(269, 187)
        Me.cmdApprCodeLen.Name = "cmdApprCodeLen"
        Me.cmdApprCodeLen.Size = New System.Drawing.Size(72, 35)
        Me.cmdApprCodeLen.TabIndex = 37
        Me.cmdApprCodeLen.Tag = ""
        Me.cmdApprCodeLen.Text = "長度"
        Me.cmdApprCodeLen.UseVisualStyleBackColor = False
        '
        'txtRespCodePos
        '
        Me.txtRespCodePos.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRespCodePos.Location = New System.Drawing.Point(191, 230)
        Me.txtRespCodePos.Name = "txtRespCodePos"
        Me.txtRespCodePos.ReadOnly = True
        Me.txtRespCodePos.Size = New System.Drawing.Size(61, 27)
        Me.txtRespCodePos.TabIndex = 36
        Me.txtRespCodePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdRespCodePos
        '
        Me.cmdRespCodePos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdRespCodePos.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdRespCodePos.Location = New System.Drawing.Point(12, 225)
        Me.cmdRespCodePos.Name = "cmdRespCodePos"
        Me.cmdRespCodePos.Size = New System.Drawing.Size(173, 35)
        Me.cmdRespCodePos.TabIndex = 35
        Me.cmdRespCodePos.Tag = ""
        Me.cmdRespCodePos.Text = "回應碼起始位置"
        Me.cmdRespCodePos.UseVisualStyleBackColor = False
        '
        'txtApprCodePos
        '
        Me.txtApprCodePos.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtApprCodePos.Location = New System.Drawing.Point(191, 189)
        Me.txtApprCodePos.Name = "txtApprCodePos"
        Me.txtApprCodePos.ReadOnly = True
        Me.txtApprCodePos.Size = New System.Drawing.Size(61, 27)
        Me.txtApprCodePos.TabIndex = 34
        Me.txtApprCodePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdApprCodePos
        '
        Me.cmdApprCodePos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdApprCodePos.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdApprCodePos.Location = New System.Drawing.Point(12, 184)
        Me.cmdApprCodePos.Name = "cmdApprCodePos"
        Me.cmdApprCodePos.Size = New System.Drawing.Size(173, 35)
        Me.cmdApprCodePos.TabIndex = 33
        Me.cmdApprCodePos.Tag = ""
        Me.cmdApprCodePos.Text = "授權碼起始位置"
        Me.cmdApprCodePos.UseVisualStyleBackColor = False
        '
        'txtEDCMsgLen
        '
        Me.txtEDCMsgLen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEDCMsgLen.Location = New System.Drawing.Point(423, 102)
        Me.txtEDCMsgLen.Name = "txtEDCMsgLen"
        Me.txtEDCMsgLen.ReadOnly = True
        Me.txtEDCMsgLen.Size = New System.Drawing.Size(61, 27)
        Me.txtEDCMsgLen.TabIndex = 28
        Me.txtEDCMsgLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEDCMsgLen
        '
        Me.cmdEDCMsgLen.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEDCMsgLen.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEDCMsgLen.Location = New System.Drawing.Point(315, 94)
        Me.cmdEDCMsgLen.Name = "cmdEDCMsgLen"
        Me.cmdEDCMsgLen.Size = New System.Drawing.Size(102, 35)
        Me.cmdEDCMsgLen.TabIndex = 27
        Me.cmdEDCMsgLen.Tag = ""
        Me.cmdEDCMsgLen.Text = "訊息長度"
        Me.cmdEDCMsgLen.UseVisualStyleBackColor = False
        '
        'txtEDCHostID
        '
        Me.txtEDCHostID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEDCHostID.Location = New System.Drawing.Point(246, 102)
        Me.txtEDCHostID.Name = "txtEDCHostID"
        Me.txtEDCHostID.ReadOnly = True
        Me.txtEDCHostID.Size = New System.Drawing.Size(57, 27)
        Me.txtEDCHostID.TabIndex = 26
        Me.txtEDCHostID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEDCHostID
        '
        Me.cmdEDCHostID.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEDCHostID.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEDCHostID.Location = New System.Drawing.Point(165, 94)
        Me.cmdEDCHostID.Name = "cmdEDCHostID"
        Me.cmdEDCHostID.Size = New System.Drawing.Size(75, 35)
        Me.cmdEDCHostID.TabIndex = 25
        Me.cmdEDCHostID.Tag = ""
        Me.cmdEDCHostID.Text = "HostID"
        Me.cmdEDCHostID.UseVisualStyleBackColor = False
        '
        'txtEDCBaudRate
        '
        Me.txtEDCBaudRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEDCBaudRate.Location = New System.Drawing.Point(392, 15)
        Me.txtEDCBaudRate.Name = "txtEDCBaudRate"
        Me.txtEDCBaudRate.ReadOnly = True
        Me.txtEDCBaudRate.Size = New System.Drawing.Size(92, 27)
        Me.txtEDCBaudRate.TabIndex = 49
        Me.txtEDCBaudRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEDCBaudRate
        '
        Me.cmdEDCBaudRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEDCBaudRate.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEDCBaudRate.Location = New System.Drawing.Point(295, 12)
        Me.cmdEDCBaudRate.Name = "cmdEDCBaudRate"
        Me.cmdEDCBaudRate.Size = New System.Drawing.Size(91, 32)
        Me.cmdEDCBaudRate.TabIndex = 48
        Me.cmdEDCBaudRate.Tag = ""
        Me.cmdEDCBaudRate.Text = "傳輸速度"
        Me.cmdEDCBaudRate.UseVisualStyleBackColor = False
        '
        'cmdEDCPort
        '
        Me.cmdEDCPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEDCPort.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEDCPort.Location = New System.Drawing.Point(12, 12)
        Me.cmdEDCPort.Name = "cmdEDCPort"
        Me.cmdEDCPort.Size = New System.Drawing.Size(155, 35)
        Me.cmdEDCPort.TabIndex = 29
        Me.cmdEDCPort.Tag = ""
        Me.cmdEDCPort.Text = "通訊埠"
        Me.cmdEDCPort.UseVisualStyleBackColor = False
        '
        'txtEDCPort
        '
        Me.txtEDCPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEDCPort.Location = New System.Drawing.Point(170, 16)
        Me.txtEDCPort.Name = "txtEDCPort"
        Me.txtEDCPort.ReadOnly = True
        Me.txtEDCPort.Size = New System.Drawing.Size(113, 27)
        Me.txtEDCPort.TabIndex = 30
        Me.txtEDCPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEDCPortSetting
        '
        Me.txtEDCPortSetting.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEDCPortSetting.Location = New System.Drawing.Point(170, 57)
        Me.txtEDCPortSetting.Name = "txtEDCPortSetting"
        Me.txtEDCPortSetting.ReadOnly = True
        Me.txtEDCPortSetting.Size = New System.Drawing.Size(113, 27)
        Me.txtEDCPortSetting.TabIndex = 32
        Me.txtEDCPortSetting.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEDCPortSetting
        '
        Me.cmdEDCPortSetting.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEDCPortSetting.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEDCPortSetting.Location = New System.Drawing.Point(12, 53)
        Me.cmdEDCPortSetting.Name = "cmdEDCPortSetting"
        Me.cmdEDCPortSetting.Size = New System.Drawing.Size(155, 35)
        Me.cmdEDCPortSetting.TabIndex = 31
        Me.cmdEDCPortSetting.Tag = ""
        Me.cmdEDCPortSetting.Text = "通訊埠連線參數"
        Me.cmdEDCPortSetting.UseVisualStyleBackColor = False
        '
        'pag13
        '
        Me.pag13.Controls.Add(Me.cmdUpdDB)
        Me.pag13.Controls.Add(Me.cmdUpdateBKService)
        Me.pag13.Controls.Add(Me.cmdSaveReg)
        Me.pag13.Controls.Add(Me.cmdLoadReg)
        Me.pag13.Controls.Add(Me.cmdTestU220)
        Me.pag13.Controls.Add(Me.cmdUpdateAPProg)
        Me.pag13.Controls.Add(Me.cmdTestAllPrinters)
        Me.pag13.Controls.Add(Me.cmdUpd_EXE)
        Me.pag13.Controls.Add(Me.cmdUpdateProg)
        Me.pag13.Controls.Add(Me.cmdD8Test)
        Me.pag13.Location = New System.Drawing.Point(2, 39)
        Me.pag13.Name = "pag13"
        Me.pag13.Size = New System.Drawing.Size(542, 346)
        Me.pag13.TabBackColor = System.Drawing.SystemColors.ButtonFace
        Me.pag13.TabBackColorSelected = System.Drawing.Color.Lime
        Me.pag13.TabIndex = 2
        Me.pag13.Text = "系統維護"
        '
        'cmdUpdDB
        '
        Me.cmdUpdDB.BackColor = System.Drawing.Color.Yellow
        Me.cmdUpdDB.Location = New System.Drawing.Point(399, 131)
        Me.cmdUpdDB.Name = "cmdUpdDB"
        Me.cmdUpdDB.Size = New System.Drawing.Size(121, 45)
        Me.cmdUpdDB.TabIndex = 74
        Me.cmdUpdDB.Text = "資料庫更新"
        Me.cmdUpdDB.UseVisualStyleBackColor = False
        '
        'cmdUpdateBKService
        '
        Me.cmdUpdateBKService.BackColor = System.Drawing.Color.Yellow
        Me.cmdUpdateBKService.Location = New System.Drawing.Point(284, 44)
        Me.cmdUpdateBKService.Name = "cmdUpdateBKService"
        Me.cmdUpdateBKService.Size = New System.Drawing.Size(136, 45)
        Me.cmdUpdateBKService.TabIndex = 38
        Me.cmdUpdateBKService.Text = "更新BK服務程式"
        Me.cmdUpdateBKService.UseVisualStyleBackColor = False
        '
        'cmdSaveReg
        '
        Me.cmdSaveReg.BackColor = System.Drawing.Color.Yellow
        Me.cmdSaveReg.Location = New System.Drawing.Point(156, 131)
        Me.cmdSaveReg.Name = "cmdSaveReg"
        Me.cmdSaveReg.Size = New System.Drawing.Size(122, 45)
        Me.cmdSaveReg.TabIndex = 37
        Me.cmdSaveReg.Text = "儲存登錄"
        Me.cmdSaveReg.UseVisualStyleBackColor = False
        '
        'cmdLoadReg
        '
        Me.cmdLoadReg.BackColor = System.Drawing.Color.Yellow
        Me.cmdLoadReg.Location = New System.Drawing.Point(28, 131)
        Me.cmdLoadReg.Name = "cmdLoadReg"
        Me.cmdLoadReg.Size = New System.Drawing.Size(122, 45)
        Me.cmdLoadReg.TabIndex = 36
        Me.cmdLoadReg.Text = "復原登錄"
        Me.cmdLoadReg.UseVisualStyleBackColor = False
        '
        'cmdTestU220
        '
        Me.cmdTestU220.BackColor = System.Drawing.Color.Yellow
        Me.cmdTestU220.Location = New System.Drawing.Point(182, 265)
        Me.cmdTestU220.Name = "cmdTestU220"
        Me.cmdTestU220.Size = New System.Drawing.Size(122, 45)
        Me.cmdTestU220.TabIndex = 35
        Me.cmdTestU220.Text = "U220測試"
        Me.cmdTestU220.UseVisualStyleBackColor = False
        '
        'cmdUpdateAPProg
        '
        Me.cmdUpdateAPProg.BackColor = System.Drawing.Color.Yellow
        Me.cmdUpdateAPProg.Location = New System.Drawing.Point(156, 44)
        Me.cmdUpdateAPProg.Name = "cmdUpdateAPProg"
        Me.cmdUpdateAPProg.Size = New System.Drawing.Size(122, 45)
        Me.cmdUpdateAPProg.TabIndex = 34
        Me.cmdUpdateAPProg.Text = "更新AP7程式"
        Me.cmdUpdateAPProg.UseVisualStyleBackColor = False
        '
        'cmdTestAllPrinters
        '
        Me.cmdTestAllPrinters.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTestAllPrinters.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestAllPrinters.Location = New System.Drawing.Point(326, 265)
        Me.cmdTestAllPrinters.Name = "cmdTestAllPrinters"
        Me.cmdTestAllPrinters.Size = New System.Drawing.Size(124, 43)
        Me.cmdTestAllPrinters.TabIndex = 73
        Me.cmdTestAllPrinters.Text = "出單機偵測"
        Me.cmdTestAllPrinters.UseVisualStyleBackColor = True
        '
        'cmdUpd_EXE
        '
        Me.cmdUpd_EXE.BackColor = System.Drawing.Color.Yellow
        Me.cmdUpd_EXE.Location = New System.Drawing.Point(426, 44)
        Me.cmdUpd_EXE.Name = "cmdUpd_EXE"
        Me.cmdUpd_EXE.Size = New System.Drawing.Size(94, 45)
        Me.cmdUpd_EXE.TabIndex = 33
        Me.cmdUpd_EXE.Text = "客製更新"
        Me.cmdUpd_EXE.UseVisualStyleBackColor = False
        '
        'cmdUpdateProg
        '
        Me.cmdUpdateProg.BackColor = System.Drawing.Color.Yellow
        Me.cmdUpdateProg.Location = New System.Drawing.Point(28, 44)
        Me.cmdUpdateProg.Name = "cmdUpdateProg"
        Me.cmdUpdateProg.Size = New System.Drawing.Size(122, 45)
        Me.cmdUpdateProg.TabIndex = 32
        Me.cmdUpdateProg.Text = "更新AP03"
        Me.cmdUpdateProg.UseVisualStyleBackColor = False
        '
        'cmdD8Test
        '
        Me.cmdD8Test.BackColor = System.Drawing.Color.Yellow
        Me.cmdD8Test.Location = New System.Drawing.Point(46, 265)
        Me.cmdD8Test.Name = "cmdD8Test"
        Me.cmdD8Test.Size = New System.Drawing.Size(122, 45)
        Me.cmdD8Test.TabIndex = 31
        Me.cmdD8Test.Text = "D8測試"
        Me.cmdD8Test.UseVisualStyleBackColor = False
        '
        'chkPrintOBESC
        '
        Me.chkPrintOBESC.AutoSize = True
        Me.chkPrintOBESC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPrintOBESC.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOBESC.Location = New System.Drawing.Point(304, 309)
        Me.chkPrintOBESC.Name = "chkPrintOBESC"
        Me.chkPrintOBESC.Size = New System.Drawing.Size(91, 20)
        Me.chkPrintOBESC.TabIndex = 64
        Me.chkPrintOBESC.Text = "送碼列印"
        Me.chkPrintOBESC.UseVisualStyleBackColor = False
        '
        'chkPrintOKESC
        '
        Me.chkPrintOKESC.AutoSize = True
        Me.chkPrintOKESC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPrintOKESC.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOKESC.Location = New System.Drawing.Point(304, 259)
        Me.chkPrintOKESC.Name = "chkPrintOKESC"
        Me.chkPrintOKESC.Size = New System.Drawing.Size(91, 20)
        Me.chkPrintOKESC.TabIndex = 63
        Me.chkPrintOKESC.Text = "送碼列印"
        Me.chkPrintOKESC.UseVisualStyleBackColor = False
        '
        'chkPrintOrderESC
        '
        Me.chkPrintOrderESC.AutoSize = True
        Me.chkPrintOrderESC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPrintOrderESC.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderESC.Location = New System.Drawing.Point(304, 186)
        Me.chkPrintOrderESC.Name = "chkPrintOrderESC"
        Me.chkPrintOrderESC.Size = New System.Drawing.Size(91, 20)
        Me.chkPrintOrderESC.TabIndex = 62
        Me.chkPrintOrderESC.Text = "送碼列印"
        Me.chkPrintOrderESC.UseVisualStyleBackColor = False
        '
        'chkPrintCheckESC
        '
        Me.chkPrintCheckESC.AutoSize = True
        Me.chkPrintCheckESC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPrintCheckESC.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheckESC.Location = New System.Drawing.Point(304, 135)
        Me.chkPrintCheckESC.Name = "chkPrintCheckESC"
        Me.chkPrintCheckESC.Size = New System.Drawing.Size(91, 20)
        Me.chkPrintCheckESC.TabIndex = 61
        Me.chkPrintCheckESC.Text = "送碼列印"
        Me.chkPrintCheckESC.UseVisualStyleBackColor = False
        '
        'cmdTestLabelPrinter
        '
        Me.cmdTestLabelPrinter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTestLabelPrinter.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestLabelPrinter.Location = New System.Drawing.Point(304, 420)
        Me.cmdTestLabelPrinter.Name = "cmdTestLabelPrinter"
        Me.cmdTestLabelPrinter.Size = New System.Drawing.Size(71, 31)
        Me.cmdTestLabelPrinter.TabIndex = 60
        Me.cmdTestLabelPrinter.Text = "[測試]"
        Me.cmdTestLabelPrinter.UseVisualStyleBackColor = True
        '
        'cmdTestCD
        '
        Me.cmdTestCD.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTestCD.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestCD.Location = New System.Drawing.Point(676, 129)
        Me.cmdTestCD.Name = "cmdTestCD"
        Me.cmdTestCD.Size = New System.Drawing.Size(67, 31)
        Me.cmdTestCD.TabIndex = 59
        Me.cmdTestCD.Text = "[測試]"
        Me.cmdTestCD.UseVisualStyleBackColor = True
        '
        'cmdTestCashDrawer
        '
        Me.cmdTestCashDrawer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTestCashDrawer.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestCashDrawer.Location = New System.Drawing.Point(676, 28)
        Me.cmdTestCashDrawer.Name = "cmdTestCashDrawer"
        Me.cmdTestCashDrawer.Size = New System.Drawing.Size(67, 31)
        Me.cmdTestCashDrawer.TabIndex = 58
        Me.cmdTestCashDrawer.Text = "[測試]"
        Me.cmdTestCashDrawer.UseVisualStyleBackColor = True
        '
        'cmdTestTM88
        '
        Me.cmdTestTM88.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTestTM88.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestTM88.Location = New System.Drawing.Point(304, 78)
        Me.cmdTestTM88.Name = "cmdTestTM88"
        Me.cmdTestTM88.Size = New System.Drawing.Size(71, 31)
        Me.cmdTestTM88.TabIndex = 57
        Me.cmdTestTM88.Text = "[測試]"
        Me.cmdTestTM88.UseVisualStyleBackColor = True
        '
        'txtBillPrinter
        '
        Me.txtBillPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBillPrinter.Location = New System.Drawing.Point(162, 126)
        Me.txtBillPrinter.Name = "txtBillPrinter"
        Me.txtBillPrinter.ReadOnly = True
        Me.txtBillPrinter.Size = New System.Drawing.Size(136, 30)
        Me.txtBillPrinter.TabIndex = 53
        Me.txtBillPrinter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkStartPOS
        '
        Me.chkStartPOS.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkStartPOS.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkStartPOS.Location = New System.Drawing.Point(8, 570)
        Me.chkStartPOS.Name = "chkStartPOS"
        Me.chkStartPOS.Size = New System.Drawing.Size(187, 23)
        Me.chkStartPOS.TabIndex = 56
        Me.chkStartPOS.Text = "啟動時進入[點餐收銀]"
        Me.chkStartPOS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkStartPOS.UseVisualStyleBackColor = False
        '
        'cmdBillPrinter
        '
        Me.cmdBillPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdBillPrinter.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBillPrinter.Location = New System.Drawing.Point(8, 122)
        Me.cmdBillPrinter.Name = "cmdBillPrinter"
        Me.cmdBillPrinter.Size = New System.Drawing.Size(148, 35)
        Me.cmdBillPrinter.TabIndex = 52
        Me.cmdBillPrinter.Tag = ""
        Me.cmdBillPrinter.Text = "帳單出單機"
        Me.cmdBillPrinter.UseVisualStyleBackColor = False
        '
        'txtWeightPort
        '
        Me.txtWeightPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtWeightPort.Location = New System.Drawing.Point(906, 69)
        Me.txtWeightPort.Name = "txtWeightPort"
        Me.txtWeightPort.ReadOnly = True
        Me.txtWeightPort.Size = New System.Drawing.Size(84, 30)
        Me.txtWeightPort.TabIndex = 51
        Me.txtWeightPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdWeightPort
        '
        Me.cmdWeightPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdWeightPort.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdWeightPort.Location = New System.Drawing.Point(783, 64)
        Me.cmdWeightPort.Name = "cmdWeightPort"
        Me.cmdWeightPort.Size = New System.Drawing.Size(117, 35)
        Me.cmdWeightPort.TabIndex = 50
        Me.cmdWeightPort.Tag = ""
        Me.cmdWeightPort.Text = "秤重機連接埠"
        Me.cmdWeightPort.UseVisualStyleBackColor = False
        '
        'txtWeightType
        '
        Me.txtWeightType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtWeightType.Location = New System.Drawing.Point(906, 28)
        Me.txtWeightType.Name = "txtWeightType"
        Me.txtWeightType.ReadOnly = True
        Me.txtWeightType.Size = New System.Drawing.Size(84, 30)
        Me.txtWeightType.TabIndex = 49
        Me.txtWeightType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdWeightType
        '
        Me.cmdWeightType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdWeightType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdWeightType.Location = New System.Drawing.Point(783, 23)
        Me.cmdWeightType.Name = "cmdWeightType"
        Me.cmdWeightType.Size = New System.Drawing.Size(117, 35)
        Me.cmdWeightType.TabIndex = 48
        Me.cmdWeightType.Tag = ""
        Me.cmdWeightType.Text = "秤重機型別"
        Me.cmdWeightType.UseVisualStyleBackColor = False
        '
        'txtOB_Printer
        '
        Me.txtOB_Printer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtOB_Printer.Location = New System.Drawing.Point(162, 301)
        Me.txtOB_Printer.Name = "txtOB_Printer"
        Me.txtOB_Printer.ReadOnly = True
        Me.txtOB_Printer.Size = New System.Drawing.Size(136, 30)
        Me.txtOB_Printer.TabIndex = 46
        Me.txtOB_Printer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdOB_Printer
        '
        Me.cmdOB_Printer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdOB_Printer.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOB_Printer.Location = New System.Drawing.Point(8, 296)
        Me.cmdOB_Printer.Name = "cmdOB_Printer"
        Me.cmdOB_Printer.Size = New System.Drawing.Size(148, 35)
        Me.cmdOB_Printer.TabIndex = 45
        Me.cmdOB_Printer.Tag = ""
        Me.cmdOB_Printer.Text = "飲料單出單機"
        Me.cmdOB_Printer.UseVisualStyleBackColor = False
        '
        'txtToGoPrinter
        '
        Me.txtToGoPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtToGoPrinter.Location = New System.Drawing.Point(162, 504)
        Me.txtToGoPrinter.Name = "txtToGoPrinter"
        Me.txtToGoPrinter.ReadOnly = True
        Me.txtToGoPrinter.Size = New System.Drawing.Size(136, 30)
        Me.txtToGoPrinter.TabIndex = 42
        Me.txtToGoPrinter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLabelPrinter
        '
        Me.txtLabelPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLabelPrinter.Location = New System.Drawing.Point(162, 421)
        Me.txtLabelPrinter.Name = "txtLabelPrinter"
        Me.txtLabelPrinter.ReadOnly = True
        Me.txtLabelPrinter.Size = New System.Drawing.Size(136, 30)
        Me.txtLabelPrinter.TabIndex = 40
        Me.txtLabelPrinter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdLabelPrinter
        '
        Me.cmdLabelPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdLabelPrinter.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdLabelPrinter.Location = New System.Drawing.Point(8, 416)
        Me.cmdLabelPrinter.Name = "cmdLabelPrinter"
        Me.cmdLabelPrinter.Size = New System.Drawing.Size(148, 35)
        Me.cmdLabelPrinter.TabIndex = 39
        Me.cmdLabelPrinter.Tag = ""
        Me.cmdLabelPrinter.Text = "標籤印表機名稱"
        Me.cmdLabelPrinter.UseVisualStyleBackColor = False
        '
        'txtPrintLabel
        '
        Me.txtPrintLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPrintLabel.Location = New System.Drawing.Point(162, 462)
        Me.txtPrintLabel.Name = "txtPrintLabel"
        Me.txtPrintLabel.ReadOnly = True
        Me.txtPrintLabel.Size = New System.Drawing.Size(136, 30)
        Me.txtPrintLabel.TabIndex = 38
        Me.txtPrintLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPrintLabel
        '
        Me.cmdPrintLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPrintLabel.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrintLabel.Location = New System.Drawing.Point(8, 457)
        Me.cmdPrintLabel.Name = "cmdPrintLabel"
        Me.cmdPrintLabel.Size = New System.Drawing.Size(148, 35)
        Me.cmdPrintLabel.TabIndex = 37
        Me.cmdPrintLabel.Tag = ""
        Me.cmdPrintLabel.Text = "標籤印表機型別"
        Me.cmdPrintLabel.UseVisualStyleBackColor = False
        '
        'txtDrawerPort
        '
        Me.txtDrawerPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDrawerPort.Location = New System.Drawing.Point(578, 70)
        Me.txtDrawerPort.Name = "txtDrawerPort"
        Me.txtDrawerPort.ReadOnly = True
        Me.txtDrawerPort.Size = New System.Drawing.Size(92, 30)
        Me.txtDrawerPort.TabIndex = 36
        Me.txtDrawerPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdDrawerPort
        '
        Me.cmdDrawerPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdDrawerPort.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDrawerPort.Location = New System.Drawing.Point(455, 64)
        Me.cmdDrawerPort.Name = "cmdDrawerPort"
        Me.cmdDrawerPort.Size = New System.Drawing.Size(117, 35)
        Me.cmdDrawerPort.TabIndex = 35
        Me.cmdDrawerPort.Tag = ""
        Me.cmdDrawerPort.Text = "錢箱連接埠"
        Me.cmdDrawerPort.UseVisualStyleBackColor = False
        '
        'txtDrawerType
        '
        Me.txtDrawerType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDrawerType.Location = New System.Drawing.Point(578, 29)
        Me.txtDrawerType.Name = "txtDrawerType"
        Me.txtDrawerType.ReadOnly = True
        Me.txtDrawerType.Size = New System.Drawing.Size(92, 30)
        Me.txtDrawerType.TabIndex = 34
        Me.txtDrawerType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdDrawerType
        '
        Me.cmdDrawerType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdDrawerType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDrawerType.Location = New System.Drawing.Point(455, 23)
        Me.cmdDrawerType.Name = "cmdDrawerType"
        Me.cmdDrawerType.Size = New System.Drawing.Size(117, 35)
        Me.cmdDrawerType.TabIndex = 33
        Me.cmdDrawerType.Tag = ""
        Me.cmdDrawerType.Text = "錢箱型別"
        Me.cmdDrawerType.UseVisualStyleBackColor = False
        '
        'txtCDPort
        '
        Me.txtCDPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCDPort.Location = New System.Drawing.Point(578, 170)
        Me.txtCDPort.Name = "txtCDPort"
        Me.txtCDPort.ReadOnly = True
        Me.txtCDPort.Size = New System.Drawing.Size(92, 30)
        Me.txtCDPort.TabIndex = 32
        Me.txtCDPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCDPort
        '
        Me.cmdCDPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCDPort.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCDPort.Location = New System.Drawing.Point(455, 165)
        Me.cmdCDPort.Name = "cmdCDPort"
        Me.cmdCDPort.Size = New System.Drawing.Size(117, 35)
        Me.cmdCDPort.TabIndex = 31
        Me.cmdCDPort.Tag = ""
        Me.cmdCDPort.Text = "客顯器連接埠"
        Me.cmdCDPort.UseVisualStyleBackColor = False
        '
        'txtCDType
        '
        Me.txtCDType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCDType.Location = New System.Drawing.Point(578, 129)
        Me.txtCDType.Name = "txtCDType"
        Me.txtCDType.ReadOnly = True
        Me.txtCDType.Size = New System.Drawing.Size(92, 30)
        Me.txtCDType.TabIndex = 30
        Me.txtCDType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCDType
        '
        Me.cmdCDType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCDType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCDType.Location = New System.Drawing.Point(455, 124)
        Me.cmdCDType.Name = "cmdCDType"
        Me.cmdCDType.Size = New System.Drawing.Size(117, 35)
        Me.cmdCDType.TabIndex = 29
        Me.cmdCDType.Tag = ""
        Me.cmdCDType.Text = "客顯器型別"
        Me.cmdCDType.UseVisualStyleBackColor = False
        '
        'txtOK_Printer
        '
        Me.txtOK_Printer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtOK_Printer.Location = New System.Drawing.Point(162, 251)
        Me.txtOK_Printer.Name = "txtOK_Printer"
        Me.txtOK_Printer.ReadOnly = True
        Me.txtOK_Printer.Size = New System.Drawing.Size(136, 30)
        Me.txtOK_Printer.TabIndex = 28
        Me.txtOK_Printer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdOK_Printer
        '
        Me.cmdOK_Printer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdOK_Printer.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK_Printer.Location = New System.Drawing.Point(8, 246)
        Me.cmdOK_Printer.Name = "cmdOK_Printer"
        Me.cmdOK_Printer.Size = New System.Drawing.Size(148, 35)
        Me.cmdOK_Printer.TabIndex = 27
        Me.cmdOK_Printer.Tag = ""
        Me.cmdOK_Printer.Text = "菜口單出單機"
        Me.cmdOK_Printer.UseVisualStyleBackColor = False
        '
        'txtPackPrinter
        '
        Me.txtPackPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPackPrinter.Location = New System.Drawing.Point(162, 359)
        Me.txtPackPrinter.Name = "txtPackPrinter"
        Me.txtPackPrinter.ReadOnly = True
        Me.txtPackPrinter.Size = New System.Drawing.Size(136, 30)
        Me.txtPackPrinter.TabIndex = 26
        Me.txtPackPrinter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPackPrinter
        '
        Me.cmdPackPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPackPrinter.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPackPrinter.Location = New System.Drawing.Point(8, 357)
        Me.cmdPackPrinter.Name = "cmdPackPrinter"
        Me.cmdPackPrinter.Size = New System.Drawing.Size(148, 35)
        Me.cmdPackPrinter.TabIndex = 25
        Me.cmdPackPrinter.Tag = ""
        Me.cmdPackPrinter.Text = "打包單出單機"
        Me.cmdPackPrinter.UseVisualStyleBackColor = False
        '
        'txtPrintPack
        '
        Me.txtPrintPack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPrintPack.Location = New System.Drawing.Point(563, 578)
        Me.txtPrintPack.Name = "txtPrintPack"
        Me.txtPrintPack.ReadOnly = True
        Me.txtPrintPack.Size = New System.Drawing.Size(136, 30)
        Me.txtPrintPack.TabIndex = 24
        Me.txtPrintPack.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrintPack.Visible = False
        '
        'txtOrderPrinter
        '
        Me.txtOrderPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtOrderPrinter.Location = New System.Drawing.Point(162, 178)
        Me.txtOrderPrinter.Name = "txtOrderPrinter"
        Me.txtOrderPrinter.ReadOnly = True
        Me.txtOrderPrinter.Size = New System.Drawing.Size(136, 30)
        Me.txtOrderPrinter.TabIndex = 22
        Me.txtOrderPrinter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdOrderPrinter
        '
        Me.cmdOrderPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdOrderPrinter.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOrderPrinter.Location = New System.Drawing.Point(8, 173)
        Me.cmdOrderPrinter.Name = "cmdOrderPrinter"
        Me.cmdOrderPrinter.Size = New System.Drawing.Size(148, 35)
        Me.cmdOrderPrinter.TabIndex = 21
        Me.cmdOrderPrinter.Tag = ""
        Me.cmdOrderPrinter.Text = "點單出單機"
        Me.cmdOrderPrinter.UseVisualStyleBackColor = False
        '
        'txtPrintOrder
        '
        Me.txtPrintOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPrintOrder.Location = New System.Drawing.Point(622, 563)
        Me.txtPrintOrder.Name = "txtPrintOrder"
        Me.txtPrintOrder.ReadOnly = True
        Me.txtPrintOrder.Size = New System.Drawing.Size(136, 30)
        Me.txtPrintOrder.TabIndex = 20
        Me.txtPrintOrder.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrintOrder.Visible = False
        '
        'txtPOSID
        '
        Me.txtPOSID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPOSID.Location = New System.Drawing.Point(162, 28)
        Me.txtPOSID.Name = "txtPOSID"
        Me.txtPOSID.ReadOnly = True
        Me.txtPOSID.Size = New System.Drawing.Size(136, 30)
        Me.txtPOSID.TabIndex = 18
        Me.txtPOSID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPOSID
        '
        Me.cmdPOSID.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPOSID.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPOSID.Location = New System.Drawing.Point(8, 23)
        Me.cmdPOSID.Name = "cmdPOSID"
        Me.cmdPOSID.Size = New System.Drawing.Size(148, 35)
        Me.cmdPOSID.TabIndex = 17
        Me.cmdPOSID.Tag = ""
        Me.cmdPOSID.Text = "工作站代號(POSID)"
        Me.cmdPOSID.UseVisualStyleBackColor = False
        '
        'txtCPrinter
        '
        Me.txtCPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCPrinter.Location = New System.Drawing.Point(162, 79)
        Me.txtCPrinter.Name = "txtCPrinter"
        Me.txtCPrinter.ReadOnly = True
        Me.txtCPrinter.Size = New System.Drawing.Size(136, 30)
        Me.txtCPrinter.TabIndex = 16
        Me.txtCPrinter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCPrinter
        '
        Me.cmdCPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCPrinter.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCPrinter.Location = New System.Drawing.Point(8, 74)
        Me.cmdCPrinter.Name = "cmdCPrinter"
        Me.cmdCPrinter.Size = New System.Drawing.Size(148, 35)
        Me.cmdCPrinter.TabIndex = 15
        Me.cmdCPrinter.Tag = ""
        Me.cmdCPrinter.Text = "8cm報表出單機"
        Me.cmdCPrinter.UseVisualStyleBackColor = False
        '
        'txtPrintCheck
        '
        Me.txtPrintCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPrintCheck.Location = New System.Drawing.Point(607, 542)
        Me.txtPrintCheck.Name = "txtPrintCheck"
        Me.txtPrintCheck.ReadOnly = True
        Me.txtPrintCheck.Size = New System.Drawing.Size(136, 30)
        Me.txtPrintCheck.TabIndex = 14
        Me.txtPrintCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrintCheck.Visible = False
        '
        'pag2
        '
        Me.pag2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pag2.Controls.Add(chkNoPreviewSR)
        Me.pag2.Controls.Add(chkNoPreviewDR)
        Me.pag2.Controls.Add(Me.txtCheckAlertAmt)
        Me.pag2.Controls.Add(Me.cmdCheckAlertAmt)
        Me.pag2.Controls.Add(Me.txtTblHold)
        Me.pag2.Controls.Add(Me.cmdPOHead)
        Me.pag2.Controls.Add(Me.txtPOHead)
        Me.pag2.Controls.Add(Me.cmdTblHold)
        Me.pag2.Controls.Add(Me.txtLastDayUpdate)
        Me.pag2.Controls.Add(Me.cmdLastDayUpdate)
        Me.pag2.Controls.Add(Me.txtAP7EMail)
        Me.pag2.Controls.Add(Me.cmdAP7EMail)
        Me.pag2.Controls.Add(Me.chkUseSplitCheck)
        Me.pag2.Controls.Add(Me.txtAP7CID)
        Me.pag2.Controls.Add(Me.cmdAP7CID)
        Me.pag2.Controls.Add(Me.chkUseJoinCheck)
        Me.pag2.Controls.Add(Me.chkDiscountNDItem)
        Me.pag2.Controls.Add(Me.chkUseMultiDiscount)
        Me.pag2.Controls.Add(Me.chkUseItemDO)
        Me.pag2.Controls.Add(Me.chkUseItemDiscount)
        Me.pag2.Controls.Add(Me.txtMCDateE)
        Me.pag2.Controls.Add(Me.chkTakeOutND)
        Me.pag2.Controls.Add(Me.cmdAuthAP7)
        Me.pag2.Controls.Add(Me.chkTakeOutNS)
        Me.pag2.Controls.Add(Me.chkDiscountNoService)
        Me.pag2.Controls.Add(Me.txtVIPDiscount)
        Me.pag2.Controls.Add(Me.chkCalcService)
        Me.pag2.Controls.Add(Me.cmdVIPDiscount)
        Me.pag2.Controls.Add(Me.txtMinAmtCalcService)
        Me.pag2.Controls.Add(Me.cmdMinAmtCalcService)
        Me.pag2.Controls.Add(Me.txtMinAmtCust2)
        Me.pag2.Controls.Add(Me.cmdMinAmtCust2)
        Me.pag2.Controls.Add(Me.txtMinAmtCust)
        Me.pag2.Controls.Add(Me.cmdMinAmtCust)
        Me.pag2.Controls.Add(Me.txtClearOrderDOM)
        Me.pag2.Controls.Add(Me.cmdClearOrderDOM)
        Me.pag2.Controls.Add(Me.chkReadCardOnly)
        Me.pag2.Controls.Add(Me.chkInputCustCheck)
        Me.pag2.Controls.Add(Me.chkBKPunchNoPrint)
        Me.pag2.Controls.Add(Me.chkServiceNoAdjust)
        Me.pag2.Controls.Add(Me.chkCasherNeedCard)
        Me.pag2.Controls.Add(Me.chkServiceNoCheck)
        Me.pag2.Controls.Add(Me.txtReturnPassword)
        Me.pag2.Controls.Add(Me.cmdReturnPassword)
        Me.pag2.Controls.Add(Me.txtCashDrawerPassword)
        Me.pag2.Controls.Add(Me.cmdCashDrawerPassword)
        Me.pag2.Controls.Add(Me.chkServiceNoReturn)
        Me.pag2.Controls.Add(Me.chkLoginCheck)
        Me.pag2.Controls.Add(Me.chkLoginCard)
        Me.pag2.Controls.Add(Me.cmdAddParam)
        Me.pag2.Controls.Add(Me.cmdGroupRight)
        Me.pag2.Controls.Add(Me.txtInvHead3)
        Me.pag2.Controls.Add(Me.cmdInvHead3)
        Me.pag2.Controls.Add(Me.txtInvHead2)
        Me.pag2.Controls.Add(Me.cmdInvHead2)
        Me.pag2.Controls.Add(Me.txtInvHead1)
        Me.pag2.Controls.Add(Me.cmdInvHead1)
        Me.pag2.Controls.Add(Me.txtInvHead0)
        Me.pag2.Controls.Add(Me.cmdInvHead0)
    End Sub
End Class
