<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmCustCount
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
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lblCustCount = New System.Windows.Forms.Label()
        Me.txtCustCount = New System.Windows.Forms.TextBox()
        Me.lblCustCount1 = New System.Windows.Forms.Label()
        Me.txtCustCount1 = New System.Windows.Forms.TextBox()
        Me.lblCustCount2 = New System.Windows.Forms.Label()
        Me.txtCustCount2 = New System.Windows.Forms.TextBox()
        Me.lblCustCount3 = New System.Windows.Forms.Label()
        Me.txtCustCount3 = New System.Windows.Forms.TextBox()
        Me.lblCustCount4 = New System.Windows.Forms.Label()
        Me.txtCustCount4 = New System.Windows.Forms.TextBox()
        Me.pnlBottom.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.cmdOK)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 300)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(420, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.White
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.Location = New System.Drawing.Point(3, 3)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(210, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOK.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(220, 3)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(94, 35)
        Me.cmdOK.TabIndex = 11
        Me.cmdOK.Text = "確定"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExit.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(320, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(94, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.lblCustCount)
        Me.pnlMain.Controls.Add(Me.txtCustCount)
        Me.pnlMain.Controls.Add(Me.lblCustCount1)
        Me.pnlMain.Controls.Add(Me.txtCustCount1)
        Me.pnlMain.Controls.Add(Me.lblCustCount2)
        Me.pnlMain.Controls.Add(Me.txtCustCount2)
        Me.pnlMain.Controls.Add(Me.lblCustCount3)
        Me.pnlMain.Controls.Add(Me.txtCustCount3)
        Me.pnlMain.Controls.Add(Me.lblCustCount4)
        Me.pnlMain.Controls.Add(Me.txtCustCount4)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(420, 300)
        Me.pnlMain.TabIndex = 0
        '
        'lblCustCount
        '
        Me.lblCustCount.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCustCount.Location = New System.Drawing.Point(30, 20)
        Me.lblCustCount.Name = "lblCustCount"
        Me.lblCustCount.Size = New System.Drawing.Size(150, 40)
        Me.lblCustCount.TabIndex = 0
        Me.lblCustCount.Text = "客數合計"
        Me.lblCustCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustCount
        '
        Me.txtCustCount.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtCustCount.Location = New System.Drawing.Point(200, 24)
        Me.txtCustCount.Name = "txtCustCount"
        Me.txtCustCount.ReadOnly = True
        Me.txtCustCount.BackColor = System.Drawing.Color.White
        Me.txtCustCount.Size = New System.Drawing.Size(150, 33)
        Me.txtCustCount.TabIndex = 1
        Me.txtCustCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCustCount1
        '
        Me.lblCustCount1.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCustCount1.Location = New System.Drawing.Point(30, 75)
        Me.lblCustCount1.Name = "lblCustCount1"
        Me.lblCustCount1.Size = New System.Drawing.Size(150, 40)
        Me.lblCustCount1.TabIndex = 2
        Me.lblCustCount1.Text = "客數1"
        Me.lblCustCount1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustCount1
        '
        Me.txtCustCount1.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtCustCount1.Location = New System.Drawing.Point(200, 79)
        Me.txtCustCount1.Name = "txtCustCount1"
        Me.txtCustCount1.ReadOnly = True
        Me.txtCustCount1.BackColor = System.Drawing.Color.White
        Me.txtCustCount1.Size = New System.Drawing.Size(150, 33)
        Me.txtCustCount1.TabIndex = 3
        Me.txtCustCount1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCustCount2
        '
        Me.lblCustCount2.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCustCount2.Location = New System.Drawing.Point(30, 130)
        Me.lblCustCount2.Name = "lblCustCount2"
        Me.lblCustCount2.Size = New System.Drawing.Size(150, 40)
        Me.lblCustCount2.TabIndex = 4
        Me.lblCustCount2.Text = "客數2"
        Me.lblCustCount2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustCount2
        '
        Me.txtCustCount2.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtCustCount2.Location = New System.Drawing.Point(200, 134)
        Me.txtCustCount2.Name = "txtCustCount2"
        Me.txtCustCount2.ReadOnly = True
        Me.txtCustCount2.BackColor = System.Drawing.Color.White
        Me.txtCustCount2.Size = New System.Drawing.Size(150, 33)
        Me.txtCustCount2.TabIndex = 5
        Me.txtCustCount2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCustCount3
        '
        Me.lblCustCount3.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCustCount3.Location = New System.Drawing.Point(30, 185)
        Me.lblCustCount3.Name = "lblCustCount3"
        Me.lblCustCount3.Size = New System.Drawing.Size(150, 40)
        Me.lblCustCount3.TabIndex = 6
        Me.lblCustCount3.Text = "客數3"
        Me.lblCustCount3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustCount3
        '
        Me.txtCustCount3.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtCustCount3.Location = New System.Drawing.Point(200, 189)
        Me.txtCustCount3.Name = "txtCustCount3"
        Me.txtCustCount3.ReadOnly = True
        Me.txtCustCount3.BackColor = System.Drawing.Color.White
        Me.txtCustCount3.Size = New System.Drawing.Size(150, 33)
        Me.txtCustCount3.TabIndex = 7
        Me.txtCustCount3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCustCount4
        '
        Me.lblCustCount4.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCustCount4.Location = New System.Drawing.Point(30, 240)
        Me.lblCustCount4.Name = "lblCustCount4"
        Me.lblCustCount4.Size = New System.Drawing.Size(150, 40)
        Me.lblCustCount4.TabIndex = 8
        Me.lblCustCount4.Text = "客數4"
        Me.lblCustCount4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustCount4
        '
        Me.txtCustCount4.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtCustCount4.Location = New System.Drawing.Point(200, 244)
        Me.txtCustCount4.Name = "txtCustCount4"
        Me.txtCustCount4.ReadOnly = True
        Me.txtCustCount4.BackColor = System.Drawing.Color.White
        Me.txtCustCount4.Size = New System.Drawing.Size(150, 33)
        Me.txtCustCount4.TabIndex = 9
        Me.txtCustCount4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'fmCustCount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 341)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "fmCustCount"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "客數"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblCustCount As System.Windows.Forms.Label
    Friend WithEvents txtCustCount As System.Windows.Forms.TextBox
    Friend WithEvents lblCustCount1 As System.Windows.Forms.Label
    Friend WithEvents txtCustCount1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustCount2 As System.Windows.Forms.Label
    Friend WithEvents txtCustCount2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustCount3 As System.Windows.Forms.Label
    Friend WithEvents txtCustCount3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustCount4 As System.Windows.Forms.Label
    Friend WithEvents txtCustCount4 As System.Windows.Forms.TextBox

End Class
