<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmSplitOrder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmSplitOrder))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblOrderPID = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTotalAmt = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.plOrder01 = New System.Windows.Forms.Panel()
        Me.lblAmt01 = New System.Windows.Forms.Label()
        Me.lblTBL01 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fgOrder01 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdCust01 = New System.Windows.Forms.Button()
        Me.Pan = New System.Windows.Forms.Panel()
        Me.lblCustTotal = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdDelSeq = New System.Windows.Forms.Button()
        Me.cmdAddSeq = New System.Windows.Forms.Button()
        Me.lblPageCount = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.plOrder02 = New System.Windows.Forms.Panel()
        Me.lblAmt02 = New System.Windows.Forms.Label()
        Me.lblTBL02 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.fgOrder02 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdCust02 = New System.Windows.Forms.Button()
        Me.plOrder03 = New System.Windows.Forms.Panel()
        Me.lblAmt03 = New System.Windows.Forms.Label()
        Me.lblTBL03 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.fgOrder03 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdCust03 = New System.Windows.Forms.Button()
        Me.plOrder04 = New System.Windows.Forms.Panel()
        Me.lblAmt04 = New System.Windows.Forms.Label()
        Me.lblTBL04 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.fgOrder04 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdCust04 = New System.Windows.Forms.Button()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.plOrder01.SuspendLayout()
        CType(Me.fgOrder01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pan.SuspendLayout()
        Me.plOrder02.SuspendLayout()
        CType(Me.fgOrder02, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.plOrder03.SuspendLayout()
        CType(Me.fgOrder03, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.plOrder04.SuspendLayout()
        CType(Me.fgOrder04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblOrderPID)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.lblTotalAmt)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1016, 40)
        Me.pnlTop.TabIndex = 4
        '
        'lblOrderPID
        '
        Me.lblOrderPID.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblOrderPID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOrderPID.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblOrderPID.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOrderPID.Location = New System.Drawing.Point(70, 5)
        Me.lblOrderPID.Name = "lblOrderPID"
        Me.lblOrderPID.Size = New System.Drawing.Size(173, 30)
        Me.lblOrderPID.TabIndex = 11
        Me.lblOrderPID.Text = "Table-1"
        Me.lblOrderPID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 19)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "桌次:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalAmt
        '
        Me.lblTotalAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTotalAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotalAmt.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTotalAmt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotalAmt.Location = New System.Drawing.Point(837, 5)
        Me.lblTotalAmt.Name = "lblTotalAmt"
        Me.lblTotalAmt.Size = New System.Drawing.Size(169, 30)
        Me.lblTotalAmt.TabIndex = 9
        Me.lblTotalAmt.Text = "0,000"
        Me.lblTotalAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.Location = New System.Drawing.Point(760, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 19)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "消費額:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(404, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(175, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "拆單作業"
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
        Me.pnlBottom.Location = New System.Drawing.Point(0, 680)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1016, 41)
        Me.pnlBottom.TabIndex = 5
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
        'plOrder01
        '
        Me.plOrder01.Controls.Add(Me.lblAmt01)
        Me.plOrder01.Controls.Add(Me.lblTBL01)
        Me.plOrder01.Controls.Add(Me.Label1)
        Me.plOrder01.Controls.Add(Me.fgOrder01)
        Me.plOrder01.Controls.Add(Me.cmdCust01)
        Me.plOrder01.Location = New System.Drawing.Point(10, 52)
        Me.plOrder01.Name = "plOrder01"
        Me.plOrder01.Size = New System.Drawing.Size(246, 554)
        Me.plOrder01.TabIndex = 6
        '
        'lblAmt01
        '
        Me.lblAmt01.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAmt01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAmt01.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblAmt01.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAmt01.Location = New System.Drawing.Point(64, 511)
        Me.lblAmt01.Name = "lblAmt01"
        Me.lblAmt01.Size = New System.Drawing.Size(169, 30)
        Me.lblAmt01.TabIndex = 7
        Me.lblAmt01.Tag = "A"
        Me.lblAmt01.Text = "0,000"
        Me.lblAmt01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTBL01
        '
        Me.lblTBL01.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTBL01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTBL01.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTBL01.Location = New System.Drawing.Point(112, 3)
        Me.lblTBL01.Name = "lblTBL01"
        Me.lblTBL01.Size = New System.Drawing.Size(121, 37)
        Me.lblTBL01.TabIndex = 6
        Me.lblTBL01.Tag = "T"
        Me.lblTBL01.Text = "桌號/輪序"
        Me.lblTBL01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 517)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "金額:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fgOrder01
        '
        Me.fgOrder01.AutoGenerateColumns = False
        Me.fgOrder01.BackColor = System.Drawing.Color.Pink
        Me.fgOrder01.BackColorAlternate = System.Drawing.Color.Pink
        Me.fgOrder01.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgOrder01.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.fgOrder01.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgOrder01.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgOrder01.Location = New System.Drawing.Point(10, 46)
        Me.fgOrder01.Name = "fgOrder01"
        Me.fgOrder01.NodeClosedPicture = Nothing
        Me.fgOrder01.NodeOpenPicture = Nothing
        Me.fgOrder01.OutlineCol = -1
        Me.fgOrder01.Size = New System.Drawing.Size(223, 462)
        Me.fgOrder01.StyleInfo = resources.GetString("fgOrder01.StyleInfo")
        Me.fgOrder01.TabIndex = 3
        Me.fgOrder01.Tag = "O"
        Me.fgOrder01.TreeColor = System.Drawing.Color.DarkGray
        '
        'cmdCust01
        '
        Me.cmdCust01.Location = New System.Drawing.Point(7, 3)
        Me.cmdCust01.Name = "cmdCust01"
        Me.cmdCust01.Size = New System.Drawing.Size(93, 37)
        Me.cmdCust01.TabIndex = 0
        Me.cmdCust01.Tag = "C"
        Me.cmdCust01.Text = "客數"
        Me.cmdCust01.UseVisualStyleBackColor = True
        '
        'Pan
        '
        Me.Pan.Controls.Add(Me.lblCustTotal)
        Me.Pan.Controls.Add(Me.Label8)
        Me.Pan.Controls.Add(Me.cmdOK)
        Me.Pan.Controls.Add(Me.cmdDelSeq)
        Me.Pan.Controls.Add(Me.cmdAddSeq)
        Me.Pan.Controls.Add(Me.lblPageCount)
        Me.Pan.Controls.Add(Me.Label3)
        Me.Pan.Location = New System.Drawing.Point(10, 612)
        Me.Pan.Name = "Pan"
        Me.Pan.Size = New System.Drawing.Size(996, 66)
        Me.Pan.TabIndex = 7
        '
        'lblCustTotal
        '
        Me.lblCustTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCustTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCustTotal.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCustTotal.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblCustTotal.Location = New System.Drawing.Point(249, 17)
        Me.lblCustTotal.Name = "lblCustTotal"
        Me.lblCustTotal.Size = New System.Drawing.Size(41, 30)
        Me.lblCustTotal.TabIndex = 15
        Me.lblCustTotal.Text = "999"
        Me.lblCustTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label8.Location = New System.Drawing.Point(191, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 19)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "客數:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOK.Location = New System.Drawing.Point(811, 15)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(136, 37)
        Me.cmdOK.TabIndex = 12
        Me.cmdOK.Text = "確定"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdDelSeq
        '
        Me.cmdDelSeq.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdDelSeq.Location = New System.Drawing.Point(562, 15)
        Me.cmdDelSeq.Name = "cmdDelSeq"
        Me.cmdDelSeq.Size = New System.Drawing.Size(93, 37)
        Me.cmdDelSeq.TabIndex = 11
        Me.cmdDelSeq.Text = "減番"
        Me.cmdDelSeq.UseVisualStyleBackColor = False
        '
        'cmdAddSeq
        '
        Me.cmdAddSeq.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdAddSeq.Location = New System.Drawing.Point(463, 15)
        Me.cmdAddSeq.Name = "cmdAddSeq"
        Me.cmdAddSeq.Size = New System.Drawing.Size(93, 37)
        Me.cmdAddSeq.TabIndex = 10
        Me.cmdAddSeq.Text = "加番"
        Me.cmdAddSeq.UseVisualStyleBackColor = False
        '
        'lblPageCount
        '
        Me.lblPageCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPageCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPageCount.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblPageCount.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPageCount.Location = New System.Drawing.Point(64, 17)
        Me.lblPageCount.Name = "lblPageCount"
        Me.lblPageCount.Size = New System.Drawing.Size(61, 30)
        Me.lblPageCount.TabIndex = 9
        Me.lblPageCount.Text = "1"
        Me.lblPageCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 19)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "番數:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'plOrder02
        '
        Me.plOrder02.Controls.Add(Me.lblAmt02)
        Me.plOrder02.Controls.Add(Me.lblTBL02)
        Me.plOrder02.Controls.Add(Me.Label4)
        Me.plOrder02.Controls.Add(Me.fgOrder02)
        Me.plOrder02.Controls.Add(Me.cmdCust02)
        Me.plOrder02.Location = New System.Drawing.Point(259, 52)
        Me.plOrder02.Name = "plOrder02"
        Me.plOrder02.Size = New System.Drawing.Size(246, 554)
        Me.plOrder02.TabIndex = 8
        Me.plOrder02.Visible = False
        '
        'lblAmt02
        '
        Me.lblAmt02.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAmt02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAmt02.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblAmt02.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAmt02.Location = New System.Drawing.Point(64, 511)
        Me.lblAmt02.Name = "lblAmt02"
        Me.lblAmt02.Size = New System.Drawing.Size(169, 30)
        Me.lblAmt02.TabIndex = 7
        Me.lblAmt02.Tag = "A"
        Me.lblAmt02.Text = "0,000"
        Me.lblAmt02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTBL02
        '
        Me.lblTBL02.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTBL02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTBL02.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTBL02.Location = New System.Drawing.Point(112, 3)
        Me.lblTBL02.Name = "lblTBL02"
        Me.lblTBL02.Size = New System.Drawing.Size(121, 37)
        Me.lblTBL02.TabIndex = 6
        Me.lblTBL02.Tag = "T"
        Me.lblTBL02.Text = "桌號/輪序"
        Me.lblTBL02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 517)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 19)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "金額:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fgOrder02
        '
        Me.fgOrder02.BackColor = System.Drawing.Color.LightYellow
        Me.fgOrder02.BackColorAlternate = System.Drawing.Color.LightYellow
        Me.fgOrder02.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgOrder02.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgOrder02.Location = New System.Drawing.Point(10, 46)
        Me.fgOrder02.Name = "fgOrder02"
        Me.fgOrder02.NodeClosedPicture = Nothing
        Me.fgOrder02.NodeOpenPicture = Nothing
        Me.fgOrder02.OutlineCol = -1
        Me.fgOrder02.Size = New System.Drawing.Size(223, 462)
        Me.fgOrder02.StyleInfo = resources.GetString("fgOrder02.StyleInfo")
        Me.fgOrder02.TabIndex = 3
        Me.fgOrder02.Tag = "O"
        Me.fgOrder02.TreeColor = System.Drawing.Color.DarkGray
        '
        'cmdCust02
        '
        Me.cmdCust02.Location = New System.Drawing.Point(7, 3)
        Me.cmdCust02.Name = "cmdCust02"
        Me.cmdCust02.Size = New System.Drawing.Size(93, 37)
        Me.cmdCust02.TabIndex = 0
        Me.cmdCust02.Tag = "C"
        Me.cmdCust02.Text = "客數"
        Me.cmdCust02.UseVisualStyleBackColor = True
        '
        'plOrder03
        '
        Me.plOrder03.Controls.Add(Me.lblAmt03)
        Me.plOrder03.Controls.Add(Me.lblTBL03)
        Me.plOrder03.Controls.Add(Me.Label7)
        Me.plOrder03.Controls.Add(Me.fgOrder03)
        Me.plOrder03.Controls.Add(Me.cmdCust03)
        Me.plOrder03.Location = New System.Drawing.Point(508, 52)
        Me.plOrder03.Name = "plOrder03"
        Me.plOrder03.Size = New System.Drawing.Size(246, 554)
        Me.plOrder03.TabIndex = 9
        Me.plOrder03.Visible = False
        '
        'lblAmt03
        '
        Me.lblAmt03.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAmt03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAmt03.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblAmt03.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAmt03.Location = New System.Drawing.Point(64, 511)
        Me.lblAmt03.Name = "lblAmt03"
        Me.lblAmt03.Size = New System.Drawing.Size(169, 30)
        Me.lblAmt03.TabIndex = 7
        Me.lblAmt03.Tag = "A"
        Me.lblAmt03.Text = "0,000"
        Me.lblAmt03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTBL03
        '
        Me.lblTBL03.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTBL03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTBL03.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTBL03.Location = New System.Drawing.Point(112, 3)
        Me.lblTBL03.Name = "lblTBL03"
        Me.lblTBL03.Size = New System.Drawing.Size(121, 37)
        Me.lblTBL03.TabIndex = 6
        Me.lblTBL03.Tag = "T"
        Me.lblTBL03.Text = "桌號/輪序"
        Me.lblTBL03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 517)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 19)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "金額:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fgOrder03
        '
        Me.fgOrder03.BackColor = System.Drawing.Color.LightYellow
        Me.fgOrder03.BackColorAlternate = System.Drawing.Color.LightYellow
        Me.fgOrder03.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgOrder03.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgOrder03.Location = New System.Drawing.Point(10, 46)
        Me.fgOrder03.Name = "fgOrder03"
        Me.fgOrder03.NodeClosedPicture = Nothing
        Me.fgOrder03.NodeOpenPicture = Nothing
        Me.fgOrder03.OutlineCol = -1
        Me.fgOrder03.Size = New System.Drawing.Size(223, 462)
        Me.fgOrder03.StyleInfo = resources.GetString("fgOrder03.StyleInfo")
        Me.fgOrder03.TabIndex = 3
        Me.fgOrder03.Tag = "O"
        Me.fgOrder03.TreeColor = System.Drawing.Color.DarkGray
        '
        'cmdCust03
        '
        Me.cmdCust03.Location = New System.Drawing.Point(10, 4)
        Me.cmdCust03.Name = "cmdCust03"
        Me.cmdCust03.Size = New System.Drawing.Size(93, 37)
        Me.cmdCust03.TabIndex = 0
        Me.cmdCust03.Tag = "C"
        Me.cmdCust03.Text = "客數"
        Me.cmdCust03.UseVisualStyleBackColor = True
        '
        'plOrder04
        '
        Me.plOrder04.Controls.Add(Me.lblAmt04)
        Me.plOrder04.Controls.Add(Me.lblTBL04)
        Me.plOrder04.Controls.Add(Me.Label10)
        Me.plOrder04.Controls.Add(Me.fgOrder04)
        Me.plOrder04.Controls.Add(Me.cmdCust04)
        Me.plOrder04.Location = New System.Drawing.Point(757, 52)
        Me.plOrder04.Name = "plOrder04"
        Me.plOrder04.Size = New System.Drawing.Size(246, 554)
        Me.plOrder04.TabIndex = 10
        Me.plOrder04.Visible = False
        '
        'lblAmt04
        '
        Me.lblAmt04.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAmt04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAmt04.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblAmt04.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAmt04.Location = New System.Drawing.Point(64, 511)
        Me.lblAmt04.Name = "lblAmt04"
        Me.lblAmt04.Size = New System.Drawing.Size(169, 30)
        Me.lblAmt04.TabIndex = 7
        Me.lblAmt04.Tag = "A"
        Me.lblAmt04.Text = "0,000"
        Me.lblAmt04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTBL04
        '
        Me.lblTBL04.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTBL04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTBL04.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTBL04.Location = New System.Drawing.Point(112, 3)
        Me.lblTBL04.Name = "lblTBL04"
        Me.lblTBL04.Size = New System.Drawing.Size(121, 37)
        Me.lblTBL04.TabIndex = 6
        Me.lblTBL04.Tag = "T"
        Me.lblTBL04.Text = "桌號/輪序"
        Me.lblTBL04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 517)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 19)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "金額:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fgOrder04
        '
        Me.fgOrder04.BackColor = System.Drawing.Color.LightYellow
        Me.fgOrder04.BackColorAlternate = System.Drawing.Color.LightYellow
        Me.fgOrder04.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgOrder04.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgOrder04.Location = New System.Drawing.Point(10, 46)
        Me.fgOrder04.Name = "fgOrder04"
        Me.fgOrder04.NodeClosedPicture = Nothing
        Me.fgOrder04.NodeOpenPicture = Nothing
        Me.fgOrder04.OutlineCol = -1
        Me.fgOrder04.Size = New System.Drawing.Size(223, 462)
        Me.fgOrder04.StyleInfo = resources.GetString("fgOrder04.StyleInfo")
        Me.fgOrder04.TabIndex = 3
        Me.fgOrder04.Tag = "O"
        Me.fgOrder04.TreeColor = System.Drawing.Color.DarkGray
        '
        'cmdCust04
        '
        Me.cmdCust04.Location = New System.Drawing.Point(7, 3)
        Me.cmdCust04.Name = "cmdCust04"
        Me.cmdCust04.Size = New System.Drawing.Size(93, 37)
        Me.cmdCust04.TabIndex = 0
        Me.cmdCust04.Tag = "C"
        Me.cmdCust04.Text = "客數"
        Me.cmdCust04.UseVisualStyleBackColor = True
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, True)
        '
        'fmSplitOrder
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1016, 721)
        Me.Controls.Add(Me.plOrder04)
        Me.Controls.Add(Me.plOrder03)
        Me.Controls.Add(Me.plOrder02)
        Me.Controls.Add(Me.Pan)
        Me.Controls.Add(Me.plOrder01)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Name = "fmSplitOrder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmSplitOrder"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.plOrder01.ResumeLayout(False)
        Me.plOrder01.PerformLayout()
        CType(Me.fgOrder01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pan.ResumeLayout(False)
        Me.Pan.PerformLayout()
        Me.plOrder02.ResumeLayout(False)
        Me.plOrder02.PerformLayout()
        CType(Me.fgOrder02, System.ComponentModel.ISupportInitialize).EndInit()
        Me.plOrder03.ResumeLayout(False)
        Me.plOrder03.PerformLayout()
        CType(Me.fgOrder03, System.ComponentModel.ISupportInitialize).EndInit()
        Me.plOrder04.ResumeLayout(False)
        Me.plOrder04.PerformLayout()
        CType(Me.fgOrder04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents plOrder01 As System.Windows.Forms.Panel
    Friend WithEvents lblAmt01 As System.Windows.Forms.Label
    Friend WithEvents lblTBL01 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fgOrder01 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdCust01 As System.Windows.Forms.Button
    Friend WithEvents Pan As System.Windows.Forms.Panel
    Friend WithEvents plOrder02 As System.Windows.Forms.Panel
    Friend WithEvents lblAmt02 As System.Windows.Forms.Label
    Friend WithEvents lblTBL02 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents fgOrder02 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdCust02 As System.Windows.Forms.Button
    Friend WithEvents plOrder03 As System.Windows.Forms.Panel
    Friend WithEvents lblAmt03 As System.Windows.Forms.Label
    Friend WithEvents lblTBL03 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents fgOrder03 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdCust03 As System.Windows.Forms.Button
    Friend WithEvents plOrder04 As System.Windows.Forms.Panel
    Friend WithEvents lblAmt04 As System.Windows.Forms.Label
    Friend WithEvents lblTBL04 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents fgOrder04 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdCust04 As System.Windows.Forms.Button
    Friend WithEvents lblOrderPID As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTotalAmt As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdDelSeq As System.Windows.Forms.Button
    Friend WithEvents cmdAddSeq As System.Windows.Forms.Button
    Friend WithEvents lblPageCount As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents lblCustTotal As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
