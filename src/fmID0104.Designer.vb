<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmID0104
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmID0104))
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
        Me.cboProgID = New System.Windows.Forms.ComboBox()
        Me.imgNextB = New System.Windows.Forms.Button()
        Me.imgPrevB = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtProgID = New System.Windows.Forms.TextBox()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLogMsg = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtActionID = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDateE = New System.Windows.Forms.TextBox()
        Me.txtDateB = New System.Windows.Forms.TextBox()
        Me.lbl101 = New System.Windows.Forms.Label()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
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
        Me.pnlBottom.Size = New System.Drawing.Size(936, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(119, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(641, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(7, 8)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(90, 25)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(787, 1)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(92, 35)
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
        Me.pnlTop.Size = New System.Drawing.Size(936, 40)
        Me.pnlTop.TabIndex = 2
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDate.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(663, 8)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(113, 26)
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
        Me.lblProgID.Size = New System.Drawing.Size(91, 25)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "ID0104"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(273, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(234, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "作業記錄檔查詢"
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
        Me.pnlMain.Size = New System.Drawing.Size(936, 530)
        Me.pnlMain.TabIndex = 3
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.pag1)
        Me.TabPage.Controls.Add(Me.pag2)
        Me.TabPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage.ItemSize = New System.Drawing.Size(120, 36)
        Me.TabPage.Location = New System.Drawing.Point(0, 0)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.Size = New System.Drawing.Size(936, 530)
        Me.TabPage.TabIndex = 3
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2010Ribbon
        Me.TabPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Black
        '
        'pag1
        '
        Me.pag1.CaptionText = "TabPage1"
        Me.pag1.Controls.Add(Me.cboProgID)
        Me.pag1.Controls.Add(Me.imgNextB)
        Me.pag1.Controls.Add(Me.imgPrevB)
        Me.pag1.Controls.Add(Me.cmdClear)
        Me.pag1.Controls.Add(Me.cmdOK)
        Me.pag1.Controls.Add(Me.txtProgID)
        Me.pag1.Controls.Add(Me.txtRemark)
        Me.pag1.Controls.Add(Me.Label6)
        Me.pag1.Controls.Add(Me.txtLogMsg)
        Me.pag1.Controls.Add(Me.Label5)
        Me.pag1.Controls.Add(Me.txtActionID)
        Me.pag1.Controls.Add(Me.Label4)
        Me.pag1.Controls.Add(Me.Label3)
        Me.pag1.Controls.Add(Me.txtUserID)
        Me.pag1.Controls.Add(Me.Label2)
        Me.pag1.Controls.Add(Me.Label1)
        Me.pag1.Controls.Add(Me.txtDateE)
        Me.pag1.Controls.Add(Me.txtDateB)
        Me.pag1.Controls.Add(Me.lbl101)
        Me.pag1.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.pag1.Location = New System.Drawing.Point(1, 39)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(934, 490)
        Me.pag1.TabIndex = 0
        Me.pag1.Text = "資料視窗"
        '
        'cboProgID
        '
        Me.cboProgID.FormattingEnabled = True
        Me.cboProgID.Location = New System.Drawing.Point(251, 148)
        Me.cboProgID.Name = "cboProgID"
        Me.cboProgID.Size = New System.Drawing.Size(131, 30)
        Me.cboProgID.TabIndex = 49
        '
        'imgNextB
        '
        Me.imgNextB.Image = CType(resources.GetObject("imgNextB.Image"), System.Drawing.Image)
        Me.imgNextB.Location = New System.Drawing.Point(482, 53)
        Me.imgNextB.Name = "imgNextB"
        Me.imgNextB.Size = New System.Drawing.Size(38, 37)
        Me.imgNextB.TabIndex = 48
        Me.imgNextB.UseVisualStyleBackColor = True
        '
        'imgPrevB
        '
        Me.imgPrevB.Image = CType(resources.GetObject("imgPrevB.Image"), System.Drawing.Image)
        Me.imgPrevB.Location = New System.Drawing.Point(249, 52)
        Me.imgPrevB.Name = "imgPrevB"
        Me.imgPrevB.Size = New System.Drawing.Size(38, 37)
        Me.imgPrevB.TabIndex = 47
        Me.imgPrevB.UseVisualStyleBackColor = True
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(541, 260)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(91, 52)
        Me.cmdClear.TabIndex = 46
        Me.cmdClear.Text = "清除"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOK.Location = New System.Drawing.Point(669, 260)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 52)
        Me.cmdOK.TabIndex = 45
        Me.cmdOK.Text = "查詢"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'txtProgID
        '
        Me.txtProgID.BackColor = System.Drawing.Color.White
        Me.txtProgID.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtProgID.Location = New System.Drawing.Point(298, 337)
        Me.txtProgID.Name = "txtProgID"
        Me.txtProgID.Size = New System.Drawing.Size(132, 28)
        Me.txtProgID.TabIndex = 44
        Me.txtProgID.Visible = False
        '
        'txtRemark
        '
        Me.txtRemark.BackColor = System.Drawing.Color.White
        Me.txtRemark.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtRemark.Location = New System.Drawing.Point(251, 284)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(179, 28)
        Me.txtRemark.TabIndex = 42
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(201, 289)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 18)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "備註:"
        '
        'txtLogMsg
        '
        Me.txtLogMsg.BackColor = System.Drawing.Color.White
        Me.txtLogMsg.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtLogMsg.Location = New System.Drawing.Point(251, 239)
        Me.txtLogMsg.Name = "txtLogMsg"
        Me.txtLogMsg.Size = New System.Drawing.Size(179, 28)
        Me.txtLogMsg.TabIndex = 40
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(164, 244)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 18)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "訊息內容:"
        '
        'txtActionID
        '
        Me.txtActionID.BackColor = System.Drawing.Color.White
        Me.txtActionID.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtActionID.Location = New System.Drawing.Point(251, 194)
        Me.txtActionID.Name = "txtActionID"
        Me.txtActionID.Size = New System.Drawing.Size(132, 28)
        Me.txtActionID.TabIndex = 38
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(182, 199)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 18)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "作業別:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(164, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 18)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "作業程式:"
        '
        'txtUserID
        '
        Me.txtUserID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtUserID.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtUserID.Location = New System.Drawing.Point(251, 106)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(132, 28)
        Me.txtUserID.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(165, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 18)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "作業人員:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(365, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 18)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "-至-"
        '
        'txtDateE
        '
        Me.txtDateE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDateE.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtDateE.Location = New System.Drawing.Point(405, 23)
        Me.txtDateE.Name = "txtDateE"
        Me.txtDateE.Size = New System.Drawing.Size(112, 28)
        Me.txtDateE.TabIndex = 32
        '
        'txtDateB
        '
        Me.txtDateB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDateB.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtDateB.Location = New System.Drawing.Point(249, 23)
        Me.txtDateB.Name = "txtDateB"
        Me.txtDateB.Size = New System.Drawing.Size(112, 28)
        Me.txtDateB.TabIndex = 30
        '
        'lbl101
        '
        Me.lbl101.AutoSize = True
        Me.lbl101.BackColor = System.Drawing.SystemColors.Control
        Me.lbl101.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.lbl101.ForeColor = System.Drawing.Color.Black
        Me.lbl101.Location = New System.Drawing.Point(163, 28)
        Me.lbl101.Name = "lbl101"
        Me.lbl101.Size = New System.Drawing.Size(85, 18)
        Me.lbl101.TabIndex = 31
        Me.lbl101.Text = "查詢期間:"
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.fgList)
        Me.pag2.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.pag2.Location = New System.Drawing.Point(1, 39)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(934, 490)
        Me.pag2.TabIndex = 1
        Me.pag2.Text = "瀏覽視窗"
        '
        'fgList
        '
        Me.fgList.ColumnInfo = "10,0,0,0,0,140,Columns:"
        Me.fgList.ExtendLastCol = True
        Me.fgList.FixedCols = 0
        Me.fgList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgList.Location = New System.Drawing.Point(3, 4)
        Me.fgList.Name = "fgList"
        Me.fgList.NodeClosedPicture = Nothing
        Me.fgList.NodeOpenPicture = Nothing
        Me.fgList.OutlineCol = -1
        Me.fgList.RowHeightMin = 30
        Me.fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ByRow
        Me.fgList.Size = New System.Drawing.Size(928, 439)
        Me.fgList.StyleInfo = resources.GetString("fgList.StyleInfo")
        Me.fgList.TabIndex = 22
        Me.fgList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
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
        'fmID0104
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(936, 570)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmID0104"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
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
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtProgID As System.Windows.Forms.TextBox
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtLogMsg As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtActionID As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDateE As System.Windows.Forms.TextBox
    Friend WithEvents txtDateB As System.Windows.Forms.TextBox
    Friend WithEvents lbl101 As System.Windows.Forms.Label
    Friend WithEvents imgNextB As System.Windows.Forms.Button
    Friend WithEvents imgPrevB As System.Windows.Forms.Button
    Friend WithEvents cboProgID As System.Windows.Forms.ComboBox

End Class
