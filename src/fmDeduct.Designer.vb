<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmDeduct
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
    '請勿使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmDeduct))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnl01 = New System.Windows.Forms.Panel()
        Me.txtOrderPID = New System.Windows.Forms.TextBox()
        Me.lblOrderPID = New System.Windows.Forms.Label()
        Me.TabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdDeduct = New System.Windows.Forms.Button()
        Me.txtCheckAmt = New System.Windows.Forms.TextBox()
        Me.cmdDeductAmt = New System.Windows.Forms.Button()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdAddAmt = New System.Windows.Forms.Button()
        Me.txtAddAmt = New System.Windows.Forms.TextBox()
        Me.cmdAmt = New System.Windows.Forms.Button()
        Me.pag3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdAddPoint = New System.Windows.Forms.Button()
        Me.txtAddPoint = New System.Windows.Forms.TextBox()
        Me.cmdInputPoint_ADD = New System.Windows.Forms.Button()
        Me.pag4 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdDeductPoint = New System.Windows.Forms.Button()
        Me.txtDeductPoint = New System.Windows.Forms.TextBox()
        Me.cmdInputPoint_Deduct = New System.Windows.Forms.Button()
        Me.pag5 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdExChange = New System.Windows.Forms.Button()
        Me.cmdChangeCard = New System.Windows.Forms.Button()
        Me.cmdVoidTxn = New System.Windows.Forms.Button()
        Me.fgList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdPrintCardLog = New System.Windows.Forms.Button()
        Me.cmdReadCard = New System.Windows.Forms.Button()
        Me.txtPoint = New System.Windows.Forms.TextBox()
        Me.txtBalAmt = New System.Windows.Forms.TextBox()
        Me.txtCardNo = New System.Windows.Forms.TextBox()
        Me.lbl53 = New System.Windows.Forms.Label()
        Me.lbl52 = New System.Windows.Forms.Label()
        Me.lbl51 = New System.Windows.Forms.Label()
        Me.pag6 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdCustName = New System.Windows.Forms.Button()
        Me.cmdIsuCard = New System.Windows.Forms.Button()
        Me.txtPoint_Prev = New System.Windows.Forms.TextBox()
        Me.txtBalAmt_Prev = New System.Windows.Forms.TextBox()
        Me.txtGoodThru = New System.Windows.Forms.TextBox()
        Me.cmdGoodThru = New System.Windows.Forms.Button()
        Me.txtCustName = New System.Windows.Forms.TextBox()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.cmdTel = New System.Windows.Forms.Button()
        Me.txtNewCardNo = New System.Windows.Forms.TextBox()
        Me.cmdCardNo = New System.Windows.Forms.Button()
        Me.pag7 = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgList2 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdReIsuCard = New System.Windows.Forms.Button()
        Me.textOldCardNo = New System.Windows.Forms.TextBox()
        Me.lbl71 = New System.Windows.Forms.Label()
        Me.textNewCardNo = New System.Windows.Forms.TextBox()
        Me.cmdNewCardNo = New System.Windows.Forms.Button()
        Me.cmdQueryCust = New System.Windows.Forms.Button()
        Me.txtQryData = New System.Windows.Forms.TextBox()
        Me.cmdInputQryData = New System.Windows.Forms.Button()
        Me.pag8 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkAddPoint1 = New System.Windows.Forms.CheckBox()
        Me.chkPrintName = New System.Windows.Forms.CheckBox()
        Me.chkPrintCopy = New System.Windows.Forms.CheckBox()
        Me.chkPrintIC = New System.Windows.Forms.CheckBox()
        Me.fgBList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdSetting = New System.Windows.Forms.Button()
        Me.cmdResetReader = New System.Windows.Forms.Button()
        Me.cmdGetReader = New System.Windows.Forms.Button()
        Me.txtICReaderName = New System.Windows.Forms.TextBox()
        Me.cmdICReaderName = New System.Windows.Forms.Button()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnl01.SuspendLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage.SuspendLayout()
        Me.pag1.SuspendLayout()
        Me.pag2.SuspendLayout()
        Me.pag3.SuspendLayout()
        Me.pag4.SuspendLayout()
        Me.pag5.SuspendLayout()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag6.SuspendLayout()
        Me.pag7.SuspendLayout()
        CType(Me.fgList2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag8.SuspendLayout()
        CType(Me.fgBList, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlBottom.Location = New System.Drawing.Point(0, 454)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(732, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(166, 1)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(365, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(9, 6)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(103, 26)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(615, 2)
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
        Me.pnlTop.Size = New System.Drawing.Size(732, 40)
        Me.pnlTop.TabIndex = 2
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDate.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(583, 7)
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
        Me.lblProgID.Location = New System.Drawing.Point(7, 8)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(98, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "lblProgID"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(214, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "VIP抵扣作業"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.pnl01)
        Me.pnlMain.Controls.Add(Me.TabPage)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(732, 455)
        Me.pnlMain.TabIndex = 3
        '
        'pnl01
        '
        Me.pnl01.BackColor = System.Drawing.Color.Azure
        Me.pnl01.Controls.Add(Me.txtOrderPID)
        Me.pnl01.Controls.Add(Me.lblOrderPID)
        Me.pnl01.Location = New System.Drawing.Point(-1, 1)
        Me.pnl01.Name = "pnl01"
        Me.pnl01.Size = New System.Drawing.Size(733, 64)
        Me.pnl01.TabIndex = 4
        '
        'txtOrderPID
        '
        Me.txtOrderPID.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.txtOrderPID.Location = New System.Drawing.Point(534, 18)
        Me.txtOrderPID.Name = "txtOrderPID"
        Me.txtOrderPID.ReadOnly = True
        Me.txtOrderPID.Size = New System.Drawing.Size(145, 27)
        Me.txtOrderPID.TabIndex = 1
        '
        'lblOrderPID
        '
        Me.lblOrderPID.AutoSize = True
        Me.lblOrderPID.Font = New System.Drawing.Font("新細明體", 14.0!)
        Me.lblOrderPID.Location = New System.Drawing.Point(449, 26)
        Me.lblOrderPID.Name = "lblOrderPID"
        Me.lblOrderPID.Size = New System.Drawing.Size(66, 19)
        Me.lblOrderPID.TabIndex = 0
        Me.lblOrderPID.Text = "桌次號"
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.pag1)
        Me.TabPage.Controls.Add(Me.pag2)
        Me.TabPage.Controls.Add(Me.pag3)
        Me.TabPage.Controls.Add(Me.pag4)
        Me.TabPage.Controls.Add(Me.pag5)
        Me.TabPage.Controls.Add(Me.pag6)
        Me.TabPage.Controls.Add(Me.pag7)
        Me.TabPage.Controls.Add(Me.pag8)
        Me.TabPage.Font = New System.Drawing.Font("Tahoma", 13.75!)
        Me.TabPage.Location = New System.Drawing.Point(0, 62)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.Size = New System.Drawing.Size(732, 387)
        Me.TabPage.TabIndex = 3
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = CType(7, C1.Win.C1Command.TabStyleEnum)
        Me.TabPage.VisualStyle = CType(2, C1.Win.C1Command.VisualStyle)
        Me.TabPage.VisualStyleBase = CType(2, C1.Win.C1Command.VisualStyle)
        '
        'pag1
        '
        Me.pag1.CaptionText = "TabPage1"
        Me.pag1.Controls.Add(Me.cmdDeduct)
        Me.pag1.Controls.Add(Me.txtCheckAmt)
        Me.pag1.Controls.Add(Me.cmdDeductAmt)
        Me.pag1.Location = New System.Drawing.Point(1, 34)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(730, 352)
        Me.pag1.TabIndex = 0
        Me.pag1.Text = "抵扣"
        '
        'cmdDeduct
        '
        Me.cmdDeduct.BackColor = System.Drawing.Color.SandyBrown
        Me.cmdDeduct.Location = New System.Drawing.Point(369, 206)
        Me.cmdDeduct.Name = "cmdDeduct"
        Me.cmdDeduct.Size = New System.Drawing.Size(128, 54)
        Me.cmdDeduct.TabIndex = 3
        Me.cmdDeduct.Text = "確定抵扣"
        Me.cmdDeduct.UseVisualStyleBackColor = False
        '
        'txtCheckAmt
        '
        Me.txtCheckAmt.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtCheckAmt.Location = New System.Drawing.Point(319, 99)
        Me.txtCheckAmt.Name = "txtCheckAmt"
        Me.txtCheckAmt.ReadOnly = True
        Me.txtCheckAmt.Size = New System.Drawing.Size(131, 30)
        Me.txtCheckAmt.TabIndex = 2
        '
        'cmdDeductAmt
        '
        Me.cmdDeductAmt.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdDeductAmt.Location = New System.Drawing.Point(186, 94)
        Me.cmdDeductAmt.Name = "cmdDeductAmt"
        Me.cmdDeductAmt.Size = New System.Drawing.Size(128, 40)
        Me.cmdDeductAmt.TabIndex = 0
        Me.cmdDeductAmt.Text = "抵扣金額"
        Me.cmdDeductAmt.UseVisualStyleBackColor = False
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.cmdAddAmt)
        Me.pag2.Controls.Add(Me.txtAddAmt)
        Me.pag2.Controls.Add(Me.cmdAmt)
        Me.pag2.Location = New System.Drawing.Point(1, 34)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(730, 352)
        Me.pag2.TabIndex = 1
        Me.pag2.Text = "加值"
        '
        'cmdAddAmt
        '
        Me.cmdAddAmt.BackColor = System.Drawing.Color.SandyBrown
        Me.cmdAddAmt.Location = New System.Drawing.Point(369, 206)
        Me.cmdAddAmt.Name = "cmdAddAmt"
        Me.cmdAddAmt.Size = New System.Drawing.Size(128, 54)
        Me.cmdAddAmt.TabIndex = 6
        Me.cmdAddAmt.Text = "開始加值"
        Me.cmdAddAmt.UseVisualStyleBackColor = False
        '
        'txtAddAmt
        '
        Me.txtAddAmt.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtAddAmt.Location = New System.Drawing.Point(319, 99)
        Me.txtAddAmt.Name = "txtAddAmt"
        Me.txtAddAmt.ReadOnly = True
        Me.txtAddAmt.Size = New System.Drawing.Size(131, 30)
        Me.txtAddAmt.TabIndex = 5
        '
        'cmdAmt
        '
        Me.cmdAmt.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdAmt.Location = New System.Drawing.Point(186, 94)
        Me.cmdAmt.Name = "cmdAmt"
        Me.cmdAmt.Size = New System.Drawing.Size(128, 40)
        Me.cmdAmt.TabIndex = 4
        Me.cmdAmt.Text = "加值金額"
        Me.cmdAmt.UseVisualStyleBackColor = False
        '
        'pag3
        '
        Me.pag3.Controls.Add(Me.cmdAddPoint)
        Me.pag3.Controls.Add(Me.txtAddPoint)
        Me.pag3.Controls.Add(Me.cmdInputPoint_ADD)
        Me.pag3.Location = New System.Drawing.Point(1, 34)
        Me.pag3.Name = "pag3"
        Me.pag3.Size = New System.Drawing.Size(730, 352)
        Me.pag3.TabIndex = 2
        Me.pag3.Text = "加點"
        '
        'cmdAddPoint
        '
        Me.cmdAddPoint.BackColor = System.Drawing.Color.SandyBrown
        Me.cmdAddPoint.Location = New System.Drawing.Point(369, 206)
        Me.cmdAddPoint.Name = "cmdAddPoint"
        Me.cmdAddPoint.Size = New System.Drawing.Size(128, 54)
        Me.cmdAddPoint.TabIndex = 9
        Me.cmdAddPoint.Text = "開始加點"
        Me.cmdAddPoint.UseVisualStyleBackColor = False
        '
        'txtAddPoint
        '
        Me.txtAddPoint.Location = New System.Drawing.Point(319, 99)
        Me.txtAddPoint.Name = "txtAddPoint"
        Me.txtAddPoint.Size = New System.Drawing.Size(131, 30)
        Me.txtAddPoint.TabIndex = 8
        '
        'cmdInputPoint_ADD
        '
        Me.cmdInputPoint_ADD.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdInputPoint_ADD.Location = New System.Drawing.Point(186, 94)
        Me.cmdInputPoint_ADD.Name = "cmdInputPoint_ADD"
        Me.cmdInputPoint_ADD.Size = New System.Drawing.Size(128, 40)
        Me.cmdInputPoint_ADD.TabIndex = 7
        Me.cmdInputPoint_ADD.Text = "新增點數"
        Me.cmdInputPoint_ADD.UseVisualStyleBackColor = False
        '
        'pag4
        '
        Me.pag4.Controls.Add(Me.cmdDeductPoint)
        Me.pag4.Controls.Add(Me.txtDeductPoint)
        Me.pag4.Controls.Add(Me.cmdInputPoint_Deduct)
        Me.pag4.Location = New System.Drawing.Point(1, 34)
        Me.pag4.Name = "pag4"
        Me.pag4.Size = New System.Drawing.Size(730, 352)
        Me.pag4.TabIndex = 3
        Me.pag4.Text = "扣點"
        '
        'cmdDeductPoint
        '
        Me.cmdDeductPoint.BackColor = System.Drawing.Color.SandyBrown
        Me.cmdDeductPoint.Location = New System.Drawing.Point(369, 206)
        Me.cmdDeductPoint.Name = "cmdDeductPoint"
        Me.cmdDeductPoint.Size = New System.Drawing.Size(128, 54)
        Me.cmdDeductPoint.TabIndex = 12
        Me.cmdDeductPoint.Text = "開始抵扣"
        Me.cmdDeductPoint.UseVisualStyleBackColor = False
        '
        'txtDeductPoint
        '
        Me.txtDeductPoint.Location = New System.Drawing.Point(319, 99)
        Me.txtDeductPoint.Name = "txtDeductPoint"
        Me.txtDeductPoint.Size = New System.Drawing.Size(131, 30)
        Me.txtDeductPoint.TabIndex = 11
        '
        'cmdInputPoint_Deduct
        '
        Me.cmdInputPoint_Deduct.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdInputPoint_Deduct.Location = New System.Drawing.Point(186, 94)
        Me.cmdInputPoint_Deduct.Name = "cmdInputPoint_Deduct"
        Me.cmdInputPoint_Deduct.Size = New System.Drawing.Size(128, 40)
        Me.cmdInputPoint_Deduct.TabIndex = 10
        Me.cmdInputPoint_Deduct.Text = "點數抵扣"
        Me.cmdInputPoint_Deduct.UseVisualStyleBackColor = False
        '
        'pag5
        '
        Me.pag5.Controls.Add(Me.cmdExChange)
        Me.pag5.Controls.Add(Me.cmdChangeCard)
        Me.pag5.Controls.Add(Me.cmdVoidTxn)
        Me.pag5.Controls.Add(Me.fgList)
        Me.pag5.Controls.Add(Me.cmdPrintCardLog)
        Me.pag5.Controls.Add(Me.cmdReadCard)
        Me.pag5.Controls.Add(Me.txtPoint)
        Me.pag5.Controls.Add(Me.txtBalAmt)
        Me.pag5.Controls.Add(Me.txtCardNo)
        Me.pag5.Controls.Add(Me.lbl53)
        Me.pag5.Controls.Add(Me.lbl52)
        Me.pag5.Controls.Add(Me.lbl51)
        Me.pag5.Location = New System.Drawing.Point(1, 34)
        Me.pag5.Name = "pag5"
        Me.pag5.Size = New System.Drawing.Size(730, 352)
        Me.pag5.TabIndex = 4
        Me.pag5.Text = "查詢沖正"
        '
        'cmdExChange
        '
        Me.cmdExChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdExChange.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cmdExChange.Location = New System.Drawing.Point(641, 164)
        Me.cmdExChange.Name = "cmdExChange"
        Me.cmdExChange.Size = New System.Drawing.Size(85, 37)
        Me.cmdExChange.TabIndex = 26
        Me.cmdExChange.Text = "禮品兌換"
        Me.cmdExChange.UseVisualStyleBackColor = False
        Me.cmdExChange.Visible = False
        '
        'cmdChangeCard
        '
        Me.cmdChangeCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdChangeCard.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cmdChangeCard.Location = New System.Drawing.Point(641, 117)
        Me.cmdChangeCard.Name = "cmdChangeCard"
        Me.cmdChangeCard.Size = New System.Drawing.Size(85, 37)
        Me.cmdChangeCard.TabIndex = 25
        Me.cmdChangeCard.Text = "以卡換卡"
        Me.cmdChangeCard.UseVisualStyleBackColor = False
        Me.cmdChangeCard.Visible = False
        '
        'cmdVoidTxn
        '
        Me.cmdVoidTxn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdVoidTxn.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cmdVoidTxn.Location = New System.Drawing.Point(641, 70)
        Me.cmdVoidTxn.Name = "cmdVoidTxn"
        Me.cmdVoidTxn.Size = New System.Drawing.Size(85, 37)
        Me.cmdVoidTxn.TabIndex = 24
        Me.cmdVoidTxn.Text = "沖正交易"
        Me.cmdVoidTxn.UseVisualStyleBackColor = False
        Me.cmdVoidTxn.Visible = False
        '
        'fgList
        '
        Me.fgList.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgList.ExtendLastCol = True
        Me.fgList.FixedCols = 0
        Me.fgList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgList.Location = New System.Drawing.Point(3, 61)
        Me.fgList.Name = "fgList"
        Me.fgList.NodeClosedPicture = Nothing
        Me.fgList.NodeOpenPicture = Nothing
        Me.fgList.OutlineCol = -1
        Me.fgList.RowHeightMin = 30
        Me.fgList.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ByRow
        Me.fgList.Size = New System.Drawing.Size(636, 248)
        Me.fgList.StyleInfo = resources.GetString("fgList.StyleInfo")
        Me.fgList.TabIndex = 23
        Me.fgList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgList.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'cmdPrintCardLog
        '
        Me.cmdPrintCardLog.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cmdPrintCardLog.Location = New System.Drawing.Point(642, 18)
        Me.cmdPrintCardLog.Name = "cmdPrintCardLog"
        Me.cmdPrintCardLog.Size = New System.Drawing.Size(81, 49)
        Me.cmdPrintCardLog.TabIndex = 8
        Me.cmdPrintCardLog.Text = "列印(TM88)"
        Me.cmdPrintCardLog.UseVisualStyleBackColor = True
        Me.cmdPrintCardLog.Visible = False
        '
        'cmdReadCard
        '
        Me.cmdReadCard.BackColor = System.Drawing.Color.MediumTurquoise
        Me.cmdReadCard.Location = New System.Drawing.Point(532, 8)
        Me.cmdReadCard.Name = "cmdReadCard"
        Me.cmdReadCard.Size = New System.Drawing.Size(81, 49)
        Me.cmdReadCard.TabIndex = 7
        Me.cmdReadCard.Text = "讀卡"
        Me.cmdReadCard.UseVisualStyleBackColor = False
        '
        'txtPoint
        '
        Me.txtPoint.Location = New System.Drawing.Point(424, 18)
        Me.txtPoint.Name = "txtPoint"
        Me.txtPoint.Size = New System.Drawing.Size(72, 30)
        Me.txtPoint.TabIndex = 6
        '
        'txtBalAmt
        '
        Me.txtBalAmt.Location = New System.Drawing.Point(252, 17)
        Me.txtBalAmt.Name = "txtBalAmt"
        Me.txtBalAmt.Size = New System.Drawing.Size(85, 30)
        Me.txtBalAmt.TabIndex = 5
        '
        'txtCardNo
        '
        Me.txtCardNo.Location = New System.Drawing.Point(68, 17)
        Me.txtCardNo.Name = "txtCardNo"
        Me.txtCardNo.Size = New System.Drawing.Size(100, 30)
        Me.txtCardNo.TabIndex = 4
        '
        'lbl53
        '
        Me.lbl53.AutoSize = True
        Me.lbl53.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl53.Font = New System.Drawing.Font("新細明體", 14.0!)
        Me.lbl53.Location = New System.Drawing.Point(374, 24)
        Me.lbl53.Name = "lbl53"
        Me.lbl53.Size = New System.Drawing.Size(47, 19)
        Me.lbl53.TabIndex = 3
        Me.lbl53.Text = "點數"
        '
        'lbl52
        '
        Me.lbl52.AutoSize = True
        Me.lbl52.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl52.Font = New System.Drawing.Font("新細明體", 14.0!)
        Me.lbl52.Location = New System.Drawing.Point(202, 24)
        Me.lbl52.Name = "lbl52"
        Me.lbl52.Size = New System.Drawing.Size(47, 19)
        Me.lbl52.TabIndex = 2
        Me.lbl52.Text = "餘額"
        '
        'lbl51
        '
        Me.lbl51.AutoSize = True
        Me.lbl51.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl51.Font = New System.Drawing.Font("新細明體", 14.0!)
        Me.lbl51.Location = New System.Drawing.Point(18, 23)
        Me.lbl51.Name = "lbl51"
        Me.lbl51.Size = New System.Drawing.Size(47, 19)
        Me.lbl51.TabIndex = 1
        Me.lbl51.Text = "卡號"
        '
        'pag6
        '
        Me.pag6.Controls.Add(Me.cmdCustName)
        Me.pag6.Controls.Add(Me.cmdIsuCard)
        Me.pag6.Controls.Add(Me.txtPoint_Prev)
        Me.pag6.Controls.Add(Me.txtBalAmt_Prev)
        Me.pag6.Controls.Add(Me.txtGoodThru)
        Me.pag6.Controls.Add(Me.cmdGoodThru)
        Me.pag6.Controls.Add(Me.txtCustName)
        Me.pag6.Controls.Add(Me.txtTel)
        Me.pag6.Controls.Add(Me.cmdTel)
        Me.pag6.Controls.Add(Me.txtNewCardNo)
        Me.pag6.Controls.Add(Me.cmdCardNo)
        Me.pag6.Location = New System.Drawing.Point(1, 34)
        Me.pag6.Name = "pag6"
        Me.pag6.Size = New System.Drawing.Size(730, 352)
        Me.pag6.TabIndex = 5
        Me.pag6.Text = "開卡作業"
        '
        'cmdCustName
        '
        Me.cmdCustName.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdCustName.Location = New System.Drawing.Point(69, 80)
        Me.cmdCustName.Name = "cmdCustName"
        Me.cmdCustName.Size = New System.Drawing.Size(96, 40)
        Me.cmdCustName.TabIndex = 23
        Me.cmdCustName.Text = "會員名稱"
        Me.cmdCustName.UseVisualStyleBackColor = False
        '
        'cmdIsuCard
        '
        Me.cmdIsuCard.BackColor = System.Drawing.Color.LightPink
        Me.cmdIsuCard.Location = New System.Drawing.Point(466, 198)
        Me.cmdIsuCard.Name = "cmdIsuCard"
        Me.cmdIsuCard.Size = New System.Drawing.Size(125, 60)
        Me.cmdIsuCard.TabIndex = 22
        Me.cmdIsuCard.Text = "開卡"
        Me.cmdIsuCard.UseVisualStyleBackColor = False
        '
        'txtPoint_Prev
        '
        Me.txtPoint_Prev.Location = New System.Drawing.Point(169, 228)
        Me.txtPoint_Prev.Name = "txtPoint_Prev"
        Me.txtPoint_Prev.Size = New System.Drawing.Size(131, 30)
        Me.txtPoint_Prev.TabIndex = 21
        Me.txtPoint_Prev.Visible = False
        '
        'txtBalAmt_Prev
        '
        Me.txtBalAmt_Prev.Location = New System.Drawing.Point(168, 181)
        Me.txtBalAmt_Prev.Name = "txtBalAmt_Prev"
        Me.txtBalAmt_Prev.Size = New System.Drawing.Size(131, 30)
        Me.txtBalAmt_Prev.TabIndex = 20
        Me.txtBalAmt_Prev.Visible = False
        '
        'txtGoodThru
        '
        Me.txtGoodThru.Location = New System.Drawing.Point(169, 134)
        Me.txtGoodThru.Name = "txtGoodThru"
        Me.txtGoodThru.Size = New System.Drawing.Size(131, 30)
        Me.txtGoodThru.TabIndex = 19
        '
        'cmdGoodThru
        '
        Me.cmdGoodThru.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdGoodThru.Location = New System.Drawing.Point(69, 129)
        Me.cmdGoodThru.Name = "cmdGoodThru"
        Me.cmdGoodThru.Size = New System.Drawing.Size(96, 40)
        Me.cmdGoodThru.TabIndex = 18
        Me.cmdGoodThru.Text = "有效期限"
        Me.cmdGoodThru.UseVisualStyleBackColor = False
        '
        'txtCustName
        '
        Me.txtCustName.Location = New System.Drawing.Point(168, 86)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.Size = New System.Drawing.Size(131, 30)
        Me.txtCustName.TabIndex = 17
        '
        'txtTel
        '
        Me.txtTel.Location = New System.Drawing.Point(459, 39)
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(131, 30)
        Me.txtTel.TabIndex = 15
        '
        'cmdTel
        '
        Me.cmdTel.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdTel.Location = New System.Drawing.Point(359, 34)
        Me.cmdTel.Name = "cmdTel"
        Me.cmdTel.Size = New System.Drawing.Size(96, 40)
        Me.cmdTel.TabIndex = 14
        Me.cmdTel.Text = "電話號碼"
        Me.cmdTel.UseVisualStyleBackColor = False
        '
        'txtNewCardNo
        '
        Me.txtNewCardNo.Location = New System.Drawing.Point(169, 40)
        Me.txtNewCardNo.Name = "txtNewCardNo"
        Me.txtNewCardNo.Size = New System.Drawing.Size(131, 30)
        Me.txtNewCardNo.TabIndex = 13
        '
        'cmdCardNo
        '
        Me.cmdCardNo.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdCardNo.Location = New System.Drawing.Point(69, 35)
        Me.cmdCardNo.Name = "cmdCardNo"
        Me.cmdCardNo.Size = New System.Drawing.Size(96, 40)
        Me.cmdCardNo.TabIndex = 12
        Me.cmdCardNo.Text = "卡號"
        Me.cmdCardNo.UseVisualStyleBackColor = False
        '
        'pag7
        '
        Me.pag7.Controls.Add(Me.fgList2)
        Me.pag7.Controls.Add(Me.cmdReIsuCard)
        Me.pag7.Controls.Add(Me.textOldCardNo)
        Me.pag7.Controls.Add(Me.lbl71)
        Me.pag7.Controls.Add(Me.textNewCardNo)
        Me.pag7.Controls.Add(Me.cmdNewCardNo)
        Me.pag7.Controls.Add(Me.cmdQueryCust)
        Me.pag7.Controls.Add(Me.txtQryData)
        Me.pag7.Controls.Add(Me.cmdInputQryData)
        Me.pag7.Location = New System.Drawing.Point(1, 34)
        Me.pag7.Name = "pag7"
        Me.pag7.Size = New System.Drawing.Size(730, 352)
        Me.pag7.TabIndex = 6
        Me.pag7.Text = "換卡"
        '
        'fgList2
        '
        Me.fgList2.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgList2.ExtendLastCol = True
        Me.fgList2.FixedCols = 0
        Me.fgList2.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgList2.Location = New System.Drawing.Point(11, 122)
        Me.fgList2.Name = "fgList2"
        Me.fgList2.NodeClosedPicture = Nothing
        Me.fgList2.NodeOpenPicture = Nothing
        Me.fgList2.OutlineCol = -1
        Me.fgList2.RowHeightMin = 30
        Me.fgList2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.fgList2.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ByRow
        Me.fgList2.Size = New System.Drawing.Size(541, 178)
        Me.fgList2.StyleInfo = resources.GetString("fgList2.StyleInfo")
        Me.fgList2.TabIndex = 24
        Me.fgList2.TreeColor = System.Drawing.Color.DarkGray
        Me.fgList2.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'cmdReIsuCard
        '
        Me.cmdReIsuCard.BackColor = System.Drawing.Color.LightPink
        Me.cmdReIsuCard.Location = New System.Drawing.Point(580, 235)
        Me.cmdReIsuCard.Name = "cmdReIsuCard"
        Me.cmdReIsuCard.Size = New System.Drawing.Size(125, 60)
        Me.cmdReIsuCard.TabIndex = 23
        Me.cmdReIsuCard.Text = "開始換卡"
        Me.cmdReIsuCard.UseVisualStyleBackColor = False
        '
        'textOldCardNo
        '
        Me.textOldCardNo.Location = New System.Drawing.Point(105, 81)
        Me.textOldCardNo.Name = "textOldCardNo"
        Me.textOldCardNo.Size = New System.Drawing.Size(131, 30)
        Me.textOldCardNo.TabIndex = 20
        '
        'lbl71
        '
        Me.lbl71.AutoSize = True
        Me.lbl71.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl71.Font = New System.Drawing.Font("新細明體", 14.0!)
        Me.lbl71.Location = New System.Drawing.Point(37, 87)
        Me.lbl71.Name = "lbl71"
        Me.lbl71.Size = New System.Drawing.Size(66, 19)
        Me.lbl71.TabIndex = 19
        Me.lbl71.Text = "舊卡號"
        '
        'textNewCardNo
        '
        Me.textNewCardNo.Location = New System.Drawing.Point(352, 81)
        Me.textNewCardNo.Name = "textNewCardNo"
        Me.textNewCardNo.Size = New System.Drawing.Size(131, 30)
        Me.textNewCardNo.TabIndex = 18
        '
        'cmdNewCardNo
        '
        Me.cmdNewCardNo.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdNewCardNo.Location = New System.Drawing.Point(252, 76)
        Me.cmdNewCardNo.Name = "cmdNewCardNo"
        Me.cmdNewCardNo.Size = New System.Drawing.Size(96, 40)
        Me.cmdNewCardNo.TabIndex = 17
        Me.cmdNewCardNo.Text = "新卡號"
        Me.cmdNewCardNo.UseVisualStyleBackColor = False
        '
        'cmdQueryCust
        '
        Me.cmdQueryCust.BackColor = System.Drawing.Color.Linen
        Me.cmdQueryCust.Location = New System.Drawing.Point(523, 21)
        Me.cmdQueryCust.Name = "cmdQueryCust"
        Me.cmdQueryCust.Size = New System.Drawing.Size(154, 40)
        Me.cmdQueryCust.TabIndex = 16
        Me.cmdQueryCust.Text = "查詢客戶資料"
        Me.cmdQueryCust.UseVisualStyleBackColor = False
        '
        'txtQryData
        '
        Me.txtQryData.Location = New System.Drawing.Point(220, 27)
        Me.txtQryData.Name = "txtQryData"
        Me.txtQryData.Size = New System.Drawing.Size(265, 30)
        Me.txtQryData.TabIndex = 15
        '
        'cmdInputQryData
        '
        Me.cmdInputQryData.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdInputQryData.Location = New System.Drawing.Point(32, 21)
        Me.cmdInputQryData.Name = "cmdInputQryData"
        Me.cmdInputQryData.Size = New System.Drawing.Size(184, 40)
        Me.cmdInputQryData.TabIndex = 14
        Me.cmdInputQryData.Text = "請輸入查詢條件"
        Me.cmdInputQryData.UseVisualStyleBackColor = False
        '
        'pag8
        '
        Me.pag8.Controls.Add(Me.chkAddPoint1)
        Me.pag8.Controls.Add(Me.chkPrintName)
        Me.pag8.Controls.Add(Me.chkPrintCopy)
        Me.pag8.Controls.Add(Me.chkPrintIC)
        Me.pag8.Controls.Add(Me.fgBList)
        Me.pag8.Controls.Add(Me.cmdSetting)
        Me.pag8.Controls.Add(Me.cmdResetReader)
        Me.pag8.Controls.Add(Me.cmdGetReader)
        Me.pag8.Controls.Add(Me.txtICReaderName)
        Me.pag8.Controls.Add(Me.cmdICReaderName)
        Me.pag8.Location = New System.Drawing.Point(1, 34)
        Me.pag8.Name = "pag8"
        Me.pag8.Size = New System.Drawing.Size(730, 352)
        Me.pag8.TabIndex = 7
        Me.pag8.Text = "設定"
        '
        'chkAddPoint1
        '
        Me.chkAddPoint1.AutoSize = True
        Me.chkAddPoint1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkAddPoint1.Font = New System.Drawing.Font("Tahoma", 13.0!)
        Me.chkAddPoint1.Location = New System.Drawing.Point(27, 189)
        Me.chkAddPoint1.Name = "chkAddPoint1"
        Me.chkAddPoint1.Size = New System.Drawing.Size(155, 26)
        Me.chkAddPoint1.TabIndex = 29
        Me.chkAddPoint1.Text = "儲值時贈送點數"
        Me.chkAddPoint1.UseVisualStyleBackColor = False
        '
        'chkPrintName
        '
        Me.chkPrintName.AutoSize = True
        Me.chkPrintName.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintName.Font = New System.Drawing.Font("Tahoma", 13.0!)
        Me.chkPrintName.Location = New System.Drawing.Point(58, 154)
        Me.chkPrintName.Name = "chkPrintName"
        Me.chkPrintName.Size = New System.Drawing.Size(137, 26)
        Me.chkPrintName.TabIndex = 28
        Me.chkPrintName.Text = "憑據列印姓名"
        Me.chkPrintName.UseVisualStyleBackColor = False
        '
        'chkPrintCopy
        '
        Me.chkPrintCopy.AutoSize = True
        Me.chkPrintCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintCopy.Font = New System.Drawing.Font("Tahoma", 13.0!)
        Me.chkPrintCopy.Location = New System.Drawing.Point(58, 121)
        Me.chkPrintCopy.Name = "chkPrintCopy"
        Me.chkPrintCopy.Size = New System.Drawing.Size(137, 26)
        Me.chkPrintCopy.TabIndex = 27
        Me.chkPrintCopy.Text = "憑據列印兩份"
        Me.chkPrintCopy.UseVisualStyleBackColor = False
        '
        'chkPrintIC
        '
        Me.chkPrintIC.AutoSize = True
        Me.chkPrintIC.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkPrintIC.Font = New System.Drawing.Font("Tahoma", 13.0!)
        Me.chkPrintIC.Location = New System.Drawing.Point(28, 86)
        Me.chkPrintIC.Name = "chkPrintIC"
        Me.chkPrintIC.Size = New System.Drawing.Size(137, 26)
        Me.chkPrintIC.TabIndex = 26
        Me.chkPrintIC.Text = "列印交易憑據"
        Me.chkPrintIC.UseVisualStyleBackColor = False
        '
        'fgBList
        '
        Me.fgBList.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgBList.ExtendLastCol = True
        Me.fgBList.FixedCols = 0
        Me.fgBList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgBList.Location = New System.Drawing.Point(276, 83)
        Me.fgBList.Name = "fgBList"
        Me.fgBList.NodeClosedPicture = Nothing
        Me.fgBList.NodeOpenPicture = Nothing
        Me.fgBList.OutlineCol = -1
        Me.fgBList.RowHeightMin = 30
        Me.fgBList.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.fgBList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ByRow
        Me.fgBList.Size = New System.Drawing.Size(164, 178)
        Me.fgBList.StyleInfo = resources.GetString("fgBList.StyleInfo")
        Me.fgBList.TabIndex = 25
        Me.fgBList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgBList.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'cmdSetting
        '
        Me.cmdSetting.BackColor = System.Drawing.Color.LightPink
        Me.cmdSetting.Location = New System.Drawing.Point(566, 236)
        Me.cmdSetting.Name = "cmdSetting"
        Me.cmdSetting.Size = New System.Drawing.Size(122, 45)
        Me.cmdSetting.TabIndex = 20
        Me.cmdSetting.Text = "設定"
        Me.cmdSetting.UseVisualStyleBackColor = False
        '
        'cmdResetReader
        '
        Me.cmdResetReader.BackColor = System.Drawing.Color.Linen
        Me.cmdResetReader.Location = New System.Drawing.Point(25, 239)
        Me.cmdResetReader.Name = "cmdResetReader"
        Me.cmdResetReader.Size = New System.Drawing.Size(120, 40)
        Me.cmdResetReader.TabIndex = 19
        Me.cmdResetReader.Text = "重置卡機"
        Me.cmdResetReader.UseVisualStyleBackColor = False
        '
        'cmdGetReader
        '
        Me.cmdGetReader.BackColor = System.Drawing.Color.Linen
        Me.cmdGetReader.Font = New System.Drawing.Font("Tahoma", 13.0!)
        Me.cmdGetReader.Location = New System.Drawing.Point(566, 63)
        Me.cmdGetReader.Name = "cmdGetReader"
        Me.cmdGetReader.Size = New System.Drawing.Size(134, 40)
        Me.cmdGetReader.TabIndex = 18
        Me.cmdGetReader.Text = "讀取卡機名稱"
        Me.cmdGetReader.UseVisualStyleBackColor = False
        '
        'txtICReaderName
        '
        Me.txtICReaderName.Location = New System.Drawing.Point(151, 29)
        Me.txtICReaderName.Name = "txtICReaderName"
        Me.txtICReaderName.Size = New System.Drawing.Size(548, 30)
        Me.txtICReaderName.TabIndex = 17
        '
        'cmdICReaderName
        '
        Me.cmdICReaderName.BackColor = System.Drawing.Color.PowderBlue
        Me.cmdICReaderName.Location = New System.Drawing.Point(25, 23)
        Me.cmdICReaderName.Name = "cmdICReaderName"
        Me.cmdICReaderName.Size = New System.Drawing.Size(120, 40)
        Me.cmdICReaderName.TabIndex = 16
        Me.cmdICReaderName.Text = "卡機名稱"
        Me.cmdICReaderName.UseVisualStyleBackColor = False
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
        'fmDeduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(732, 495)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmDeduct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMain"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnl01.ResumeLayout(False)
        Me.pnl01.PerformLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage.ResumeLayout(False)
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        Me.pag2.ResumeLayout(False)
        Me.pag2.PerformLayout()
        Me.pag3.ResumeLayout(False)
        Me.pag3.PerformLayout()
        Me.pag4.ResumeLayout(False)
        Me.pag4.PerformLayout()
        Me.pag5.ResumeLayout(False)
        Me.pag5.PerformLayout()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag6.ResumeLayout(False)
        Me.pag6.PerformLayout()
        Me.pag7.ResumeLayout(False)
        Me.pag7.PerformLayout()
        CType(Me.fgList2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag8.ResumeLayout(False)
        Me.pag8.PerformLayout()
        CType(Me.fgBList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblProgID As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pag1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents pag3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag4 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag5 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag6 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag7 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag8 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdDeduct As System.Windows.Forms.Button
    Friend WithEvents txtCheckAmt As System.Windows.Forms.TextBox
    Friend WithEvents cmdDeductAmt As System.Windows.Forms.Button
    Friend WithEvents cmdAddAmt As System.Windows.Forms.Button
    Friend WithEvents txtAddAmt As System.Windows.Forms.TextBox
    Friend WithEvents cmdAmt As System.Windows.Forms.Button
    Friend WithEvents cmdAddPoint As System.Windows.Forms.Button
    Friend WithEvents txtAddPoint As System.Windows.Forms.TextBox
    Friend WithEvents cmdInputPoint_ADD As System.Windows.Forms.Button
    Friend WithEvents cmdDeductPoint As System.Windows.Forms.Button
    Friend WithEvents txtDeductPoint As System.Windows.Forms.TextBox
    Friend WithEvents cmdInputPoint_Deduct As System.Windows.Forms.Button
    Friend WithEvents pnl01 As System.Windows.Forms.Panel
    Friend WithEvents txtOrderPID As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderPID As System.Windows.Forms.Label
    Friend WithEvents cmdPrintCardLog As System.Windows.Forms.Button
    Friend WithEvents cmdReadCard As System.Windows.Forms.Button
    Friend WithEvents txtPoint As System.Windows.Forms.TextBox
    Friend WithEvents txtBalAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtCardNo As System.Windows.Forms.TextBox
    Friend WithEvents lbl53 As System.Windows.Forms.Label
    Friend WithEvents lbl52 As System.Windows.Forms.Label
    Friend WithEvents lbl51 As System.Windows.Forms.Label
    Friend WithEvents fgList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdExChange As System.Windows.Forms.Button
    Friend WithEvents cmdChangeCard As System.Windows.Forms.Button
    Friend WithEvents cmdVoidTxn As System.Windows.Forms.Button
    Friend WithEvents cmdIsuCard As System.Windows.Forms.Button
    Friend WithEvents txtPoint_Prev As System.Windows.Forms.TextBox
    Friend WithEvents txtBalAmt_Prev As System.Windows.Forms.TextBox
    Friend WithEvents txtGoodThru As System.Windows.Forms.TextBox
    Friend WithEvents cmdGoodThru As System.Windows.Forms.Button
    Friend WithEvents txtCustName As System.Windows.Forms.TextBox
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents cmdTel As System.Windows.Forms.Button
    Friend WithEvents txtNewCardNo As System.Windows.Forms.TextBox
    Friend WithEvents cmdCardNo As System.Windows.Forms.Button
    Friend WithEvents fgList2 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdReIsuCard As System.Windows.Forms.Button
    Friend WithEvents textOldCardNo As System.Windows.Forms.TextBox
    Friend WithEvents lbl71 As System.Windows.Forms.Label
    Friend WithEvents textNewCardNo As System.Windows.Forms.TextBox
    Friend WithEvents cmdNewCardNo As System.Windows.Forms.Button
    Friend WithEvents cmdQueryCust As System.Windows.Forms.Button
    Friend WithEvents txtQryData As System.Windows.Forms.TextBox
    Friend WithEvents cmdInputQryData As System.Windows.Forms.Button
    Friend WithEvents chkAddPoint1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintName As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintIC As System.Windows.Forms.CheckBox
    Friend WithEvents fgBList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdSetting As System.Windows.Forms.Button
    Friend WithEvents cmdResetReader As System.Windows.Forms.Button
    Friend WithEvents cmdGetReader As System.Windows.Forms.Button
    Friend WithEvents txtICReaderName As System.Windows.Forms.TextBox
    Friend WithEvents cmdICReaderName As System.Windows.Forms.Button
    Friend WithEvents cmdCustName As System.Windows.Forms.Button
End Class
