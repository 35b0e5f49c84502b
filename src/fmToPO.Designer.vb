<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmToPO
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmToPO))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.TabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtShipAddr2 = New System.Windows.Forms.TextBox()
        Me.txtShipAddr1 = New System.Windows.Forms.TextBox()
        Me.txtShipZIP = New System.Windows.Forms.TextBox()
        Me.cmdRemark = New System.Windows.Forms.Button()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.cmdQryCust = New System.Windows.Forms.Button()
        Me.cmdPayedAmt = New System.Windows.Forms.Button()
        Me.txtPayedAmt = New System.Windows.Forms.TextBox()
        Me.cmdShipAddr = New System.Windows.Forms.Button()
        Me.txtShipAddr = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdTEL1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdTEL2 = New System.Windows.Forms.Button()
        Me.cmdCustName = New System.Windows.Forms.Button()
        Me.cmdVIPNo = New System.Windows.Forms.Button()
        Me.cmdShipTerm = New System.Windows.Forms.Button()
        Me.cmdlShipTime = New System.Windows.Forms.Button()
        Me.cmdShipDate = New System.Windows.Forms.Button()
        Me.txtTEL2 = New System.Windows.Forms.TextBox()
        Me.txtTEL1 = New System.Windows.Forms.TextBox()
        Me.txtShipTerm = New System.Windows.Forms.TextBox()
        Me.txtShipTime = New System.Windows.Forms.TextBox()
        Me.txtCustName = New System.Windows.Forms.TextBox()
        Me.txtVIPNo = New System.Windows.Forms.TextBox()
        Me.txtShipDate = New System.Windows.Forms.TextBox()
        Me.lblShipDate = New System.Windows.Forms.Label()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlAddr = New System.Windows.Forms.Panel()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage.SuspendLayout()
        Me.pag1.SuspendLayout()
        Me.pag2.SuspendLayout()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAddr.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 464)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(708, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdExit.Location = New System.Drawing.Point(601, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(77, 32)
        Me.cmdExit.TabIndex = 13
        Me.cmdExit.Text = "取消"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(124, 2)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(458, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(4, 7)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(113, 25)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblDate)
        Me.pnlTop.Controls.Add(Me.lblProgID)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(708, 40)
        Me.pnlTop.TabIndex = 2
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDate.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(543, 7)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(125, 26)
        Me.lblDate.TabIndex = 2
        Me.lblDate.Text = "2014-09-11"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProgID
        '
        Me.lblProgID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblProgID.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgID.Location = New System.Drawing.Point(12, 9)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(110, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "lblProgID"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(184, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "轉訂單作業"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.TabPage)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(708, 465)
        Me.pnlMain.TabIndex = 3
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.pag1)
        Me.TabPage.Controls.Add(Me.pag2)
        Me.TabPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage.Location = New System.Drawing.Point(0, 0)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.Size = New System.Drawing.Size(708, 465)
        Me.TabPage.TabIndex = 3
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = CType(7, C1.Win.C1Command.TabStyleEnum)
        Me.TabPage.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Blue
        Me.TabPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Blue
        '
        'pag1
        '
        Me.pag1.Controls.Add(Me.cmdQryCust)
        Me.pag1.Controls.Add(Me.pnlAddr)
        Me.pag1.Controls.Add(Me.cmdOK)
        Me.pag1.Controls.Add(Me.cmdPayedAmt)
        Me.pag1.Controls.Add(Me.txtRemark)
        Me.pag1.Controls.Add(Me.txtPayedAmt)
        Me.pag1.Controls.Add(Me.cmdRemark)
        Me.pag1.Controls.Add(Me.cmdTEL1)
        Me.pag1.Controls.Add(Me.Label1)
        Me.pag1.Controls.Add(Me.cmdTEL2)
        Me.pag1.Controls.Add(Me.cmdCustName)
        Me.pag1.Controls.Add(Me.cmdVIPNo)
        Me.pag1.Controls.Add(Me.cmdShipTerm)
        Me.pag1.Controls.Add(Me.cmdlShipTime)
        Me.pag1.Controls.Add(Me.cmdShipDate)
        Me.pag1.Controls.Add(Me.txtTEL2)
        Me.pag1.Controls.Add(Me.txtTEL1)
        Me.pag1.Controls.Add(Me.txtShipTerm)
        Me.pag1.Controls.Add(Me.txtShipTime)
        Me.pag1.Controls.Add(Me.txtCustName)
        Me.pag1.Controls.Add(Me.txtVIPNo)
        Me.pag1.Controls.Add(Me.txtShipDate)
        Me.pag1.Controls.Add(Me.lblShipDate)
        Me.pag1.Location = New System.Drawing.Point(1, 35)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(706, 429)
        Me.pag1.TabIndex = 0
        Me.pag1.Text = "訂單"
        '
        'txtShipAddr2
        '
        Me.txtShipAddr2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipAddr2.Location = New System.Drawing.Point(223, 20)
        Me.txtShipAddr2.Name = "txtShipAddr2"
        Me.txtShipAddr2.Size = New System.Drawing.Size(65, 28)
        Me.txtShipAddr2.TabIndex = 86
        Me.txtShipAddr2.TabStop = False
        Me.txtShipAddr2.Text = "台南市"
        '
        'txtShipAddr1
        '
        Me.txtShipAddr1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipAddr1.Location = New System.Drawing.Point(157, 20)
        Me.txtShipAddr1.Name = "txtShipAddr1"
        Me.txtShipAddr1.Size = New System.Drawing.Size(65, 28)
        Me.txtShipAddr1.TabIndex = 85
        Me.txtShipAddr1.TabStop = False
        Me.txtShipAddr1.Text = "台南市"
        '
        'txtShipZIP
        '
        Me.txtShipZIP.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipZIP.Location = New System.Drawing.Point(106, 20)
        Me.txtShipZIP.Name = "txtShipZIP"
        Me.txtShipZIP.Size = New System.Drawing.Size(47, 28)
        Me.txtShipZIP.TabIndex = 84
        '
        'cmdRemark
        '
        Me.cmdRemark.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdRemark.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdRemark.Location = New System.Drawing.Point(200, 170)
        Me.cmdRemark.Name = "cmdRemark"
        Me.cmdRemark.Size = New System.Drawing.Size(96, 35)
        Me.cmdRemark.TabIndex = 83
        Me.cmdRemark.Text = "備註說明"
        Me.cmdRemark.UseVisualStyleBackColor = False
        '
        'txtRemark
        '
        Me.txtRemark.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtRemark.Location = New System.Drawing.Point(300, 177)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(378, 28)
        Me.txtRemark.TabIndex = 82
        '
        'cmdQryCust
        '
        Me.cmdQryCust.BackColor = System.Drawing.Color.Orange
        Me.cmdQryCust.Location = New System.Drawing.Point(534, 69)
        Me.cmdQryCust.Name = "cmdQryCust"
        Me.cmdQryCust.Size = New System.Drawing.Size(104, 46)
        Me.cmdQryCust.TabIndex = 80
        Me.cmdQryCust.Text = "查詢會員"
        Me.cmdQryCust.UseVisualStyleBackColor = False
        '
        'cmdPayedAmt
        '
        Me.cmdPayedAmt.BackColor = System.Drawing.Color.AntiqueWhite
        Me.cmdPayedAmt.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdPayedAmt.Location = New System.Drawing.Point(9, 170)
        Me.cmdPayedAmt.Name = "cmdPayedAmt"
        Me.cmdPayedAmt.Size = New System.Drawing.Size(96, 35)
        Me.cmdPayedAmt.TabIndex = 79
        Me.cmdPayedAmt.Text = "訂金"
        Me.cmdPayedAmt.UseVisualStyleBackColor = False
        '
        'txtPayedAmt
        '
        Me.txtPayedAmt.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtPayedAmt.Location = New System.Drawing.Point(109, 177)
        Me.txtPayedAmt.Name = "txtPayedAmt"
        Me.txtPayedAmt.Size = New System.Drawing.Size(65, 28)
        Me.txtPayedAmt.TabIndex = 78
        Me.txtPayedAmt.Text = "100"
        Me.txtPayedAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdShipAddr
        '
        Me.cmdShipAddr.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdShipAddr.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdShipAddr.Location = New System.Drawing.Point(6, 13)
        Me.cmdShipAddr.Name = "cmdShipAddr"
        Me.cmdShipAddr.Size = New System.Drawing.Size(96, 35)
        Me.cmdShipAddr.TabIndex = 77
        Me.cmdShipAddr.Text = "收貨地址"
        Me.cmdShipAddr.UseVisualStyleBackColor = False
        '
        'txtShipAddr
        '
        Me.txtShipAddr.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipAddr.Location = New System.Drawing.Point(294, 20)
        Me.txtShipAddr.Name = "txtShipAddr"
        Me.txtShipAddr.Size = New System.Drawing.Size(383, 28)
        Me.txtShipAddr.TabIndex = 75
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdOK.Location = New System.Drawing.Point(556, 314)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(104, 46)
        Me.cmdOK.TabIndex = 58
        Me.cmdOK.Text = "確定"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdTEL1
        '
        Me.cmdTEL1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdTEL1.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdTEL1.Location = New System.Drawing.Point(241, 126)
        Me.cmdTEL1.Name = "cmdTEL1"
        Me.cmdTEL1.Size = New System.Drawing.Size(96, 35)
        Me.cmdTEL1.TabIndex = 57
        Me.cmdTEL1.Text = "電話"
        Me.cmdTEL1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(483, 211)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 17)
        Me.Label1.TabIndex = 56
        '
        'cmdTEL2
        '
        Me.cmdTEL2.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdTEL2.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdTEL2.Location = New System.Drawing.Point(9, 125)
        Me.cmdTEL2.Name = "cmdTEL2"
        Me.cmdTEL2.Size = New System.Drawing.Size(96, 35)
        Me.cmdTEL2.TabIndex = 54
        Me.cmdTEL2.Text = "手機"
        Me.cmdTEL2.UseVisualStyleBackColor = False
        '
        'cmdCustName
        '
        Me.cmdCustName.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdCustName.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdCustName.Location = New System.Drawing.Point(9, 75)
        Me.cmdCustName.Name = "cmdCustName"
        Me.cmdCustName.Size = New System.Drawing.Size(96, 35)
        Me.cmdCustName.TabIndex = 53
        Me.cmdCustName.Text = "客戶名稱"
        Me.cmdCustName.UseVisualStyleBackColor = False
        '
        'cmdVIPNo
        '
        Me.cmdVIPNo.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdVIPNo.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdVIPNo.Location = New System.Drawing.Point(266, 75)
        Me.cmdVIPNo.Name = "cmdVIPNo"
        Me.cmdVIPNo.Size = New System.Drawing.Size(96, 35)
        Me.cmdVIPNo.TabIndex = 50
        Me.cmdVIPNo.Text = "會員編號"
        Me.cmdVIPNo.UseVisualStyleBackColor = False
        '
        'cmdShipTerm
        '
        Me.cmdShipTerm.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdShipTerm.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdShipTerm.Location = New System.Drawing.Point(456, 20)
        Me.cmdShipTerm.Name = "cmdShipTerm"
        Me.cmdShipTerm.Size = New System.Drawing.Size(96, 35)
        Me.cmdShipTerm.TabIndex = 49
        Me.cmdShipTerm.Text = "交貨方式"
        Me.cmdShipTerm.UseVisualStyleBackColor = False
        '
        'cmdlShipTime
        '
        Me.cmdlShipTime.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdlShipTime.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdlShipTime.Location = New System.Drawing.Point(234, 19)
        Me.cmdlShipTime.Name = "cmdlShipTime"
        Me.cmdlShipTime.Size = New System.Drawing.Size(96, 34)
        Me.cmdlShipTime.TabIndex = 48
        Me.cmdlShipTime.Text = "交貨時間"
        Me.cmdlShipTime.UseVisualStyleBackColor = False
        '
        'cmdShipDate
        '
        Me.cmdShipDate.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdShipDate.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdShipDate.Location = New System.Drawing.Point(10, 19)
        Me.cmdShipDate.Name = "cmdShipDate"
        Me.cmdShipDate.Size = New System.Drawing.Size(96, 34)
        Me.cmdShipDate.TabIndex = 47
        Me.cmdShipDate.Text = "交貨日期"
        Me.cmdShipDate.UseVisualStyleBackColor = False
        '
        'txtTEL2
        '
        Me.txtTEL2.BackColor = System.Drawing.Color.White
        Me.txtTEL2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtTEL2.Location = New System.Drawing.Point(109, 129)
        Me.txtTEL2.Name = "txtTEL2"
        Me.txtTEL2.ReadOnly = True
        Me.txtTEL2.Size = New System.Drawing.Size(115, 28)
        Me.txtTEL2.TabIndex = 39
        Me.txtTEL2.Text = "0900000000"
        Me.txtTEL2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTEL1
        '
        Me.txtTEL1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtTEL1.Location = New System.Drawing.Point(341, 130)
        Me.txtTEL1.Name = "txtTEL1"
        Me.txtTEL1.Size = New System.Drawing.Size(116, 28)
        Me.txtTEL1.TabIndex = 38
        Me.txtTEL1.Text = "0200000000"
        Me.txtTEL1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtShipTerm
        '
        Me.txtShipTerm.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTerm.Location = New System.Drawing.Point(556, 24)
        Me.txtShipTerm.Name = "txtShipTerm"
        Me.txtShipTerm.Size = New System.Drawing.Size(82, 28)
        Me.txtShipTerm.TabIndex = 35
        '
        'txtShipTime
        '
        Me.txtShipTime.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTime.Location = New System.Drawing.Point(334, 23)
        Me.txtShipTime.Name = "txtShipTime"
        Me.txtShipTime.Size = New System.Drawing.Size(104, 28)
        Me.txtShipTime.TabIndex = 34
        '
        'txtCustName
        '
        Me.txtCustName.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtCustName.Location = New System.Drawing.Point(109, 79)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.Size = New System.Drawing.Size(135, 28)
        Me.txtCustName.TabIndex = 37
        '
        'txtVIPNo
        '
        Me.txtVIPNo.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtVIPNo.Location = New System.Drawing.Point(366, 80)
        Me.txtVIPNo.Name = "txtVIPNo"
        Me.txtVIPNo.Size = New System.Drawing.Size(117, 28)
        Me.txtVIPNo.TabIndex = 36
        Me.txtVIPNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtShipDate
        '
        Me.txtShipDate.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipDate.Location = New System.Drawing.Point(110, 23)
        Me.txtShipDate.Name = "txtShipDate"
        Me.txtShipDate.Size = New System.Drawing.Size(104, 28)
        Me.txtShipDate.TabIndex = 33
        '
        'lblShipDate
        '
        Me.lblShipDate.AutoSize = True
        Me.lblShipDate.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipDate.ForeColor = System.Drawing.Color.Blue
        Me.lblShipDate.Location = New System.Drawing.Point(524, 201)
        Me.lblShipDate.Name = "lblShipDate"
        Me.lblShipDate.Size = New System.Drawing.Size(0, 17)
        Me.lblShipDate.TabIndex = 40
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.fgList)
        Me.pag2.Location = New System.Drawing.Point(1, 35)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(706, 429)
        Me.pag2.TabIndex = 1
        Me.pag2.Text = "設定"
        '
        'fgList
        '
        Me.fgList.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgList.ExtendLastCol = True
        Me.fgList.FixedCols = 0
        Me.fgList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgList.Location = New System.Drawing.Point(231, 237)
        Me.fgList.Name = "fgList"
        Me.fgList.NodeClosedPicture = Nothing
        Me.fgList.NodeOpenPicture = Nothing
        Me.fgList.OutlineCol = -1
        Me.fgList.RowHeightMin = 30
        Me.fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgList.Size = New System.Drawing.Size(125, 61)
        Me.fgList.StyleInfo = resources.GetString("fgList.StyleInfo")
        Me.fgList.TabIndex = 22
        Me.fgList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgList.Visible = False
        Me.fgList.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.Enabled = False
        Me.C1SizerLight1.ResizeFonts = False
        '
        'pnlAddr
        '
        Me.pnlAddr.Controls.Add(Me.txtShipZIP)
        Me.pnlAddr.Controls.Add(Me.txtShipAddr)
        Me.pnlAddr.Controls.Add(Me.cmdShipAddr)
        Me.pnlAddr.Controls.Add(Me.txtShipAddr2)
        Me.pnlAddr.Controls.Add(Me.txtShipAddr1)
        Me.pnlAddr.Location = New System.Drawing.Point(10, 221)
        Me.pnlAddr.Name = "pnlAddr"
        Me.pnlAddr.Size = New System.Drawing.Size(684, 70)
        Me.pnlAddr.TabIndex = 87
        '
        'fmToPO
        '
        Me.C1SizerLight1.SetAutoResize(Me, False)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(708, 505)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmToPO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmToPO"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage.ResumeLayout(False)
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        Me.pag2.ResumeLayout(False)
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAddr.ResumeLayout(False)
        Me.pnlAddr.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblProgID As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pag1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txtTEL2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTEL1 As System.Windows.Forms.TextBox
    Friend WithEvents txtShipTerm As System.Windows.Forms.TextBox
    Friend WithEvents txtShipTime As System.Windows.Forms.TextBox
    Friend WithEvents txtCustName As System.Windows.Forms.TextBox
    Friend WithEvents txtVIPNo As System.Windows.Forms.TextBox
    Friend WithEvents txtShipDate As System.Windows.Forms.TextBox
    Friend WithEvents lblShipDate As System.Windows.Forms.Label
    Friend WithEvents cmdShipDate As System.Windows.Forms.Button
    Friend WithEvents cmdTEL1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdTEL2 As System.Windows.Forms.Button
    Friend WithEvents cmdCustName As System.Windows.Forms.Button
    Friend WithEvents cmdVIPNo As System.Windows.Forms.Button
    Friend WithEvents cmdShipTerm As System.Windows.Forms.Button
    Friend WithEvents cmdlShipTime As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdShipAddr As System.Windows.Forms.Button
    Friend WithEvents txtShipAddr As System.Windows.Forms.TextBox
    Friend WithEvents fgList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdPayedAmt As System.Windows.Forms.Button
    Friend WithEvents txtPayedAmt As System.Windows.Forms.TextBox
    Friend WithEvents cmdQryCust As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents txtShipAddr2 As System.Windows.Forms.TextBox
    Friend WithEvents txtShipAddr1 As System.Windows.Forms.TextBox
    Friend WithEvents txtShipZIP As System.Windows.Forms.TextBox
    Friend WithEvents cmdRemark As System.Windows.Forms.Button
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents pnlAddr As System.Windows.Forms.Panel
End Class
