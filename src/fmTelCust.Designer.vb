<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmTelCust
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmTelCust))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pag0 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdCustName = New System.Windows.Forms.Button()
        Me.chkGetCID = New System.Windows.Forms.CheckBox()
        Me.cmdInputAddr = New System.Windows.Forms.Button()
        Me.txtCustName = New System.Windows.Forms.TextBox()
        Me.txtBillAddr2 = New System.Windows.Forms.TextBox()
        Me.cmdTel = New System.Windows.Forms.Button()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.cmdExtention = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdRemark1 = New System.Windows.Forms.Button()
        Me.cmdSendTime = New System.Windows.Forms.Button()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.txtSendTime = New System.Windows.Forms.TextBox()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtAddr1 = New System.Windows.Forms.TextBox()
        Me.chkSortStreet = New System.Windows.Forms.CheckBox()
        Me.fgTGArea = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdAddr28 = New System.Windows.Forms.Button()
        Me.fgTGStreet = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.txtADDR27 = New System.Windows.Forms.TextBox()
        Me.optTitle0 = New System.Windows.Forms.RadioButton()
        Me.cmdAddr27 = New System.Windows.Forms.Button()
        Me.optTitle1 = New System.Windows.Forms.RadioButton()
        Me.txtADDR26 = New System.Windows.Forms.TextBox()
        Me.cmdAddr26 = New System.Windows.Forms.Button()
        Me.chkAD101 = New System.Windows.Forms.CheckBox()
        Me.txtADDR25 = New System.Windows.Forms.TextBox()
        Me.cmdAddr20 = New System.Windows.Forms.Button()
        Me.cmdAddr25 = New System.Windows.Forms.Button()
        Me.cmdEditTGArea = New System.Windows.Forms.Button()
        Me.cmdAddr24 = New System.Windows.Forms.Button()
        Me.cmdAddr1 = New System.Windows.Forms.Button()
        Me.txtADDR24 = New System.Windows.Forms.TextBox()
        Me.txtADDR20 = New System.Windows.Forms.TextBox()
        Me.txtADDR23 = New System.Windows.Forms.TextBox()
        Me.txtADDR21 = New System.Windows.Forms.TextBox()
        Me.cmdAddr23 = New System.Windows.Forms.Button()
        Me.txtADDR22 = New System.Windows.Forms.TextBox()
        Me.cmdAddr21 = New System.Windows.Forms.Button()
        Me.cmdAddr22 = New System.Windows.Forms.Button()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage.SuspendLayout()
        Me.pag0.SuspendLayout()
        Me.pag1.SuspendLayout()
        CType(Me.fgTGArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgTGStreet, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlBottom.Location = New System.Drawing.Point(0, 562)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(812, 48)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(200, 6)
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
        Me.lblMode.Location = New System.Drawing.Point(9, 12)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(146, 26)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(680, 4)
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
        Me.pnlTop.Size = New System.Drawing.Size(812, 40)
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
        Me.lblProgID.Text = "fmTelCust"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(247, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "來電客戶資料"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.tabPage)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(812, 610)
        Me.pnlMain.TabIndex = 3
        '
        'tabPage
        '
        Me.tabPage.Controls.Add(Me.pag0)
        Me.tabPage.Controls.Add(Me.pag1)
        Me.tabPage.Controls.Add(Me.pag2)
        Me.tabPage.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPage.ItemSize = New System.Drawing.Size(0, 40)
        Me.tabPage.Location = New System.Drawing.Point(3, 47)
        Me.tabPage.Name = "tabPage"
        Me.tabPage.SelectedIndex = 2
        Me.tabPage.Size = New System.Drawing.Size(807, 512)
        Me.tabPage.TabIndex = 1
        Me.tabPage.TabsSpacing = 2
        Me.tabPage.TabStyle = CType(4, C1.Win.C1Command.TabStyleEnum)
        Me.tabPage.VisualStyleBase = CType(11, C1.Win.C1Command.VisualStyle)
        '
        'pag0
        '
        Me.pag0.Controls.Add(Me.cmdCustName)
        Me.pag0.Controls.Add(Me.chkGetCID)
        Me.pag0.Controls.Add(Me.cmdInputAddr)
        Me.pag0.Controls.Add(Me.txtCustName)
        Me.pag0.Controls.Add(Me.txtBillAddr2)
        Me.pag0.Controls.Add(Me.cmdTel)
        Me.pag0.Controls.Add(Me.txtTel)
        Me.pag0.Controls.Add(Me.cmdExtention)
        Me.pag0.Controls.Add(Me.cmdOK)
        Me.pag0.Controls.Add(Me.cmdRemark1)
        Me.pag0.Controls.Add(Me.cmdSendTime)
        Me.pag0.Controls.Add(Me.txtRemark)
        Me.pag0.Controls.Add(Me.txtSendTime)
        Me.pag0.Location = New System.Drawing.Point(1, 43)
        Me.pag0.Name = "pag0"
        Me.pag0.Size = New System.Drawing.Size(805, 468)
        Me.pag0.TabIndex = 0
        Me.pag0.Text = "來電資訊"
        '
        'cmdCustName
        '
        Me.cmdCustName.Location = New System.Drawing.Point(47, 85)
        Me.cmdCustName.Name = "cmdCustName"
        Me.cmdCustName.Size = New System.Drawing.Size(134, 37)
        Me.cmdCustName.TabIndex = 21
        Me.cmdCustName.Text = "客戶名稱"
        Me.cmdCustName.UseVisualStyleBackColor = True
        '
        'chkGetCID
        '
        Me.chkGetCID.AutoSize = True
        Me.chkGetCID.BackColor = System.Drawing.Color.Khaki
        Me.chkGetCID.Location = New System.Drawing.Point(631, 34)
        Me.chkGetCID.Name = "chkGetCID"
        Me.chkGetCID.Size = New System.Drawing.Size(143, 27)
        Me.chkGetCID.TabIndex = 20
        Me.chkGetCID.Text = "自動讀取號碼"
        Me.chkGetCID.UseVisualStyleBackColor = False
        Me.chkGetCID.Visible = False
        '
        'cmdInputAddr
        '
        Me.cmdInputAddr.Location = New System.Drawing.Point(47, 140)
        Me.cmdInputAddr.Name = "cmdInputAddr"
        Me.cmdInputAddr.Size = New System.Drawing.Size(134, 37)
        Me.cmdInputAddr.TabIndex = 20
        Me.cmdInputAddr.Text = "地址"
        Me.cmdInputAddr.UseVisualStyleBackColor = True
        '
        'txtCustName
        '
        Me.txtCustName.Location = New System.Drawing.Point(190, 89)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.Size = New System.Drawing.Size(235, 30)
        Me.txtCustName.TabIndex = 19
        '
        'txtBillAddr2
        '
        Me.txtBillAddr2.Location = New System.Drawing.Point(190, 147)
        Me.txtBillAddr2.Name = "txtBillAddr2"
        Me.txtBillAddr2.Size = New System.Drawing.Size(360, 30)
        Me.txtBillAddr2.TabIndex = 18
        '
        'cmdTel
        '
        Me.cmdTel.Location = New System.Drawing.Point(47, 36)
        Me.cmdTel.Name = "cmdTel"
        Me.cmdTel.Size = New System.Drawing.Size(134, 37)
        Me.cmdTel.TabIndex = 0
        Me.cmdTel.Text = "客戶代號"
        Me.cmdTel.UseVisualStyleBackColor = True
        '
        'txtTel
        '
        Me.txtTel.Location = New System.Drawing.Point(190, 41)
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(235, 30)
        Me.txtTel.TabIndex = 9
        '
        'cmdExtention
        '
        Me.cmdExtention.Location = New System.Drawing.Point(431, 34)
        Me.cmdExtention.Name = "cmdExtention"
        Me.cmdExtention.Size = New System.Drawing.Size(53, 37)
        Me.cmdExtention.TabIndex = 17
        Me.cmdExtention.Text = "..."
        Me.cmdExtention.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.Location = New System.Drawing.Point(654, 332)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(110, 66)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "確定"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdRemark1
        '
        Me.cmdRemark1.Location = New System.Drawing.Point(47, 195)
        Me.cmdRemark1.Name = "cmdRemark1"
        Me.cmdRemark1.Size = New System.Drawing.Size(134, 37)
        Me.cmdRemark1.TabIndex = 5
        Me.cmdRemark1.Text = "備註"
        Me.cmdRemark1.UseVisualStyleBackColor = True
        '
        'cmdSendTime
        '
        Me.cmdSendTime.Location = New System.Drawing.Point(294, 361)
        Me.cmdSendTime.Name = "cmdSendTime"
        Me.cmdSendTime.Size = New System.Drawing.Size(134, 37)
        Me.cmdSendTime.TabIndex = 6
        Me.cmdSendTime.Text = "外送時間"
        Me.cmdSendTime.UseVisualStyleBackColor = True
        '
        'txtRemark
        '
        Me.txtRemark.Location = New System.Drawing.Point(187, 199)
        Me.txtRemark.Multiline = True
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(360, 99)
        Me.txtRemark.TabIndex = 14
        '
        'txtSendTime
        '
        Me.txtSendTime.Location = New System.Drawing.Point(434, 368)
        Me.txtSendTime.Name = "txtSendTime"
        Me.txtSendTime.Size = New System.Drawing.Size(109, 30)
        Me.txtSendTime.TabIndex = 15
        '
        'pag1
        '
        Me.pag1.Controls.Add(Me.txtAddr1)
        Me.pag1.Controls.Add(Me.chkSortStreet)
        Me.pag1.Controls.Add(Me.fgTGArea)
        Me.pag1.Controls.Add(Me.cmdAddr28)
        Me.pag1.Controls.Add(Me.fgTGStreet)
        Me.pag1.Controls.Add(Me.txtADDR27)
        Me.pag1.Controls.Add(Me.optTitle0)
        Me.pag1.Controls.Add(Me.cmdAddr27)
        Me.pag1.Controls.Add(Me.optTitle1)
        Me.pag1.Controls.Add(Me.txtADDR26)
        Me.pag1.Controls.Add(Me.cmdAddr26)
        Me.pag1.Controls.Add(Me.chkAD101)
        Me.pag1.Controls.Add(Me.txtADDR25)
        Me.pag1.Controls.Add(Me.cmdAddr20)
        Me.pag1.Controls.Add(Me.cmdAddr25)
        Me.pag1.Controls.Add(Me.cmdEditTGArea)
        Me.pag1.Controls.Add(Me.cmdAddr24)
        Me.pag1.Controls.Add(Me.cmdAddr1)
        Me.pag1.Controls.Add(Me.txtADDR24)
        Me.pag1.Controls.Add(Me.txtADDR20)
        Me.pag1.Controls.Add(Me.txtADDR23)
        Me.pag1.Controls.Add(Me.txtADDR21)
        Me.pag1.Controls.Add(Me.cmdAddr23)
        Me.pag1.Controls.Add(Me.txtADDR22)
        Me.pag1.Controls.Add(Me.cmdAddr21)
        Me.pag1.Controls.Add(Me.cmdAddr22)
        Me.pag1.Location = New System.Drawing.Point(1, 43)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(805, 468)
        Me.pag1.TabIndex = 1
        Me.pag1.Text = "地址輸入"
        '
        'txtAddr1
        '
        Me.txtAddr1.Location = New System.Drawing.Point(179, 33)
        Me.txtAddr1.Name = "txtAddr1"
        Me.txtAddr1.Size = New System.Drawing.Size(148, 30)
        Me.txtAddr1.TabIndex = 18
        Me.txtAddr1.Visible = False
        '
        'chkSortStreet
        '
        Me.chkSortStreet.AutoSize = True
        Me.chkSortStreet.BackColor = System.Drawing.Color.Gainsboro
        Me.chkSortStreet.Location = New System.Drawing.Point(31, 248)
        Me.chkSortStreet.Name = "chkSortStreet"
        Me.chkSortStreet.Size = New System.Drawing.Size(162, 27)
        Me.chkSortStreet.TabIndex = 36
        Me.chkSortStreet.Text = "路名依筆劃排序"
        Me.chkSortStreet.UseVisualStyleBackColor = False
        Me.chkSortStreet.Visible = False
        '
        'fgTGArea
        '
        Me.fgTGArea.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fgTGArea.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgTGArea.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.None
        Me.fgTGArea.ExtendLastCol = True
        Me.fgTGArea.FixedCols = 0
        Me.fgTGArea.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgTGArea.ForeColorSel = System.Drawing.Color.Black
        Me.fgTGArea.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgTGArea.Location = New System.Drawing.Point(696, 271)
        Me.fgTGArea.Name = "fgTGArea"
        Me.fgTGArea.NodeClosedPicture = Nothing
        Me.fgTGArea.NodeOpenPicture = Nothing
        Me.fgTGArea.OutlineCol = -1
        Me.fgTGArea.RowHeightMin = 30
        Me.fgTGArea.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.fgTGArea.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ListBox
        Me.fgTGArea.Size = New System.Drawing.Size(66, 67)
        Me.fgTGArea.StyleInfo = resources.GetString("fgTGArea.StyleInfo")
        Me.fgTGArea.TabIndex = 38
        Me.fgTGArea.TreeColor = System.Drawing.Color.DarkGray
        Me.fgTGArea.Visible = False
        Me.fgTGArea.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'cmdAddr28
        '
        Me.cmdAddr28.Location = New System.Drawing.Point(644, 79)
        Me.cmdAddr28.Name = "cmdAddr28"
        Me.cmdAddr28.Size = New System.Drawing.Size(134, 37)
        Me.cmdAddr28.TabIndex = 35
        Me.cmdAddr28.Text = "清除"
        Me.cmdAddr28.UseVisualStyleBackColor = True
        '
        'fgTGStreet
        '
        Me.fgTGStreet.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fgTGStreet.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgTGStreet.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.None
        Me.fgTGStreet.ExtendLastCol = True
        Me.fgTGStreet.FixedCols = 0
        Me.fgTGStreet.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgTGStreet.ForeColorSel = System.Drawing.Color.Black
        Me.fgTGStreet.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgTGStreet.Location = New System.Drawing.Point(679, 355)
        Me.fgTGStreet.Name = "fgTGStreet"
        Me.fgTGStreet.NodeClosedPicture = Nothing
        Me.fgTGStreet.NodeOpenPicture = Nothing
        Me.fgTGStreet.OutlineCol = -1
        Me.fgTGStreet.RowHeightMin = 30
        Me.fgTGStreet.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.fgTGStreet.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ListBox
        Me.fgTGStreet.Size = New System.Drawing.Size(83, 90)
        Me.fgTGStreet.StyleInfo = resources.GetString("fgTGStreet.StyleInfo")
        Me.fgTGStreet.TabIndex = 37
        Me.fgTGStreet.TreeColor = System.Drawing.Color.DarkGray
        Me.fgTGStreet.Visible = False
        Me.fgTGStreet.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'txtADDR27
        '
        Me.txtADDR27.Location = New System.Drawing.Point(539, 124)
        Me.txtADDR27.Name = "txtADDR27"
        Me.txtADDR27.Size = New System.Drawing.Size(45, 30)
        Me.txtADDR27.TabIndex = 34
        '
        'optTitle0
        '
        Me.optTitle0.AutoSize = True
        Me.optTitle0.Location = New System.Drawing.Point(324, 271)
        Me.optTitle0.Name = "optTitle0"
        Me.optTitle0.Size = New System.Drawing.Size(66, 27)
        Me.optTitle0.TabIndex = 18
        Me.optTitle0.Text = "先生"
        Me.optTitle0.UseVisualStyleBackColor = True
        Me.optTitle0.Visible = False
        '
        'cmdAddr27
        '
        Me.cmdAddr27.Location = New System.Drawing.Point(488, 119)
        Me.cmdAddr27.Name = "cmdAddr27"
        Me.cmdAddr27.Size = New System.Drawing.Size(47, 37)
        Me.cmdAddr27.TabIndex = 33
        Me.cmdAddr27.Text = "之"
        Me.cmdAddr27.UseVisualStyleBackColor = True
        '
        'optTitle1
        '
        Me.optTitle1.AutoSize = True
        Me.optTitle1.Location = New System.Drawing.Point(411, 271)
        Me.optTitle1.Name = "optTitle1"
        Me.optTitle1.Size = New System.Drawing.Size(66, 27)
        Me.optTitle1.TabIndex = 19
        Me.optTitle1.TabStop = True
        Me.optTitle1.Text = "小姐"
        Me.optTitle1.UseVisualStyleBackColor = True
        Me.optTitle1.Visible = False
        '
        'txtADDR26
        '
        Me.txtADDR26.Location = New System.Drawing.Point(386, 125)
        Me.txtADDR26.Name = "txtADDR26"
        Me.txtADDR26.Size = New System.Drawing.Size(45, 30)
        Me.txtADDR26.TabIndex = 32
        '
        'cmdAddr26
        '
        Me.cmdAddr26.Location = New System.Drawing.Point(435, 119)
        Me.cmdAddr26.Name = "cmdAddr26"
        Me.cmdAddr26.Size = New System.Drawing.Size(47, 37)
        Me.cmdAddr26.TabIndex = 31
        Me.cmdAddr26.Text = "室"
        Me.cmdAddr26.UseVisualStyleBackColor = True
        '
        'chkAD101
        '
        Me.chkAD101.AutoSize = True
        Me.chkAD101.BackColor = System.Drawing.Color.Khaki
        Me.chkAD101.Location = New System.Drawing.Point(423, 355)
        Me.chkAD101.Name = "chkAD101"
        Me.chkAD101.Size = New System.Drawing.Size(140, 27)
        Me.chkAD101.TabIndex = 21
        Me.chkAD101.Text = "AD101電話盒"
        Me.chkAD101.UseVisualStyleBackColor = False
        Me.chkAD101.Visible = False
        '
        'txtADDR25
        '
        Me.txtADDR25.Location = New System.Drawing.Point(284, 125)
        Me.txtADDR25.Name = "txtADDR25"
        Me.txtADDR25.Size = New System.Drawing.Size(45, 30)
        Me.txtADDR25.TabIndex = 30
        '
        'cmdAddr20
        '
        Me.cmdAddr20.Location = New System.Drawing.Point(41, 72)
        Me.cmdAddr20.Name = "cmdAddr20"
        Me.cmdAddr20.Size = New System.Drawing.Size(134, 37)
        Me.cmdAddr20.TabIndex = 3
        Me.cmdAddr20.Text = "路/街"
        Me.cmdAddr20.UseVisualStyleBackColor = True
        '
        'cmdAddr25
        '
        Me.cmdAddr25.Location = New System.Drawing.Point(333, 119)
        Me.cmdAddr25.Name = "cmdAddr25"
        Me.cmdAddr25.Size = New System.Drawing.Size(47, 37)
        Me.cmdAddr25.TabIndex = 29
        Me.cmdAddr25.Text = "樓"
        Me.cmdAddr25.UseVisualStyleBackColor = True
        '
        'cmdEditTGArea
        '
        Me.cmdEditTGArea.Location = New System.Drawing.Point(644, 125)
        Me.cmdEditTGArea.Name = "cmdEditTGArea"
        Me.cmdEditTGArea.Size = New System.Drawing.Size(134, 37)
        Me.cmdEditTGArea.TabIndex = 4
        Me.cmdEditTGArea.Text = "編修路街檔"
        Me.cmdEditTGArea.UseVisualStyleBackColor = True
        Me.cmdEditTGArea.Visible = False
        '
        'cmdAddr24
        '
        Me.cmdAddr24.Location = New System.Drawing.Point(232, 119)
        Me.cmdAddr24.Name = "cmdAddr24"
        Me.cmdAddr24.Size = New System.Drawing.Size(47, 37)
        Me.cmdAddr24.TabIndex = 28
        Me.cmdAddr24.Text = "號"
        Me.cmdAddr24.UseVisualStyleBackColor = True
        '
        'cmdAddr1
        '
        Me.cmdAddr1.Location = New System.Drawing.Point(41, 29)
        Me.cmdAddr1.Name = "cmdAddr1"
        Me.cmdAddr1.Size = New System.Drawing.Size(134, 37)
        Me.cmdAddr1.TabIndex = 7
        Me.cmdAddr1.Text = "地址-縣市鄉鎮"
        Me.cmdAddr1.UseVisualStyleBackColor = True
        Me.cmdAddr1.Visible = False
        '
        'txtADDR24
        '
        Me.txtADDR24.Location = New System.Drawing.Point(181, 124)
        Me.txtADDR24.Name = "txtADDR24"
        Me.txtADDR24.Size = New System.Drawing.Size(45, 30)
        Me.txtADDR24.TabIndex = 27
        '
        'txtADDR20
        '
        Me.txtADDR20.Location = New System.Drawing.Point(181, 78)
        Me.txtADDR20.Name = "txtADDR20"
        Me.txtADDR20.Size = New System.Drawing.Size(109, 30)
        Me.txtADDR20.TabIndex = 12
        '
        'txtADDR23
        '
        Me.txtADDR23.Location = New System.Drawing.Point(502, 79)
        Me.txtADDR23.Name = "txtADDR23"
        Me.txtADDR23.Size = New System.Drawing.Size(45, 30)
        Me.txtADDR23.TabIndex = 26
        '
        'txtADDR21
        '
        Me.txtADDR21.Location = New System.Drawing.Point(297, 78)
        Me.txtADDR21.Name = "txtADDR21"
        Me.txtADDR21.Size = New System.Drawing.Size(45, 30)
        Me.txtADDR21.TabIndex = 13
        '
        'cmdAddr23
        '
        Me.cmdAddr23.Location = New System.Drawing.Point(551, 73)
        Me.cmdAddr23.Name = "cmdAddr23"
        Me.cmdAddr23.Size = New System.Drawing.Size(47, 37)
        Me.cmdAddr23.TabIndex = 25
        Me.cmdAddr23.Text = "弄"
        Me.cmdAddr23.UseVisualStyleBackColor = True
        '
        'txtADDR22
        '
        Me.txtADDR22.Location = New System.Drawing.Point(400, 79)
        Me.txtADDR22.Name = "txtADDR22"
        Me.txtADDR22.Size = New System.Drawing.Size(45, 30)
        Me.txtADDR22.TabIndex = 24
        '
        'cmdAddr21
        '
        Me.cmdAddr21.Location = New System.Drawing.Point(348, 73)
        Me.cmdAddr21.Name = "cmdAddr21"
        Me.cmdAddr21.Size = New System.Drawing.Size(47, 37)
        Me.cmdAddr21.TabIndex = 22
        Me.cmdAddr21.Text = "段"
        Me.cmdAddr21.UseVisualStyleBackColor = True
        '
        'cmdAddr22
        '
        Me.cmdAddr22.Location = New System.Drawing.Point(449, 73)
        Me.cmdAddr22.Name = "cmdAddr22"
        Me.cmdAddr22.Size = New System.Drawing.Size(47, 37)
        Me.cmdAddr22.TabIndex = 23
        Me.cmdAddr22.Text = "巷"
        Me.cmdAddr22.UseVisualStyleBackColor = True
        '
        'pag2
        '
        Me.pag2.Location = New System.Drawing.Point(1, 43)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(805, 468)
        Me.pag2.TabIndex = 2
        Me.pag2.Text = "交易記錄"
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.Enabled = False
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, False)
        '
        'fmTelCust
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(812, 610)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlMain)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmTelCust"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMain"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage.ResumeLayout(False)
        Me.pag0.ResumeLayout(False)
        Me.pag0.PerformLayout()
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        CType(Me.fgTGArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgTGStreet, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents cmdAddr28 As System.Windows.Forms.Button
    Friend WithEvents txtADDR27 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddr27 As System.Windows.Forms.Button
    Friend WithEvents txtADDR26 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddr26 As System.Windows.Forms.Button
    Friend WithEvents txtADDR25 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddr25 As System.Windows.Forms.Button
    Friend WithEvents cmdAddr24 As System.Windows.Forms.Button
    Friend WithEvents txtADDR24 As System.Windows.Forms.TextBox
    Friend WithEvents txtADDR23 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddr23 As System.Windows.Forms.Button
    Friend WithEvents txtADDR22 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddr22 As System.Windows.Forms.Button
    Friend WithEvents cmdAddr21 As System.Windows.Forms.Button
    Friend WithEvents chkAD101 As System.Windows.Forms.CheckBox
    Friend WithEvents chkGetCID As System.Windows.Forms.CheckBox
    Friend WithEvents optTitle1 As System.Windows.Forms.RadioButton
    Friend WithEvents optTitle0 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdExtention As System.Windows.Forms.Button
    Friend WithEvents txtSendTime As System.Windows.Forms.TextBox
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents txtADDR21 As System.Windows.Forms.TextBox
    Friend WithEvents txtADDR20 As System.Windows.Forms.TextBox
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdAddr1 As System.Windows.Forms.Button
    Friend WithEvents cmdSendTime As System.Windows.Forms.Button
    Friend WithEvents cmdRemark1 As System.Windows.Forms.Button
    Friend WithEvents cmdEditTGArea As System.Windows.Forms.Button
    Friend WithEvents cmdAddr20 As System.Windows.Forms.Button
    Friend WithEvents cmdTel As System.Windows.Forms.Button
    Friend WithEvents chkSortStreet As System.Windows.Forms.CheckBox
    Friend WithEvents fgTGArea As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgTGStreet As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents tabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pag0 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txtAddr1 As TextBox
    Friend WithEvents cmdCustName As Button
    Friend WithEvents cmdInputAddr As Button
    Friend WithEvents txtCustName As TextBox
    Friend WithEvents txtBillAddr2 As System.Windows.Forms.TextBox
End Class
