<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmDiscountType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmDiscountType))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pag0 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblDiscountDscp = New System.Windows.Forms.Label()
        Me.cmdDiscountRemark = New System.Windows.Forms.Button()
        Me.lblAlertMsg1 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lbl04 = New System.Windows.Forms.Label()
        Me.lblDiscount = New System.Windows.Forms.Label()
        Me.lbl03 = New System.Windows.Forms.Label()
        Me.lblToDiscount = New System.Windows.Forms.Label()
        Me.lbl02 = New System.Windows.Forms.Label()
        Me.lblNoDiscount = New System.Windows.Forms.Label()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.lblOrderAmt = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.fg0 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgNoDiscount = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDiscount2 = New System.Windows.Forms.Label()
        Me.fgTypeSum = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdOK2 = New System.Windows.Forms.Button()
        Me.fg2 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDiscount3 = New System.Windows.Forms.Label()
        Me.chkIncludeService = New System.Windows.Forms.CheckBox()
        Me.cmdTotalAmt = New System.Windows.Forms.Button()
        Me.lblTotalAmt = New System.Windows.Forms.Label()
        Me.cmdOK3 = New System.Windows.Forms.Button()
        Me.fg3 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag4 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkCodeSortDesc = New System.Windows.Forms.CheckBox()
        Me.chkNoShowDiscount = New System.Windows.Forms.CheckBox()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage.SuspendLayout()
        Me.pag0.SuspendLayout()
        CType(Me.fg0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag1.SuspendLayout()
        CType(Me.fgNoDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag2.SuspendLayout()
        CType(Me.fgTypeSum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fg2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag3.SuspendLayout()
        CType(Me.fg3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag4.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(703, 40)
        Me.pnlTop.TabIndex = 3
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(200, 1)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "折扣計算"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 479)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(703, 41)
        Me.pnlBottom.TabIndex = 4
        '
        'cmdExit
        '
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(599, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(99, 35)
        Me.cmdExit.TabIndex = 13
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(162, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(357, 35)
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
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.LightGray
        Me.pnlMain.Controls.Add(Me.tabPage)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(703, 439)
        Me.pnlMain.TabIndex = 5
        '
        'tabPage
        '
        Me.tabPage.Controls.Add(Me.pag0)
        Me.tabPage.Controls.Add(Me.pag1)
        Me.tabPage.Controls.Add(Me.pag2)
        Me.tabPage.Controls.Add(Me.pag3)
        Me.tabPage.Controls.Add(Me.pag4)
        Me.tabPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPage.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tabPage.Location = New System.Drawing.Point(0, 0)
        Me.tabPage.Name = "tabPage"
        Me.tabPage.SelectedIndex = 4
        Me.tabPage.Size = New System.Drawing.Size(703, 439)
        Me.tabPage.TabAreaBorder = True
        Me.tabPage.TabAreaSpacing = 1
        Me.tabPage.TabIndex = 0
        Me.tabPage.TabsSpacing = 20
        Me.tabPage.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2010
        Me.tabPage.VisualStyle = C1.Win.C1Command.VisualStyle.Office2010Blue
        Me.tabPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'pag0
        '
        Me.pag0.Controls.Add(Me.lblDiscountDscp)
        Me.pag0.Controls.Add(Me.cmdDiscountRemark)
        Me.pag0.Controls.Add(Me.lblAlertMsg1)
        Me.pag0.Controls.Add(Me.cmdOK)
        Me.pag0.Controls.Add(Me.lbl04)
        Me.pag0.Controls.Add(Me.lblDiscount)
        Me.pag0.Controls.Add(Me.lbl03)
        Me.pag0.Controls.Add(Me.lblToDiscount)
        Me.pag0.Controls.Add(Me.lbl02)
        Me.pag0.Controls.Add(Me.lblNoDiscount)
        Me.pag0.Controls.Add(Me.lbl01)
        Me.pag0.Controls.Add(Me.lblOrderAmt)
        Me.pag0.Controls.Add(Me.cmdCancel)
        Me.pag0.Controls.Add(Me.fg0)
        Me.pag0.Location = New System.Drawing.Point(1, 34)
        Me.pag0.Name = "pag0"
        Me.pag0.Size = New System.Drawing.Size(701, 404)
        Me.pag0.TabIndex = 0
        Me.pag0.Text = "折扣"
        '
        'lblDiscountDscp
        '
        Me.lblDiscountDscp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDiscountDscp.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscountDscp.Location = New System.Drawing.Point(144, 345)
        Me.lblDiscountDscp.Name = "lblDiscountDscp"
        Me.lblDiscountDscp.Size = New System.Drawing.Size(157, 29)
        Me.lblDiscountDscp.TabIndex = 105
        Me.lblDiscountDscp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdDiscountRemark
        '
        Me.cmdDiscountRemark.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDiscountRemark.Location = New System.Drawing.Point(37, 331)
        Me.cmdDiscountRemark.Name = "cmdDiscountRemark"
        Me.cmdDiscountRemark.Size = New System.Drawing.Size(101, 43)
        Me.cmdDiscountRemark.TabIndex = 104
        Me.cmdDiscountRemark.Text = "折扣備註"
        Me.cmdDiscountRemark.UseVisualStyleBackColor = True
        '
        'lblAlertMsg1
        '
        Me.lblAlertMsg1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAlertMsg1.ForeColor = System.Drawing.Color.Black
        Me.lblAlertMsg1.Location = New System.Drawing.Point(92, 55)
        Me.lblAlertMsg1.Name = "lblAlertMsg1"
        Me.lblAlertMsg1.Size = New System.Drawing.Size(160, 29)
        Me.lblAlertMsg1.TabIndex = 103
        Me.lblAlertMsg1.Text = "(含服務費)"
        Me.lblAlertMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAlertMsg1.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(432, 341)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 43)
        Me.cmdOK.TabIndex = 102
        Me.cmdOK.Text = "確定"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lbl04
        '
        Me.lbl04.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl04.ForeColor = System.Drawing.Color.Black
        Me.lbl04.Location = New System.Drawing.Point(33, 195)
        Me.lbl04.Name = "lbl04"
        Me.lbl04.Size = New System.Drawing.Size(131, 29)
        Me.lbl04.TabIndex = 101
        Me.lbl04.Text = "折扣金額"
        Me.lbl04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDiscount
        '
        Me.lblDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDiscount.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscount.Location = New System.Drawing.Point(170, 195)
        Me.lblDiscount.Name = "lblDiscount"
        Me.lblDiscount.Size = New System.Drawing.Size(131, 29)
        Me.lblDiscount.TabIndex = 100
        Me.lblDiscount.Text = "<"
        Me.lblDiscount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl03
        '
        Me.lbl03.BackColor = System.Drawing.Color.White
        Me.lbl03.ForeColor = System.Drawing.Color.Black
        Me.lbl03.Location = New System.Drawing.Point(33, 150)
        Me.lbl03.Name = "lbl03"
        Me.lbl03.Size = New System.Drawing.Size(131, 29)
        Me.lbl03.TabIndex = 99
        Me.lbl03.Text = "可折扣金額"
        Me.lbl03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblToDiscount
        '
        Me.lblToDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblToDiscount.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToDiscount.Location = New System.Drawing.Point(170, 150)
        Me.lblToDiscount.Name = "lblToDiscount"
        Me.lblToDiscount.Size = New System.Drawing.Size(131, 29)
        Me.lblToDiscount.TabIndex = 98
        Me.lblToDiscount.Text = "<"
        Me.lblToDiscount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl02
        '
        Me.lbl02.BackColor = System.Drawing.Color.White
        Me.lbl02.ForeColor = System.Drawing.Color.Black
        Me.lbl02.Location = New System.Drawing.Point(33, 106)
        Me.lbl02.Name = "lbl02"
        Me.lbl02.Size = New System.Drawing.Size(131, 29)
        Me.lbl02.TabIndex = 97
        Me.lbl02.Text = "不可折扣金額"
        Me.lbl02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNoDiscount
        '
        Me.lblNoDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblNoDiscount.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoDiscount.Location = New System.Drawing.Point(170, 106)
        Me.lblNoDiscount.Name = "lblNoDiscount"
        Me.lblNoDiscount.Size = New System.Drawing.Size(131, 29)
        Me.lblNoDiscount.TabIndex = 96
        Me.lblNoDiscount.Text = "<"
        Me.lblNoDiscount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl01
        '
        Me.lbl01.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl01.ForeColor = System.Drawing.Color.Black
        Me.lbl01.Location = New System.Drawing.Point(33, 17)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(131, 29)
        Me.lbl01.TabIndex = 95
        Me.lbl01.Text = "應收金額"
        Me.lbl01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOrderAmt
        '
        Me.lblOrderAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblOrderAmt.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderAmt.Location = New System.Drawing.Point(170, 17)
        Me.lblOrderAmt.Name = "lblOrderAmt"
        Me.lblOrderAmt.Size = New System.Drawing.Size(131, 29)
        Me.lblOrderAmt.TabIndex = 93
        Me.lblOrderAmt.Text = "<"
        Me.lblOrderAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(549, 341)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(101, 43)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "取消折扣"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'fg0
        '
        Me.fg0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg0.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg0.BackColorSel = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg0.Cols = 3
        Me.fg0.ColumnInfo = "3,0,0,0,0,195,Columns:"
        Me.fg0.FixedCols = 0
        Me.fg0.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fg0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg0.ForeColorSel = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg0.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fg0.Location = New System.Drawing.Point(320, 17)
        Me.fg0.Name = "fg0"
        Me.fg0.NodeClosedPicture = Nothing
        Me.fg0.NodeOpenPicture = Nothing
        Me.fg0.OutlineCol = -1
        Me.fg0.RowHeightMin = 40
        Me.fg0.Rows = 3
        Me.fg0.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fg0.Size = New System.Drawing.Size(370, 307)
        Me.fg0.StyleInfo = resources.GetString("fg0.StyleInfo")
        Me.fg0.TabIndex = 13
        Me.fg0.TreeColor = System.Drawing.Color.DarkGray
        '
        'pag1
        '
        Me.pag1.Controls.Add(Me.fgNoDiscount)
        Me.pag1.Location = New System.Drawing.Point(1, 34)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(701, 404)
        Me.pag1.TabIndex = 2
        Me.pag1.Text = "不可折扣項目"
        '
        'fgNoDiscount
        '
        Me.fgNoDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgNoDiscount.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgNoDiscount.BackColorSel = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgNoDiscount.Cols = 3
        Me.fgNoDiscount.ColumnInfo = "3,0,0,0,0,120,Columns:"
        Me.fgNoDiscount.FixedCols = 0
        Me.fgNoDiscount.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgNoDiscount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgNoDiscount.ForeColorSel = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgNoDiscount.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgNoDiscount.Location = New System.Drawing.Point(91, 33)
        Me.fgNoDiscount.Name = "fgNoDiscount"
        Me.fgNoDiscount.NodeClosedPicture = Nothing
        Me.fgNoDiscount.NodeOpenPicture = Nothing
        Me.fgNoDiscount.OutlineCol = -1
        Me.fgNoDiscount.RowHeightMin = 40
        Me.fgNoDiscount.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fgNoDiscount.Size = New System.Drawing.Size(509, 334)
        Me.fgNoDiscount.StyleInfo = resources.GetString("fgNoDiscount.StyleInfo")
        Me.fgNoDiscount.TabIndex = 96
        Me.fgNoDiscount.TreeColor = System.Drawing.Color.DarkGray
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.Label1)
        Me.pag2.Controls.Add(Me.lblDiscount2)
        Me.pag2.Controls.Add(Me.fgTypeSum)
        Me.pag2.Controls.Add(Me.cmdOK2)
        Me.pag2.Controls.Add(Me.fg2)
        Me.pag2.Location = New System.Drawing.Point(1, 34)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(701, 404)
        Me.pag2.TabIndex = 3
        Me.pag2.Text = "依類別處理"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(213, 363)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 29)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "折扣金額"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDiscount2
        '
        Me.lblDiscount2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDiscount2.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscount2.Location = New System.Drawing.Point(350, 363)
        Me.lblDiscount2.Name = "lblDiscount2"
        Me.lblDiscount2.Size = New System.Drawing.Size(131, 29)
        Me.lblDiscount2.TabIndex = 107
        Me.lblDiscount2.Text = "<"
        Me.lblDiscount2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fgTypeSum
        '
        Me.fgTypeSum.BackColor = System.Drawing.Color.White
        Me.fgTypeSum.BackColorAlternate = System.Drawing.Color.White
        Me.fgTypeSum.BackColorSel = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgTypeSum.Cols = 3
        Me.fgTypeSum.ColumnInfo = "3,0,0,0,0,140,Columns:"
        Me.fgTypeSum.FixedCols = 0
        Me.fgTypeSum.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgTypeSum.ForeColor = System.Drawing.Color.Black
        Me.fgTypeSum.ForeColorSel = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgTypeSum.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgTypeSum.Location = New System.Drawing.Point(3, 7)
        Me.fgTypeSum.Name = "fgTypeSum"
        Me.fgTypeSum.NodeClosedPicture = Nothing
        Me.fgTypeSum.NodeOpenPicture = Nothing
        Me.fgTypeSum.OutlineCol = -1
        Me.fgTypeSum.RowHeightMin = 40
        Me.fgTypeSum.Rows = 4
        Me.fgTypeSum.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fgTypeSum.Size = New System.Drawing.Size(345, 344)
        Me.fgTypeSum.StyleInfo = resources.GetString("fgTypeSum.StyleInfo")
        Me.fgTypeSum.TabIndex = 106
        Me.fgTypeSum.TreeColor = System.Drawing.Color.DarkGray
        '
        'cmdOK2
        '
        Me.cmdOK2.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK2.Location = New System.Drawing.Point(508, 349)
        Me.cmdOK2.Name = "cmdOK2"
        Me.cmdOK2.Size = New System.Drawing.Size(100, 43)
        Me.cmdOK2.TabIndex = 105
        Me.cmdOK2.Text = "確定"
        Me.cmdOK2.UseVisualStyleBackColor = True
        '
        'fg2
        '
        Me.fg2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg2.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg2.BackColorSel = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg2.Cols = 3
        Me.fg2.ColumnInfo = "3,0,0,0,0,195,Columns:"
        Me.fg2.FixedCols = 0
        Me.fg2.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fg2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg2.ForeColorSel = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg2.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fg2.Location = New System.Drawing.Point(380, 17)
        Me.fg2.Name = "fg2"
        Me.fg2.NodeClosedPicture = Nothing
        Me.fg2.NodeOpenPicture = Nothing
        Me.fg2.OutlineCol = -1
        Me.fg2.RowHeightMin = 40
        Me.fg2.Rows = 1
        Me.fg2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fg2.Size = New System.Drawing.Size(299, 307)
        Me.fg2.StyleInfo = resources.GetString("fg2.StyleInfo")
        Me.fg2.TabIndex = 103
        Me.fg2.TreeColor = System.Drawing.Color.DarkGray
        '
        'pag3
        '
        Me.pag3.CaptionText = "依總價折扣"
        Me.pag3.Controls.Add(Me.Label2)
        Me.pag3.Controls.Add(Me.lblDiscount3)
        Me.pag3.Controls.Add(Me.chkIncludeService)
        Me.pag3.Controls.Add(Me.cmdTotalAmt)
        Me.pag3.Controls.Add(Me.lblTotalAmt)
        Me.pag3.Controls.Add(Me.cmdOK3)
        Me.pag3.Controls.Add(Me.fg3)
        Me.pag3.Location = New System.Drawing.Point(1, 34)
        Me.pag3.Name = "pag3"
        Me.pag3.Size = New System.Drawing.Size(701, 404)
        Me.pag3.TabIndex = 4
        Me.pag3.Text = "依總價折扣"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(30, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 29)
        Me.Label2.TabIndex = 111
        Me.Label2.Text = "折扣金額"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDiscount3
        '
        Me.lblDiscount3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDiscount3.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscount3.Location = New System.Drawing.Point(167, 193)
        Me.lblDiscount3.Name = "lblDiscount3"
        Me.lblDiscount3.Size = New System.Drawing.Size(131, 29)
        Me.lblDiscount3.TabIndex = 110
        Me.lblDiscount3.Text = "<"
        Me.lblDiscount3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkIncludeService
        '
        Me.chkIncludeService.AutoSize = True
        Me.chkIncludeService.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeService.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkIncludeService.Location = New System.Drawing.Point(175, 130)
        Me.chkIncludeService.Name = "chkIncludeService"
        Me.chkIncludeService.Size = New System.Drawing.Size(116, 23)
        Me.chkIncludeService.TabIndex = 109
        Me.chkIncludeService.Text = "(含服務費)"
        Me.chkIncludeService.UseVisualStyleBackColor = False
        '
        'cmdTotalAmt
        '
        Me.cmdTotalAmt.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTotalAmt.Location = New System.Drawing.Point(34, 53)
        Me.cmdTotalAmt.Name = "cmdTotalAmt"
        Me.cmdTotalAmt.Size = New System.Drawing.Size(121, 43)
        Me.cmdTotalAmt.TabIndex = 108
        Me.cmdTotalAmt.Text = "總價金額"
        Me.cmdTotalAmt.UseVisualStyleBackColor = True
        '
        'lblTotalAmt
        '
        Me.lblTotalAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTotalAmt.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalAmt.Location = New System.Drawing.Point(171, 67)
        Me.lblTotalAmt.Name = "lblTotalAmt"
        Me.lblTotalAmt.Size = New System.Drawing.Size(131, 29)
        Me.lblTotalAmt.TabIndex = 107
        Me.lblTotalAmt.Text = "<"
        Me.lblTotalAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOK3
        '
        Me.cmdOK3.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK3.Location = New System.Drawing.Point(473, 343)
        Me.cmdOK3.Name = "cmdOK3"
        Me.cmdOK3.Size = New System.Drawing.Size(100, 43)
        Me.cmdOK3.TabIndex = 106
        Me.cmdOK3.Text = "確定"
        Me.cmdOK3.UseVisualStyleBackColor = True
        '
        'fg3
        '
        Me.fg3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg3.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg3.BackColorSel = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg3.Cols = 3
        Me.fg3.ColumnInfo = "3,0,0,0,0,195,Columns:"
        Me.fg3.FixedCols = 0
        Me.fg3.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fg3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg3.ForeColorSel = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fg3.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fg3.Location = New System.Drawing.Point(364, 20)
        Me.fg3.Name = "fg3"
        Me.fg3.NodeClosedPicture = Nothing
        Me.fg3.NodeOpenPicture = Nothing
        Me.fg3.OutlineCol = -1
        Me.fg3.RowHeightMin = 40
        Me.fg3.Rows = 1
        Me.fg3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fg3.Size = New System.Drawing.Size(299, 307)
        Me.fg3.StyleInfo = resources.GetString("fg3.StyleInfo")
        Me.fg3.TabIndex = 104
        Me.fg3.TreeColor = System.Drawing.Color.DarkGray
        '
        'pag4
        '
        Me.pag4.Controls.Add(Me.chkCodeSortDesc)
        Me.pag4.Controls.Add(Me.chkNoShowDiscount)
        Me.pag4.Location = New System.Drawing.Point(1, 34)
        Me.pag4.Name = "pag4"
        Me.pag4.Size = New System.Drawing.Size(701, 404)
        Me.pag4.TabIndex = 1
        Me.pag4.Text = "設定"
        '
        'chkCodeSortDesc
        '
        Me.chkCodeSortDesc.AutoSize = True
        Me.chkCodeSortDesc.BackColor = System.Drawing.Color.Transparent
        Me.chkCodeSortDesc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkCodeSortDesc.Location = New System.Drawing.Point(64, 116)
        Me.chkCodeSortDesc.Name = "chkCodeSortDesc"
        Me.chkCodeSortDesc.Size = New System.Drawing.Size(161, 23)
        Me.chkCodeSortDesc.TabIndex = 6
        Me.chkCodeSortDesc.Text = "折扣代碼倒排序"
        Me.chkCodeSortDesc.UseVisualStyleBackColor = False
        Me.chkCodeSortDesc.Visible = False
        '
        'chkNoShowDiscount
        '
        Me.chkNoShowDiscount.AutoSize = True
        Me.chkNoShowDiscount.BackColor = System.Drawing.Color.Transparent
        Me.chkNoShowDiscount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkNoShowDiscount.Location = New System.Drawing.Point(64, 64)
        Me.chkNoShowDiscount.Name = "chkNoShowDiscount"
        Me.chkNoShowDiscount.Size = New System.Drawing.Size(180, 23)
        Me.chkNoShowDiscount.TabIndex = 5
        Me.chkNoShowDiscount.Text = "不顯示折扣百分比"
        Me.chkNoShowDiscount.UseVisualStyleBackColor = False
        '
        'fmDiscountType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(703, 520)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "fmDiscountType"
        Me.Text = "fmBlank"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage.ResumeLayout(False)
        Me.pag0.ResumeLayout(False)
        CType(Me.fg0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag1.ResumeLayout(False)
        CType(Me.fgNoDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag2.ResumeLayout(False)
        CType(Me.fgTypeSum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fg2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag3.ResumeLayout(False)
        Me.pag3.PerformLayout()
        CType(Me.fg3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag4.ResumeLayout(False)
        Me.pag4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents tabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pag0 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag4 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents chkCodeSortDesc As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoShowDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents fg0 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents lblOrderAmt As System.Windows.Forms.Label
    Friend WithEvents lbl04 As System.Windows.Forms.Label
    Friend WithEvents lblDiscount As System.Windows.Forms.Label
    Friend WithEvents lbl03 As System.Windows.Forms.Label
    Friend WithEvents lblToDiscount As System.Windows.Forms.Label
    Friend WithEvents lbl02 As System.Windows.Forms.Label
    Friend WithEvents lblNoDiscount As System.Windows.Forms.Label
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents pag1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgNoDiscount As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDiscount2 As System.Windows.Forms.Label
    Friend WithEvents fgTypeSum As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdOK2 As System.Windows.Forms.Button
    Friend WithEvents fg2 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents lblAlertMsg1 As System.Windows.Forms.Label
    Friend WithEvents cmdDiscountRemark As System.Windows.Forms.Button
    Friend WithEvents lblDiscountDscp As System.Windows.Forms.Label
    Friend WithEvents pag3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents chkIncludeService As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTotalAmt As System.Windows.Forms.Button
    Friend WithEvents lblTotalAmt As System.Windows.Forms.Label
    Friend WithEvents cmdOK3 As System.Windows.Forms.Button
    Friend WithEvents fg3 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDiscount3 As System.Windows.Forms.Label
End Class
