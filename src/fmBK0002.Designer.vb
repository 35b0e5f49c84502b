<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmBK0002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmBK0002))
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
        Me.chkTestMany = New System.Windows.Forms.CheckBox()
        Me.cmdDelKPort = New System.Windows.Forms.Button()
        Me.cmdAddKPort = New System.Windows.Forms.Button()
        Me.cmdPrintItem = New System.Windows.Forms.Button()
        Me.cmdPrintList = New System.Windows.Forms.Button()
        Me.cmdChangePrinter = New System.Windows.Forms.Button()
        Me.cmdSetKportPrinter = New System.Windows.Forms.Button()
        Me.cmdTestPrinter = New System.Windows.Forms.Button()
        Me.fgKPort = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblTopMarginOrder = New System.Windows.Forms.Label()
        Me.lblKPortSpace = New System.Windows.Forms.Label()
        Me.lblSlipTopMargin = New System.Windows.Forms.Label()
        Me.lblKPortTopMargin = New System.Windows.Forms.Label()
        Me.cmdTopMarginOrder = New System.Windows.Forms.Button()
        Me.cmdKPortSpace = New System.Windows.Forms.Button()
        Me.cmdSlipTopMargin = New System.Windows.Forms.Button()
        Me.cmdKPortTopMargin = New System.Windows.Forms.Button()
        Me.chkKPortItemTime = New System.Windows.Forms.CheckBox()
        Me.chkPrintKPortCust = New System.Windows.Forms.CheckBox()
        Me.chkPrintKPremark = New System.Windows.Forms.CheckBox()
        Me.chkKPortForm = New System.Windows.Forms.CheckBox()
        Me.chkPrintKPItemRED = New System.Windows.Forms.CheckBox()
        Me.chkPrintKPortRED = New System.Windows.Forms.CheckBox()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage.SuspendLayout()
        Me.pag1.SuspendLayout()
        CType(Me.fgKPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag2.SuspendLayout()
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
        Me.pnlBottom.Size = New System.Drawing.Size(791, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(200, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(400, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(9, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(146, 26)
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
        Me.cmdExit.Text = "結束"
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
        Me.pnlTop.Size = New System.Drawing.Size(791, 40)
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
        Me.lblProgID.Text = "BK0002"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(250, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "送廚印表設定"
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
        Me.pnlMain.Size = New System.Drawing.Size(791, 530)
        Me.pnlMain.TabIndex = 3
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.pag1)
        Me.TabPage.Controls.Add(Me.pag2)
        Me.TabPage.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage.Location = New System.Drawing.Point(2, 2)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.Size = New System.Drawing.Size(787, 489)
        Me.TabPage.TabIndex = 3
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = CType(4, C1.Win.C1Command.TabStyleEnum)
        Me.TabPage.VisualStyleBase = CType(11, C1.Win.C1Command.VisualStyle)
        '
        'pag1
        '
        Me.pag1.CaptionText = "TabPage1"
        Me.pag1.Controls.Add(Me.chkTestMany)
        Me.pag1.Controls.Add(Me.cmdDelKPort)
        Me.pag1.Controls.Add(Me.cmdAddKPort)
        Me.pag1.Controls.Add(Me.cmdPrintItem)
        Me.pag1.Controls.Add(Me.cmdPrintList)
        Me.pag1.Controls.Add(Me.cmdChangePrinter)
        Me.pag1.Controls.Add(Me.cmdSetKportPrinter)
        Me.pag1.Controls.Add(Me.cmdTestPrinter)
        Me.pag1.Controls.Add(Me.fgKPort)
        Me.pag1.Location = New System.Drawing.Point(1, 35)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(785, 453)
        Me.pag1.TabIndex = 0
        Me.pag1.Text = "送廚印表服務KPort設定"
        '
        'chkTestMany
        '
        Me.chkTestMany.AutoSize = True
        Me.chkTestMany.BackColor = System.Drawing.SystemColors.Control
        Me.chkTestMany.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.chkTestMany.Location = New System.Drawing.Point(13, 418)
        Me.chkTestMany.Name = "chkTestMany"
        Me.chkTestMany.Size = New System.Drawing.Size(115, 25)
        Me.chkTestMany.TabIndex = 29
        Me.chkTestMany.Text = "連續印50張"
        Me.chkTestMany.UseVisualStyleBackColor = False
        Me.chkTestMany.Visible = False
        '
        'cmdDelKPort
        '
        Me.cmdDelKPort.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdDelKPort.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdDelKPort.Location = New System.Drawing.Point(230, 368)
        Me.cmdDelKPort.Name = "cmdDelKPort"
        Me.cmdDelKPort.Size = New System.Drawing.Size(76, 47)
        Me.cmdDelKPort.TabIndex = 28
        Me.cmdDelKPort.Text = "刪除"
        Me.cmdDelKPort.UseVisualStyleBackColor = False
        '
        'cmdAddKPort
        '
        Me.cmdAddKPort.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdAddKPort.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdAddKPort.Location = New System.Drawing.Point(307, 368)
        Me.cmdAddKPort.Name = "cmdAddKPort"
        Me.cmdAddKPort.Size = New System.Drawing.Size(76, 47)
        Me.cmdAddKPort.TabIndex = 27
        Me.cmdAddKPort.Text = "新增"
        Me.cmdAddKPort.UseVisualStyleBackColor = False
        '
        'cmdPrintItem
        '
        Me.cmdPrintItem.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdPrintItem.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdPrintItem.Location = New System.Drawing.Point(689, 368)
        Me.cmdPrintItem.Name = "cmdPrintItem"
        Me.cmdPrintItem.Size = New System.Drawing.Size(91, 47)
        Me.cmdPrintItem.TabIndex = 26
        Me.cmdPrintItem.Text = "印菜條"
        Me.cmdPrintItem.UseVisualStyleBackColor = False
        '
        'cmdPrintList
        '
        Me.cmdPrintList.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdPrintList.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdPrintList.Location = New System.Drawing.Point(596, 368)
        Me.cmdPrintList.Name = "cmdPrintList"
        Me.cmdPrintList.Size = New System.Drawing.Size(91, 47)
        Me.cmdPrintList.TabIndex = 25
        Me.cmdPrintList.Text = "印出菜單"
        Me.cmdPrintList.UseVisualStyleBackColor = False
        '
        'cmdChangePrinter
        '
        Me.cmdChangePrinter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdChangePrinter.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdChangePrinter.Location = New System.Drawing.Point(490, 368)
        Me.cmdChangePrinter.Name = "cmdChangePrinter"
        Me.cmdChangePrinter.Size = New System.Drawing.Size(104, 47)
        Me.cmdChangePrinter.TabIndex = 24
        Me.cmdChangePrinter.Text = "印表機替換"
        Me.cmdChangePrinter.UseVisualStyleBackColor = False
        '
        'cmdSetKportPrinter
        '
        Me.cmdSetKportPrinter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSetKportPrinter.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdSetKportPrinter.Location = New System.Drawing.Point(384, 368)
        Me.cmdSetKportPrinter.Name = "cmdSetKportPrinter"
        Me.cmdSetKportPrinter.Size = New System.Drawing.Size(105, 47)
        Me.cmdSetKportPrinter.TabIndex = 23
        Me.cmdSetKportPrinter.Text = "指定印表機"
        Me.cmdSetKportPrinter.UseVisualStyleBackColor = False
        '
        'cmdTestPrinter
        '
        Me.cmdTestPrinter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdTestPrinter.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdTestPrinter.Location = New System.Drawing.Point(10, 367)
        Me.cmdTestPrinter.Name = "cmdTestPrinter"
        Me.cmdTestPrinter.Size = New System.Drawing.Size(104, 47)
        Me.cmdTestPrinter.TabIndex = 22
        Me.cmdTestPrinter.Text = "印表機測試"
        Me.cmdTestPrinter.UseVisualStyleBackColor = False
        Me.cmdTestPrinter.Visible = False
        '
        'fgKPort
        '
        Me.fgKPort.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgKPort.ExtendLastCol = True
        Me.fgKPort.FixedCols = 0
        Me.fgKPort.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgKPort.Location = New System.Drawing.Point(8, 11)
        Me.fgKPort.Name = "fgKPort"
        Me.fgKPort.NodeClosedPicture = Nothing
        Me.fgKPort.NodeOpenPicture = Nothing
        Me.fgKPort.OutlineCol = -1
        Me.fgKPort.RowHeightMin = 30
        Me.fgKPort.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgKPort.Size = New System.Drawing.Size(772, 344)
        Me.fgKPort.StyleInfo = resources.GetString("fgKPort.StyleInfo")
        Me.fgKPort.TabIndex = 21
        Me.fgKPort.TreeColor = System.Drawing.Color.DarkGray
        Me.fgKPort.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.lblTopMarginOrder)
        Me.pag2.Controls.Add(Me.lblKPortSpace)
        Me.pag2.Controls.Add(Me.lblSlipTopMargin)
        Me.pag2.Controls.Add(Me.lblKPortTopMargin)
        Me.pag2.Controls.Add(Me.cmdTopMarginOrder)
        Me.pag2.Controls.Add(Me.cmdKPortSpace)
        Me.pag2.Controls.Add(Me.cmdSlipTopMargin)
        Me.pag2.Controls.Add(Me.cmdKPortTopMargin)
        Me.pag2.Controls.Add(Me.chkKPortItemTime)
        Me.pag2.Controls.Add(Me.chkPrintKPortCust)
        Me.pag2.Controls.Add(Me.chkPrintKPremark)
        Me.pag2.Controls.Add(Me.chkKPortForm)
        Me.pag2.Controls.Add(Me.chkPrintKPItemRED)
        Me.pag2.Controls.Add(Me.chkPrintKPortRED)
        Me.pag2.Location = New System.Drawing.Point(1, 35)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(785, 453)
        Me.pag2.TabIndex = 1
        Me.pag2.Text = "列印選項"
        '
        'lblTopMarginOrder
        '
        Me.lblTopMarginOrder.Location = New System.Drawing.Point(640, 324)
        Me.lblTopMarginOrder.Name = "lblTopMarginOrder"
        Me.lblTopMarginOrder.Size = New System.Drawing.Size(60, 23)
        Me.lblTopMarginOrder.TabIndex = 47
        Me.lblTopMarginOrder.Text = "0"
        Me.lblTopMarginOrder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKPortSpace
        '
        Me.lblKPortSpace.Location = New System.Drawing.Point(640, 273)
        Me.lblKPortSpace.Name = "lblKPortSpace"
        Me.lblKPortSpace.Size = New System.Drawing.Size(60, 23)
        Me.lblKPortSpace.TabIndex = 46
        Me.lblKPortSpace.Text = "0"
        Me.lblKPortSpace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSlipTopMargin
        '
        Me.lblSlipTopMargin.Location = New System.Drawing.Point(640, 222)
        Me.lblSlipTopMargin.Name = "lblSlipTopMargin"
        Me.lblSlipTopMargin.Size = New System.Drawing.Size(60, 23)
        Me.lblSlipTopMargin.TabIndex = 45
        Me.lblSlipTopMargin.Text = "0"
        Me.lblSlipTopMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKPortTopMargin
        '
        Me.lblKPortTopMargin.Location = New System.Drawing.Point(640, 171)
        Me.lblKPortTopMargin.Name = "lblKPortTopMargin"
        Me.lblKPortTopMargin.Size = New System.Drawing.Size(60, 23)
        Me.lblKPortTopMargin.TabIndex = 44
        Me.lblKPortTopMargin.Text = "0"
        Me.lblKPortTopMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdTopMarginOrder
        '
        Me.cmdTopMarginOrder.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdTopMarginOrder.Location = New System.Drawing.Point(461, 314)
        Me.cmdTopMarginOrder.Name = "cmdTopMarginOrder"
        Me.cmdTopMarginOrder.Size = New System.Drawing.Size(170, 45)
        Me.cmdTopMarginOrder.TabIndex = 42
        Me.cmdTopMarginOrder.Text = "點單上邊界調整"
        Me.cmdTopMarginOrder.UseVisualStyleBackColor = True
        '
        'cmdKPortSpace
        '
        Me.cmdKPortSpace.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdKPortSpace.Location = New System.Drawing.Point(461, 263)
        Me.cmdKPortSpace.Name = "cmdKPortSpace"
        Me.cmdKPortSpace.Size = New System.Drawing.Size(170, 45)
        Me.cmdKPortSpace.TabIndex = 41
        Me.cmdKPortSpace.Text = "出菜單間距調整"
        Me.cmdKPortSpace.UseVisualStyleBackColor = True
        '
        'cmdSlipTopMargin
        '
        Me.cmdSlipTopMargin.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdSlipTopMargin.Location = New System.Drawing.Point(461, 212)
        Me.cmdSlipTopMargin.Name = "cmdSlipTopMargin"
        Me.cmdSlipTopMargin.Size = New System.Drawing.Size(170, 45)
        Me.cmdSlipTopMargin.TabIndex = 40
        Me.cmdSlipTopMargin.Text = "出菜條上邊界調整"
        Me.cmdSlipTopMargin.UseVisualStyleBackColor = True
        '
        'cmdKPortTopMargin
        '
        Me.cmdKPortTopMargin.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdKPortTopMargin.Location = New System.Drawing.Point(461, 161)
        Me.cmdKPortTopMargin.Name = "cmdKPortTopMargin"
        Me.cmdKPortTopMargin.Size = New System.Drawing.Size(170, 45)
        Me.cmdKPortTopMargin.TabIndex = 39
        Me.cmdKPortTopMargin.Text = "出菜單上邊界調整"
        Me.cmdKPortTopMargin.UseVisualStyleBackColor = True
        '
        'chkKPortItemTime
        '
        Me.chkKPortItemTime.BackColor = System.Drawing.SystemColors.Control
        Me.chkKPortItemTime.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.chkKPortItemTime.Location = New System.Drawing.Point(279, 340)
        Me.chkKPortItemTime.Name = "chkKPortItemTime"
        Me.chkKPortItemTime.Size = New System.Drawing.Size(148, 51)
        Me.chkKPortItemTime.TabIndex = 37
        Me.chkKPortItemTime.Text = "出菜條放大列印時間/客數"
        Me.chkKPortItemTime.UseVisualStyleBackColor = False
        '
        'chkPrintKPortCust
        '
        Me.chkPrintKPortCust.BackColor = System.Drawing.SystemColors.Control
        Me.chkPrintKPortCust.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.chkPrintKPortCust.Location = New System.Drawing.Point(83, 342)
        Me.chkPrintKPortCust.Name = "chkPrintKPortCust"
        Me.chkPrintKPortCust.Size = New System.Drawing.Size(148, 51)
        Me.chkPrintKPortCust.TabIndex = 35
        Me.chkPrintKPortCust.Text = "出菜單放大列印客數"
        Me.chkPrintKPortCust.UseVisualStyleBackColor = False
        '
        'chkPrintKPremark
        '
        Me.chkPrintKPremark.BackColor = System.Drawing.SystemColors.Control
        Me.chkPrintKPremark.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.chkPrintKPremark.Location = New System.Drawing.Point(83, 286)
        Me.chkPrintKPremark.Name = "chkPrintKPremark"
        Me.chkPrintKPremark.Size = New System.Drawing.Size(148, 50)
        Me.chkPrintKPremark.TabIndex = 34
        Me.chkPrintKPremark.Text = "出菜單加印點單備註"
        Me.chkPrintKPremark.UseVisualStyleBackColor = False
        '
        'chkKPortForm
        '
        Me.chkKPortForm.BackColor = System.Drawing.SystemColors.Control
        Me.chkKPortForm.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.chkKPortForm.Location = New System.Drawing.Point(82, 177)
        Me.chkKPortForm.Name = "chkKPortForm"
        Me.chkKPortForm.Size = New System.Drawing.Size(141, 55)
        Me.chkKPortForm.TabIndex = 32
        Me.chkKPortForm.Text = "出菜單使用點單格式"
        Me.chkKPortForm.UseVisualStyleBackColor = False
        '
        'chkPrintKPItemRED
        '
        Me.chkPrintKPItemRED.BackColor = System.Drawing.SystemColors.Control
        Me.chkPrintKPItemRED.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.chkPrintKPItemRED.Location = New System.Drawing.Point(82, 123)
        Me.chkPrintKPItemRED.Name = "chkPrintKPItemRED"
        Me.chkPrintKPItemRED.Size = New System.Drawing.Size(131, 48)
        Me.chkPrintKPItemRED.TabIndex = 31
        Me.chkPrintKPItemRED.Text = "出菜條表頭用紅色列印"
        Me.chkPrintKPItemRED.UseVisualStyleBackColor = False
        '
        'chkPrintKPortRED
        '
        Me.chkPrintKPortRED.BackColor = System.Drawing.SystemColors.Control
        Me.chkPrintKPortRED.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.chkPrintKPortRED.Location = New System.Drawing.Point(82, 62)
        Me.chkPrintKPortRED.Name = "chkPrintKPortRED"
        Me.chkPrintKPortRED.Size = New System.Drawing.Size(137, 48)
        Me.chkPrintKPortRED.TabIndex = 30
        Me.chkPrintKPortRED.Text = "出菜單表頭用紅色列印"
        Me.chkPrintKPortRED.UseVisualStyleBackColor = False
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.Enabled = False
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, False)
        '
        'fmBK0002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(791, 570)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmBK0002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMain"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage.ResumeLayout(False)
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        CType(Me.fgKPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag2.ResumeLayout(False)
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
    Friend WithEvents fgKPort As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents chkTestMany As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDelKPort As System.Windows.Forms.Button
    Friend WithEvents cmdAddKPort As System.Windows.Forms.Button
    Friend WithEvents cmdPrintItem As System.Windows.Forms.Button
    Friend WithEvents cmdPrintList As System.Windows.Forms.Button
    Friend WithEvents cmdChangePrinter As System.Windows.Forms.Button
    Friend WithEvents cmdSetKportPrinter As System.Windows.Forms.Button
    Friend WithEvents cmdTestPrinter As System.Windows.Forms.Button
    Friend WithEvents cmdTopMarginOrder As System.Windows.Forms.Button
    Friend WithEvents cmdKPortSpace As System.Windows.Forms.Button
    Friend WithEvents cmdSlipTopMargin As System.Windows.Forms.Button
    Friend WithEvents cmdKPortTopMargin As System.Windows.Forms.Button
    Friend WithEvents chkKPortItemTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintKPortCust As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintKPremark As System.Windows.Forms.CheckBox
    Friend WithEvents chkKPortForm As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintKPItemRED As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintKPortRED As System.Windows.Forms.CheckBox
    Friend WithEvents lblTopMarginOrder As System.Windows.Forms.Label
    Friend WithEvents lblKPortSpace As System.Windows.Forms.Label
    Friend WithEvents lblSlipTopMargin As System.Windows.Forms.Label
    Friend WithEvents lblKPortTopMargin As System.Windows.Forms.Label

End Class
