<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmItemNote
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
        Me.cmdPagePrev = New System.Windows.Forms.Button()
        Me.cmdPageNext = New System.Windows.Forms.Button()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.fgList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pnlMain.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Size = New System.Drawing.Size(675, 448)
        Me.pnlMain.TabIndex = 5
        Me.pnlMain.Name = "pnlMain"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.cmdPagePrev)
        Me.pnlBottom.Controls.Add(Me.cmdPageNext)
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.cmdClear)
        Me.pnlBottom.Controls.Add(Me.cmdOK)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 488)
        Me.pnlBottom.Size = New System.Drawing.Size(675, 41)
        Me.pnlBottom.TabIndex = 4
        Me.pnlBottom.Name = "pnlBottom"
        '
        'cmdPagePrev
        '
        Me.cmdPagePrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdPagePrev.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPagePrev.Location = New System.Drawing.Point(3, 3)
        Me.cmdPagePrev.Size = New System.Drawing.Size(80, 35)
        Me.cmdPagePrev.TabIndex = 13
        Me.cmdPagePrev.Text = "上一頁"
        Me.cmdPagePrev.UseVisualStyleBackColor = False
        Me.cmdPagePrev.Name = "cmdPagePrev"
        '
        'cmdPageNext
        '
        Me.cmdPageNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdPageNext.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPageNext.Location = New System.Drawing.Point(86, 3)
        Me.cmdPageNext.Size = New System.Drawing.Size(80, 35)
        Me.cmdPageNext.TabIndex = 14
        Me.cmdPageNext.Text = "下一頁"
        Me.cmdPageNext.UseVisualStyleBackColor = False
        Me.cmdPageNext.Name = "cmdPageNext"
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.White
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.Location = New System.Drawing.Point(170, 3)
        Me.lblMsg.Size = New System.Drawing.Size(250, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.Text = ""
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMsg.Name = "lblMsg"
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdClear.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdClear.Location = New System.Drawing.Point(424, 3)
        Me.cmdClear.Size = New System.Drawing.Size(80, 35)
        Me.cmdClear.TabIndex = 15
        Me.cmdClear.Text = "清除"
        Me.cmdClear.UseVisualStyleBackColor = False
        Me.cmdClear.Name = "cmdClear"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOK.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(507, 3)
        Me.cmdOK.Size = New System.Drawing.Size(80, 35)
        Me.cmdOK.TabIndex = 11
        Me.cmdOK.Text = "確定"
        Me.cmdOK.UseVisualStyleBackColor = False
        Me.cmdOK.Name = "cmdOK"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExit.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(590, 3)
        Me.cmdExit.Size = New System.Drawing.Size(80, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "取消"
        Me.cmdExit.UseVisualStyleBackColor = False
        Me.cmdExit.Name = "cmdExit"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Controls.Add(Me.fgList)
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Size = New System.Drawing.Size(675, 40)
        Me.pnlTop.TabIndex = 3
        Me.pnlTop.Name = "pnlTop"
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(126, 1)
        Me.lblTitle.Size = New System.Drawing.Size(410, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "口味備註"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTitle.Name = "lblTitle"
        '
        'fgList
        '
        Me.fgList.ColumnInfo = "2,0,0,0,0,100,Columns:"
        Me.fgList.ExtendLastCol = True
        Me.fgList.FixedCols = 0
        Me.fgList.FixedRows = 0
        Me.fgList.Location = New System.Drawing.Point(560, 5)
        Me.fgList.RowHeightMin = 25
        Me.fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgList.Size = New System.Drawing.Size(100, 30)
        Me.fgList.TabIndex = 80
        Me.fgList.Visible = False
        Me.fgList.Name = "fgList"
        '
        'fmItemNote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(675, 529)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "fmItemNote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmItemNote"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents cmdPagePrev As System.Windows.Forms.Button
    Friend WithEvents cmdPageNext As System.Windows.Forms.Button
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents fgList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

End Class
