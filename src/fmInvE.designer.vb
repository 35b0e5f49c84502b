<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmInvE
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
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnl01 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optCarrierType1 = New System.Windows.Forms.RadioButton()
        Me.optCarrierType0 = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtInvAmt = New System.Windows.Forms.TextBox()
        Me.cmdSetInvAmt = New System.Windows.Forms.Button()
        Me.txtCarrierCode = New System.Windows.Forms.TextBox()
        Me.txtLoveCode = New System.Windows.Forms.TextBox()
        Me.cmdCarrierCode = New System.Windows.Forms.Button()
        Me.cmdLoveCode = New System.Windows.Forms.Button()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnl01.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 429)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(373, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(3, 2)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(280, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(287, 2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(80, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.pnl01)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(373, 470)
        Me.pnlMain.TabIndex = 3
        '
        'pnl01
        '
        Me.pnl01.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnl01.Controls.Add(Me.GroupBox1)
        Me.pnl01.Controls.Add(Me.cmdOK)
        Me.pnl01.Controls.Add(Me.txtInvAmt)
        Me.pnl01.Controls.Add(Me.cmdSetInvAmt)
        Me.pnl01.Controls.Add(Me.txtCarrierCode)
        Me.pnl01.Controls.Add(Me.txtLoveCode)
        Me.pnl01.Controls.Add(Me.cmdCarrierCode)
        Me.pnl01.Controls.Add(Me.cmdLoveCode)
        Me.pnl01.Location = New System.Drawing.Point(1, 1)
        Me.pnl01.Name = "pnl01"
        Me.pnl01.Size = New System.Drawing.Size(372, 430)
        Me.pnl01.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optCarrierType1)
        Me.GroupBox1.Controls.Add(Me.optCarrierType0)
        Me.GroupBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(24, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(309, 83)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "載具類型"
        '
        'optCarrierType1
        '
        Me.optCarrierType1.AutoSize = True
        Me.optCarrierType1.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.optCarrierType1.Location = New System.Drawing.Point(159, 37)
        Me.optCarrierType1.Name = "optCarrierType1"
        Me.optCarrierType1.Size = New System.Drawing.Size(111, 21)
        Me.optCarrierType1.TabIndex = 15
        Me.optCarrierType1.TabStop = True
        Me.optCarrierType1.Text = "自然人憑證"
        Me.optCarrierType1.UseVisualStyleBackColor = True
        '
        'optCarrierType0
        '
        Me.optCarrierType0.AutoSize = True
        Me.optCarrierType0.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.optCarrierType0.Location = New System.Drawing.Point(40, 37)
        Me.optCarrierType0.Name = "optCarrierType0"
        Me.optCarrierType0.Size = New System.Drawing.Size(94, 21)
        Me.optCarrierType0.TabIndex = 14
        Me.optCarrierType0.TabStop = True
        Me.optCarrierType0.Text = "手機條碼"
        Me.optCarrierType0.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.GhostWhite
        Me.cmdOK.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(248, 352)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(104, 54)
        Me.cmdOK.TabIndex = 12
        Me.cmdOK.Text = "確認"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'txtInvAmt
        '
        Me.txtInvAmt.BackColor = System.Drawing.SystemColors.Info
        Me.txtInvAmt.Font = New System.Drawing.Font("新細明體", 14.25!)
        Me.txtInvAmt.Location = New System.Drawing.Point(131, 279)
        Me.txtInvAmt.Name = "txtInvAmt"
        Me.txtInvAmt.Size = New System.Drawing.Size(119, 30)
        Me.txtInvAmt.TabIndex = 11
        '
        'cmdSetInvAmt
        '
        Me.cmdSetInvAmt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSetInvAmt.Location = New System.Drawing.Point(24, 267)
        Me.cmdSetInvAmt.Name = "cmdSetInvAmt"
        Me.cmdSetInvAmt.Size = New System.Drawing.Size(101, 42)
        Me.cmdSetInvAmt.TabIndex = 10
        Me.cmdSetInvAmt.Text = "發票金額"
        Me.cmdSetInvAmt.UseVisualStyleBackColor = False
        '
        'txtCarrierCode
        '
        Me.txtCarrierCode.BackColor = System.Drawing.SystemColors.Info
        Me.txtCarrierCode.Font = New System.Drawing.Font("新細明體", 14.25!)
        Me.txtCarrierCode.Location = New System.Drawing.Point(129, 100)
        Me.txtCarrierCode.Name = "txtCarrierCode"
        Me.txtCarrierCode.ReadOnly = True
        Me.txtCarrierCode.Size = New System.Drawing.Size(167, 30)
        Me.txtCarrierCode.TabIndex = 9
        '
        'txtLoveCode
        '
        Me.txtLoveCode.BackColor = System.Drawing.SystemColors.Info
        Me.txtLoveCode.Font = New System.Drawing.Font("新細明體", 14.25!)
        Me.txtLoveCode.Location = New System.Drawing.Point(129, 38)
        Me.txtLoveCode.Name = "txtLoveCode"
        Me.txtLoveCode.ReadOnly = True
        Me.txtLoveCode.Size = New System.Drawing.Size(167, 30)
        Me.txtLoveCode.TabIndex = 8
        '
        'cmdCarrierCode
        '
        Me.cmdCarrierCode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdCarrierCode.Location = New System.Drawing.Point(24, 92)
        Me.cmdCarrierCode.Name = "cmdCarrierCode"
        Me.cmdCarrierCode.Size = New System.Drawing.Size(101, 42)
        Me.cmdCarrierCode.TabIndex = 1
        Me.cmdCarrierCode.Text = "載具號碼"
        Me.cmdCarrierCode.UseVisualStyleBackColor = False
        '
        'cmdLoveCode
        '
        Me.cmdLoveCode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdLoveCode.Location = New System.Drawing.Point(24, 30)
        Me.cmdLoveCode.Name = "cmdLoveCode"
        Me.cmdLoveCode.Size = New System.Drawing.Size(101, 42)
        Me.cmdLoveCode.TabIndex = 0
        Me.cmdLoveCode.Text = "愛心碼"
        Me.cmdLoveCode.UseVisualStyleBackColor = False
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.Enabled = False
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, False)
        '
        'fmInvE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(373, 470)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmInvE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnl01.ResumeLayout(False)
        Me.pnl01.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pnl01 As System.Windows.Forms.Panel
    Friend WithEvents cmdCarrierCode As System.Windows.Forms.Button
    Friend WithEvents cmdLoveCode As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optCarrierType1 As System.Windows.Forms.RadioButton
    Friend WithEvents optCarrierType0 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtInvAmt As System.Windows.Forms.TextBox
    Friend WithEvents cmdSetInvAmt As System.Windows.Forms.Button
    Friend WithEvents txtCarrierCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLoveCode As System.Windows.Forms.TextBox
End Class
