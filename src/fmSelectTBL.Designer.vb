<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmSelectTBL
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
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.tabPage = New C1.Win.C1Command.C1DockingTab()
        Me.tabPage01 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdTBL = New System.Windows.Forms.Button()
        Me.tabPage02 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage03 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage04 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage05 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage06 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage07 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage08 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage09 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage10 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage11 = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabPage12 = New C1.Win.C1Command.C1DockingTabPage()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage.SuspendLayout()
        Me.tabPage01.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblProgID)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1002, 40)
        Me.pnlTop.TabIndex = 3
        '
        'lblProgID
        '
        Me.lblProgID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblProgID.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgID.Location = New System.Drawing.Point(12, 9)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(110, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "Seat"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(356, 1)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "選擇要轉入/併入的桌號"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 661)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1002, 41)
        Me.pnlBottom.TabIndex = 4
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(141, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(739, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(9, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(125, 26)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(887, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(108, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'tabPage
        '
        Me.tabPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tabPage.Controls.Add(Me.tabPage01)
        Me.tabPage.Controls.Add(Me.tabPage02)
        Me.tabPage.Controls.Add(Me.tabPage03)
        Me.tabPage.Controls.Add(Me.tabPage04)
        Me.tabPage.Controls.Add(Me.tabPage05)
        Me.tabPage.Controls.Add(Me.tabPage06)
        Me.tabPage.Controls.Add(Me.tabPage07)
        Me.tabPage.Controls.Add(Me.tabPage08)
        Me.tabPage.Controls.Add(Me.tabPage09)
        Me.tabPage.Controls.Add(Me.tabPage10)
        Me.tabPage.Controls.Add(Me.tabPage11)
        Me.tabPage.Controls.Add(Me.tabPage12)
        Me.tabPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPage.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPage.ItemSize = New System.Drawing.Size(90, 36)
        Me.tabPage.Location = New System.Drawing.Point(0, 40)
        Me.tabPage.Name = "tabPage"
        Me.tabPage.SelectedIndex = 14
        Me.tabPage.Size = New System.Drawing.Size(1002, 621)
        Me.tabPage.TabIndex = 6
        Me.tabPage.TabStyle = CType(2, C1.Win.C1Command.TabStyleEnum)
        Me.tabPage.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.tabPage.VisualStyleBase = CType(12, C1.Win.C1Command.VisualStyle)
        '
        'tabPage01
        '
        Me.tabPage01.BackColor = System.Drawing.Color.White
        Me.tabPage01.Controls.Add(Me.cmdTBL)
        Me.tabPage01.Location = New System.Drawing.Point(2, 40)
        Me.tabPage01.Name = "tabPage01"
        Me.tabPage01.Size = New System.Drawing.Size(998, 579)
        Me.tabPage01.TabBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tabPage01.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tabPage01.TabIndex = 0
        Me.tabPage01.Text = "第一區"
        '
        'cmdTBL
        '
        Me.cmdTBL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdTBL.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTBL.Location = New System.Drawing.Point(262, 81)
        Me.cmdTBL.Name = "cmdTBL"
        Me.cmdTBL.Size = New System.Drawing.Size(100, 64)
        Me.cmdTBL.TabIndex = 79
        Me.cmdTBL.Text = "TBL"
        Me.cmdTBL.UseVisualStyleBackColor = False
        '
        'tabPage02
        '
        Me.tabPage02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabPage02.Location = New System.Drawing.Point(2, 40)
        Me.tabPage02.Name = "tabPage02"
        Me.tabPage02.Size = New System.Drawing.Size(998, 579)
        Me.tabPage02.TabIndex = 1
        Me.tabPage02.Text = "第二區"
        '
        'tabPage03
        '
        Me.tabPage03.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabPage03.Location = New System.Drawing.Point(2, 40)
        Me.tabPage03.Name = "tabPage03"
        Me.tabPage03.Size = New System.Drawing.Size(998, 579)
        Me.tabPage03.TabIndex = 2
        Me.tabPage03.Text = "第三區"
        '
        'tabPage04
        '
        Me.tabPage04.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabPage04.Location = New System.Drawing.Point(2, 40)
        Me.tabPage04.Name = "tabPage04"
        Me.tabPage04.Size = New System.Drawing.Size(998, 579)
        Me.tabPage04.TabIndex = 3
        Me.tabPage04.Text = "第四區"
        '
        'tabPage05
        '
        Me.tabPage05.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabPage05.Location = New System.Drawing.Point(2, 40)
        Me.tabPage05.Name = "tabPage05"
        Me.tabPage05.Size = New System.Drawing.Size(998, 579)
        Me.tabPage05.TabIndex = 4
        Me.tabPage05.Text = "第五區"
        '
        'tabPage06
        '
        Me.tabPage06.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabPage06.Location = New System.Drawing.Point(2, 40)
        Me.tabPage06.Name = "tabPage06"
        Me.tabPage06.Size = New System.Drawing.Size(998, 579)
        Me.tabPage06.TabIndex = 5
        Me.tabPage06.Text = "第六區"
        '
        'tabPage07
        '
        Me.tabPage07.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabPage07.Location = New System.Drawing.Point(2, 40)
        Me.tabPage07.Name = "tabPage07"
        Me.tabPage07.Size = New System.Drawing.Size(998, 579)
        Me.tabPage07.TabIndex = 6
        Me.tabPage07.Text = "第七區"
        '
        'tabPage08
        '
        Me.tabPage08.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabPage08.Location = New System.Drawing.Point(2, 40)
        Me.tabPage08.Name = "tabPage08"
        Me.tabPage08.Size = New System.Drawing.Size(998, 579)
        Me.tabPage08.TabIndex = 7
        Me.tabPage08.Text = "第八區"
        '
        'tabPage09
        '
        Me.tabPage09.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabPage09.Location = New System.Drawing.Point(2, 40)
        Me.tabPage09.Name = "tabPage09"
        Me.tabPage09.Size = New System.Drawing.Size(998, 579)
        Me.tabPage09.TabIndex = 8
        Me.tabPage09.Text = "第九區"
        '
        'tabPage10
        '
        Me.tabPage10.Location = New System.Drawing.Point(2, 40)
        Me.tabPage10.Name = "tabPage10"
        Me.tabPage10.Size = New System.Drawing.Size(998, 579)
        Me.tabPage10.TabIndex = 9
        Me.tabPage10.Text = "第1页"
        '
        'tabPage11
        '
        Me.tabPage11.Location = New System.Drawing.Point(2, 40)
        Me.tabPage11.Name = "tabPage11"
        Me.tabPage11.Size = New System.Drawing.Size(998, 579)
        Me.tabPage11.TabIndex = 10
        Me.tabPage11.Text = "第1页"
        '
        'tabPage12
        '
        Me.tabPage12.Location = New System.Drawing.Point(2, 40)
        Me.tabPage12.Name = "tabPage12"
        Me.tabPage12.Size = New System.Drawing.Size(998, 579)
        Me.tabPage12.TabIndex = 11
        Me.tabPage12.Text = "第1页"
        '
        'fmSelectTBL
        '
        Me.AllowDrop = True
        Me.C1SizerLight1.SetAutoResize(Me, True)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1002, 702)
        Me.Controls.Add(Me.tabPage)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "fmSelectTBL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmSelectTBL"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage.ResumeLayout(False)
        Me.tabPage01.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblProgID As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents tabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tabPage01 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdTBL As System.Windows.Forms.Button
    Friend WithEvents tabPage02 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage03 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage04 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage05 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage06 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage07 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage08 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage09 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage10 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage11 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPage12 As C1.Win.C1Command.C1DockingTabPage
End Class
