Partial Class fmAPMenu
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Me.cmdInvPostINI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdInvPostINI.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvPostINI.Location = New System.Drawing.Point(94, 220)
        Me.cmdInvPostINI.Name = "cmdInvPostINI"
        Me.cmdInvPostINI.Size = New System.Drawing.Size(146, 45)
        Me.cmdInvPostINI.TabIndex = 65
        Me.cmdInvPostINI.Tag = ""
        Me.cmdInvPostINI.Text = "設定InvPost.ini"
        Me.cmdInvPostINI.UseVisualStyleBackColor = False
        Me.chkWP_K650.AutoSize = True
        Me.chkWP_K650.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkWP_K650.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWP_K650.Location = New System.Drawing.Point(83, 354)
        Me.chkWP_K650.Name = "chkWP_K650"
        Me.chkWP_K650.Size = New System.Drawing.Size(157, 23)
        Me.chkWP_K650.TabIndex = 63
        Me.chkWP_K650.Text = "WP-K650相容模式"
        Me.chkWP_K650.UseVisualStyleBackColor = False
        Me.cmdInvE_Restore.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdInvE_Restore.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvE_Restore.Location = New System.Drawing.Point(94, 159)
        Me.cmdInvE_Restore.Name = "cmdInvE_Restore"
        Me.cmdInvE_Restore.Size = New System.Drawing.Size(146, 45)
        Me.cmdInvE_Restore.TabIndex = 18
        Me.cmdInvE_Restore.Tag = ""
        Me.cmdInvE_Restore.Text = "電子發票設定還原"
        Me.cmdInvE_Restore.UseVisualStyleBackColor = False
        Me.cmdClearInvSetting.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdClearInvSetting.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdClearInvSetting.Location = New System.Drawing.Point(94, 98)
        Me.cmdClearInvSetting.Name = "cmdClearInvSetting"
        Me.cmdClearInvSetting.Size = New System.Drawing.Size(146, 45)
        Me.cmdClearInvSetting.TabIndex = 17
        Me.cmdClearInvSetting.Tag = ""
        Me.cmdClearInvSetting.Text = "電子發票設定清除"
        Me.cmdClearInvSetting.UseVisualStyleBackColor = False
        Me.cmdCheckInvSetting.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdCheckInvSetting.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCheckInvSetting.Location = New System.Drawing.Point(43, 77)
        Me.cmdCheckInvSetting.Name = "cmdCheckInvSetting"
        Me.cmdCheckInvSetting.Size = New System.Drawing.Size(173, 45)
        Me.cmdCheckInvSetting.TabIndex = 16
        Me.cmdCheckInvSetting.Tag = ""
        Me.cmdCheckInvSetting.Text = "發票設定檢查"
        Me.cmdCheckInvSetting.UseVisualStyleBackColor = False
        Me.cmdInvPostDU.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdInvPostDU.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInvPostDU.Location = New System.Drawing.Point(231, 480)
        Me.cmdInvPostDU.Name = "cmdInvPostDU"
        Me.cmdInvPostDU.Size = New System.Drawing.Size(146, 42)
        Me.cmdInvPostDU.TabIndex = 21
        Me.cmdInvPostDU.Tag = ""
        Me.cmdInvPostDU.Text = "電子發票資料上傳"
        Me.cmdInvPostDU.UseVisualStyleBackColor = False
        Me.cmdBK0214.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0214.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0214.Location = New System.Drawing.Point(43, 228)
        Me.cmdBK0214.Name = "cmdBK0214"
        Me.cmdBK0214.Size = New System.Drawing.Size(173, 45)
        Me.cmdBK0214.TabIndex = 14
        Me.cmdBK0214.Tag = "BK0214"
        Me.cmdBK0214.Text = "發票報表作業"
        Me.cmdBK0214.UseVisualStyleBackColor = False
        Me.cmdBK0003.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0003.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0003.Location = New System.Drawing.Point(43, 294)
        Me.cmdBK0003.Name = "cmdBK0003"
        Me.cmdBK0003.Size = New System.Drawing.Size(173, 45)
        Me.cmdBK0003.TabIndex = 13
        Me.cmdBK0003.Tag = "BK0003"
        Me.cmdBK0003.Text = "發票設定作業"
        Me.cmdBK0003.UseVisualStyleBackColor = False
        '
        'pagSys
        '
        Me.pagSys.BackColor = System.Drawing.Color.Blue
        Me.pagSys.Controls.Add(Me.txtTKAPID)
        Me.pagSys.Controls.Add(Me.cmdTKAPID)
        Me.pagSys.Controls.Add(Me.chkCalcPromoType2)
        Me.pagSys.Controls.Add(Me.chkBKPunch)
        Me.pagSys.Controls.Add(Me.cmdLoadAP)
        Me.pagSys.Controls.Add(Me.cmdTKHost)
        Me.pagSys.Controls.Add(Me.txtTKHost)
        Me.pagSys.Controls.Add(Me.chkPOS02Mode)
        Me.pagSys.Controls.Add(Me.cmdVIPPointRate)
        Me.pagSys.Controls.Add(Me.txtVIPPointRate)
        Me.pagSys.Controls.Add(Me.chkCalcPromo)
        Me.pagSys.Controls.Add(Me.cmdAP7ini)
        Me.pagSys.Controls.Add(Me.txtKPFire)
        Me.pagSys.Controls.Add(Me.cmdKPFire)
        Me.pagSys.Controls.Add(Me.chkNoMenu)
        Me.pagSys.Controls.Add(Me.chkUseKPortSrv)
        Me.pagSys.Controls.Add(Me.chkSingleSEQ)
        Me.pagSys.Controls.Add(Me.cmdBatchKey)
        Me.pagSys.Controls.Add(Me.txtBatchKey)
        Me.pagSys.Controls.Add(Me.cmdWriteSlip)
        Me.pagSys.Controls.Add(Me.cmdServiceRate)
        Me.pagSys.Controls.Add(Me.cmdCustApp)
        Me.pagSys.Controls.Add(Me.cmdStoreViewRate)
        Me.pagSys.Controls.Add(Me.cmdDiscountRound)
        Me.pagSys.Controls.Add(Me.cmdCustCheckType)
        Me.pagSys.Controls.Add(Me.cmdCheckTblTime)
        Me.pagSys.Controls.Add(Me.cmdBakPath)
        Me.pagSys.Controls.Add(Me.txtAutoRefreshTime)
        Me.pagSys.Controls.Add(Me.cmdAutoRefreshTime)
        Me.pagSys.Controls.Add(Me.txtStoreViewRate)
        Me.pagSys.Controls.Add(Me.chkModVIP)
        Me.pagSys.Controls.Add(Me.chkModPO)
        Me.pagSys.Controls.Add(Me.chkShiftReportByCasher)
        Me.pagSys.Controls.Add(Me.chkBKSendBHQ)
        Me.pagSys.Controls.Add(Me.txtWriteSlip)
        Me.pagSys.Controls.Add(Me.txtServiceRate)
        Me.pagSys.Controls.Add(Me.txtDiscountRound)
        Me.pagSys.Controls.Add(Me.txtCustApp)
        Me.pagSys.Controls.Add(Me.txtCustCheckType)
        Me.pagSys.Controls.Add(Me.txtCheckTblTime)
        Me.pagSys.Controls.Add(Me.txtBakPath)
        Me.pagSys.Controls.Add(Me.chkCalcTax)
        Me.pagSys.Controls.Add(Me.chkInputCustCount)
        Me.pagSys.Controls.Add(Me.chkModProd)
        Me.pagSys.Controls.Add(Me.chkUseMultiOrder)
        Me.pagSys.Controls.Add(Me.chkDailyNoClear)
        Me.pagSys.Controls.Add(Me.chkDispItemByNo)
        Me.pagSys.Controls.Add(Me.chkTableService)
        Me.pagSys.Controls.Add(Me.cmdSetParam)
        Me.pagSys.Controls.Add(Me.chkShiftReportByPOSID)
        Me.pagSys.Location = New System.Drawing.Point(2, 40)
        Me.pagSys.Name = "pagSys"
        Me.pagSys.Size = New System.Drawing.Size(999, 610)
        Me.pagSys.TabBackColor = System.Drawing.Color.White
        Me.pagSys.TabBackColorSelected = System.Drawing.Color.White
        Me.pagSys.TabIndex = 7
        Me.pagSys.Text = "裝機設定"
        '
        'txtTKAPID
        '
        Me.txtTKAPID.BackColor = System.Drawing.Color.White
        Me.txtTKAPID.Location = New System.Drawing.Point(854, 367)
        Me.txtTKAPID.Name = "txtTKAPID"
        Me.txtTKAPID.ReadOnly = True
        Me.txtTKAPID.Size = New System.Drawing.Size(92, 30)
        Me.txtTKAPID.TabIndex = 102
        Me.txtTKAPID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdTKAPID
        '
        Me.cmdTKAPID.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdTKAPID.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTKAPID.Location = New System.Drawing.Point(678, 362)
        Me.cmdTKAPID.Name = "cmdTKAPID"
        Me.cmdTKAPID.Size = New System.Drawing.Size(173, 35)
        Me.cmdTKAPID.TabIndex = 101
        Me.cmdTKAPID.Tag = ""
        Me.cmdTKAPID.Text = "TKAPID"
        Me.cmdTKAPID.UseVisualStyleBackColor = False
        '
        'chkCalcPromoType2
        '
        Me.chkCalcPromoType2.AutoSize = True
        Me.chkCalcPromoType2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkCalcPromoType2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkCalcPromoType2.Location = New System.Drawing.Point(190, 479)
        Me.chkCalcPromoType2.Name = "chkCalcPromoType2"
        Me.chkCalcPromoType2.Size = New System.Drawing.Size(131, 20)
        Me.chkCalcPromoType2.TabIndex = 100
        Me.chkCalcPromoType2.Text = "促銷計算Type2"
        Me.chkCalcPromoType2.UseVisualStyleBackColor = False
        '
        'chkBKPunch
        '
        Me.chkBKPunch.AutoSize = True
        Me.chkBKPunch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkBKPunch.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBKPunch.Location = New System.Drawing.Point(31, 270)
        Me.chkBKPunch.Name = "chkBKPunch"
        Me.chkBKPunch.Size = New System.Drawing.Size(180, 23)
        Me.chkBKPunch.TabIndex = 99
        Me.chkBKPunch.Text = "啟用出勤刷卡程式"
        Me.chkBKPunch.UseVisualStyleBackColor = False
        '
        'cmdLoadAP
        '
        Me.cmdLoadAP.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdLoadAP.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdLoadAP.Location = New System.Drawing.Point(31, 539)
        Me.cmdLoadAP.Name = "cmdLoadAP"
        Me.cmdLoadAP.Size = New System.Drawing.Size(142, 46)
        Me.cmdLoadAP.TabIndex = 98
        Me.cmdLoadAP.Tag = "BK0201"
        Me.cmdLoadAP.Text = "系統選單載入轉出"
        Me.cmdLoadAP.UseVisualStyleBackColor = False
        '
        'cmdTKHost
        '
        Me.cmdTKHost.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdTKHost.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTKHost.Location = New System.Drawing.Point(678, 486)
        Me.cmdTKHost.Name = "cmdTKHost"
        Me.cmdTKHost.Size = New System.Drawing.Size(155, 35)
        Me.cmdTKHost.TabIndex = 97
        Me.cmdTKHost.Tag = ""
        Me.cmdTKHost.Text = "票券系統主機IP"
        Me.cmdTKHost.UseVisualStyleBackColor = False
        '
        'txtTKHost
        '
        Me.txtTKHost.BackColor = System.Drawing.Color.White
        Me.txtTKHost.Location = New System.Drawing.Point(839, 489)
        Me.txtTKHost.Name = "txtTKHost"
        Me.txtTKHost.ReadOnly = True
        Me.txtTKHost.Size = New System.Drawing.Size(156, 30)
        Me.txtTKHost.TabIndex = 96
        Me.txtTKHost.TabStop = False
        Me.txtTKHost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkPOS02Mode
        '
        Me.chkPOS02Mode.AutoSize = True
        Me.chkPOS02Mode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkPOS02Mode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPOS02Mode.Location = New System.Drawing.Point(51, 64)
        Me.chkPOS02Mode.Name = "chkPOS02Mode"
        Me.chkPOS02Mode.Size = New System.Drawing.Size(160, 20)
        Me.chkPOS02Mode.TabIndex = 95
        Me.chkPOS02Mode.Text = "(後結帳POS02模式)"
        Me.chkPOS02Mode.UseVisualStyleBackColor = False
        '
        'cmdVIPPointRate
        '
        Me.cmdVIPPointRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdVIPPointRate.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdVIPPointRate.Location = New System.Drawing.Point(678, 404)
        Me.cmdVIPPointRate.Name = "cmdVIPPointRate"
        Me.cmdVIPPointRate.Size = New System.Drawing.Size(173, 35)
        Me.cmdVIPPointRate.TabIndex = 94
        Me.cmdVIPPointRate.Tag = ""
        Me.cmdVIPPointRate.Text = "會員點數兌換率"
        Me.cmdVIPPointRate.UseVisualStyleBackColor = False
        '
        'txtVIPPointRate
        '
        Me.txtVIPPointRate.BackColor = System.Drawing.Color.White
        Me.txtVIPPointRate.Location = New System.Drawing.Point(854, 409)
        Me.txtVIPPointRate.Name = "txtVIPPointRate"
        Me.txtVIPPointRate.ReadOnly = True
        Me.txtVIPPointRate.Size = New System.Drawing.Size(92, 30)
        Me.txtVIPPointRate.TabIndex = 93
        Me.txtVIPPointRate.TabStop = False
        Me.txtVIPPointRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkCalcPromo
        '
        Me.chkCalcPromo.AutoSize = True
        Me.chkCalcPromo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkCalcPromo.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCalcPromo.Location = New System.Drawing.Point(32, 476)
        Me.chkCalcPromo.Name = "chkCalcPromo"
        Me.chkCalcPromo.Size = New System.Drawing.Size(142, 23)
        Me.chkCalcPromo.TabIndex = 92
        Me.chkCalcPromo.Text = "使用促銷模組"
        Me.chkCalcPromo.UseVisualStyleBackColor = False
        '
        'cmdAP7ini
        '
        Me.cmdAP7ini.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAP7ini.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAP7ini.Location = New System.Drawing.Point(848, 540)
        Me.cmdAP7ini.Name = "cmdAP7ini"
        Me.cmdAP7ini.Size = New System.Drawing.Size(98, 46)
        Me.cmdAP7ini.TabIndex = 91
        Me.cmdAP7ini.Tag = "BK0201"
        Me.cmdAP7ini.Text = "檢查AP7.ini"
        Me.cmdAP7ini.UseVisualStyleBackColor = False
        '
        'txtKPFire
        '
        Me.txtKPFire.BackColor = System.Drawing.Color.White
        Me.txtKPFire.Location = New System.Drawing.Point(854, 326)
        Me.txtKPFire.Name = "txtKPFire"
        Me.txtKPFire.ReadOnly = True
        Me.txtKPFire.Size = New System.Drawing.Size(92, 30)
        Me.txtKPFire.TabIndex = 90
        Me.txtKPFire.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdKPFire
        '
        Me.cmdKPFire.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdKPFire.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdKPFire.Location = New System.Drawing.Point(678, 321)
        Me.cmdKPFire.Name = "cmdKPFire"
        Me.cmdKPFire.Size = New System.Drawing.Size(173, 35)
        Me.cmdKPFire.TabIndex = 89
        Me.cmdKPFire.Tag = ""
        Me.cmdKPFire.Text = "KPFire"
        Me.cmdKPFire.UseVisualStyleBackColor = False
        '
        'chkNoMenu
        '
        Me.chkNoMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkNoMenu.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkNoMenu.Location = New System.Drawing.Point(376, 145)
        Me.chkNoMenu.Name = "chkNoMenu"
        Me.chkNoMenu.Size = New System.Drawing.Size(256, 31)
        Me.chkNoMenu.TabIndex = 69
        Me.chkNoMenu.Text = "使用舊系統選單及權限管理"
        Me.chkNoMenu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkNoMenu.UseVisualStyleBackColor = False
        '
        'chkUseKPortSrv
        '
        Me.chkUseKPortSrv.AutoSize = True
        Me.chkUseKPortSrv.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkUseKPortSrv.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseKPortSrv.Location = New System.Drawing.Point(32, 398)
        Me.chkUseKPortSrv.Name = "chkUseKPortSrv"
        Me.chkUseKPortSrv.Size = New System.Drawing.Size(180, 23)
        Me.chkUseKPortSrv.TabIndex = 88
        Me.chkUseKPortSrv.Text = "使用送廚印表服務"
        Me.chkUseKPortSrv.UseVisualStyleBackColor = False
        '
        'chkSingleSEQ
        '
        Me.chkSingleSEQ.AutoSize = True
        Me.chkSingleSEQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkSingleSEQ.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSingleSEQ.Location = New System.Drawing.Point(32, 358)
        Me.chkSingleSEQ.Name = "chkSingleSEQ"
        Me.chkSingleSEQ.Size = New System.Drawing.Size(180, 23)
        Me.chkSingleSEQ.TabIndex = 87
        Me.chkSingleSEQ.Text = "不分區統一編番號"
        Me.chkSingleSEQ.UseVisualStyleBackColor = False
        '
        'cmdBatchKey
        '
        Me.cmdBatchKey.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdBatchKey.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBatchKey.Location = New System.Drawing.Point(678, 204)
        Me.cmdBatchKey.Name = "cmdBatchKey"
        Me.cmdBatchKey.Size = New System.Drawing.Size(173, 35)
        Me.cmdBatchKey.TabIndex = 86
        Me.cmdBatchKey.Tag = ""
        Me.cmdBatchKey.Text = "IC卡加密設定"
        Me.cmdBatchKey.UseVisualStyleBackColor = False
        '
        'txtBatchKey
        '
        Me.txtBatchKey.BackColor = System.Drawing.Color.White
        Me.txtBatchKey.Location = New System.Drawing.Point(854, 209)
        Me.txtBatchKey.Name = "txtBatchKey"
        Me.txtBatchKey.ReadOnly = True
        Me.txtBatchKey.Size = New System.Drawing.Size(92, 30)
        Me.txtBatchKey.TabIndex = 85
        Me.txtBatchKey.TabStop = False
        Me.txtBatchKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdWriteSlip
        '
        Me.cmdWriteSlip.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdWriteSlip.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdWriteSlip.Location = New System.Drawing.Point(387, 367)
        Me.cmdWriteSlip.Name = "cmdWriteSlip"
        Me.cmdWriteSlip.Size = New System.Drawing.Size(173, 35)
        Me.cmdWriteSlip.TabIndex = 83
        Me.cmdWriteSlip.Tag = ""
        Me.cmdWriteSlip.Text = "轉傳票文字檔格式"
        Me.cmdWriteSlip.UseVisualStyleBackColor = False
        Me.cmdWriteSlip.Visible = False
        '
        'cmdServiceRate
        '
        Me.cmdServiceRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdServiceRate.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdServiceRate.Location = New System.Drawing.Point(678, 87)
        Me.cmdServiceRate.Name = "cmdServiceRate"
        Me.cmdServiceRate.Size = New System.Drawing.Size(173, 35)
        Me.cmdServiceRate.TabIndex = 82
        Me.cmdServiceRate.Tag = ""
        Me.cmdServiceRate.Text = "服務費率"
        Me.cmdServiceRate.UseVisualStyleBackColor = False
        '
        'cmdCustApp
        '
        Me.cmdCustApp.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCustApp.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCustApp.Location = New System.Drawing.Point(678, 126)
        Me.cmdCustApp.Name = "cmdCustApp"
        Me.cmdCustApp.Size = New System.Drawing.Size(173, 35)
        Me.cmdCustApp.TabIndex = 81
        Me.cmdCustApp.Tag = ""
        Me.cmdCustApp.Text = "系統客製化代號"
        Me.cmdCustApp.UseVisualStyleBackColor = False
        '
        'cmdStoreViewRate
        '
        Me.cmdStoreViewRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdStoreViewRate.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdStoreViewRate.Location = New System.Drawing.Point(678, 165)
        Me.cmdStoreViewRate.Name = "cmdStoreViewRate"
        Me.cmdStoreViewRate.Size = New System.Drawing.Size(173, 35)
        Me.cmdStoreViewRate.TabIndex = 80
        Me.cmdStoreViewRate.Tag = ""
        Me.cmdStoreViewRate.Text = "店況顯示比率"
        Me.cmdStoreViewRate.UseVisualStyleBackColor = False
        '
        'cmdDiscountRound
        '
        Me.cmdDiscountRound.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdDiscountRound.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDiscountRound.Location = New System.Drawing.Point(678, 282)
        Me.cmdDiscountRound.Name = "cmdDiscountRound"
        Me.cmdDiscountRound.Size = New System.Drawing.Size(173, 35)
        Me.cmdDiscountRound.TabIndex = 78
        Me.cmdDiscountRound.Tag = ""
        Me.cmdDiscountRound.Text = "折扣小數點處理方式"
        Me.cmdDiscountRound.UseVisualStyleBackColor = False
        '
        'cmdCustCheckType
        '
        Me.cmdCustCheckType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCustCheckType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCustCheckType.Location = New System.Drawing.Point(678, 445)
        Me.cmdCustCheckType.Name = "cmdCustCheckType"
        Me.cmdCustCheckType.Size = New System.Drawing.Size(173, 35)
        Me.cmdCustCheckType.TabIndex = 77
        Me.cmdCustCheckType.Tag = ""
        Me.cmdCustCheckType.Text = "客戶檔檢查方式"
        Me.cmdCustCheckType.UseVisualStyleBackColor = False
        '
        'cmdCheckTblTime
        '
        Me.cmdCheckTblTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCheckTblTime.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCheckTblTime.Location = New System.Drawing.Point(459, 550)
        Me.cmdCheckTblTime.Name = "cmdCheckTblTime"
        Me.cmdCheckTblTime.Size = New System.Drawing.Size(173, 35)
        Me.cmdCheckTblTime.TabIndex = 76
        Me.cmdCheckTblTime.Tag = ""
        Me.cmdCheckTblTime.Text = "入座時間檢查設定"
        Me.cmdCheckTblTime.UseVisualStyleBackColor = False
        Me.cmdCheckTblTime.Visible = False
        '
        'cmdBakPath
        '
        Me.cmdBakPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdBakPath.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBakPath.Location = New System.Drawing.Point(678, 48)
        Me.cmdBakPath.Name = "cmdBakPath"
        Me.cmdBakPath.Size = New System.Drawing.Size(173, 35)
        Me.cmdBakPath.TabIndex = 75
        Me.cmdBakPath.Tag = ""
        Me.cmdBakPath.Text = "每日備份檔存放目錄"
        Me.cmdBakPath.UseVisualStyleBackColor = False
        '
        'txtAutoRefreshTime
        '
        Me.txtAutoRefreshTime.BackColor = System.Drawing.Color.White
        Me.txtAutoRefreshTime.Location = New System.Drawing.Point(854, 248)
        Me.txtAutoRefreshTime.Name = "txtAutoRefreshTime"
        Me.txtAutoRefreshTime.ReadOnly = True
        Me.txtAutoRefreshTime.Size = New System.Drawing.Size(92, 30)
        Me.txtAutoRefreshTime.TabIndex = 74
        Me.txtAutoRefreshTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdAutoRefreshTime
        '
        Me.cmdAutoRefreshTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAutoRefreshTime.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAutoRefreshTime.Location = New System.Drawing.Point(678, 243)
        Me.cmdAutoRefreshTime.Name = "cmdAutoRefreshTime"
        Me.cmdAutoRefreshTime.Size = New System.Drawing.Size(173, 35)
        Me.cmdAutoRefreshTime.TabIndex = 59
        Me.cmdAutoRefreshTime.Tag = ""
        Me.cmdAutoRefreshTime.Text = "自動更新桌況秒數"
        Me.cmdAutoRefreshTime.UseVisualStyleBackColor = False
        '
        'txtStoreViewRate
        '
        Me.txtStoreViewRate.BackColor = System.Drawing.Color.White
        Me.txtStoreViewRate.Location = New System.Drawing.Point(854, 170)
        Me.txtStoreViewRate.Name = "txtStoreViewRate"
        Me.txtStoreViewRate.ReadOnly = True
        Me.txtStoreViewRate.Size = New System.Drawing.Size(92, 30)
        Me.txtStoreViewRate.TabIndex = 59
        Me.txtStoreViewRate.TabStop = False
        Me.txtStoreViewRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkModVIP
        '
        Me.chkModVIP.AutoSize = True
        Me.chkModVIP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkModVIP.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkModVIP.Location = New System.Drawing.Point(32, 185)
        Me.chkModVIP.Name = "chkModVIP"
        Me.chkModVIP.Size = New System.Drawing.Size(218, 23)
        Me.chkModVIP.TabIndex = 71
        Me.chkModVIP.Text = "啟用客戶資料管理系統"
        Me.chkModVIP.UseVisualStyleBackColor = False
        '
        'chkModPO
        '
        Me.chkModPO.AutoSize = True
        Me.chkModPO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkModPO.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkModPO.Location = New System.Drawing.Point(32, 226)
        Me.chkModPO.Name = "chkModPO"
        Me.chkModPO.Size = New System.Drawing.Size(180, 23)
        Me.chkModPO.TabIndex = 70
        Me.chkModPO.Text = "啟用訂單管理系統"
        Me.chkModPO.UseVisualStyleBackColor = False
        '
        'chkShiftReportByCasher
        '
        Me.chkShiftReportByCasher.AutoSize = True
        Me.chkShiftReportByCasher.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkShiftReportByCasher.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShiftReportByCasher.Location = New System.Drawing.Point(419, 425)
        Me.chkShiftReportByCasher.Name = "chkShiftReportByCasher"
        Me.chkShiftReportByCasher.Size = New System.Drawing.Size(180, 23)
        Me.chkShiftReportByCasher.TabIndex = 42
        Me.chkShiftReportByCasher.Text = "依照收銀人員交班"
        Me.chkShiftReportByCasher.UseVisualStyleBackColor = False
        Me.chkShiftReportByCasher.Visible = False
        '
        'chkBKSendBHQ
        '
        Me.chkBKSendBHQ.AutoSize = True
        Me.chkBKSendBHQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkBKSendBHQ.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBKSendBHQ.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBKSendBHQ.Location = New System.Drawing.Point(376, 27)
        Me.chkBKSendBHQ.Name = "chkBKSendBHQ"
        Me.chkBKSendBHQ.Size = New System.Drawing.Size(193, 24)
        Me.chkBKSendBHQ.TabIndex = 67
        Me.chkBKSendBHQ.Text = "日結後資料傳送HQ"
        Me.chkBKSendBHQ.UseVisualStyleBackColor = False
        '
        'txtWriteSlip
        '
        Me.txtWriteSlip.BackColor = System.Drawing.Color.White
        Me.txtWriteSlip.Location = New System.Drawing.Point(524, 386)
        Me.txtWriteSlip.Name = "txtWriteSlip"
        Me.txtWriteSlip.ReadOnly = True
        Me.txtWriteSlip.Size = New System.Drawing.Size(92, 30)
        Me.txtWriteSlip.TabIndex = 65
        Me.txtWriteSlip.TabStop = False
        Me.txtWriteSlip.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWriteSlip.Visible = False
        '
        'txtServiceRate
        '
        Me.txtServiceRate.BackColor = System.Drawing.Color.White
        Me.txtServiceRate.Location = New System.Drawing.Point(854, 92)
        Me.txtServiceRate.Name = "txtServiceRate"
        Me.txtServiceRate.ReadOnly = True
        Me.txtServiceRate.Size = New System.Drawing.Size(92, 30)
        Me.txtServiceRate.TabIndex = 63
        Me.txtServiceRate.TabStop = False
        Me.txtServiceRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDiscountRound
        '
        Me.txtDiscountRound.BackColor = System.Drawing.Color.White
        Me.txtDiscountRound.Location = New System.Drawing.Point(854, 287)
        Me.txtDiscountRound.Name = "txtDiscountRound"
        Me.txtDiscountRound.ReadOnly = True
        Me.txtDiscountRound.Size = New System.Drawing.Size(92, 30)
        Me.txtDiscountRound.TabIndex = 61
        Me.txtDiscountRound.TabStop = False
        Me.txtDiscountRound.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCustApp
        '
        Me.txtCustApp.BackColor = System.Drawing.Color.White
        Me.txtCustApp.Location = New System.Drawing.Point(854, 131)
        Me.txtCustApp.Name = "txtCustApp"
        Me.txtCustApp.ReadOnly = True
        Me.txtCustApp.Size = New System.Drawing.Size(92, 30)
        Me.txtCustApp.TabIndex = 55
        Me.txtCustApp.TabStop = False
        Me.txtCustApp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCustCheckType
        '
        Me.txtCustCheckType.BackColor = System.Drawing.Color.White
        Me.txtCustCheckType.Location = New System.Drawing.Point(854, 447)
        Me.txtCustCheckType.Name = "txtCustCheckType"
        Me.txtCustCheckType.ReadOnly = True
        Me.txtCustCheckType.Size = New System.Drawing.Size(92, 30)
        Me.txtCustCheckType.TabIndex = 53
        Me.txtCustCheckType.TabStop = False
        Me.txtCustCheckType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCheckTblTime
        '
        Me.txtCheckTblTime.BackColor = System.Drawing.Color.White
        Me.txtCheckTblTime.Location = New System.Drawing.Point(635, 553)
        Me.txtCheckTblTime.Name = "txtCheckTblTime"
        Me.txtCheckTblTime.ReadOnly = True
        Me.txtCheckTblTime.Size = New System.Drawing.Size(92, 30)
        Me.txtCheckTblTime.TabIndex = 51
        Me.txtCheckTblTime.TabStop = False
        Me.txtCheckTblTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCheckTblTime.Visible = False
        '
        'txtBakPath
        '
        Me.txtBakPath.BackColor = System.Drawing.Color.White
        Me.txtBakPath.Location = New System.Drawing.Point(854, 53)
        Me.txtBakPath.Name = "txtBakPath"
        Me.txtBakPath.ReadOnly = True
        Me.txtBakPath.Size = New System.Drawing.Size(133, 30)
        Me.txtBakPath.TabIndex = 47
        Me.txtBakPath.TabStop = False
        Me.txtBakPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkCalcTax
        '
        Me.chkCalcTax.AutoSize = True
        Me.chkCalcTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkCalcTax.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCalcTax.Location = New System.Drawing.Point(476, 454)
        Me.chkCalcTax.Name = "chkCalcTax"
        Me.chkCalcTax.Size = New System.Drawing.Size(123, 23)
        Me.chkCalcTax.TabIndex = 46
        Me.chkCalcTax.Text = "營業稅外加"
        Me.chkCalcTax.UseVisualStyleBackColor = False
        Me.chkCalcTax.Visible = False
        '
        'chkInputCustCount
        '
        Me.chkInputCustCount.AutoSize = True
        Me.chkInputCustCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkInputCustCount.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInputCustCount.Location = New System.Drawing.Point(32, 435)
        Me.chkInputCustCount.Name = "chkInputCustCount"
        Me.chkInputCustCount.Size = New System.Drawing.Size(256, 23)
        Me.chkInputCustCount.TabIndex = 45
        Me.chkInputCustCount.Text = "是否輸入分項客數統計資料"
        Me.chkInputCustCount.UseVisualStyleBackColor = False
        '
        'chkModProd
        '
        Me.chkModProd.AutoSize = True
        Me.chkModProd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkModProd.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkModProd.Location = New System.Drawing.Point(32, 143)
        Me.chkModProd.Name = "chkModProd"
        Me.chkModProd.Size = New System.Drawing.Size(218, 23)
        Me.chkModProd.TabIndex = 44
        Me.chkModProd.Text = "啟用烘焙生產管理系統"
        Me.chkModProd.UseVisualStyleBackColor = False
        '
        'chkUseMultiOrder
        '
        Me.chkUseMultiOrder.AutoSize = True
        Me.chkUseMultiOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkUseMultiOrder.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseMultiOrder.Location = New System.Drawing.Point(440, 518)
        Me.chkUseMultiOrder.Name = "chkUseMultiOrder"
        Me.chkUseMultiOrder.Size = New System.Drawing.Size(192, 23)
        Me.chkUseMultiOrder.TabIndex = 43
        Me.chkUseMultiOrder.Text = "使用[多桌點單]功能"
        Me.chkUseMultiOrder.UseVisualStyleBackColor = False
        Me.chkUseMultiOrder.Visible = False
        '
        'chkDailyNoClear
        '
        Me.chkDailyNoClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkDailyNoClear.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDailyNoClear.Location = New System.Drawing.Point(376, 69)
        Me.chkDailyNoClear.Name = "chkDailyNoClear"
        Me.chkDailyNoClear.Size = New System.Drawing.Size(256, 49)
        Me.chkDailyNoClear.TabIndex = 41
        Me.chkDailyNoClear.Text = "日結時保留未結張資料(24小時營業店面適用)"
        Me.chkDailyNoClear.UseVisualStyleBackColor = False
        '
        'chkDispItemByNo
        '
        Me.chkDispItemByNo.AutoSize = True
        Me.chkDispItemByNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkDispItemByNo.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispItemByNo.Location = New System.Drawing.Point(32, 103)
        Me.chkDispItemByNo.Name = "chkDispItemByNo"
        Me.chkDispItemByNo.Size = New System.Drawing.Size(199, 23)
        Me.chkDispItemByNo.TabIndex = 40
        Me.chkDispItemByNo.Text = "按照項次號定位顯示"
        Me.chkDispItemByNo.UseVisualStyleBackColor = False
        '
        'chkTableService
        '
        Me.chkTableService.AutoSize = True
        Me.chkTableService.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkTableService.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTableService.Location = New System.Drawing.Point(32, 28)
        Me.chkTableService.Name = "chkTableService"
        Me.chkTableService.Size = New System.Drawing.Size(161, 23)
        Me.chkTableService.TabIndex = 39
        Me.chkTableService.Text = "使用後結帳作業"
        Me.chkTableService.UseVisualStyleBackColor = False
        '
        'cmdSetParam
        '
        Me.cmdSetParam.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSetParam.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSetParam.Location = New System.Drawing.Point(179, 540)
        Me.cmdSetParam.Name = "cmdSetParam"
        Me.cmdSetParam.Size = New System.Drawing.Size(142, 46)
        Me.cmdSetParam.TabIndex = 19
        Me.cmdSetParam.Tag = "BK0201"
        Me.cmdSetParam.Text = "作業參數檔維護"
        Me.cmdSetParam.UseVisualStyleBackColor = False
        '
        'chkShiftReportByPOSID
        '
        Me.chkShiftReportByPOSID.AutoSize = True
        Me.chkShiftReportByPOSID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkShiftReportByPOSID.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShiftReportByPOSID.Location = New System.Drawing.Point(32, 319)
        Me.chkShiftReportByPOSID.Name = "chkShiftReportByPOSID"
        Me.chkShiftReportByPOSID.Size = New System.Drawing.Size(237, 23)
        Me.chkShiftReportByPOSID.TabIndex = 58
        Me.chkShiftReportByPOSID.Text = "依照工作站代號分別交班"
        Me.chkShiftReportByPOSID.UseVisualStyleBackColor = False
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, True)
        '
        'fmAPMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1012, 702)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmAPMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "系統主選單"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage.ResumeLayout(False)
        Me.pag0.ResumeLayout(False)
        Me.pnlVIP.ResumeLayout(False)
        Me.pnlVIP.PerformLayout()
        Me.pnlPunchCard.ResumeLayout(False)
        Me.pnlPunchCard.PerformLayout()
        Me.pnlSys.ResumeLayout(False)
        Me.pnlSys.PerformLayout()
        Me.pnl03.ResumeLayout(False)
        Me.pnl03.PerformLayout()
        Me.pnlPO.ResumeLayout(False)
        Me.pnlPO.PerformLayout()
        Me.pnlProd.ResumeLayout(False)
        Me.pnlProd.PerformLayout()
        Me.pnlMAT.ResumeLayout(False)
        Me.pnlMAT.PerformLayout()
        Me.pnl02.ResumeLayout(False)
        Me.pnl02.PerformLayout()
        Me.pnl01.ResumeLayout(False)
        Me.pnl01.PerformLayout()
        CType(Me.fgProc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        CType(Me.tabPag1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPag1.ResumeLayout(False)
        Me.pag11.ResumeLayout(False)
        Me.pag11.PerformLayout()
        Me.pag12.ResumeLayout(False)
        Me.pag12.PerformLayout()
        Me.pnlEDC.ResumeLayout(False)
        Me.pnlEDC.PerformLayout()
        Me.pag13.ResumeLayout(False)
        Me.pag2.ResumeLayout(False)
        Me.pag2.PerformLayout()
        Me.pag3.ResumeLayout(False)
        CType(Me.tabParam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabParam.ResumeLayout(False)
        Me.pagParam0.ResumeLayout(False)
        Me.pagParam0.PerformLayout()
        Me.pagParam1.ResumeLayout(False)
        Me.pagParam1.PerformLayout()
        Me.pagParam2.ResumeLayout(False)
        Me.pagParam2.PerformLayout()
        Me.pagParam3.ResumeLayout(False)
        Me.pagParam3.PerformLayout()
        Me.pagParam4.ResumeLayout(False)
        Me.pagParam4.PerformLayout()
        Me.pagParam5.ResumeLayout(False)
        Me.pagParam5.PerformLayout()
        Me.pag4.ResumeLayout(False)
        Me.pag4.PerformLayout()
        Me.pnlXXCode.ResumeLayout(False)
        CType(Me.fgCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag5.ResumeLayout(False)
        CType(Me.tabCustPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCustPage.ResumeLayout(False)
        Me.pagCustAVM.ResumeLayout(False)
        Me.pagCustAVM.PerformLayout()
        Me.pag6.ResumeLayout(False)
        Me.pag6.PerformLayout()
        Me.pnlInvSet.ResumeLayout(False)
        Me.pnlInvSet.PerformLayout()
        Me.pagSys.ResumeLayout(False)
        Me.pagSys.PerformLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
