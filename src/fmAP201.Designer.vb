<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmAP201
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
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lblOPDate = New System.Windows.Forms.Label()
        Me.lblToday = New System.Windows.Forms.Label()
        Me.dtpOPDate = New System.Windows.Forms.DateTimePicker()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lblOPDate)
        Me.pnlMain.Controls.Add(Me.lblToday)
        Me.pnlMain.Controls.Add(Me.dtpOPDate)
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Size = New System.Drawing.Size(420, 180)
        Me.pnlMain.TabIndex = 5
        Me.pnlMain.Name = "pnlMain"
        '
        'lblOPDate
        '
        Me.lblOPDate.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblOPDate.Location = New System.Drawing.Point(20, 15)
        Me.lblOPDate.Size = New System.Drawing.Size(380, 35)
        Me.lblOPDate.TabIndex = 0
        Me.lblOPDate.Text = ""
        Me.lblOPDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOPDate.Name = "lblOPDate"
        '
        'lblToday
        '
        Me.lblToday.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblToday.Location = New System.Drawing.Point(20, 55)
        Me.lblToday.Size = New System.Drawing.Size(380, 35)
        Me.lblToday.TabIndex = 1
        Me.lblToday.Text = ""
        Me.lblToday.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblToday.Name = "lblToday"
        '
        'dtpOPDate
        '
        Me.dtpOPDate.CustomFormat = "yyyy/MM/dd"
        Me.dtpOPDate.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.dtpOPDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpOPDate.Location = New System.Drawing.Point(20, 105)
        Me.dtpOPDate.Size = New System.Drawing.Size(250, 35)
        Me.dtpOPDate.TabIndex = 2
        Me.dtpOPDate.Name = "dtpOPDate"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.cmdOK)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 220)
        Me.pnlBottom.Size = New System.Drawing.Size(420, 41)
        Me.pnlBottom.TabIndex = 4
        Me.pnlBottom.Name = "pnlBottom"
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.White
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.Location = New System.Drawing.Point(3, 3)
        Me.lblMsg.Size = New System.Drawing.Size(210, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.Text = ""
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMsg.Name = "lblMsg"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOK.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(220, 3)
        Me.cmdOK.Size = New System.Drawing.Size(94, 35)
        Me.cmdOK.TabIndex = 11
        Me.cmdOK.Text = "確定"
        Me.cmdOK.UseVisualStyleBackColor = False
        Me.cmdOK.Name = "cmdOK"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExit.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(320, 3)
        Me.cmdExit.Size = New System.Drawing.Size(94, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = False
        Me.cmdExit.Name = "cmdExit"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Size = New System.Drawing.Size(420, 40)
        Me.pnlTop.TabIndex = 3
        Me.pnlTop.Name = "pnlTop"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Size = New System.Drawing.Size(414, 34)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "設定營業日"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTitle.Name = "lblTitle"
        '
        'fmAP201
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 261)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "fmAP201"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "設定營業日"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblOPDate As System.Windows.Forms.Label
    Friend WithEvents lblToday As System.Windows.Forms.Label
    Friend WithEvents dtpOPDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label

End Class
