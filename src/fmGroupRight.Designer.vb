<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmGroupRight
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmGroupRight))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.tabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pagAP = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdUnfreeze = New System.Windows.Forms.Button()
        Me.cmdFreeze = New System.Windows.Forms.Button()
        Me.cmdSetPwd = New System.Windows.Forms.Button()
        Me.cmdClearPwd = New System.Windows.Forms.Button()
        Me.cmdDeleteUser = New System.Windows.Forms.Button()
        Me.cmdAddUser = New System.Windows.Forms.Button()
        Me.fgUser = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdDeleteGrp = New System.Windows.Forms.Button()
        Me.cmdAddGrp = New System.Windows.Forms.Button()
        Me.fgGrp = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pagMenu = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.cmdSetRun = New System.Windows.Forms.Button()
        Me.cmdSetEdit = New System.Windows.Forms.Button()
        Me.cmdDelRight = New System.Windows.Forms.Button()
        Me.cmdSetRight = New System.Windows.Forms.Button()
        Me.cboAPID = New System.Windows.Forms.ComboBox()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.fgRight = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pagGroup = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdAddFunc = New System.Windows.Forms.Button()
        Me.cmdSetFunc = New System.Windows.Forms.Button()
        Me.cmdRemoveFunc = New System.Windows.Forms.Button()
        Me.cboGroup = New System.Windows.Forms.ComboBox()
        Me.lbl02 = New System.Windows.Forms.Label()
        Me.fgFunc = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage.SuspendLayout()
        Me.pagAP.SuspendLayout()
        CType(Me.fgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgGrp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagMenu.SuspendLayout()
        CType(Me.fgRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagGroup.SuspendLayout()
        CType(Me.fgFunc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblMsg)
        Me.Panel1.Controls.Add(Me.cmdExit)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 515)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 35)
        Me.Panel1.TabIndex = 6
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.ForeColor = System.Drawing.Color.Red
        Me.lblMsg.Location = New System.Drawing.Point(6, 4)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(662, 26)
        Me.lblMsg.TabIndex = 1
        Me.lblMsg.Text = "Message"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(671, 0)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(110, 34)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'tabPage
        '
        Me.tabPage.Controls.Add(Me.pagAP)
        Me.tabPage.Controls.Add(Me.pagMenu)
        Me.tabPage.Controls.Add(Me.pagGroup)
        Me.tabPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPage.Location = New System.Drawing.Point(0, 0)
        Me.tabPage.Name = "tabPage"
        Me.tabPage.SelectedIndex = 2
        Me.tabPage.Size = New System.Drawing.Size(788, 515)
        Me.tabPage.TabIndex = 7
        Me.tabPage.TabStyle = C1.Win.C1Command.TabStyleEnum.VS2008
        Me.tabPage.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Blue
        Me.tabPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Blue
        '
        'pagAP
        '
        Me.pagAP.Controls.Add(Me.cmdUnfreeze)
        Me.pagAP.Controls.Add(Me.cmdFreeze)
        Me.pagAP.Controls.Add(Me.cmdSetPwd)
        Me.pagAP.Controls.Add(Me.cmdClearPwd)
        Me.pagAP.Controls.Add(Me.cmdDeleteUser)
        Me.pagAP.Controls.Add(Me.cmdAddUser)
        Me.pagAP.Controls.Add(Me.fgUser)
        Me.pagAP.Controls.Add(Me.cmdDeleteGrp)
        Me.pagAP.Controls.Add(Me.cmdAddGrp)
        Me.pagAP.Controls.Add(Me.fgGrp)
        Me.pagAP.Location = New System.Drawing.Point(1, 31)
        Me.pagAP.Name = "pagAP"
        Me.pagAP.Size = New System.Drawing.Size(786, 483)
        Me.pagAP.TabIndex = 0
        Me.pagAP.Text = "組別人員設定"
        '
        'cmdUnfreeze
        '
        Me.cmdUnfreeze.Location = New System.Drawing.Point(670, 400)
        Me.cmdUnfreeze.Name = "cmdUnfreeze"
        Me.cmdUnfreeze.Size = New System.Drawing.Size(100, 42)
        Me.cmdUnfreeze.TabIndex = 11
        Me.cmdUnfreeze.Text = "解除停用"
        Me.cmdUnfreeze.UseVisualStyleBackColor = True
        '
        'cmdFreeze
        '
        Me.cmdFreeze.Location = New System.Drawing.Point(670, 323)
        Me.cmdFreeze.Name = "cmdFreeze"
        Me.cmdFreeze.Size = New System.Drawing.Size(100, 42)
        Me.cmdFreeze.TabIndex = 10
        Me.cmdFreeze.Text = "暫時停用"
        Me.cmdFreeze.UseVisualStyleBackColor = True
        '
        'cmdSetPwd
        '
        Me.cmdSetPwd.Location = New System.Drawing.Point(670, 246)
        Me.cmdSetPwd.Name = "cmdSetPwd"
        Me.cmdSetPwd.Size = New System.Drawing.Size(100, 42)
        Me.cmdSetPwd.TabIndex = 9
        Me.cmdSetPwd.Text = "設定密碼"
        Me.cmdSetPwd.UseVisualStyleBackColor = True
        '
        'cmdClearPwd
        '
        Me.cmdClearPwd.Location = New System.Drawing.Point(670, 169)
        Me.cmdClearPwd.Name = "cmdClearPwd"
        Me.cmdClearPwd.Size = New System.Drawing.Size(100, 42)
        Me.cmdClearPwd.TabIndex = 8
        Me.cmdClearPwd.Text = "清除密碼"
        Me.cmdClearPwd.UseVisualStyleBackColor = True
        '
        'cmdDeleteUser
        '
        Me.cmdDeleteUser.Location = New System.Drawing.Point(670, 92)
        Me.cmdDeleteUser.Name = "cmdDeleteUser"
        Me.cmdDeleteUser.Size = New System.Drawing.Size(100, 42)
        Me.cmdDeleteUser.TabIndex = 7
        Me.cmdDeleteUser.Text = "刪除人員"
        Me.cmdDeleteUser.UseVisualStyleBackColor = True
        '
        'cmdAddUser
        '
        Me.cmdAddUser.Location = New System.Drawing.Point(670, 15)
        Me.cmdAddUser.Name = "cmdAddUser"
        Me.cmdAddUser.Size = New System.Drawing.Size(100, 42)
        Me.cmdAddUser.TabIndex = 6
        Me.cmdAddUser.Text = "新增人員"
        Me.cmdAddUser.UseVisualStyleBackColor = True
        '
        'fgUser
        '
        Me.fgUser.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgUser.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgUser.Location = New System.Drawing.Point(239, 15)
        Me.fgUser.Name = "fgUser"
        Me.fgUser.NodeClosedPicture = Nothing
        Me.fgUser.NodeOpenPicture = Nothing
        Me.fgUser.OutlineCol = -1
        Me.fgUser.Size = New System.Drawing.Size(413, 463)
        Me.fgUser.StyleInfo = resources.GetString("fgUser.StyleInfo")
        Me.fgUser.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.fgUser.TabIndex = 4
        Me.fgUser.TreeColor = System.Drawing.Color.DarkGray
        '
        'cmdDeleteGrp
        '
        Me.cmdDeleteGrp.Location = New System.Drawing.Point(133, 444)
        Me.cmdDeleteGrp.Name = "cmdDeleteGrp"
        Me.cmdDeleteGrp.Size = New System.Drawing.Size(100, 34)
        Me.cmdDeleteGrp.TabIndex = 3
        Me.cmdDeleteGrp.Text = "刪除群組"
        Me.cmdDeleteGrp.UseVisualStyleBackColor = True
        '
        'cmdAddGrp
        '
        Me.cmdAddGrp.Location = New System.Drawing.Point(11, 444)
        Me.cmdAddGrp.Name = "cmdAddGrp"
        Me.cmdAddGrp.Size = New System.Drawing.Size(100, 34)
        Me.cmdAddGrp.TabIndex = 2
        Me.cmdAddGrp.Text = "新增群組"
        Me.cmdAddGrp.UseVisualStyleBackColor = True
        '
        'fgGrp
        '
        Me.fgGrp.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgGrp.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgGrp.Location = New System.Drawing.Point(13, 15)
        Me.fgGrp.Name = "fgGrp"
        Me.fgGrp.NodeClosedPicture = Nothing
        Me.fgGrp.NodeOpenPicture = Nothing
        Me.fgGrp.OutlineCol = -1
        Me.fgGrp.Size = New System.Drawing.Size(220, 423)
        Me.fgGrp.StyleInfo = resources.GetString("fgGrp.StyleInfo")
        Me.fgGrp.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.fgGrp.TabIndex = 0
        Me.fgGrp.TreeColor = System.Drawing.Color.DarkGray
        '
        'pagMenu
        '
        Me.pagMenu.Controls.Add(Me.lblGroup)
        Me.pagMenu.Controls.Add(Me.cmdSetRun)
        Me.pagMenu.Controls.Add(Me.cmdSetEdit)
        Me.pagMenu.Controls.Add(Me.cmdDelRight)
        Me.pagMenu.Controls.Add(Me.cmdSetRight)
        Me.pagMenu.Controls.Add(Me.cboAPID)
        Me.pagMenu.Controls.Add(Me.lbl01)
        Me.pagMenu.Controls.Add(Me.fgRight)
        Me.pagMenu.Location = New System.Drawing.Point(1, 31)
        Me.pagMenu.Name = "pagMenu"
        Me.pagMenu.Size = New System.Drawing.Size(786, 483)
        Me.pagMenu.TabIndex = 1
        Me.pagMenu.Text = "組別權限設定"
        '
        'lblGroup
        '
        Me.lblGroup.BackColor = System.Drawing.Color.Transparent
        Me.lblGroup.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblGroup.Location = New System.Drawing.Point(579, 13)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(192, 21)
        Me.lblGroup.TabIndex = 10
        Me.lblGroup.Text = "群組別:VVVVV"
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdSetRun
        '
        Me.cmdSetRun.Location = New System.Drawing.Point(359, 439)
        Me.cmdSetRun.Name = "cmdSetRun"
        Me.cmdSetRun.Size = New System.Drawing.Size(100, 34)
        Me.cmdSetRun.TabIndex = 9
        Me.cmdSetRun.Text = "設可執行"
        Me.cmdSetRun.UseVisualStyleBackColor = True
        '
        'cmdSetEdit
        '
        Me.cmdSetEdit.Location = New System.Drawing.Point(477, 439)
        Me.cmdSetEdit.Name = "cmdSetEdit"
        Me.cmdSetEdit.Size = New System.Drawing.Size(108, 34)
        Me.cmdSetEdit.TabIndex = 8
        Me.cmdSetEdit.Text = "設定可編輯"
        Me.cmdSetEdit.UseVisualStyleBackColor = True
        '
        'cmdDelRight
        '
        Me.cmdDelRight.Location = New System.Drawing.Point(253, 439)
        Me.cmdDelRight.Name = "cmdDelRight"
        Me.cmdDelRight.Size = New System.Drawing.Size(100, 34)
        Me.cmdDelRight.TabIndex = 7
        Me.cmdDelRight.Text = "移除權限"
        Me.cmdDelRight.UseVisualStyleBackColor = True
        '
        'cmdSetRight
        '
        Me.cmdSetRight.Location = New System.Drawing.Point(96, 439)
        Me.cmdSetRight.Name = "cmdSetRight"
        Me.cmdSetRight.Size = New System.Drawing.Size(100, 34)
        Me.cmdSetRight.TabIndex = 6
        Me.cmdSetRight.Text = "重新設定"
        Me.cmdSetRight.UseVisualStyleBackColor = True
        '
        'cboAPID
        '
        Me.cboAPID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAPID.FormattingEnabled = True
        Me.cboAPID.Location = New System.Drawing.Point(96, 13)
        Me.cboAPID.Name = "cboAPID"
        Me.cboAPID.Size = New System.Drawing.Size(157, 24)
        Me.cboAPID.TabIndex = 5
        '
        'lbl01
        '
        Me.lbl01.AutoSize = True
        Me.lbl01.BackColor = System.Drawing.Color.Transparent
        Me.lbl01.Location = New System.Drawing.Point(20, 16)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(60, 16)
        Me.lbl01.TabIndex = 4
        Me.lbl01.Text = "系統別:"
        '
        'fgRight
        '
        Me.fgRight.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgRight.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.fgRight.ExtendLastCol = True
        Me.fgRight.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgRight.Location = New System.Drawing.Point(10, 50)
        Me.fgRight.Name = "fgRight"
        Me.fgRight.NodeClosedPicture = Nothing
        Me.fgRight.NodeOpenPicture = Nothing
        Me.fgRight.OutlineCol = -1
        Me.fgRight.Size = New System.Drawing.Size(761, 383)
        Me.fgRight.StyleInfo = resources.GetString("fgRight.StyleInfo")
        Me.fgRight.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.fgRight.TabIndex = 3
        Me.fgRight.TreeColor = System.Drawing.Color.DarkGray
        '
        'pagGroup
        '
        Me.pagGroup.Controls.Add(Me.cmdAddFunc)
        Me.pagGroup.Controls.Add(Me.cmdSetFunc)
        Me.pagGroup.Controls.Add(Me.cmdRemoveFunc)
        Me.pagGroup.Controls.Add(Me.cboGroup)
        Me.pagGroup.Controls.Add(Me.lbl02)
        Me.pagGroup.Controls.Add(Me.fgFunc)
        Me.pagGroup.Location = New System.Drawing.Point(1, 31)
        Me.pagGroup.Name = "pagGroup"
        Me.pagGroup.Size = New System.Drawing.Size(786, 483)
        Me.pagGroup.TabIndex = 2
        Me.pagGroup.Text = "收銀操作權限"
        '
        'cmdAddFunc
        '
        Me.cmdAddFunc.Location = New System.Drawing.Point(532, 215)
        Me.cmdAddFunc.Name = "cmdAddFunc"
        Me.cmdAddFunc.Size = New System.Drawing.Size(124, 42)
        Me.cmdAddFunc.TabIndex = 14
        Me.cmdAddFunc.Text = "新增權限"
        Me.cmdAddFunc.UseVisualStyleBackColor = True
        '
        'cmdSetFunc
        '
        Me.cmdSetFunc.Location = New System.Drawing.Point(532, 306)
        Me.cmdSetFunc.Name = "cmdSetFunc"
        Me.cmdSetFunc.Size = New System.Drawing.Size(124, 42)
        Me.cmdSetFunc.TabIndex = 13
        Me.cmdSetFunc.Text = "取消設定"
        Me.cmdSetFunc.UseVisualStyleBackColor = True
        '
        'cmdRemoveFunc
        '
        Me.cmdRemoveFunc.Location = New System.Drawing.Point(532, 158)
        Me.cmdRemoveFunc.Name = "cmdRemoveFunc"
        Me.cmdRemoveFunc.Size = New System.Drawing.Size(124, 42)
        Me.cmdRemoveFunc.TabIndex = 12
        Me.cmdRemoveFunc.Text = "移除權限"
        Me.cmdRemoveFunc.UseVisualStyleBackColor = True
        '
        'cboGroup
        '
        Me.cboGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroup.Enabled = False
        Me.cboGroup.FormattingEnabled = True
        Me.cboGroup.Location = New System.Drawing.Point(98, 13)
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(157, 24)
        Me.cboGroup.TabIndex = 8
        '
        'lbl02
        '
        Me.lbl02.AutoSize = True
        Me.lbl02.BackColor = System.Drawing.Color.Transparent
        Me.lbl02.Location = New System.Drawing.Point(22, 16)
        Me.lbl02.Name = "lbl02"
        Me.lbl02.Size = New System.Drawing.Size(44, 16)
        Me.lbl02.TabIndex = 7
        Me.lbl02.Text = "組別:"
        '
        'fgFunc
        '
        Me.fgFunc.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgFunc.ExtendLastCol = True
        Me.fgFunc.FixedCols = 0
        Me.fgFunc.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgFunc.Location = New System.Drawing.Point(12, 50)
        Me.fgFunc.Name = "fgFunc"
        Me.fgFunc.NodeClosedPicture = Nothing
        Me.fgFunc.NodeOpenPicture = Nothing
        Me.fgFunc.OutlineCol = -1
        Me.fgFunc.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox
        Me.fgFunc.Size = New System.Drawing.Size(397, 368)
        Me.fgFunc.StyleInfo = resources.GetString("fgFunc.StyleInfo")
        Me.fgFunc.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.fgFunc.TabIndex = 6
        Me.fgFunc.TreeColor = System.Drawing.Color.DarkGray
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, True)
        '
        'fmGroupRight
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(788, 550)
        Me.Controls.Add(Me.tabPage)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmGroupRight"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmGroupRight"
        Me.Panel1.ResumeLayout(False)
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage.ResumeLayout(False)
        Me.pagAP.ResumeLayout(False)
        CType(Me.fgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgGrp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagMenu.ResumeLayout(False)
        Me.pagMenu.PerformLayout()
        CType(Me.fgRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagGroup.ResumeLayout(False)
        Me.pagGroup.PerformLayout()
        CType(Me.fgFunc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents tabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pagAP As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgGrp As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents pagMenu As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgRight As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdDeleteGrp As System.Windows.Forms.Button
    Friend WithEvents cmdAddGrp As System.Windows.Forms.Button
    Friend WithEvents fgUser As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdUnfreeze As System.Windows.Forms.Button
    Friend WithEvents cmdFreeze As System.Windows.Forms.Button
    Friend WithEvents cmdSetPwd As System.Windows.Forms.Button
    Friend WithEvents cmdClearPwd As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteUser As System.Windows.Forms.Button
    Friend WithEvents cmdAddUser As System.Windows.Forms.Button
    Friend WithEvents cboAPID As System.Windows.Forms.ComboBox
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents cmdSetRun As System.Windows.Forms.Button
    Friend WithEvents cmdSetEdit As System.Windows.Forms.Button
    Friend WithEvents cmdDelRight As System.Windows.Forms.Button
    Friend WithEvents cmdSetRight As System.Windows.Forms.Button
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents pagGroup As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lbl02 As System.Windows.Forms.Label
    Friend WithEvents fgFunc As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdSetFunc As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveFunc As System.Windows.Forms.Button
    Friend WithEvents cmdAddFunc As System.Windows.Forms.Button
End Class
