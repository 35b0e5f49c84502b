<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmUCardPay3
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmUCardPay3))
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblMode = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblProgID = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.TabPage = New C1.Win.C1Command.C1DockingTab
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage
        Me.lblPrompt = New System.Windows.Forms.Label
        Me.fgLog = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage
        Me.txtTCPPort = New System.Windows.Forms.TextBox
        Me.txtTMLocationID = New System.Windows.Forms.TextBox
        Me.cmdTCPPort = New System.Windows.Forms.Button
        Me.cmdTMLocationID = New System.Windows.Forms.Button
        Me.cmdPortNo = New System.Windows.Forms.Button
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.txtHostIP = New System.Windows.Forms.TextBox
        Me.cmdHostIP = New System.Windows.Forms.Button
        Me.cmdSaveCMASxml = New System.Windows.Forms.Button
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage.SuspendLayout()
        Me.pag1.SuspendLayout()
        CType(Me.fgLog, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlBottom.Size = New System.Drawing.Size(792, 41)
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
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        Me.cmdExit.Visible = False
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
        Me.lblDate.Visible = False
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
        Me.lblProgID.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(250, 1)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "悠遊卡扣款作業"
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
        Me.TabPage.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage.ItemSize = New System.Drawing.Size(120, 36)
        Me.TabPage.Location = New System.Drawing.Point(2, 2)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.Size = New System.Drawing.Size(787, 480)
        Me.TabPage.TabIndex = 3
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2003
        Me.TabPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2003Blue
        '
        'pag1
        '
        Me.pag1.CaptionText = "TabPage1"
        Me.pag1.Controls.Add(Me.lblPrompt)
        Me.pag1.Controls.Add(Me.fgLog)
        Me.pag1.Location = New System.Drawing.Point(1, 39)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(785, 440)
        Me.pag1.TabIndex = 0
        Me.pag1.Text = "抵扣作業"
        '
        'lblPrompt
        '
        Me.lblPrompt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPrompt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPrompt.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblPrompt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrompt.Location = New System.Drawing.Point(13, 15)
        Me.lblPrompt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(763, 126)
        Me.lblPrompt.TabIndex = 25
        Me.lblPrompt.Text = "請刷卡..."
        Me.lblPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fgLog
        '
        Me.fgLog.Cols = 2
        Me.fgLog.ColumnInfo = "2,0,0,0,0,145,Columns:"
        Me.fgLog.ExtendLastCol = True
        Me.fgLog.FixedCols = 0
        Me.fgLog.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgLog.Location = New System.Drawing.Point(13, 154)
        Me.fgLog.Name = "fgLog"
        Me.fgLog.NodeClosedPicture = Nothing
        Me.fgLog.NodeOpenPicture = Nothing
        Me.fgLog.OutlineCol = -1
        Me.fgLog.RowHeightMin = 30
        Me.fgLog.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgLog.Size = New System.Drawing.Size(763, 261)
        Me.fgLog.StyleInfo = resources.GetString("fgLog.StyleInfo")
        Me.fgLog.TabIndex = 24
        Me.fgLog.TreeColor = System.Drawing.Color.DarkGray
        Me.fgLog.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.txtTCPPort)
        Me.pag2.Controls.Add(Me.txtTMLocationID)
        Me.pag2.Controls.Add(Me.cmdTCPPort)
        Me.pag2.Controls.Add(Me.cmdTMLocationID)
        Me.pag2.Controls.Add(Me.cmdPortNo)
        Me.pag2.Controls.Add(Me.txtPort)
        Me.pag2.Controls.Add(Me.txtHostIP)
        Me.pag2.Controls.Add(Me.cmdHostIP)
        Me.pag2.Controls.Add(Me.cmdSaveCMASxml)
        Me.pag2.Location = New System.Drawing.Point(1, 39)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(785, 440)
        Me.pag2.TabIndex = 1
        Me.pag2.Text = "設定"
        '
        'txtTCPPort
        '
        Me.txtTCPPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTCPPort.Location = New System.Drawing.Point(192, 127)
        Me.txtTCPPort.Name = "txtTCPPort"
        Me.txtTCPPort.ReadOnly = True
        Me.txtTCPPort.Size = New System.Drawing.Size(79, 30)
        Me.txtTCPPort.TabIndex = 63
        Me.txtTCPPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTMLocationID
        '
        Me.txtTMLocationID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTMLocationID.Location = New System.Drawing.Point(192, 172)
        Me.txtTMLocationID.Name = "txtTMLocationID"
        Me.txtTMLocationID.ReadOnly = True
        Me.txtTMLocationID.Size = New System.Drawing.Size(165, 30)
        Me.txtTMLocationID.TabIndex = 62
        Me.txtTMLocationID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdTCPPort
        '
        Me.cmdTCPPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdTCPPort.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTCPPort.Location = New System.Drawing.Point(34, 122)
        Me.cmdTCPPort.Name = "cmdTCPPort"
        Me.cmdTCPPort.Size = New System.Drawing.Size(155, 35)
        Me.cmdTCPPort.TabIndex = 60
        Me.cmdTCPPort.Tag = ""
        Me.cmdTCPPort.Text = "TCP連接埠"
        Me.cmdTCPPort.UseVisualStyleBackColor = False
        '
        'cmdTMLocationID
        '
        Me.cmdTMLocationID.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdTMLocationID.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTMLocationID.Location = New System.Drawing.Point(34, 167)
        Me.cmdTMLocationID.Name = "cmdTMLocationID"
        Me.cmdTMLocationID.Size = New System.Drawing.Size(155, 35)
        Me.cmdTMLocationID.TabIndex = 56
        Me.cmdTMLocationID.Tag = ""
        Me.cmdTMLocationID.Text = "特店店號代碼"
        Me.cmdTMLocationID.UseVisualStyleBackColor = False
        '
        'cmdPortNo
        '
        Me.cmdPortNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPortNo.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPortNo.Location = New System.Drawing.Point(34, 31)
        Me.cmdPortNo.Name = "cmdPortNo"
        Me.cmdPortNo.Size = New System.Drawing.Size(155, 35)
        Me.cmdPortNo.TabIndex = 52
        Me.cmdPortNo.Tag = ""
        Me.cmdPortNo.Text = "卡機連接埠"
        Me.cmdPortNo.UseVisualStyleBackColor = False
        '
        'txtPort
        '
        Me.txtPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPort.Location = New System.Drawing.Point(192, 35)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.ReadOnly = True
        Me.txtPort.Size = New System.Drawing.Size(79, 30)
        Me.txtPort.TabIndex = 53
        Me.txtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHostIP
        '
        Me.txtHostIP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtHostIP.Location = New System.Drawing.Point(192, 76)
        Me.txtHostIP.Name = "txtHostIP"
        Me.txtHostIP.ReadOnly = True
        Me.txtHostIP.Size = New System.Drawing.Size(165, 30)
        Me.txtHostIP.TabIndex = 55
        Me.txtHostIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdHostIP
        '
        Me.cmdHostIP.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdHostIP.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdHostIP.Location = New System.Drawing.Point(34, 72)
        Me.cmdHostIP.Name = "cmdHostIP"
        Me.cmdHostIP.Size = New System.Drawing.Size(155, 35)
        Me.cmdHostIP.TabIndex = 54
        Me.cmdHostIP.Tag = ""
        Me.cmdHostIP.Text = "IP位址"
        Me.cmdHostIP.UseVisualStyleBackColor = False
        '
        'cmdSaveCMASxml
        '
        Me.cmdSaveCMASxml.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSaveCMASxml.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSaveCMASxml.Location = New System.Drawing.Point(488, 160)
        Me.cmdSaveCMASxml.Name = "cmdSaveCMASxml"
        Me.cmdSaveCMASxml.Size = New System.Drawing.Size(210, 47)
        Me.cmdSaveCMASxml.TabIndex = 24
        Me.cmdSaveCMASxml.Text = "產生CMAS卡機參數檔"
        Me.cmdSaveCMASxml.UseVisualStyleBackColor = False
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.Enabled = False
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, False)
        '
        'fmUCardPay3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 570)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmUCardPay3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmUCardPay3"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage.ResumeLayout(False)
        Me.pag1.ResumeLayout(False)
        CType(Me.fgLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag2.ResumeLayout(False)
        Me.pag2.PerformLayout()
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
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents fgLog As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdSaveCMASxml As System.Windows.Forms.Button
    Friend WithEvents txtTCPPort As System.Windows.Forms.TextBox
    Friend WithEvents txtTMLocationID As System.Windows.Forms.TextBox
    Friend WithEvents cmdTCPPort As System.Windows.Forms.Button
    Friend WithEvents cmdTMLocationID As System.Windows.Forms.Button
    Friend WithEvents cmdPortNo As System.Windows.Forms.Button
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents txtHostIP As System.Windows.Forms.TextBox
    Friend WithEvents cmdHostIP As System.Windows.Forms.Button

End Class
