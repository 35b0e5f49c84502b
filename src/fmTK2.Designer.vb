<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmTK2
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

    '注意:  以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmTK2))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.TabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkTrimLastDigit = New System.Windows.Forms.CheckBox()
        Me.txtTKCount = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTKCust = New System.Windows.Forms.TextBox()
        Me.txtTKAmt = New System.Windows.Forms.TextBox()
        Me.txtTKPrice = New System.Windows.Forms.TextBox()
        Me.txtTKValidDate = New System.Windows.Forms.TextBox()
        Me.txtTKDateS = New System.Windows.Forms.TextBox()
        Me.txtTKNoE = New System.Windows.Forms.TextBox()
        Me.txtTKNoB = New System.Windows.Forms.TextBox()
        Me.txtMonth = New System.Windows.Forms.Button()
        Me.cmdCust = New System.Windows.Forms.Button()
        Me.cmdYear = New System.Windows.Forms.Button()
        Me.cmdTKValidDate = New System.Windows.Forms.Button()
        Me.cmdTKDateS = New System.Windows.Forms.Button()
        Me.cmdSTKNoE = New System.Windows.Forms.Button()
        Me.cmdTKNoB = New System.Windows.Forms.Button()
        Me.txtTKType = New System.Windows.Forms.TextBox()
        Me.txtTKDscp = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdExec = New System.Windows.Forms.Button()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtTKCount_1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.fgTK = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdPrintET = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdUse = New System.Windows.Forms.Button()
        Me.cmdDelET = New System.Windows.Forms.Button()
        Me.cmdPrintCGCU = New System.Windows.Forms.Button()
        Me.txtTKNoB_1 = New System.Windows.Forms.TextBox()
        Me.txtTKDateU = New System.Windows.Forms.TextBox()
        Me.cmdInputTKCount = New System.Windows.Forms.Button()
        Me.cmdTKNoB_1 = New System.Windows.Forms.Button()
        Me.cmdTKDateU = New System.Windows.Forms.Button()
        Me.txtTKType2 = New System.Windows.Forms.TextBox()
        Me.txtTKDscp2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.fgErrTK = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage.SuspendLayout()
        Me.pag1.SuspendLayout()
        Me.pag2.SuspendLayout()
        CType(Me.fgTK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgErrTK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag3.SuspendLayout()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 529)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(792, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(117, 4)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(546, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(12, 10)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(98, 26)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(680, 1)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(108, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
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
        Me.pnlTop.Size = New System.Drawing.Size(792, 40)
        Me.pnlTop.TabIndex = 2
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDate.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(643, 6)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(146, 26)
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
        Me.lblProgID.Text = "TK2"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(250, 1)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "票券連線作業"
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
        Me.pnlMain.Size = New System.Drawing.Size(792, 530)
        Me.pnlMain.TabIndex = 3
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.pag1)
        Me.TabPage.Controls.Add(Me.pag2)
        Me.TabPage.Controls.Add(Me.pag3)
        Me.TabPage.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage.ItemSize = New System.Drawing.Size(120, 36)
        Me.TabPage.Location = New System.Drawing.Point(2, 2)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.SelectedIndex = 2
        Me.TabPage.Size = New System.Drawing.Size(787, 480)
        Me.TabPage.TabIndex = 3
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007Document
        Me.TabPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Silver
        '
        'pag1
        '
        Me.pag1.BackColor = System.Drawing.Color.White
        Me.pag1.CaptionText = "TabPage1"
        Me.pag1.Controls.Add(Me.chkTrimLastDigit)
        Me.pag1.Controls.Add(Me.txtTKCount)
        Me.pag1.Controls.Add(Me.Label6)
        Me.pag1.Controls.Add(Me.txtTKCust)
        Me.pag1.Controls.Add(Me.txtTKAmt)
        Me.pag1.Controls.Add(Me.txtTKPrice)
        Me.pag1.Controls.Add(Me.txtTKValidDate)
        Me.pag1.Controls.Add(Me.txtTKDateS)
        Me.pag1.Controls.Add(Me.txtTKNoE)
        Me.pag1.Controls.Add(Me.txtTKNoB)
        Me.pag1.Controls.Add(Me.txtMonth)
        Me.pag1.Controls.Add(Me.cmdCust)
        Me.pag1.Controls.Add(Me.cmdYear)
        Me.pag1.Controls.Add(Me.cmdTKValidDate)
        Me.pag1.Controls.Add(Me.cmdTKDateS)
        Me.pag1.Controls.Add(Me.cmdSTKNoE)
        Me.pag1.Controls.Add(Me.cmdTKNoB)
        Me.pag1.Controls.Add(Me.txtTKType)
        Me.pag1.Controls.Add(Me.txtTKDscp)
        Me.pag1.Controls.Add(Me.Label3)
        Me.pag1.Controls.Add(Me.Label2)
        Me.pag1.Controls.Add(Me.Label1)
        Me.pag1.Controls.Add(Me.cmdExec)
        Me.pag1.Location = New System.Drawing.Point(1, 39)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(785, 440)
        Me.pag1.TabIndex = 0
        Me.pag1.Text = "票券售出"
        '
        'chkTrimLastDigit
        '
        Me.chkTrimLastDigit.AutoSize = True
        Me.chkTrimLastDigit.Location = New System.Drawing.Point(161, 319)
        Me.chkTrimLastDigit.Name = "chkTrimLastDigit"
        Me.chkTrimLastDigit.Size = New System.Drawing.Size(108, 23)
        Me.chkTrimLastDigit.TabIndex = 55
        Me.chkTrimLastDigit.Text = "條碼去尾碼"
        Me.chkTrimLastDigit.UseVisualStyleBackColor = True
        '
        'txtTKCount
        '
        Me.txtTKCount.BackColor = System.Drawing.Color.White
        Me.txtTKCount.Enabled = False
        Me.txtTKCount.Location = New System.Drawing.Point(693, 107)
        Me.txtTKCount.Name = "txtTKCount"
        Me.txtTKCount.ReadOnly = True
        Me.txtTKCount.Size = New System.Drawing.Size(46, 27)
        Me.txtTKCount.TabIndex = 54
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(622, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 26)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "張數"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTKCust
        '
        Me.txtTKCust.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTKCust.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTKCust.Location = New System.Drawing.Point(151, 271)
        Me.txtTKCust.Name = "txtTKCust"
        Me.txtTKCust.ReadOnly = True
        Me.txtTKCust.Size = New System.Drawing.Size(298, 29)
        Me.txtTKCust.TabIndex = 44
        '
        'txtTKAmt
        '
        Me.txtTKAmt.BackColor = System.Drawing.Color.White
        Me.txtTKAmt.Enabled = False
        Me.txtTKAmt.Location = New System.Drawing.Point(297, 208)
        Me.txtTKAmt.Name = "txtTKAmt"
        Me.txtTKAmt.ReadOnly = True
        Me.txtTKAmt.Size = New System.Drawing.Size(109, 27)
        Me.txtTKAmt.TabIndex = 43
        '
        'txtTKPrice
        '
        Me.txtTKPrice.BackColor = System.Drawing.Color.White
        Me.txtTKPrice.Enabled = False
        Me.txtTKPrice.Location = New System.Drawing.Point(151, 208)
        Me.txtTKPrice.Name = "txtTKPrice"
        Me.txtTKPrice.ReadOnly = True
        Me.txtTKPrice.Size = New System.Drawing.Size(75, 27)
        Me.txtTKPrice.TabIndex = 42
        '
        'txtTKValidDate
        '
        Me.txtTKValidDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTKValidDate.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTKValidDate.Location = New System.Drawing.Point(446, 161)
        Me.txtTKValidDate.Name = "txtTKValidDate"
        Me.txtTKValidDate.ReadOnly = True
        Me.txtTKValidDate.Size = New System.Drawing.Size(160, 29)
        Me.txtTKValidDate.TabIndex = 41
        '
        'txtTKDateS
        '
        Me.txtTKDateS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTKDateS.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTKDateS.Location = New System.Drawing.Point(151, 161)
        Me.txtTKDateS.Name = "txtTKDateS"
        Me.txtTKDateS.ReadOnly = True
        Me.txtTKDateS.Size = New System.Drawing.Size(160, 29)
        Me.txtTKDateS.TabIndex = 40
        '
        'txtTKNoE
        '
        Me.txtTKNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTKNoE.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTKNoE.Location = New System.Drawing.Point(446, 106)
        Me.txtTKNoE.Name = "txtTKNoE"
        Me.txtTKNoE.ReadOnly = True
        Me.txtTKNoE.Size = New System.Drawing.Size(160, 29)
        Me.txtTKNoE.TabIndex = 39
        '
        'txtTKNoB
        '
        Me.txtTKNoB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTKNoB.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTKNoB.Location = New System.Drawing.Point(151, 106)
        Me.txtTKNoB.Name = "txtTKNoB"
        Me.txtTKNoB.ReadOnly = True
        Me.txtTKNoB.Size = New System.Drawing.Size(160, 29)
        Me.txtTKNoB.TabIndex = 38
        '
        'txtMonth
        '
        Me.txtMonth.BackColor = System.Drawing.SystemColors.Control
        Me.txtMonth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtMonth.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtMonth.Location = New System.Drawing.Point(625, 209)
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.Size = New System.Drawing.Size(64, 36)
        Me.txtMonth.TabIndex = 37
        Me.txtMonth.Text = "一月"
        Me.txtMonth.UseVisualStyleBackColor = False
        '
        'cmdCust
        '
        Me.cmdCust.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCust.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCust.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCust.Location = New System.Drawing.Point(22, 264)
        Me.cmdCust.Name = "cmdCust"
        Me.cmdCust.Size = New System.Drawing.Size(123, 36)
        Me.cmdCust.TabIndex = 36
        Me.cmdCust.Text = "客戶備註"
        Me.cmdCust.UseVisualStyleBackColor = False
        '
        'cmdYear
        '
        Me.cmdYear.BackColor = System.Drawing.SystemColors.Control
        Me.cmdYear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdYear.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdYear.Location = New System.Drawing.Point(625, 161)
        Me.cmdYear.Name = "cmdYear"
        Me.cmdYear.Size = New System.Drawing.Size(64, 36)
        Me.cmdYear.TabIndex = 35
        Me.cmdYear.Text = "一年"
        Me.cmdYear.UseVisualStyleBackColor = False
        '
        'cmdTKValidDate
        '
        Me.cmdTKValidDate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTKValidDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTKValidDate.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTKValidDate.Location = New System.Drawing.Point(317, 154)
        Me.cmdTKValidDate.Name = "cmdTKValidDate"
        Me.cmdTKValidDate.Size = New System.Drawing.Size(123, 36)
        Me.cmdTKValidDate.TabIndex = 34
        Me.cmdTKValidDate.Text = "有效期限"
        Me.cmdTKValidDate.UseVisualStyleBackColor = False
        '
        'cmdTKDateS
        '
        Me.cmdTKDateS.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTKDateS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTKDateS.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTKDateS.Location = New System.Drawing.Point(22, 154)
        Me.cmdTKDateS.Name = "cmdTKDateS"
        Me.cmdTKDateS.Size = New System.Drawing.Size(123, 36)
        Me.cmdTKDateS.TabIndex = 33
        Me.cmdTKDateS.Text = "售出日"
        Me.cmdTKDateS.UseVisualStyleBackColor = False
        '
        'cmdSTKNoE
        '
        Me.cmdSTKNoE.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSTKNoE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSTKNoE.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSTKNoE.Location = New System.Drawing.Point(317, 102)
        Me.cmdSTKNoE.Name = "cmdSTKNoE"
        Me.cmdSTKNoE.Size = New System.Drawing.Size(123, 36)
        Me.cmdSTKNoE.TabIndex = 32
        Me.cmdSTKNoE.Text = "票券迄號"
        Me.cmdSTKNoE.UseVisualStyleBackColor = False
        '
        'cmdTKNoB
        '
        Me.cmdTKNoB.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTKNoB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTKNoB.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTKNoB.Location = New System.Drawing.Point(22, 102)
        Me.cmdTKNoB.Name = "cmdTKNoB"
        Me.cmdTKNoB.Size = New System.Drawing.Size(123, 36)
        Me.cmdTKNoB.TabIndex = 31
        Me.cmdTKNoB.Text = "票券起號"
        Me.cmdTKNoB.UseVisualStyleBackColor = False
        '
        'txtTKType
        '
        Me.txtTKType.BackColor = System.Drawing.Color.White
        Me.txtTKType.Enabled = False
        Me.txtTKType.Location = New System.Drawing.Point(111, 41)
        Me.txtTKType.Name = "txtTKType"
        Me.txtTKType.ReadOnly = True
        Me.txtTKType.Size = New System.Drawing.Size(46, 27)
        Me.txtTKType.TabIndex = 29
        '
        'txtTKDscp
        '
        Me.txtTKDscp.BackColor = System.Drawing.Color.White
        Me.txtTKDscp.Enabled = False
        Me.txtTKDscp.Location = New System.Drawing.Point(163, 41)
        Me.txtTKDscp.Name = "txtTKDscp"
        Me.txtTKDscp.ReadOnly = True
        Me.txtTKDscp.Size = New System.Drawing.Size(182, 27)
        Me.txtTKDscp.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(233, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 26)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "金額"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(88, 209)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 26)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "單價"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 26)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "餐券別"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExec
        '
        Me.cmdExec.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExec.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdExec.Location = New System.Drawing.Point(556, 350)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.Size = New System.Drawing.Size(133, 46)
        Me.cmdExec.TabIndex = 23
        Me.cmdExec.Text = "確認"
        Me.cmdExec.UseVisualStyleBackColor = False
        '
        'pag2
        '
        Me.pag2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pag2.Controls.Add(Me.txtTKCount_1)
        Me.pag2.Controls.Add(Me.Label5)
        Me.pag2.Controls.Add(Me.fgTK)
        Me.pag2.Controls.Add(Me.cmdPrintET)
        Me.pag2.Controls.Add(Me.cmdPrint)
        Me.pag2.Controls.Add(Me.cmdUse)
        Me.pag2.Controls.Add(Me.cmdDelET)
        Me.pag2.Controls.Add(Me.cmdPrintCGCU)
        Me.pag2.Controls.Add(Me.txtTKNoB_1)
        Me.pag2.Controls.Add(Me.txtTKDateU)
        Me.pag2.Controls.Add(Me.cmdInputTKCount)
        Me.pag2.Controls.Add(Me.cmdTKNoB_1)
        Me.pag2.Controls.Add(Me.cmdTKDateU)
        Me.pag2.Controls.Add(Me.txtTKType2)
        Me.pag2.Controls.Add(Me.txtTKDscp2)
        Me.pag2.Controls.Add(Me.Label4)
        Me.pag2.Controls.Add(Me.fgErrTK)
        Me.pag2.Location = New System.Drawing.Point(1, 39)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(785, 440)
        Me.pag2.TabIndex = 1
        Me.pag2.Text = "票券回收"
        '
        'txtTKCount_1
        '
        Me.txtTKCount_1.BackColor = System.Drawing.Color.White
        Me.txtTKCount_1.Enabled = False
        Me.txtTKCount_1.Location = New System.Drawing.Point(534, 186)
        Me.txtTKCount_1.Name = "txtTKCount_1"
        Me.txtTKCount_1.ReadOnly = True
        Me.txtTKCount_1.Size = New System.Drawing.Size(46, 27)
        Me.txtTKCount_1.TabIndex = 52
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(449, 187)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 26)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "張數"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fgTK
        '
        Me.fgTK.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgTK.ExtendLastCol = True
        Me.fgTK.FixedCols = 0
        Me.fgTK.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgTK.Location = New System.Drawing.Point(34, 187)
        Me.fgTK.Name = "fgTK"
        Me.fgTK.NodeClosedPicture = Nothing
        Me.fgTK.NodeOpenPicture = Nothing
        Me.fgTK.OutlineCol = -1
        Me.fgTK.RowHeightMin = 30
        Me.fgTK.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgTK.Size = New System.Drawing.Size(382, 229)
        Me.fgTK.StyleInfo = resources.GetString("fgTK.StyleInfo")
        Me.fgTK.TabIndex = 22
        Me.fgTK.TreeColor = System.Drawing.Color.DarkGray
        Me.fgTK.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Silver
        '
        'cmdPrintET
        '
        Me.cmdPrintET.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrintET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrintET.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrintET.Location = New System.Drawing.Point(607, 69)
        Me.cmdPrintET.Name = "cmdPrintET"
        Me.cmdPrintET.Size = New System.Drawing.Size(158, 36)
        Me.cmdPrintET.TabIndex = 50
        Me.cmdPrintET.Text = "當日抵用明細表"
        Me.cmdPrintET.UseVisualStyleBackColor = False
        Me.cmdPrintET.Visible = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrint.Location = New System.Drawing.Point(437, 331)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(113, 36)
        Me.cmdPrint.TabIndex = 49
        Me.cmdPrint.Text = "印出錯誤表"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdUse
        '
        Me.cmdUse.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUse.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdUse.Location = New System.Drawing.Point(607, 303)
        Me.cmdUse.Name = "cmdUse"
        Me.cmdUse.Size = New System.Drawing.Size(112, 36)
        Me.cmdUse.TabIndex = 48
        Me.cmdUse.Text = "回收"
        Me.cmdUse.UseVisualStyleBackColor = False
        '
        'cmdDelET
        '
        Me.cmdDelET.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelET.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDelET.Location = New System.Drawing.Point(437, 270)
        Me.cmdDelET.Name = "cmdDelET"
        Me.cmdDelET.Size = New System.Drawing.Size(110, 36)
        Me.cmdDelET.TabIndex = 47
        Me.cmdDelET.Text = "刪除券號"
        Me.cmdDelET.UseVisualStyleBackColor = False
        '
        'cmdPrintCGCU
        '
        Me.cmdPrintCGCU.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrintCGCU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrintCGCU.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrintCGCU.Location = New System.Drawing.Point(607, 123)
        Me.cmdPrintCGCU.Name = "cmdPrintCGCU"
        Me.cmdPrintCGCU.Size = New System.Drawing.Size(158, 36)
        Me.cmdPrintCGCU.TabIndex = 46
        Me.cmdPrintCGCU.Text = "當日票券明細表"
        Me.cmdPrintCGCU.UseVisualStyleBackColor = False
        '
        'txtTKNoB_1
        '
        Me.txtTKNoB_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTKNoB_1.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTKNoB_1.Location = New System.Drawing.Point(177, 139)
        Me.txtTKNoB_1.Name = "txtTKNoB_1"
        Me.txtTKNoB_1.ReadOnly = True
        Me.txtTKNoB_1.Size = New System.Drawing.Size(160, 29)
        Me.txtTKNoB_1.TabIndex = 45
        '
        'txtTKDateU
        '
        Me.txtTKDateU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTKDateU.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTKDateU.Location = New System.Drawing.Point(177, 84)
        Me.txtTKDateU.Name = "txtTKDateU"
        Me.txtTKDateU.ReadOnly = True
        Me.txtTKDateU.Size = New System.Drawing.Size(160, 29)
        Me.txtTKDateU.TabIndex = 44
        '
        'cmdInputTKCount
        '
        Me.cmdInputTKCount.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInputTKCount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInputTKCount.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdInputTKCount.Location = New System.Drawing.Point(421, 139)
        Me.cmdInputTKCount.Name = "cmdInputTKCount"
        Me.cmdInputTKCount.Size = New System.Drawing.Size(91, 36)
        Me.cmdInputTKCount.TabIndex = 43
        Me.cmdInputTKCount.Text = "張數"
        Me.cmdInputTKCount.UseVisualStyleBackColor = False
        '
        'cmdTKNoB_1
        '
        Me.cmdTKNoB_1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTKNoB_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTKNoB_1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTKNoB_1.Location = New System.Drawing.Point(48, 132)
        Me.cmdTKNoB_1.Name = "cmdTKNoB_1"
        Me.cmdTKNoB_1.Size = New System.Drawing.Size(123, 36)
        Me.cmdTKNoB_1.TabIndex = 42
        Me.cmdTKNoB_1.Text = "票券號"
        Me.cmdTKNoB_1.UseVisualStyleBackColor = False
        '
        'cmdTKDateU
        '
        Me.cmdTKDateU.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTKDateU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTKDateU.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTKDateU.Location = New System.Drawing.Point(48, 80)
        Me.cmdTKDateU.Name = "cmdTKDateU"
        Me.cmdTKDateU.Size = New System.Drawing.Size(123, 36)
        Me.cmdTKDateU.TabIndex = 41
        Me.cmdTKDateU.Text = "回收日"
        Me.cmdTKDateU.UseVisualStyleBackColor = False
        '
        'txtTKType2
        '
        Me.txtTKType2.BackColor = System.Drawing.Color.White
        Me.txtTKType2.Enabled = False
        Me.txtTKType2.Location = New System.Drawing.Point(242, 30)
        Me.txtTKType2.Name = "txtTKType2"
        Me.txtTKType2.ReadOnly = True
        Me.txtTKType2.Size = New System.Drawing.Size(46, 27)
        Me.txtTKType2.TabIndex = 34
        '
        'txtTKDscp2
        '
        Me.txtTKDscp2.BackColor = System.Drawing.Color.White
        Me.txtTKDscp2.Enabled = False
        Me.txtTKDscp2.Location = New System.Drawing.Point(294, 30)
        Me.txtTKDscp2.Name = "txtTKDscp2"
        Me.txtTKDscp2.ReadOnly = True
        Me.txtTKDscp2.Size = New System.Drawing.Size(182, 27)
        Me.txtTKDscp2.TabIndex = 33
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(157, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 26)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "餐券別"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fgErrTK
        '
        Me.fgErrTK.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgErrTK.ExtendLastCol = True
        Me.fgErrTK.FixedCols = 0
        Me.fgErrTK.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgErrTK.Location = New System.Drawing.Point(3, 270)
        Me.fgErrTK.Name = "fgErrTK"
        Me.fgErrTK.NodeClosedPicture = Nothing
        Me.fgErrTK.NodeOpenPicture = Nothing
        Me.fgErrTK.OutlineCol = -1
        Me.fgErrTK.RowHeightMin = 30
        Me.fgErrTK.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgErrTK.Size = New System.Drawing.Size(111, 146)
        Me.fgErrTK.StyleInfo = resources.GetString("fgErrTK.StyleInfo")
        Me.fgErrTK.TabIndex = 23
        Me.fgErrTK.TreeColor = System.Drawing.Color.DarkGray
        Me.fgErrTK.Visible = False
        Me.fgErrTK.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Silver
        '
        'pag3
        '
        Me.pag3.Controls.Add(Me.fgList)
        Me.pag3.Location = New System.Drawing.Point(1, 39)
        Me.pag3.Name = "pag3"
        Me.pag3.Size = New System.Drawing.Size(785, 440)
        Me.pag3.TabIndex = 2
        Me.pag3.Text = "設定"
        '
        'fgList
        '
        Me.fgList.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgList.ExtendLastCol = True
        Me.fgList.FixedCols = 0
        Me.fgList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgList.Location = New System.Drawing.Point(305, 117)
        Me.fgList.Name = "fgList"
        Me.fgList.NodeClosedPicture = Nothing
        Me.fgList.NodeOpenPicture = Nothing
        Me.fgList.OutlineCol = -1
        Me.fgList.RowHeightMin = 30
        Me.fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgList.Size = New System.Drawing.Size(366, 229)
        Me.fgList.StyleInfo = resources.GetString("fgList.StyleInfo")
        Me.fgList.TabIndex = 21
        Me.fgList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Silver
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.Enabled = False
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, False)
        '
        'Timer1
        '
        '
        'fmTK2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 570)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmTK2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmTK2"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage.ResumeLayout(False)
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        Me.pag2.ResumeLayout(False)
        Me.pag2.PerformLayout()
        CType(Me.fgTK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgErrTK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag3.ResumeLayout(False)
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblProgID As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pag1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdExec As System.Windows.Forms.Button
    Friend WithEvents fgList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txtTKCust As System.Windows.Forms.TextBox
    Friend WithEvents txtTKAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtTKPrice As System.Windows.Forms.TextBox
    Friend WithEvents txtTKValidDate As System.Windows.Forms.TextBox
    Friend WithEvents txtTKDateS As System.Windows.Forms.TextBox
    Friend WithEvents txtTKNoE As System.Windows.Forms.TextBox
    Friend WithEvents txtTKNoB As System.Windows.Forms.TextBox
    Friend WithEvents txtMonth As System.Windows.Forms.Button
    Friend WithEvents cmdCust As System.Windows.Forms.Button
    Friend WithEvents cmdYear As System.Windows.Forms.Button
    Friend WithEvents cmdTKValidDate As System.Windows.Forms.Button
    Friend WithEvents cmdTKDateS As System.Windows.Forms.Button
    Friend WithEvents cmdSTKNoE As System.Windows.Forms.Button
    Friend WithEvents cmdTKNoB As System.Windows.Forms.Button
    Friend WithEvents txtTKType As System.Windows.Forms.TextBox
    Friend WithEvents txtTKDscp As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fgErrTK As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgTK As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdPrintET As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdUse As System.Windows.Forms.Button
    Friend WithEvents cmdDelET As System.Windows.Forms.Button
    Friend WithEvents cmdPrintCGCU As System.Windows.Forms.Button
    Friend WithEvents txtTKNoB_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTKDateU As System.Windows.Forms.TextBox
    Friend WithEvents cmdInputTKCount As System.Windows.Forms.Button
    Friend WithEvents cmdTKNoB_1 As System.Windows.Forms.Button
    Friend WithEvents cmdTKDateU As System.Windows.Forms.Button
    Friend WithEvents txtTKType2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTKDscp2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTKCount_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTKCount As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkTrimLastDigit As System.Windows.Forms.CheckBox
End Class
