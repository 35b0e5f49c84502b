<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmSlipInvoice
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmSlipInvoice))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.txtOrderAmt = New System.Windows.Forms.TextBox()
        Me.txtCustTotal = New System.Windows.Forms.TextBox()
        Me.txtOrderPID = New System.Windows.Forms.TextBox()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.lblCust = New System.Windows.Forms.Label()
        Me.lblOrderTime = New System.Windows.Forms.Label()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.fgTemp = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.fgList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.fgTbl = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cndSplitSeq = New System.Windows.Forms.Button()
        Me.optSlipType2 = New System.Windows.Forms.RadioButton()
        Me.optSlipType1 = New System.Windows.Forms.RadioButton()
        Me.optSlipType0 = New System.Windows.Forms.RadioButton()
        Me.txtPageCnt = New System.Windows.Forms.TextBox()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.fgTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgTbl, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlBottom.Location = New System.Drawing.Point(0, 560)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(942, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(256, 3)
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
        Me.cmdExit.Location = New System.Drawing.Point(826, 1)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(108, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.txtOrderAmt)
        Me.pnlTop.Controls.Add(Me.txtCustTotal)
        Me.pnlTop.Controls.Add(Me.txtOrderPID)
        Me.pnlTop.Controls.Add(Me.lblCount)
        Me.pnlTop.Controls.Add(Me.lblCust)
        Me.pnlTop.Controls.Add(Me.lblOrderTime)
        Me.pnlTop.Controls.Add(Me.lblTable)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(942, 40)
        Me.pnlTop.TabIndex = 2
        '
        'txtOrderAmt
        '
        Me.txtOrderAmt.Location = New System.Drawing.Point(834, 8)
        Me.txtOrderAmt.Name = "txtOrderAmt"
        Me.txtOrderAmt.Size = New System.Drawing.Size(103, 27)
        Me.txtOrderAmt.TabIndex = 7
        '
        'txtCustTotal
        '
        Me.txtCustTotal.Location = New System.Drawing.Point(274, 7)
        Me.txtCustTotal.Name = "txtCustTotal"
        Me.txtCustTotal.Size = New System.Drawing.Size(52, 27)
        Me.txtCustTotal.TabIndex = 6
        '
        'txtOrderPID
        '
        Me.txtOrderPID.Location = New System.Drawing.Point(73, 7)
        Me.txtOrderPID.Name = "txtOrderPID"
        Me.txtOrderPID.Size = New System.Drawing.Size(124, 27)
        Me.txtOrderPID.TabIndex = 5
        '
        'lblCount
        '
        Me.lblCount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCount.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.Location = New System.Drawing.Point(766, 8)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(77, 26)
        Me.lblCount.TabIndex = 4
        Me.lblCount.Text = "消費額:"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCust
        '
        Me.lblCust.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCust.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCust.Location = New System.Drawing.Point(217, 6)
        Me.lblCust.Name = "lblCust"
        Me.lblCust.Size = New System.Drawing.Size(55, 26)
        Me.lblCust.TabIndex = 3
        Me.lblCust.Text = "客數:"
        Me.lblCust.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOrderTime
        '
        Me.lblOrderTime.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblOrderTime.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderTime.Location = New System.Drawing.Point(580, 8)
        Me.lblOrderTime.Name = "lblOrderTime"
        Me.lblOrderTime.Size = New System.Drawing.Size(163, 26)
        Me.lblOrderTime.TabIndex = 2
        Me.lblOrderTime.Text = "入座:"
        Me.lblOrderTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTable
        '
        Me.lblTable.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblTable.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTable.Location = New System.Drawing.Point(12, 7)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(55, 26)
        Me.lblTable.TabIndex = 1
        Me.lblTable.Text = "桌次:"
        Me.lblTable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(356, 3)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(208, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "拆帳作業"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.Panel1)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(942, 561)
        Me.pnlMain.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Controls.Add(Me.fgTemp)
        Me.Panel1.Controls.Add(Me.fgList)
        Me.Panel1.Controls.Add(Me.fgTbl)
        Me.Panel1.Controls.Add(Me.cndSplitSeq)
        Me.Panel1.Controls.Add(Me.optSlipType2)
        Me.Panel1.Controls.Add(Me.optSlipType1)
        Me.Panel1.Controls.Add(Me.optSlipType0)
        Me.Panel1.Controls.Add(Me.txtPageCnt)
        Me.Panel1.Controls.Add(Me.lbl01)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(951, 527)
        Me.Panel1.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.LightSalmon
        Me.cmdOK.Location = New System.Drawing.Point(816, 10)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(86, 50)
        Me.cmdOK.TabIndex = 25
        Me.cmdOK.Text = "確定"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'fgTemp
        '
        Me.fgTemp.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fgTemp.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgTemp.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.SortShow
        Me.fgTemp.ExtendLastCol = True
        Me.fgTemp.FixedCols = 0
        Me.fgTemp.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgTemp.ForeColorSel = System.Drawing.Color.Black
        Me.fgTemp.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgTemp.Location = New System.Drawing.Point(543, 416)
        Me.fgTemp.Name = "fgTemp"
        Me.fgTemp.NodeClosedPicture = Nothing
        Me.fgTemp.NodeOpenPicture = Nothing
        Me.fgTemp.OutlineCol = -1
        Me.fgTemp.RowHeightMin = 30
        Me.fgTemp.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.fgTemp.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ListBox
        Me.fgTemp.Size = New System.Drawing.Size(405, 142)
        Me.fgTemp.StyleInfo = resources.GetString("fgTemp.StyleInfo")
        Me.fgTemp.TabIndex = 24
        Me.fgTemp.TreeColor = System.Drawing.Color.DarkGray
        Me.fgTemp.Visible = False
        Me.fgTemp.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'fgList
        '
        Me.fgList.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fgList.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgList.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.SortShow
        Me.fgList.ExtendLastCol = True
        Me.fgList.FixedCols = 0
        Me.fgList.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgList.ForeColorSel = System.Drawing.Color.Black
        Me.fgList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgList.Location = New System.Drawing.Point(327, 67)
        Me.fgList.Name = "fgList"
        Me.fgList.NodeClosedPicture = Nothing
        Me.fgList.NodeOpenPicture = Nothing
        Me.fgList.OutlineCol = -1
        Me.fgList.RowHeightMin = 30
        Me.fgList.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ListBox
        Me.fgList.Size = New System.Drawing.Size(610, 449)
        Me.fgList.StyleInfo = resources.GetString("fgList.StyleInfo")
        Me.fgList.TabIndex = 23
        Me.fgList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'fgTbl
        '
        Me.fgTbl.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fgTbl.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgTbl.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.SortShow
        Me.fgTbl.ExtendLastCol = True
        Me.fgTbl.FixedCols = 0
        Me.fgTbl.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgTbl.ForeColorSel = System.Drawing.Color.Black
        Me.fgTbl.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgTbl.Location = New System.Drawing.Point(16, 67)
        Me.fgTbl.Name = "fgTbl"
        Me.fgTbl.NodeClosedPicture = Nothing
        Me.fgTbl.NodeOpenPicture = Nothing
        Me.fgTbl.OutlineCol = -1
        Me.fgTbl.RowHeightMin = 30
        Me.fgTbl.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.fgTbl.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ListBox
        Me.fgTbl.Size = New System.Drawing.Size(310, 449)
        Me.fgTbl.StyleInfo = resources.GetString("fgTbl.StyleInfo")
        Me.fgTbl.TabIndex = 22
        Me.fgTbl.TreeColor = System.Drawing.Color.DarkGray
        Me.fgTbl.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'cndSplitSeq
        '
        Me.cndSplitSeq.BackColor = System.Drawing.Color.LightSalmon
        Me.cndSplitSeq.Location = New System.Drawing.Point(726, 10)
        Me.cndSplitSeq.Name = "cndSplitSeq"
        Me.cndSplitSeq.Size = New System.Drawing.Size(86, 50)
        Me.cndSplitSeq.TabIndex = 11
        Me.cndSplitSeq.Text = "計算"
        Me.cndSplitSeq.UseVisualStyleBackColor = False
        '
        'optSlipType2
        '
        Me.optSlipType2.AutoSize = True
        Me.optSlipType2.Font = New System.Drawing.Font("新細明體", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.optSlipType2.Location = New System.Drawing.Point(491, 24)
        Me.optSlipType2.Name = "optSlipType2"
        Me.optSlipType2.Size = New System.Drawing.Size(94, 21)
        Me.optSlipType2.TabIndex = 10
        Me.optSlipType2.TabStop = True
        Me.optSlipType2.Tag = "2"
        Me.optSlipType2.Text = "平分拆單"
        Me.optSlipType2.UseVisualStyleBackColor = True
        '
        'optSlipType1
        '
        Me.optSlipType1.AutoSize = True
        Me.optSlipType1.Font = New System.Drawing.Font("新細明體", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.optSlipType1.Location = New System.Drawing.Point(374, 25)
        Me.optSlipType1.Name = "optSlipType1"
        Me.optSlipType1.Size = New System.Drawing.Size(111, 21)
        Me.optSlipType1.TabIndex = 9
        Me.optSlipType1.TabStop = True
        Me.optSlipType1.Tag = "1"
        Me.optSlipType1.Text = "依比例拆單"
        Me.optSlipType1.UseVisualStyleBackColor = True
        Me.optSlipType1.Visible = False
        '
        'optSlipType0
        '
        Me.optSlipType0.AutoSize = True
        Me.optSlipType0.Font = New System.Drawing.Font("新細明體", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.optSlipType0.Location = New System.Drawing.Point(257, 25)
        Me.optSlipType0.Name = "optSlipType0"
        Me.optSlipType0.Size = New System.Drawing.Size(111, 21)
        Me.optSlipType0.TabIndex = 8
        Me.optSlipType0.TabStop = True
        Me.optSlipType0.Tag = "0"
        Me.optSlipType0.Text = "依金額拆單"
        Me.optSlipType0.UseVisualStyleBackColor = True
        '
        'txtPageCnt
        '
        Me.txtPageCnt.Location = New System.Drawing.Point(103, 20)
        Me.txtPageCnt.Name = "txtPageCnt"
        Me.txtPageCnt.Size = New System.Drawing.Size(55, 27)
        Me.txtPageCnt.TabIndex = 7
        '
        'lbl01
        '
        Me.lbl01.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl01.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl01.Location = New System.Drawing.Point(27, 11)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(70, 42)
        Me.lbl01.TabIndex = 6
        Me.lbl01.Text = "番數:"
        Me.lbl01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'fmSlipInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(942, 601)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmSlipInvoice"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmSlipInvoice"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.fgTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgTbl, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lblOrderTime As System.Windows.Forms.Label
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtCustTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderPID As System.Windows.Forms.TextBox
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents lblCust As System.Windows.Forms.Label
    Friend WithEvents txtOrderAmt As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cndSplitSeq As System.Windows.Forms.Button
    Friend WithEvents optSlipType2 As System.Windows.Forms.RadioButton
    Friend WithEvents optSlipType1 As System.Windows.Forms.RadioButton
    Friend WithEvents optSlipType0 As System.Windows.Forms.RadioButton
    Friend WithEvents txtPageCnt As System.Windows.Forms.TextBox
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents fgTemp As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgTbl As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

End Class
