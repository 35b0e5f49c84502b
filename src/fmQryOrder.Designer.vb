<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmQryOrder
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
        Me.fgOrderI = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.fgOrderH = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdItemReturn = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.fgOrderI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgOrderH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgOrderI
        '
        Me.fgOrderI.ColumnInfo = "13,0,0,0,0,100,Columns:"
        Me.fgOrderI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgOrderI.ExtendLastCol = True
        Me.fgOrderI.FixedCols = 0
        Me.fgOrderI.FixedRows = 1
        Me.fgOrderI.Location = New System.Drawing.Point(0, 290)
        Me.fgOrderI.RowHeightMin = 25
        Me.fgOrderI.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgOrderI.Size = New System.Drawing.Size(1000, 370)
        Me.fgOrderI.TabIndex = 2
        Me.fgOrderI.Name = "fgOrderI"
        '
        'fgOrderH
        '
        Me.fgOrderH.ColumnInfo = "10,0,0,0,0,100,Columns:"
        Me.fgOrderH.Dock = System.Windows.Forms.DockStyle.Top
        Me.fgOrderH.ExtendLastCol = True
        Me.fgOrderH.FixedCols = 0
        Me.fgOrderH.FixedRows = 1
        Me.fgOrderH.Location = New System.Drawing.Point(0, 40)
        Me.fgOrderH.RowHeightMin = 25
        Me.fgOrderH.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgOrderH.Size = New System.Drawing.Size(1000, 250)
        Me.fgOrderH.TabIndex = 1
        Me.fgOrderH.Name = "fgOrderH"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.cmdItemReturn)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 660)
        Me.pnlBottom.Size = New System.Drawing.Size(1000, 41)
        Me.pnlBottom.TabIndex = 4
        Me.pnlBottom.Name = "pnlBottom"
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.White
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.Location = New System.Drawing.Point(3, 3)
        Me.lblMsg.Size = New System.Drawing.Size(700, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.Text = ""
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMsg.Name = "lblMsg"
        '
        'cmdItemReturn
        '
        Me.cmdItemReturn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdItemReturn.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdItemReturn.Location = New System.Drawing.Point(710, 3)
        Me.cmdItemReturn.Size = New System.Drawing.Size(140, 35)
        Me.cmdItemReturn.TabIndex = 11
        Me.cmdItemReturn.Text = "退單"
        Me.cmdItemReturn.UseVisualStyleBackColor = False
        Me.cmdItemReturn.Name = "cmdItemReturn"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExit.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(855, 3)
        Me.cmdExit.Size = New System.Drawing.Size(140, 35)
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
        Me.pnlTop.Size = New System.Drawing.Size(1000, 40)
        Me.pnlTop.TabIndex = 3
        Me.pnlTop.Name = "pnlTop"
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(200, 1)
        Me.lblTitle.Size = New System.Drawing.Size(600, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "點單查詢"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTitle.Name = "lblTitle"
        '
        'fmQryOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 701)
        Me.Controls.Add(Me.fgOrderI)
        Me.Controls.Add(Me.fgOrderH)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "fmQryOrder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmQryOrder"
        Me.TopMost = True
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.fgOrderI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgOrderH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgOrderI As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgOrderH As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents cmdItemReturn As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label

End Class
