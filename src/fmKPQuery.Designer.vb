<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmKPQuery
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmKPQuery))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.TabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pag0 = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtErrMsg = New System.Windows.Forms.TextBox()
        Me.lblPBNote = New System.Windows.Forms.Label()
        Me.lblPKNote = New System.Windows.Forms.Label()
        Me.lblBKKPortSrv = New System.Windows.Forms.Label()
        Me.cmdClearRemark = New System.Windows.Forms.Button()
        Me.cmdChangePrinter = New System.Windows.Forms.Button()
        Me.cmdPrintItem = New System.Windows.Forms.Button()
        Me.cmdPrintList = New System.Windows.Forms.Button()
        Me.fgKPort = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtKPortPrinter1 = New System.Windows.Forms.TextBox()
        Me.txtKPort1 = New System.Windows.Forms.TextBox()
        Me.lblKPName0 = New System.Windows.Forms.Label()
        Me.cmdQryOrder = New System.Windows.Forms.Button()
        Me.cmdReprint = New System.Windows.Forms.Button()
        Me.fgKPList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtKPortPrinter2 = New System.Windows.Forms.TextBox()
        Me.txtKPort2 = New System.Windows.Forms.TextBox()
        Me.lblKPName1 = New System.Windows.Forms.Label()
        Me.cmdPrintTblList = New System.Windows.Forms.Button()
        Me.cmdReprintItem = New System.Windows.Forms.Button()
        Me.fgKPItem = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage.SuspendLayout()
        Me.pag0.SuspendLayout()
        CType(Me.fgKPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag1.SuspendLayout()
        CType(Me.fgKPList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag2.SuspendLayout()
        CType(Me.fgKPItem, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblProgID.Text = "KPQuery"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(250, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "送廚印表查詢"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.TabPage)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(792, 530)
        Me.pnlMain.TabIndex = 3
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.pag0)
        Me.TabPage.Controls.Add(Me.pag1)
        Me.TabPage.Controls.Add(Me.pag2)
        Me.TabPage.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage.ItemSize = New System.Drawing.Size(150, 36)
        Me.TabPage.Location = New System.Drawing.Point(2, 2)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.Size = New System.Drawing.Size(787, 485)
        Me.TabPage.TabIndex = 3
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2010
        Me.TabPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'pag0
        '
        Me.pag0.CaptionText = "TabPage0"
        Me.pag0.Controls.Add(Me.txtErrMsg)
        Me.pag0.Controls.Add(Me.lblPBNote)
        Me.pag0.Controls.Add(Me.lblPKNote)
        Me.pag0.Controls.Add(Me.lblBKKPortSrv)
        Me.pag0.Controls.Add(Me.cmdClearRemark)
        Me.pag0.Controls.Add(Me.cmdChangePrinter)
        Me.pag0.Controls.Add(Me.cmdPrintItem)
        Me.pag0.Controls.Add(Me.cmdPrintList)
        Me.pag0.Controls.Add(Me.fgKPort)
        Me.pag0.Location = New System.Drawing.Point(1, 39)
        Me.pag0.Name = "pag0"
        Me.pag0.Size = New System.Drawing.Size(785, 445)
        Me.pag0.TabIndex = 0
        Me.pag0.Text = "選擇出菜口"
        '
        'txtErrMsg
        '
        Me.txtErrMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtErrMsg.ForeColor = System.Drawing.Color.Red
        Me.txtErrMsg.Location = New System.Drawing.Point(261, 312)
        Me.txtErrMsg.Multiline = True
        Me.txtErrMsg.Name = "txtErrMsg"
        Me.txtErrMsg.Size = New System.Drawing.Size(278, 123)
        Me.txtErrMsg.TabIndex = 30
        '
        'lblPBNote
        '
        Me.lblPBNote.BackColor = System.Drawing.Color.Red
        Me.lblPBNote.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPBNote.ForeColor = System.Drawing.Color.Yellow
        Me.lblPBNote.Location = New System.Drawing.Point(27, 398)
        Me.lblPBNote.Name = "lblPBNote"
        Me.lblPBNote.Size = New System.Drawing.Size(228, 27)
        Me.lblPBNote.TabIndex = 29
        Me.lblPBNote.Text = "lblPBNote"
        '
        'lblPKNote
        '
        Me.lblPKNote.BackColor = System.Drawing.Color.Red
        Me.lblPKNote.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPKNote.ForeColor = System.Drawing.Color.Yellow
        Me.lblPKNote.Location = New System.Drawing.Point(27, 363)
        Me.lblPKNote.Name = "lblPKNote"
        Me.lblPKNote.Size = New System.Drawing.Size(228, 27)
        Me.lblPKNote.TabIndex = 28
        Me.lblPKNote.Text = "lblPKNote"
        '
        'lblBKKPortSrv
        '
        Me.lblBKKPortSrv.BackColor = System.Drawing.SystemColors.Control
        Me.lblBKKPortSrv.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBKKPortSrv.ForeColor = System.Drawing.Color.Blue
        Me.lblBKKPortSrv.Location = New System.Drawing.Point(26, 330)
        Me.lblBKKPortSrv.Name = "lblBKKPortSrv"
        Me.lblBKKPortSrv.Size = New System.Drawing.Size(229, 33)
        Me.lblBKKPortSrv.TabIndex = 27
        Me.lblBKKPortSrv.Text = "lblBKKPortSrv"
        '
        'cmdClearRemark
        '
        Me.cmdClearRemark.BackColor = System.Drawing.Color.LightGray
        Me.cmdClearRemark.Font = New System.Drawing.Font("新細明體", 12.75!)
        Me.cmdClearRemark.Location = New System.Drawing.Point(644, 312)
        Me.cmdClearRemark.Name = "cmdClearRemark"
        Me.cmdClearRemark.Size = New System.Drawing.Size(93, 51)
        Me.cmdClearRemark.TabIndex = 26
        Me.cmdClearRemark.Text = "清除備援出單設定"
        Me.cmdClearRemark.UseVisualStyleBackColor = False
        '
        'cmdChangePrinter
        '
        Me.cmdChangePrinter.BackColor = System.Drawing.Color.LightGray
        Me.cmdChangePrinter.Font = New System.Drawing.Font("新細明體", 12.75!)
        Me.cmdChangePrinter.Location = New System.Drawing.Point(545, 312)
        Me.cmdChangePrinter.Name = "cmdChangePrinter"
        Me.cmdChangePrinter.Size = New System.Drawing.Size(93, 51)
        Me.cmdChangePrinter.TabIndex = 25
        Me.cmdChangePrinter.Text = "設定備援出單機"
        Me.cmdChangePrinter.UseVisualStyleBackColor = False
        '
        'cmdPrintItem
        '
        Me.cmdPrintItem.BackColor = System.Drawing.Color.LightGray
        Me.cmdPrintItem.Font = New System.Drawing.Font("新細明體", 12.75!)
        Me.cmdPrintItem.Location = New System.Drawing.Point(666, 378)
        Me.cmdPrintItem.Name = "cmdPrintItem"
        Me.cmdPrintItem.Size = New System.Drawing.Size(81, 47)
        Me.cmdPrintItem.TabIndex = 24
        Me.cmdPrintItem.Text = "設定印出菜條"
        Me.cmdPrintItem.UseVisualStyleBackColor = False
        '
        'cmdPrintList
        '
        Me.cmdPrintList.BackColor = System.Drawing.Color.LightGray
        Me.cmdPrintList.Font = New System.Drawing.Font("新細明體", 12.75!)
        Me.cmdPrintList.Location = New System.Drawing.Point(579, 378)
        Me.cmdPrintList.Name = "cmdPrintList"
        Me.cmdPrintList.Size = New System.Drawing.Size(81, 47)
        Me.cmdPrintList.TabIndex = 23
        Me.cmdPrintList.Text = "設定印出菜單"
        Me.cmdPrintList.UseVisualStyleBackColor = False
        '
        'fgKPort
        '
        Me.fgKPort.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgKPort.ExtendLastCol = True
        Me.fgKPort.FixedCols = 0
        Me.fgKPort.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgKPort.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgKPort.Location = New System.Drawing.Point(30, 3)
        Me.fgKPort.Name = "fgKPort"
        Me.fgKPort.NodeClosedPicture = Nothing
        Me.fgKPort.NodeOpenPicture = Nothing
        Me.fgKPort.OutlineCol = -1
        Me.fgKPort.RowHeightMin = 36
        Me.fgKPort.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgKPort.Size = New System.Drawing.Size(732, 294)
        Me.fgKPort.StyleInfo = resources.GetString("fgKPort.StyleInfo")
        Me.fgKPort.TabIndex = 21
        Me.fgKPort.TreeColor = System.Drawing.Color.DarkGray
        Me.fgKPort.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'pag1
        '
        Me.pag1.Controls.Add(Me.txtKPortPrinter1)
        Me.pag1.Controls.Add(Me.txtKPort1)
        Me.pag1.Controls.Add(Me.lblKPName0)
        Me.pag1.Controls.Add(Me.cmdQryOrder)
        Me.pag1.Controls.Add(Me.cmdReprint)
        Me.pag1.Controls.Add(Me.fgKPList)
        Me.pag1.Location = New System.Drawing.Point(1, 39)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(785, 445)
        Me.pag1.TabIndex = 1
        Me.pag1.Text = "出菜單查詢"
        '
        'txtKPortPrinter1
        '
        Me.txtKPortPrinter1.BackColor = System.Drawing.Color.White
        Me.txtKPortPrinter1.Location = New System.Drawing.Point(210, 394)
        Me.txtKPortPrinter1.Name = "txtKPortPrinter1"
        Me.txtKPortPrinter1.ReadOnly = True
        Me.txtKPortPrinter1.Size = New System.Drawing.Size(158, 27)
        Me.txtKPortPrinter1.TabIndex = 30
        '
        'txtKPort1
        '
        Me.txtKPort1.BackColor = System.Drawing.Color.LightGreen
        Me.txtKPort1.Location = New System.Drawing.Point(121, 394)
        Me.txtKPort1.Name = "txtKPort1"
        Me.txtKPort1.Size = New System.Drawing.Size(83, 27)
        Me.txtKPort1.TabIndex = 29
        '
        'lblKPName0
        '
        Me.lblKPName0.AutoSize = True
        Me.lblKPName0.BackColor = System.Drawing.SystemColors.Control
        Me.lblKPName0.Location = New System.Drawing.Point(69, 397)
        Me.lblKPName0.Name = "lblKPName0"
        Me.lblKPName0.Size = New System.Drawing.Size(47, 19)
        Me.lblKPName0.TabIndex = 28
        Me.lblKPName0.Text = "部門:"
        '
        'cmdQryOrder
        '
        Me.cmdQryOrder.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdQryOrder.Font = New System.Drawing.Font("新細明體", 12.75!)
        Me.cmdQryOrder.Location = New System.Drawing.Point(616, 390)
        Me.cmdQryOrder.Name = "cmdQryOrder"
        Me.cmdQryOrder.Size = New System.Drawing.Size(145, 44)
        Me.cmdQryOrder.TabIndex = 27
        Me.cmdQryOrder.Text = "查詢點單明細"
        Me.cmdQryOrder.UseVisualStyleBackColor = False
        Me.cmdQryOrder.Visible = False
        '
        'cmdReprint
        '
        Me.cmdReprint.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdReprint.Font = New System.Drawing.Font("新細明體", 12.75!)
        Me.cmdReprint.Location = New System.Drawing.Point(437, 390)
        Me.cmdReprint.Name = "cmdReprint"
        Me.cmdReprint.Size = New System.Drawing.Size(145, 44)
        Me.cmdReprint.TabIndex = 26
        Me.cmdReprint.Text = "補印出菜單"
        Me.cmdReprint.UseVisualStyleBackColor = False
        '
        'fgKPList
        '
        Me.fgKPList.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgKPList.ExtendLastCol = True
        Me.fgKPList.FixedCols = 0
        Me.fgKPList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgKPList.Location = New System.Drawing.Point(6, 10)
        Me.fgKPList.Name = "fgKPList"
        Me.fgKPList.NodeClosedPicture = Nothing
        Me.fgKPList.NodeOpenPicture = Nothing
        Me.fgKPList.OutlineCol = -1
        Me.fgKPList.RowHeightMin = 30
        Me.fgKPList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgKPList.Size = New System.Drawing.Size(772, 363)
        Me.fgKPList.StyleInfo = resources.GetString("fgKPList.StyleInfo")
        Me.fgKPList.TabIndex = 22
        Me.fgKPList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgKPList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.txtKPortPrinter2)
        Me.pag2.Controls.Add(Me.txtKPort2)
        Me.pag2.Controls.Add(Me.lblKPName1)
        Me.pag2.Controls.Add(Me.cmdPrintTblList)
        Me.pag2.Controls.Add(Me.cmdReprintItem)
        Me.pag2.Controls.Add(Me.fgKPItem)
        Me.pag2.Location = New System.Drawing.Point(1, 39)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(785, 445)
        Me.pag2.TabIndex = 2
        Me.pag2.Text = "出菜條查詢"
        '
        'txtKPortPrinter2
        '
        Me.txtKPortPrinter2.BackColor = System.Drawing.Color.White
        Me.txtKPortPrinter2.Location = New System.Drawing.Point(201, 398)
        Me.txtKPortPrinter2.Name = "txtKPortPrinter2"
        Me.txtKPortPrinter2.ReadOnly = True
        Me.txtKPortPrinter2.Size = New System.Drawing.Size(158, 27)
        Me.txtKPortPrinter2.TabIndex = 34
        '
        'txtKPort2
        '
        Me.txtKPort2.BackColor = System.Drawing.Color.LightGreen
        Me.txtKPort2.Location = New System.Drawing.Point(112, 398)
        Me.txtKPort2.Name = "txtKPort2"
        Me.txtKPort2.Size = New System.Drawing.Size(83, 27)
        Me.txtKPort2.TabIndex = 33
        '
        'lblKPName1
        '
        Me.lblKPName1.AutoSize = True
        Me.lblKPName1.BackColor = System.Drawing.SystemColors.Control
        Me.lblKPName1.Location = New System.Drawing.Point(59, 401)
        Me.lblKPName1.Name = "lblKPName1"
        Me.lblKPName1.Size = New System.Drawing.Size(47, 19)
        Me.lblKPName1.TabIndex = 32
        Me.lblKPName1.Text = "部門:"
        '
        'cmdPrintTblList
        '
        Me.cmdPrintTblList.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdPrintTblList.Font = New System.Drawing.Font("新細明體", 12.75!)
        Me.cmdPrintTblList.Location = New System.Drawing.Point(604, 391)
        Me.cmdPrintTblList.Name = "cmdPrintTblList"
        Me.cmdPrintTblList.Size = New System.Drawing.Size(103, 44)
        Me.cmdPrintTblList.TabIndex = 31
        Me.cmdPrintTblList.Text = "列印桌次"
        Me.cmdPrintTblList.UseVisualStyleBackColor = False
        '
        'cmdReprintItem
        '
        Me.cmdReprintItem.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdReprintItem.Font = New System.Drawing.Font("新細明體", 12.75!)
        Me.cmdReprintItem.Location = New System.Drawing.Point(461, 391)
        Me.cmdReprintItem.Name = "cmdReprintItem"
        Me.cmdReprintItem.Size = New System.Drawing.Size(127, 44)
        Me.cmdReprintItem.TabIndex = 30
        Me.cmdReprintItem.Text = "補印出菜條"
        Me.cmdReprintItem.UseVisualStyleBackColor = False
        '
        'fgKPItem
        '
        Me.fgKPItem.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgKPItem.ExtendLastCol = True
        Me.fgKPItem.FixedCols = 0
        Me.fgKPItem.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgKPItem.Location = New System.Drawing.Point(6, 6)
        Me.fgKPItem.Name = "fgKPItem"
        Me.fgKPItem.NodeClosedPicture = Nothing
        Me.fgKPItem.NodeOpenPicture = Nothing
        Me.fgKPItem.OutlineCol = -1
        Me.fgKPItem.RowHeightMin = 30
        Me.fgKPItem.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgKPItem.Size = New System.Drawing.Size(772, 367)
        Me.fgKPItem.StyleInfo = resources.GetString("fgKPItem.StyleInfo")
        Me.fgKPItem.TabIndex = 22
        Me.fgKPItem.TreeColor = System.Drawing.Color.DarkGray
        Me.fgKPItem.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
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
        'fmKPQuery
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
        Me.Name = "fmKPQuery"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMain"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage.ResumeLayout(False)
        Me.pag0.ResumeLayout(False)
        Me.pag0.PerformLayout()
        CType(Me.fgKPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        CType(Me.fgKPList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag2.ResumeLayout(False)
        Me.pag2.PerformLayout()
        CType(Me.fgKPItem, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents TabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pag0 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdPrintList As System.Windows.Forms.Button
    Friend WithEvents fgKPort As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents pag1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgKPList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgKPItem As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents lblPBNote As System.Windows.Forms.Label
    Friend WithEvents lblPKNote As System.Windows.Forms.Label
    Friend WithEvents lblBKKPortSrv As System.Windows.Forms.Label
    Friend WithEvents cmdClearRemark As System.Windows.Forms.Button
    Friend WithEvents cmdChangePrinter As System.Windows.Forms.Button
    Friend WithEvents cmdPrintItem As System.Windows.Forms.Button
    Friend WithEvents txtKPort1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdQryOrder As System.Windows.Forms.Button
    Friend WithEvents cmdReprint As System.Windows.Forms.Button
    Friend WithEvents txtKPort2 As System.Windows.Forms.TextBox
    Friend WithEvents lblKPName1 As System.Windows.Forms.Label
    Friend WithEvents cmdPrintTblList As System.Windows.Forms.Button
    Friend WithEvents cmdReprintItem As System.Windows.Forms.Button
    Friend WithEvents txtErrMsg As System.Windows.Forms.TextBox
    Friend WithEvents lblKPName0 As System.Windows.Forms.Label
    Friend WithEvents txtKPortPrinter1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKPortPrinter2 As System.Windows.Forms.TextBox

End Class
