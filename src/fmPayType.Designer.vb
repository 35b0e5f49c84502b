<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmPayType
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
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblCheckNo = New System.Windows.Forms.Label()
        Me.lblCheckAmt = New System.Windows.Forms.Label()
        Me.lblPayType = New System.Windows.Forms.Label()
        Me.pnlMain.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 120)
        Me.pnlMain.Size = New System.Drawing.Size(500, 240)
        Me.pnlMain.TabIndex = 5
        Me.pnlMain.Name = "pnlMain"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 360)
        Me.pnlBottom.Size = New System.Drawing.Size(500, 41)
        Me.pnlBottom.TabIndex = 4
        Me.pnlBottom.Name = "pnlBottom"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExit.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(400, 3)
        Me.cmdExit.Size = New System.Drawing.Size(94, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = False
        Me.cmdExit.Name = "cmdExit"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Controls.Add(Me.lblCheckNo)
        Me.pnlTop.Controls.Add(Me.lblCheckAmt)
        Me.pnlTop.Controls.Add(Me.lblPayType)
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Size = New System.Drawing.Size(500, 120)
        Me.pnlTop.TabIndex = 3
        Me.pnlTop.Name = "pnlTop"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Size = New System.Drawing.Size(494, 30)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "修改付款方式"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTitle.Name = "lblTitle"
        '
        'lblCheckNo
        '
        Me.lblCheckNo.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCheckNo.Location = New System.Drawing.Point(3, 36)
        Me.lblCheckNo.Size = New System.Drawing.Size(494, 26)
        Me.lblCheckNo.TabIndex = 1
        Me.lblCheckNo.Text = ""
        Me.lblCheckNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCheckNo.Name = "lblCheckNo"
        '
        'lblCheckAmt
        '
        Me.lblCheckAmt.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCheckAmt.Location = New System.Drawing.Point(3, 62)
        Me.lblCheckAmt.Size = New System.Drawing.Size(494, 26)
        Me.lblCheckAmt.TabIndex = 2
        Me.lblCheckAmt.Text = ""
        Me.lblCheckAmt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCheckAmt.Name = "lblCheckAmt"
        '
        'lblPayType
        '
        Me.lblPayType.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblPayType.Location = New System.Drawing.Point(3, 88)
        Me.lblPayType.Size = New System.Drawing.Size(494, 26)
        Me.lblPayType.TabIndex = 3
        Me.lblPayType.Text = ""
        Me.lblPayType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPayType.Name = "lblPayType"
        '
        'fmPayType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 401)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "fmPayType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "修改付款方式"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblCheckNo As System.Windows.Forms.Label
    Friend WithEvents lblCheckAmt As System.Windows.Forms.Label
    Friend WithEvents lblPayType As System.Windows.Forms.Label

End Class
