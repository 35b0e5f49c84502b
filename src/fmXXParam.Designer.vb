<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmXXParam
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmXXParam))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.fgList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdSetDefault = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.txtUpdDate = New System.Windows.Forms.TextBox()
        Me.txtFileDate = New System.Windows.Forms.TextBox()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.txtParamValue = New System.Windows.Forms.TextBox()
        Me.txtParamName = New System.Windows.Forms.TextBox()
        Me.txtParamID = New System.Windows.Forms.TextBox()
        Me.txtRNo = New System.Windows.Forms.TextBox()
        Me.lbl07 = New System.Windows.Forms.Label()
        Me.lbl06 = New System.Windows.Forms.Label()
        Me.lbl05 = New System.Windows.Forms.Label()
        Me.lbl04 = New System.Windows.Forms.Label()
        Me.lbl03 = New System.Windows.Forms.Label()
        Me.lbl02 = New System.Windows.Forms.Label()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.pnlCmd = New System.Windows.Forms.Panel()
        Me.cmdLast = New System.Windows.Forms.Button()
        Me.cmdFirst = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdExec = New System.Windows.Forms.Button()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdQuery = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.cmdAddnew = New System.Windows.Forms.Button()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCmd.SuspendLayout()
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
        '
        'lblProgID
        '
        Me.lblProgID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblProgID.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgID.Location = New System.Drawing.Point(12, 9)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(110, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "xxParam"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.lblTitle.Text = "作業參數檔維護"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.fgList)
        Me.pnlMain.Controls.Add(Me.cmdSetDefault)
        Me.pnlMain.Controls.Add(Me.cmdClear)
        Me.pnlMain.Controls.Add(Me.txtUpdDate)
        Me.pnlMain.Controls.Add(Me.txtFileDate)
        Me.pnlMain.Controls.Add(Me.txtRemark)
        Me.pnlMain.Controls.Add(Me.txtParamValue)
        Me.pnlMain.Controls.Add(Me.txtParamName)
        Me.pnlMain.Controls.Add(Me.txtParamID)
        Me.pnlMain.Controls.Add(Me.txtRNo)
        Me.pnlMain.Controls.Add(Me.lbl07)
        Me.pnlMain.Controls.Add(Me.lbl06)
        Me.pnlMain.Controls.Add(Me.lbl05)
        Me.pnlMain.Controls.Add(Me.lbl04)
        Me.pnlMain.Controls.Add(Me.lbl03)
        Me.pnlMain.Controls.Add(Me.lbl02)
        Me.pnlMain.Controls.Add(Me.lbl01)
        Me.pnlMain.Controls.Add(Me.pnlCmd)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(792, 530)
        Me.pnlMain.TabIndex = 3
        '
        'fgList
        '
        Me.fgList.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgList.ExtendLastCol = True
        Me.fgList.FixedCols = 0
        Me.fgList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgList.Location = New System.Drawing.Point(27, 195)
        Me.fgList.Name = "fgList"
        Me.fgList.NodeClosedPicture = Nothing
        Me.fgList.NodeOpenPicture = Nothing
        Me.fgList.OutlineCol = -1
        Me.fgList.RowHeightMin = 30
        Me.fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgList.Size = New System.Drawing.Size(664, 290)
        Me.fgList.StyleInfo = resources.GetString("fgList.StyleInfo")
        Me.fgList.TabIndex = 22
        Me.fgList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'cmdSetDefault
        '
        Me.cmdSetDefault.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdSetDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSetDefault.Location = New System.Drawing.Point(613, 102)
        Me.cmdSetDefault.Name = "cmdSetDefault"
        Me.cmdSetDefault.Size = New System.Drawing.Size(77, 54)
        Me.cmdSetDefault.TabIndex = 17
        Me.cmdSetDefault.Text = "設定"
        Me.cmdSetDefault.UseVisualStyleBackColor = False
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClear.Location = New System.Drawing.Point(530, 102)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(77, 54)
        Me.cmdClear.TabIndex = 16
        Me.cmdClear.Text = "清除"
        Me.cmdClear.UseVisualStyleBackColor = False
        '
        'txtUpdDate
        '
        Me.txtUpdDate.Location = New System.Drawing.Point(374, 162)
        Me.txtUpdDate.Name = "txtUpdDate"
        Me.txtUpdDate.Size = New System.Drawing.Size(191, 27)
        Me.txtUpdDate.TabIndex = 15
        '
        'txtFileDate
        '
        Me.txtFileDate.Location = New System.Drawing.Point(106, 162)
        Me.txtFileDate.Name = "txtFileDate"
        Me.txtFileDate.Size = New System.Drawing.Size(191, 27)
        Me.txtFileDate.TabIndex = 13
        '
        'txtRemark
        '
        Me.txtRemark.Location = New System.Drawing.Point(106, 133)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(416, 27)
        Me.txtRemark.TabIndex = 12
        '
        'txtParamValue
        '
        Me.txtParamValue.Location = New System.Drawing.Point(106, 104)
        Me.txtParamValue.Name = "txtParamValue"
        Me.txtParamValue.Size = New System.Drawing.Size(416, 27)
        Me.txtParamValue.TabIndex = 11
        '
        'txtParamName
        '
        Me.txtParamName.Location = New System.Drawing.Point(106, 75)
        Me.txtParamName.Name = "txtParamName"
        Me.txtParamName.Size = New System.Drawing.Size(229, 27)
        Me.txtParamName.TabIndex = 10
        '
        'txtParamID
        '
        Me.txtParamID.Location = New System.Drawing.Point(106, 46)
        Me.txtParamID.Name = "txtParamID"
        Me.txtParamID.Size = New System.Drawing.Size(229, 27)
        Me.txtParamID.TabIndex = 9
        '
        'txtRNo
        '
        Me.txtRNo.Location = New System.Drawing.Point(106, 17)
        Me.txtRNo.Name = "txtRNo"
        Me.txtRNo.Size = New System.Drawing.Size(94, 27)
        Me.txtRNo.TabIndex = 8
        '
        'lbl07
        '
        Me.lbl07.AutoSize = True
        Me.lbl07.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.lbl07.Location = New System.Drawing.Point(294, 168)
        Me.lbl07.Name = "lbl07"
        Me.lbl07.Size = New System.Drawing.Size(85, 18)
        Me.lbl07.TabIndex = 7
        Me.lbl07.Text = "修改日期:"
        '
        'lbl06
        '
        Me.lbl06.AutoSize = True
        Me.lbl06.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.lbl06.Location = New System.Drawing.Point(24, 167)
        Me.lbl06.Name = "lbl06"
        Me.lbl06.Size = New System.Drawing.Size(85, 18)
        Me.lbl06.TabIndex = 6
        Me.lbl06.Text = "建檔日期:"
        '
        'lbl05
        '
        Me.lbl05.AutoSize = True
        Me.lbl05.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.lbl05.Location = New System.Drawing.Point(24, 138)
        Me.lbl05.Name = "lbl05"
        Me.lbl05.Size = New System.Drawing.Size(85, 18)
        Me.lbl05.TabIndex = 5
        Me.lbl05.Text = "備註說明:"
        '
        'lbl04
        '
        Me.lbl04.AutoSize = True
        Me.lbl04.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.lbl04.Location = New System.Drawing.Point(24, 108)
        Me.lbl04.Name = "lbl04"
        Me.lbl04.Size = New System.Drawing.Size(85, 18)
        Me.lbl04.TabIndex = 4
        Me.lbl04.Text = "參數設定:"
        '
        'lbl03
        '
        Me.lbl03.AutoSize = True
        Me.lbl03.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.lbl03.Location = New System.Drawing.Point(24, 79)
        Me.lbl03.Name = "lbl03"
        Me.lbl03.Size = New System.Drawing.Size(85, 18)
        Me.lbl03.TabIndex = 3
        Me.lbl03.Text = "參數名稱:"
        '
        'lbl02
        '
        Me.lbl02.AutoSize = True
        Me.lbl02.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.lbl02.Location = New System.Drawing.Point(24, 50)
        Me.lbl02.Name = "lbl02"
        Me.lbl02.Size = New System.Drawing.Size(85, 18)
        Me.lbl02.TabIndex = 2
        Me.lbl02.Text = "參數代號:"
        '
        'lbl01
        '
        Me.lbl01.AutoSize = True
        Me.lbl01.Font = New System.Drawing.Font("新細明體", 13.0!)
        Me.lbl01.Location = New System.Drawing.Point(24, 21)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(85, 18)
        Me.lbl01.TabIndex = 1
        Me.lbl01.Text = "記錄序號:"
        '
        'pnlCmd
        '
        Me.pnlCmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlCmd.Controls.Add(Me.cmdLast)
        Me.pnlCmd.Controls.Add(Me.cmdFirst)
        Me.pnlCmd.Controls.Add(Me.cmdCancel)
        Me.pnlCmd.Controls.Add(Me.cmdExec)
        Me.pnlCmd.Controls.Add(Me.cmdBrowse)
        Me.pnlCmd.Controls.Add(Me.cmdPrint)
        Me.pnlCmd.Controls.Add(Me.cmdDelete)
        Me.pnlCmd.Controls.Add(Me.cmdUpdate)
        Me.pnlCmd.Controls.Add(Me.cmdQuery)
        Me.pnlCmd.Controls.Add(Me.cmdNext)
        Me.pnlCmd.Controls.Add(Me.cmdPrevious)
        Me.pnlCmd.Controls.Add(Me.cmdAddnew)
        Me.pnlCmd.Location = New System.Drawing.Point(697, 0)
        Me.pnlCmd.Name = "pnlCmd"
        Me.pnlCmd.Size = New System.Drawing.Size(92, 497)
        Me.pnlCmd.TabIndex = 0
        '
        'cmdLast
        '
        Me.cmdLast.Image = CType(resources.GetObject("cmdLast.Image"), System.Drawing.Image)
        Me.cmdLast.Location = New System.Drawing.Point(50, 336)
        Me.cmdLast.Name = "cmdLast"
        Me.cmdLast.Size = New System.Drawing.Size(37, 32)
        Me.cmdLast.TabIndex = 13
        Me.cmdLast.UseVisualStyleBackColor = True
        '
        'cmdFirst
        '
        Me.cmdFirst.Image = CType(resources.GetObject("cmdFirst.Image"), System.Drawing.Image)
        Me.cmdFirst.Location = New System.Drawing.Point(11, 336)
        Me.cmdFirst.Name = "cmdFirst"
        Me.cmdFirst.Size = New System.Drawing.Size(36, 32)
        Me.cmdFirst.TabIndex = 12
        Me.cmdFirst.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(11, 421)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 44)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&X取消"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdExec
        '
        Me.cmdExec.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdExec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExec.Location = New System.Drawing.Point(11, 374)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.Size = New System.Drawing.Size(75, 44)
        Me.cmdExec.TabIndex = 10
        Me.cmdExec.Text = "&Y確認"
        Me.cmdExec.UseVisualStyleBackColor = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowse.Location = New System.Drawing.Point(10, 250)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(75, 44)
        Me.cmdBrowse.TabIndex = 9
        Me.cmdBrowse.Text = "&B瀏覽"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        Me.cmdBrowse.Visible = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrint.Location = New System.Drawing.Point(10, 203)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 44)
        Me.cmdPrint.TabIndex = 8
        Me.cmdPrint.Text = "&P列印"
        Me.cmdPrint.UseVisualStyleBackColor = False
        Me.cmdPrint.Visible = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDelete.Location = New System.Drawing.Point(10, 148)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 44)
        Me.cmdDelete.TabIndex = 7
        Me.cmdDelete.Text = "&D刪除"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUpdate.Location = New System.Drawing.Point(10, 101)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(75, 44)
        Me.cmdUpdate.TabIndex = 6
        Me.cmdUpdate.Text = "&U修正"
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        'cmdQuery
        '
        Me.cmdQuery.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdQuery.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdQuery.Location = New System.Drawing.Point(10, 54)
        Me.cmdQuery.Name = "cmdQuery"
        Me.cmdQuery.Size = New System.Drawing.Size(75, 44)
        Me.cmdQuery.TabIndex = 5
        Me.cmdQuery.Text = "&Q查詢"
        Me.cmdQuery.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
        Me.cmdNext.Location = New System.Drawing.Point(49, 300)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(37, 32)
        Me.cmdNext.TabIndex = 4
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Image = CType(resources.GetObject("cmdPrevious.Image"), System.Drawing.Image)
        Me.cmdPrevious.Location = New System.Drawing.Point(10, 300)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(37, 32)
        Me.cmdPrevious.TabIndex = 2
        Me.cmdPrevious.UseVisualStyleBackColor = True
        '
        'cmdAddnew
        '
        Me.cmdAddnew.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdAddnew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddnew.Location = New System.Drawing.Point(10, 7)
        Me.cmdAddnew.Name = "cmdAddnew"
        Me.cmdAddnew.Size = New System.Drawing.Size(75, 44)
        Me.cmdAddnew.TabIndex = 0
        Me.cmdAddnew.Text = "&A新增"
        Me.cmdAddnew.UseVisualStyleBackColor = False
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
        'fmXXParam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 570)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmXXParam"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMain"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCmd.ResumeLayout(False)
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
    Friend WithEvents pnlCmd As System.Windows.Forms.Panel
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdPrevious As System.Windows.Forms.Button
    Friend WithEvents cmdAddnew As System.Windows.Forms.Button
    Friend WithEvents cmdSetDefault As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents txtUpdDate As System.Windows.Forms.TextBox
    Friend WithEvents txtFileDate As System.Windows.Forms.TextBox
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents txtParamValue As System.Windows.Forms.TextBox
    Friend WithEvents txtParamName As System.Windows.Forms.TextBox
    Friend WithEvents txtParamID As System.Windows.Forms.TextBox
    Friend WithEvents txtRNo As System.Windows.Forms.TextBox
    Friend WithEvents lbl07 As System.Windows.Forms.Label
    Friend WithEvents lbl06 As System.Windows.Forms.Label
    Friend WithEvents lbl05 As System.Windows.Forms.Label
    Friend WithEvents lbl04 As System.Windows.Forms.Label
    Friend WithEvents lbl03 As System.Windows.Forms.Label
    Friend WithEvents lbl02 As System.Windows.Forms.Label
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents fgList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdQuery As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdExec As System.Windows.Forms.Button
    Friend WithEvents cmdLast As System.Windows.Forms.Button
    Friend WithEvents cmdFirst As System.Windows.Forms.Button

End Class
