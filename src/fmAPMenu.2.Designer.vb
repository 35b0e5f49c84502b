Partial Class fmAPMenu
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmAPMenu))
        Me.cmdID0104.UseVisualStyleBackColor = False
        Me.cmdPOS.BackColor = System.Drawing.Color.Yellow
        Me.cmdPOS.FlatAppearance.BorderSize = 0
        Me.cmdPOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPOS.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPOS.Location = New System.Drawing.Point(540, 493)
        Me.cmdPOS.Name = "cmdPOS"
        Me.cmdPOS.Size = New System.Drawing.Size(173, 46)
        Me.cmdPOS.TabIndex = 12
        Me.cmdPOS.Tag = ""
        Me.cmdPOS.Text = "點餐收銀"
        Me.cmdPOS.UseVisualStyleBackColor = False
        '
        'pnl03
        '
        Me.pnl03.Controls.Add(Me.lbl03)
        Me.pnl03.Controls.Add(Me.cmdBK0309)
        Me.pnl03.Controls.Add(Me.cmdBK0306)
        Me.pnl03.Controls.Add(Me.cmdBK0303)
        Me.pnl03.Controls.Add(Me.cmdBK0302)
        Me.pnl03.Controls.Add(Me.cmdBK0301)
        Me.pnl03.Controls.Add(Me.cmdBK0213)
        Me.pnl03.Location = New System.Drawing.Point(273, 258)
        Me.pnl03.Name = "pnl03"
        Me.pnl03.Size = New System.Drawing.Size(198, 298)
        Me.pnl03.TabIndex = 45
        '
        'lbl03
        '
        Me.lbl03.AutoSize = True
        Me.lbl03.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl03.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl03.Location = New System.Drawing.Point(50, 7)
        Me.lbl03.Name = "lbl03"
        Me.lbl03.Size = New System.Drawing.Size(89, 19)
        Me.lbl03.TabIndex = 47
        Me.lbl03.Text = "營業分析"
        '
        'cmdBK0309
        '
        Me.cmdBK0309.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0309.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0309.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0309.Location = New System.Drawing.Point(13, 246)
        Me.cmdBK0309.Name = "cmdBK0309"
        Me.cmdBK0309.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0309.TabIndex = 17
        Me.cmdBK0309.Tag = "BK0309"
        Me.cmdBK0309.Text = "銷售分類統計"
        Me.cmdBK0309.UseVisualStyleBackColor = False
        '
        'cmdBK0306
        '
        Me.cmdBK0306.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0306.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0306.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0306.Location = New System.Drawing.Point(13, 205)
        Me.cmdBK0306.Name = "cmdBK0306"
        Me.cmdBK0306.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0306.TabIndex = 16
        Me.cmdBK0306.Tag = "BK0306"
        Me.cmdBK0306.Text = "月營收統計表"
        Me.cmdBK0306.UseVisualStyleBackColor = False
        '
        'cmdBK0303
        '
        Me.cmdBK0303.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0303.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0303.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0303.Location = New System.Drawing.Point(13, 164)
        Me.cmdBK0303.Name = "cmdBK0303"
        Me.cmdBK0303.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0303.TabIndex = 15
        Me.cmdBK0303.Tag = "BK0303"
        Me.cmdBK0303.Text = "銷售排行榜"
        Me.cmdBK0303.UseVisualStyleBackColor = False
        '
        'cmdBK0302
        '
        Me.cmdBK0302.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0302.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0302.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0302.Location = New System.Drawing.Point(13, 123)
        Me.cmdBK0302.Name = "cmdBK0302"
        Me.cmdBK0302.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0302.TabIndex = 14
        Me.cmdBK0302.Tag = "BK0302"
        Me.cmdBK0302.Text = "時段分析表"
        Me.cmdBK0302.UseVisualStyleBackColor = False
        '
        'cmdBK0301
        '
        Me.cmdBK0301.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0301.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0301.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0301.Location = New System.Drawing.Point(13, 82)
        Me.cmdBK0301.Name = "cmdBK0301"
        Me.cmdBK0301.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0301.TabIndex = 13
        Me.cmdBK0301.Tag = "BK0301"
        Me.cmdBK0301.Text = "補印日報表"
        Me.cmdBK0301.UseVisualStyleBackColor = False
        '
        'cmdBK0213
        '
        Me.cmdBK0213.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0213.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0213.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0213.Location = New System.Drawing.Point(13, 41)
        Me.cmdBK0213.Name = "cmdBK0213"
        Me.cmdBK0213.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0213.TabIndex = 12
        Me.cmdBK0213.Tag = "BK0213"
        Me.cmdBK0213.Text = "補印交班表"
        Me.cmdBK0213.UseVisualStyleBackColor = False
        '
        'pnlPO
        '
        Me.pnlPO.Controls.Add(Me.Label4)
        Me.pnlPO.Controls.Add(Me.cmdBHQ0616)
        Me.pnlPO.Controls.Add(Me.cmdBHQ0615)
        Me.pnlPO.Controls.Add(Me.cmdBHQ0611)
        Me.pnlPO.Controls.Add(Me.cmdBHQ0601)
        Me.pnlPO.Location = New System.Drawing.Point(526, 258)
        Me.pnlPO.Name = "pnlPO"
        Me.pnlPO.Size = New System.Drawing.Size(201, 147)
        Me.pnlPO.TabIndex = 44
        Me.pnlPO.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(59, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 19)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "訂單管理"
        '
        'cmdBHQ0616
        '
        Me.cmdBHQ0616.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBHQ0616.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBHQ0616.Location = New System.Drawing.Point(39, 136)
        Me.cmdBHQ0616.Name = "cmdBHQ0616"
        Me.cmdBHQ0616.Size = New System.Drawing.Size(173, 35)
        Me.cmdBHQ0616.TabIndex = 15
        Me.cmdBHQ0616.Tag = "BHQ0616"
        Me.cmdBHQ0616.Text = "宅配日報表"
        Me.cmdBHQ0616.UseVisualStyleBackColor = False
        Me.cmdBHQ0616.Visible = False
        '
        'cmdBHQ0615
        '
        Me.cmdBHQ0615.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBHQ0615.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBHQ0615.Location = New System.Drawing.Point(14, 126)
        Me.cmdBHQ0615.Name = "cmdBHQ0615"
        Me.cmdBHQ0615.Size = New System.Drawing.Size(173, 35)
        Me.cmdBHQ0615.TabIndex = 14
        Me.cmdBHQ0615.Tag = "BHQ0615"
        Me.cmdBHQ0615.Text = "分店訂單彙總表"
        Me.cmdBHQ0615.UseVisualStyleBackColor = False
        Me.cmdBHQ0615.Visible = False
        '
        'cmdBHQ0611
        '
        Me.cmdBHQ0611.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBHQ0611.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBHQ0611.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBHQ0611.Location = New System.Drawing.Point(14, 85)
        Me.cmdBHQ0611.Name = "cmdBHQ0611"
        Me.cmdBHQ0611.Size = New System.Drawing.Size(173, 35)
        Me.cmdBHQ0611.TabIndex = 13
        Me.cmdBHQ0611.Tag = "BHQ0611"
        Me.cmdBHQ0611.Text = "訂單彙總表(依交期)"
        Me.cmdBHQ0611.UseVisualStyleBackColor = False
        '
        'cmdBHQ0601
        '
        Me.cmdBHQ0601.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBHQ0601.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBHQ0601.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBHQ0601.Location = New System.Drawing.Point(14, 44)
        Me.cmdBHQ0601.Name = "cmdBHQ0601"
        Me.cmdBHQ0601.Size = New System.Drawing.Size(173, 35)
        Me.cmdBHQ0601.TabIndex = 12
        Me.cmdBHQ0601.Tag = "BHQ0601"
        Me.cmdBHQ0601.Text = "客戶訂單管理"
        Me.cmdBHQ0601.UseVisualStyleBackColor = False
        '
        'pnlProd
        '
        Me.pnlProd.Controls.Add(Me.Label5)
        Me.pnlProd.Controls.Add(Me.cmdBK0403)
        Me.pnlProd.Controls.Add(Me.cmdBKPO)
        Me.pnlProd.Controls.Add(Me.cmdBK0401)
        Me.pnlProd.Location = New System.Drawing.Point(775, 361)
        Me.pnlProd.Name = "pnlProd"
        Me.pnlProd.Size = New System.Drawing.Size(201, 178)
        Me.pnlProd.TabIndex = 43
        Me.pnlProd.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(35, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(129, 19)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "烘焙生產管理"
        '
        'cmdBK0403
        '
        Me.cmdBK0403.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0403.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0403.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0403.Location = New System.Drawing.Point(14, 123)
        Me.cmdBK0403.Name = "cmdBK0403"
        Me.cmdBK0403.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0403.TabIndex = 14
        Me.cmdBK0403.Tag = "BK0403"
        Me.cmdBK0403.Text = "生產資料輸入"
        Me.cmdBK0403.UseVisualStyleBackColor = False
        '
        'cmdBKPO
        '
        Me.cmdBKPO.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBKPO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBKPO.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBKPO.Location = New System.Drawing.Point(14, 82)
        Me.cmdBKPO.Name = "cmdBKPO"
        Me.cmdBKPO.Size = New System.Drawing.Size(173, 35)
        Me.cmdBKPO.TabIndex = 13
        Me.cmdBKPO.Tag = "BKPO"
        Me.cmdBKPO.Text = "生產計劃-分店訂貨"
        Me.cmdBKPO.UseVisualStyleBackColor = False
        '
        'cmdBK0401
        '
        Me.cmdBK0401.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0401.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0401.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0401.Location = New System.Drawing.Point(14, 41)
        Me.cmdBK0401.Name = "cmdBK0401"
        Me.cmdBK0401.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0401.TabIndex = 12
        Me.cmdBK0401.Tag = "BK0401"
        Me.cmdBK0401.Text = "生產日報表"
        Me.cmdBK0401.UseVisualStyleBackColor = False
        '
        'pnlMAT
        '
        Me.pnlMAT.Controls.Add(Me.cmdBK0308)
        Me.pnlMAT.Controls.Add(Me.lbl08)
        Me.pnlMAT.Controls.Add(Me.cmdBK0111)
        Me.pnlMAT.Controls.Add(Me.cmdBK0110)
        Me.pnlMAT.Controls.Add(Me.cmdBK0217)
        Me.pnlMAT.Controls.Add(Me.cmdBK0215)
        Me.pnlMAT.Location = New System.Drawing.Point(526, 15)
        Me.pnlMAT.Name = "pnlMAT"
        Me.pnlMAT.Size = New System.Drawing.Size(201, 220)
        Me.pnlMAT.TabIndex = 39
        '
        'cmdBK0308
        '
        Me.cmdBK0308.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0308.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0308.Location = New System.Drawing.Point(14, 210)
        Me.cmdBK0308.Name = "cmdBK0308"
        Me.cmdBK0308.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0308.TabIndex = 43
        Me.cmdBK0308.Tag = "BK0308"
        Me.cmdBK0308.Text = "用料分析表"
        Me.cmdBK0308.UseVisualStyleBackColor = False
        Me.cmdBK0308.Visible = False
        '
        'lbl08
        '
        Me.lbl08.AutoSize = True
        Me.lbl08.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl08.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl08.Location = New System.Drawing.Point(49, 12)
        Me.lbl08.Name = "lbl08"
        Me.lbl08.Size = New System.Drawing.Size(89, 19)
        Me.lbl08.TabIndex = 42
        Me.lbl08.Text = "物料管理"
        '
        'cmdBK0111
        '
        Me.cmdBK0111.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0111.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0111.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBK0111.Location = New System.Drawing.Point(14, 84)
        Me.cmdBK0111.Name = "cmdBK0111"
        Me.cmdBK0111.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0111.TabIndex = 15
        Me.cmdBK0111.Tag = "BK0111"
        Me.cmdBK0111.Text = "用料管理(BOM)"
        Me.cmdBK0111.UseVisualStyleBackColor = False
        '
        'cmdBK0110
        '
        Me.cmdBK0110.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0110.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0110.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0110.Location = New System.Drawing.Point(14, 43)
        Me.cmdBK0110.Name = "cmdBK0110"
        Me.cmdBK0110.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0110.TabIndex = 14
        Me.cmdBK0110.Tag = "BK0110"
        Me.cmdBK0110.Text = "物料建檔作業"
        Me.cmdBK0110.UseVisualStyleBackColor = False
        '
        'cmdBK0217
        '
        Me.cmdBK0217.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0217.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0217.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0217.Location = New System.Drawing.Point(14, 169)
        Me.cmdBK0217.Name = "cmdBK0217"
        Me.cmdBK0217.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0217.TabIndex = 13
        Me.cmdBK0217.Tag = "BK0217"
        Me.cmdBK0217.Text = "進貨入庫作業"
        Me.cmdBK0217.UseVisualStyleBackColor = False
        '
        'cmdBK0215
        '
        Me.cmdBK0215.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0215.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0215.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0215.Location = New System.Drawing.Point(14, 128)
        Me.cmdBK0215.Name = "cmdBK0215"
        Me.cmdBK0215.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0215.TabIndex = 12
        Me.cmdBK0215.Tag = "BK0215"
        Me.cmdBK0215.Text = "庫存盤點作業"
        Me.cmdBK0215.UseVisualStyleBackColor = False
        '
        'pnl02
        '
        Me.pnl02.Controls.Add(Me.cmdBK0208)
        Me.pnl02.Controls.Add(Me.lbl01)
        Me.pnl02.Controls.Add(Me.cmdBK0220)
        Me.pnl02.Controls.Add(Me.cmdBK0209)
        Me.pnl02.Controls.Add(Me.cmdBK0201)
        Me.pnl02.Location = New System.Drawing.Point(270, 15)
        Me.pnl02.Name = "pnl02"
        Me.pnl02.Size = New System.Drawing.Size(201, 220)
        Me.pnl02.TabIndex = 38
        '
        'cmdBK0208
        '
        Me.cmdBK0208.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0208.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0208.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0208.Location = New System.Drawing.Point(17, 169)
        Me.cmdBK0208.Name = "cmdBK0208"
        Me.cmdBK0208.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0208.TabIndex = 42
        Me.cmdBK0208.Tag = "BK0208"
        Me.cmdBK0208.Text = "交班作業"
        Me.cmdBK0208.UseVisualStyleBackColor = False
        '
        'lbl01
        '
        Me.lbl01.AutoSize = True
        Me.lbl01.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl01.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl01.Location = New System.Drawing.Point(54, 12)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(89, 19)
        Me.lbl01.TabIndex = 41
        Me.lbl01.Text = "日常作業"
        '
        'cmdBK0220
        '
        Me.cmdBK0220.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0220.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0220.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0220.Location = New System.Drawing.Point(16, 128)
        Me.cmdBK0220.Name = "cmdBK0220"
        Me.cmdBK0220.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0220.TabIndex = 14
        Me.cmdBK0220.Tag = "BK0220"
        Me.cmdBK0220.Text = "帳務查詢"
        Me.cmdBK0220.UseVisualStyleBackColor = False
        '
        'cmdBK0209
        '
        Me.cmdBK0209.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0209.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0209.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0209.Location = New System.Drawing.Point(16, 87)
        Me.cmdBK0209.Name = "cmdBK0209"
        Me.cmdBK0209.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0209.TabIndex = 13
        Me.cmdBK0209.Tag = "BK0209"
        Me.cmdBK0209.Text = "日結作業"
        Me.cmdBK0209.UseVisualStyleBackColor = False
        '
        'cmdBK0201
        '
        Me.cmdBK0201.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0201.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0201.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0201.Location = New System.Drawing.Point(16, 46)
        Me.cmdBK0201.Name = "cmdBK0201"
        Me.cmdBK0201.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0201.TabIndex = 12
        Me.cmdBK0201.Tag = "BK0201"
        Me.cmdBK0201.Text = "設定營業日"
        Me.cmdBK0201.UseVisualStyleBackColor = False
        '
        'pnl01
        '
        Me.pnl01.Controls.Add(Me.lblCmd01)
        Me.pnl01.Controls.Add(Me.cmdBK0105)
        Me.pnl01.Controls.Add(Me.cmdBK0104)
        Me.pnl01.Controls.Add(Me.cmdBK0103)
        Me.pnl01.Controls.Add(Me.cmdBK0102)
        Me.pnl01.Controls.Add(Me.cmdBK0101)
        Me.pnl01.Location = New System.Drawing.Point(27, 15)
        Me.pnl01.Name = "pnl01"
        Me.pnl01.Size = New System.Drawing.Size(198, 257)
        Me.pnl01.TabIndex = 30
        '
        'lblCmd01
        '
        Me.lblCmd01.AutoSize = True
        Me.lblCmd01.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCmd01.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblCmd01.Location = New System.Drawing.Point(34, 12)
        Me.lblCmd01.Name = "lblCmd01"
        Me.lblCmd01.Size = New System.Drawing.Size(129, 19)
        Me.lblCmd01.TabIndex = 32
        Me.lblCmd01.Text = "基本資料建檔"
        '
        'cmdBK0105
        '
        Me.cmdBK0105.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0105.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0105.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0105.Location = New System.Drawing.Point(13, 207)
        Me.cmdBK0105.Name = "cmdBK0105"
        Me.cmdBK0105.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0105.TabIndex = 15
        Me.cmdBK0105.Tag = "BK0105"
        Me.cmdBK0105.Text = "Menu列印"
        Me.cmdBK0105.UseVisualStyleBackColor = False
        '
        'cmdBK0104
        '
        Me.cmdBK0104.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0104.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0104.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBK0104.Location = New System.Drawing.Point(13, 166)
        Me.cmdBK0104.Name = "cmdBK0104"
        Me.cmdBK0104.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0104.TabIndex = 14
        Me.cmdBK0104.Tag = "BK0104"
        Me.cmdBK0104.Text = "基本資料載入轉出"
        Me.cmdBK0104.UseVisualStyleBackColor = False
        '
        'cmdBK0103
        '
        Me.cmdBK0103.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0103.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0103.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0103.Location = New System.Drawing.Point(13, 125)
        Me.cmdBK0103.Name = "cmdBK0103"
        Me.cmdBK0103.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0103.TabIndex = 13
        Me.cmdBK0103.Tag = "BK0103"
        Me.cmdBK0103.Text = "餐飲Menu設定"
        Me.cmdBK0103.UseVisualStyleBackColor = False
        '
        'cmdBK0102
        '
        Me.cmdBK0102.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdBK0102.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0102.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0102.Location = New System.Drawing.Point(13, 84)
        Me.cmdBK0102.Name = "cmdBK0102"
        Me.cmdBK0102.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0102.TabIndex = 12
        Me.cmdBK0102.Tag = "BK0102"
        Me.cmdBK0102.Text = "班別時段設定"
        Me.cmdBK0102.UseVisualStyleBackColor = False
        '
        'cmdBK0101
        '
        Me.cmdBK0101.BackColor = System.Drawing.Color.Olive
        Me.cmdBK0101.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBK0101.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdBK0101.Location = New System.Drawing.Point(13, 43)
        Me.cmdBK0101.Name = "cmdBK0101"
        Me.cmdBK0101.Size = New System.Drawing.Size(173, 35)
        Me.cmdBK0101.TabIndex = 11
        Me.cmdBK0101.Tag = "BK0101"
        Me.cmdBK0101.Text = "桌號區別設定"
        Me.cmdBK0101.UseVisualStyleBackColor = False
        '
        'fgProc
        '
        Me.fgProc.Cols = 2
        Me.fgProc.ColumnInfo = "2,0,0,0,0,145,Columns:"
        Me.fgProc.FixedCols = 0
        Me.fgProc.FixedRows = 0
        Me.fgProc.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgProc.Location = New System.Drawing.Point(909, 553)
        Me.fgProc.Name = "fgProc"
        Me.fgProc.NodeClosedPicture = Nothing
        Me.fgProc.NodeOpenPicture = Nothing
        Me.fgProc.OutlineCol = -1
        Me.fgProc.Rows = 0
        Me.fgProc.Size = New System.Drawing.Size(91, 55)
        Me.fgProc.StyleInfo = resources.GetString("fgProc.StyleInfo")
        Me.fgProc.TabIndex = 22
        Me.fgProc.TreeColor = System.Drawing.Color.DarkGray
        Me.fgProc.Visible = False
        '
        'pag1
        '
        Me.pag1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pag1.Controls.Add(Me.cmdToGoPrinter)
        Me.pag1.Controls.Add(Me.txtDefUserID)
        Me.pag1.Controls.Add(Me.cmdDefUserID)
        Me.pag1.Controls.Add(Me.chkPrintPackESC)
        Me.pag1.Controls.Add(Me.tabPag1)
        Me.pag1.Controls.Add(Me.chkPrintOBESC)
        Me.pag1.Controls.Add(Me.chkPrintOKESC)
        Me.pag1.Controls.Add(Me.chkPrintOrderESC)
        Me.pag1.Controls.Add(Me.chkPrintCheckESC)
        Me.pag1.Controls.Add(Me.cmdTestLabelPrinter)
        Me.pag1.Controls.Add(Me.cmdTestCD)
        Me.pag1.Controls.Add(Me.cmdTestCashDrawer)
        Me.pag1.Controls.Add(Me.cmdTestTM88)
        Me.pag1.Controls.Add(Me.txtBillPrinter)
        Me.pag1.Controls.Add(Me.chkStartPOS)
        Me.pag1.Controls.Add(Me.cmdBillPrinter)
        Me.pag1.Controls.Add(Me.txtWeightPort)
        Me.pag1.Controls.Add(Me.cmdWeightPort)
        Me.pag1.Controls.Add(Me.txtWeightType)
        Me.pag1.Controls.Add(Me.cmdWeightType)
        Me.pag1.Controls.Add(Me.txtOB_Printer)
        Me.pag1.Controls.Add(Me.cmdOB_Printer)
        Me.pag1.Controls.Add(Me.txtToGoPrinter)
        Me.pag1.Controls.Add(Me.txtLabelPrinter)
        Me.pag1.Controls.Add(Me.cmdLabelPrinter)
        Me.pag1.Controls.Add(Me.txtPrintLabel)
        Me.pag1.Controls.Add(Me.cmdPrintLabel)
        Me.pag1.Controls.Add(Me.txtDrawerPort)
        Me.pag1.Controls.Add(Me.cmdDrawerPort)
        Me.pag1.Controls.Add(Me.txtDrawerType)
        Me.pag1.Controls.Add(Me.cmdDrawerType)
        Me.pag1.Controls.Add(Me.txtCDPort)
        Me.pag1.Controls.Add(Me.cmdCDPort)
        Me.pag1.Controls.Add(Me.txtCDType)
        Me.pag1.Controls.Add(Me.cmdCDType)
        Me.pag1.Controls.Add(Me.txtOK_Printer)
        Me.pag1.Controls.Add(Me.cmdOK_Printer)
        Me.pag1.Controls.Add(Me.txtPackPrinter)
        Me.pag1.Controls.Add(Me.cmdPackPrinter)
        Me.pag1.Controls.Add(Me.txtPrintPack)
        Me.pag1.Controls.Add(Me.txtOrderPrinter)
        Me.pag1.Controls.Add(Me.cmdOrderPrinter)
        Me.pag1.Controls.Add(Me.txtPrintOrder)
        Me.pag1.Controls.Add(Me.txtPOSID)
        Me.pag1.Controls.Add(Me.cmdPOSID)
        Me.pag1.Controls.Add(Me.txtCPrinter)
        Me.pag1.Controls.Add(Me.cmdCPrinter)
        Me.pag1.Controls.Add(Me.txtPrintCheck)
        Me.pag1.Location = New System.Drawing.Point(2, 40)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(999, 610)
        Me.pag1.TabIndex = 1
        Me.pag1.Text = "本機設定"
        '
        'cmdToGoPrinter
        '
        Me.cmdToGoPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdToGoPrinter.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdToGoPrinter.Location = New System.Drawing.Point(8, 502)
        Me.cmdToGoPrinter.Name = "cmdToGoPrinter"
        Me.cmdToGoPrinter.Size = New System.Drawing.Size(148, 35)
        Me.cmdToGoPrinter.TabIndex = 69
        Me.cmdToGoPrinter.Tag = ""
        Me.cmdToGoPrinter.Text = "號碼單出單機"
        Me.cmdToGoPrinter.UseVisualStyleBackColor = False
        '
        'txtDefUserID
        '
        Me.txtDefUserID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDefUserID.Location = New System.Drawing.Point(873, 170)
        Me.txtDefUserID.Name = "txtDefUserID"
        Me.txtDefUserID.ReadOnly = True
        Me.txtDefUserID.Size = New System.Drawing.Size(117, 30)
        Me.txtDefUserID.TabIndex = 68
        Me.txtDefUserID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdDefUserID
        '
        Me.cmdDefUserID.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdDefUserID.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDefUserID.Location = New System.Drawing.Point(750, 165)
        Me.cmdDefUserID.Name = "cmdDefUserID"
        Me.cmdDefUserID.Size = New System.Drawing.Size(117, 35)
        Me.cmdDefUserID.TabIndex = 67
        Me.cmdDefUserID.Tag = ""
        Me.cmdDefUserID.Text = "預設登入帳號"
        Me.cmdDefUserID.UseVisualStyleBackColor = False
        '
        'chkPrintPackESC
        '
        Me.chkPrintPackESC.AutoSize = True
        Me.chkPrintPackESC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPrintPackESC.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintPackESC.Location = New System.Drawing.Point(304, 367)
        Me.chkPrintPackESC.Name = "chkPrintPackESC"
        Me.chkPrintPackESC.Size = New System.Drawing.Size(91, 20)
        Me.chkPrintPackESC.TabIndex = 66
        Me.chkPrintPackESC.Text = "送碼列印"
        Me.chkPrintPackESC.UseVisualStyleBackColor = False
        '
        'tabPag1
        '
        Me.tabPag1.BackColor = System.Drawing.Color.Green
        Me.tabPag1.Controls.Add(Me.pag11)
        Me.tabPag1.Controls.Add(Me.pag12)
        Me.tabPag1.Controls.Add(Me.pag13)
        Me.tabPag1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPag1.ItemSize = New System.Drawing.Size(120, 35)
        Me.tabPag1.Location = New System.Drawing.Point(455, 221)
        Me.tabPag1.Name = "tabPag1"
        Me.tabPag1.Size = New System.Drawing.Size(546, 387)
        Me.tabPag1.TabIndex = 65
        Me.tabPag1.TabStyle = CType(2, C1.Win.C1Command.TabStyleEnum)
        Me.tabPag1.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.tabPag1.VisualStyleBase = CType(12, C1.Win.C1Command.VisualStyle)
        '
        'pag11
        '
        Me.pag11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pag11.Controls.Add(Me.chkNoServType)
        Me.pag11.Controls.Add(Me.chkPrintOrderByArea)
        Me.pag11.Controls.Add(Me.chkLocalPrintCheckOFF)
        Me.pag11.Controls.Add(Me.chkLocalPOS02Mode)
        Me.pag11.Controls.Add(Me.chkNoBillCheck)
        Me.pag11.Controls.Add(Me.chkPrintPack58mm)
        Me.pag11.Controls.Add(Me.txtDispTBLArea)
        Me.pag11.Controls.Add(Me.cmdDispTBLArea)
        Me.pag11.Controls.Add(Me.txtEscP_SpaceC)
        Me.pag11.Controls.Add(Me.cmdEscP_SpaceC)
        Me.pag11.Controls.Add(Me.txtEscP_SpaceL)
        Me.pag11.Controls.Add(Me.cmdEscP_SpaceL)
        Me.pag11.Controls.Add(Me.chkPrintOrder58mm)
        Me.pag11.Controls.Add(Me.chkPrintCheck58mm)
        Me.pag11.Controls.Add(Me.chkNoBell)
        Me.pag11.Controls.Add(Me.chkEscP_DH)
        Me.pag11.Location = New System.Drawing.Point(2, 39)
        Me.pag11.Name = "pag11"
        Me.pag11.Size = New System.Drawing.Size(542, 346)
        Me.pag11.TabBackColor = System.Drawing.SystemColors.ButtonFace
        Me.pag11.TabBackColorSelected = System.Drawing.Color.Lime
        Me.pag11.TabIndex = 0
        Me.pag11.Text = "其它設定"
        '
        'chkNoServType
        '
        Me.chkNoServType.AutoSize = True
        Me.chkNoServType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkNoServType.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkNoServType.Location = New System.Drawing.Point(30, 219)
        Me.chkNoServType.Name = "chkNoServType"
        Me.chkNoServType.Size = New System.Drawing.Size(181, 20)
        Me.chkNoServType.TabIndex = 85
        Me.chkNoServType.Text = "帳單不加註品項[外帶]"
        Me.chkNoServType.UseVisualStyleBackColor = False
        '
        'chkPrintOrderByArea
        '
        Me.chkPrintOrderByArea.AutoSize = True
        Me.chkPrintOrderByArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPrintOrderByArea.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrderByArea.Location = New System.Drawing.Point(326, 183)
        Me.chkPrintOrderByArea.Name = "chkPrintOrderByArea"
        Me.chkPrintOrderByArea.Size = New System.Drawing.Size(139, 20)
        Me.chkPrintOrderByArea.TabIndex = 78
        Me.chkPrintOrderByArea.Text = "點單依桌別列印"
        Me.chkPrintOrderByArea.UseVisualStyleBackColor = False
        '
        'chkLocalPrintCheckOFF
        '
        Me.chkLocalPrintCheckOFF.AutoSize = True
        Me.chkLocalPrintCheckOFF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkLocalPrintCheckOFF.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLocalPrintCheckOFF.Location = New System.Drawing.Point(30, 250)
        Me.chkLocalPrintCheckOFF.Name = "chkLocalPrintCheckOFF"
        Me.chkLocalPrintCheckOFF.Size = New System.Drawing.Size(203, 20)
        Me.chkLocalPrintCheckOFF.TabIndex = 84
        Me.chkLocalPrintCheckOFF.Text = "本機預設印帳單選項不勾"
        Me.chkLocalPrintCheckOFF.UseVisualStyleBackColor = False
        '
        'chkLocalPOS02Mode
        '
        Me.chkLocalPOS02Mode.AutoSize = True
        Me.chkLocalPOS02Mode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkLocalPOS02Mode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkLocalPOS02Mode.Location = New System.Drawing.Point(229, 294)
        Me.chkLocalPOS02Mode.Name = "chkLocalPOS02Mode"
        Me.chkLocalPOS02Mode.Size = New System.Drawing.Size(155, 20)
        Me.chkLocalPOS02Mode.TabIndex = 83
        Me.chkLocalPOS02Mode.Text = "本機使用先結模式"
        Me.chkLocalPOS02Mode.UseVisualStyleBackColor = False
        '
        'chkNoBillCheck
        '
        Me.chkNoBillCheck.AutoSize = True
        Me.chkNoBillCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkNoBillCheck.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkNoBillCheck.Location = New System.Drawing.Point(30, 291)
        Me.chkNoBillCheck.Name = "chkNoBillCheck"
        Me.chkNoBillCheck.Size = New System.Drawing.Size(171, 20)
        Me.chkNoBillCheck.TabIndex = 82
        Me.chkNoBillCheck.Text = "本機不能作收款動作"
        Me.chkNoBillCheck.UseVisualStyleBackColor = False
        '
        'chkPrintPack58mm
        '
        Me.chkPrintPack58mm.AutoSize = True
        Me.chkPrintPack58mm.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPrintPack58mm.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintPack58mm.Location = New System.Drawing.Point(30, 183)
        Me.chkPrintPack58mm.Name = "chkPrintPack58mm"
        Me.chkPrintPack58mm.Size = New System.Drawing.Size(147, 20)
        Me.chkPrintPack58mm.TabIndex = 81
        Me.chkPrintPack58mm.Text = "打包單58mm列印"
        Me.chkPrintPack58mm.UseVisualStyleBackColor = False
        '
        'txtDispTBLArea
        '
        Me.txtDispTBLArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDispTBLArea.Location = New System.Drawing.Point(445, 26)
        Me.txtDispTBLArea.Name = "txtDispTBLArea"
        Me.txtDispTBLArea.ReadOnly = True
        Me.txtDispTBLArea.Size = New System.Drawing.Size(61, 27)
        Me.txtDispTBLArea.TabIndex = 80
        Me.txtDispTBLArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdDispTBLArea
        '
        Me.cmdDispTBLArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdDispTBLArea.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDispTBLArea.Location = New System.Drawing.Point(304, 19)
        Me.cmdDispTBLArea.Name = "cmdDispTBLArea"
        Me.cmdDispTBLArea.Size = New System.Drawing.Size(139, 35)
        Me.cmdDispTBLArea.TabIndex = 79
        Me.cmdDispTBLArea.Tag = ""
        Me.cmdDispTBLArea.Text = "鎖定顯示區號"
        Me.cmdDispTBLArea.UseVisualStyleBackColor = False
        '
        'txtEscP_SpaceC
        '
        Me.txtEscP_SpaceC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEscP_SpaceC.Location = New System.Drawing.Point(446, 130)
        Me.txtEscP_SpaceC.Name = "txtEscP_SpaceC"
        Me.txtEscP_SpaceC.ReadOnly = True
        Me.txtEscP_SpaceC.Size = New System.Drawing.Size(61, 27)
        Me.txtEscP_SpaceC.TabIndex = 77
        Me.txtEscP_SpaceC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEscP_SpaceC
        '
        Me.cmdEscP_SpaceC.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEscP_SpaceC.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEscP_SpaceC.Location = New System.Drawing.Point(305, 123)
        Me.cmdEscP_SpaceC.Name = "cmdEscP_SpaceC"
        Me.cmdEscP_SpaceC.Size = New System.Drawing.Size(139, 35)
        Me.cmdEscP_SpaceC.TabIndex = 76
        Me.cmdEscP_SpaceC.Tag = ""
        Me.cmdEscP_SpaceC.Text = "送碼列印調整字距"
        Me.cmdEscP_SpaceC.UseVisualStyleBackColor = False
        '
        'txtEscP_SpaceL
        '
        Me.txtEscP_SpaceL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEscP_SpaceL.Location = New System.Drawing.Point(445, 84)
        Me.txtEscP_SpaceL.Name = "txtEscP_SpaceL"
        Me.txtEscP_SpaceL.ReadOnly = True
        Me.txtEscP_SpaceL.Size = New System.Drawing.Size(61, 27)
        Me.txtEscP_SpaceL.TabIndex = 75
        Me.txtEscP_SpaceL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEscP_SpaceL
        '
        Me.cmdEscP_SpaceL.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEscP_SpaceL.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdEscP_SpaceL.Location = New System.Drawing.Point(304, 77)
        Me.cmdEscP_SpaceL.Name = "cmdEscP_SpaceL"
        Me.cmdEscP_SpaceL.Size = New System.Drawing.Size(139, 35)
        Me.cmdEscP_SpaceL.TabIndex = 74
        Me.cmdEscP_SpaceL.Tag = ""
        Me.cmdEscP_SpaceL.Text = "送碼列印調整行距"
        Me.cmdEscP_SpaceL.UseVisualStyleBackColor = False
        '
        'chkPrintOrder58mm
        '
        Me.chkPrintOrder58mm.AutoSize = True
        Me.chkPrintOrder58mm.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPrintOrder58mm.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintOrder58mm.Location = New System.Drawing.Point(30, 147)
        Me.chkPrintOrder58mm.Name = "chkPrintOrder58mm"
        Me.chkPrintOrder58mm.Size = New System.Drawing.Size(131, 20)
        Me.chkPrintOrder58mm.TabIndex = 72
        Me.chkPrintOrder58mm.Text = "點單58mm列印"
        Me.chkPrintOrder58mm.UseVisualStyleBackColor = False
        '
        'chkPrintCheck58mm
        '
        Me.chkPrintCheck58mm.AutoSize = True
        Me.chkPrintCheck58mm.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPrintCheck58mm.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkPrintCheck58mm.Location = New System.Drawing.Point(30, 111)
        Me.chkPrintCheck58mm.Name = "chkPrintCheck58mm"
        Me.chkPrintCheck58mm.Size = New System.Drawing.Size(131, 20)
        Me.chkPrintCheck58mm.TabIndex = 71
        Me.chkPrintCheck58mm.Text = "帳單58mm列印"
        Me.chkPrintCheck58mm.UseVisualStyleBackColor = False
        '
        'chkNoBell
        '
        Me.chkNoBell.AutoSize = True
        Me.chkNoBell.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkNoBell.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.chkNoBell.Location = New System.Drawing.Point(30, 70)
        Me.chkNoBell.Name = "chkNoBell"
        Me.chkNoBell.Size = New System.Drawing.Size(160, 25)
        Me.chkNoBell.TabIndex = 70
        Me.chkNoBell.Text = "不控制Bell(DK)埠"
        Me.chkNoBell.UseVisualStyleBackColor = False
        '
        'chkEscP_DH
        '
        Me.chkEscP_DH.AutoSize = True
        Me.chkEscP_DH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkEscP_DH.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscP_DH.Location = New System.Drawing.Point(30, 31)
        Me.chkEscP_DH.Name = "chkEscP_DH"
        Me.chkEscP_DH.Size = New System.Drawing.Size(156, 23)
        Me.chkEscP_DH.TabIndex = 62
        Me.chkEscP_DH.Text = "送碼列印字體倍高"
        Me.chkEscP_DH.UseVisualStyleBackColor = False
        '
        'pag12
        '
        Me.pag12.BackColor = System.Drawing.Color.Green
        Me.pag12.CaptionText = "信用卡機"
        Me.pag12.Controls.Add(Me.cmdUCardPay)
        Me.pag12.Controls.Add(Me.cmdEDCType)
        Me.pag12.Controls.Add(Me.txtEDCtype)
        Me.pag12.Controls.Add(Me.pnlEDC)
        Me.pag12.Location = New System.Drawing.Point(2, 39)
        Me.pag12.Name = "pag12"
        Me.pag12.Size = New System.Drawing.Size(542, 346)
        Me.pag12.TabBackColor = System.Drawing.SystemColors.ButtonFace
        Me.pag12.TabBackColorSelected = System.Drawing.Color.Lime
        Me.pag12.TabIndex = 1
        Me.pag12.Text = "卡機設定"
        '
        'cmdUCardPay
        '
        Me.cmdUCardPay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUCardPay.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUCardPay.Location = New System.Drawing.Point(398, 16)
        Me.cmdUCardPay.Name = "cmdUCardPay"
        Me.cmdUCardPay.Size = New System.Drawing.Size(124, 43)
        Me.cmdUCardPay.TabIndex = 80
        Me.cmdUCardPay.Text = "悠遊卡設定"
        Me.cmdUCardPay.UseVisualStyleBackColor = True
        '
        'cmdEDCType
        '
        Me.cmdEDCType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEDCType.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEDCType.Location = New System.Drawing.Point(50, 19)
        Me.cmdEDCType.Name = "cmdEDCType"
        Me.cmdEDCType.Size = New System.Drawing.Size(155, 35)
        Me.cmdEDCType.TabIndex = 45
        Me.cmdEDCType.Tag = ""
        Me.cmdEDCType.Text = "信用卡機型"
        Me.cmdEDCType.UseVisualStyleBackColor = False
        Me.cmdEDCType.Visible = False
        '
        'txtEDCtype
        '
        Me.txtEDCtype.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtEDCtype.Location = New System.Drawing.Point(208, 27)
        Me.txtEDCtype.Name = "txtEDCtype"
        Me.txtEDCtype.ReadOnly = True
        Me.txtEDCtype.Size = New System.Drawing.Size(113, 27)
        Me.txtEDCtype.TabIndex = 46
        Me.txtEDCtype.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtEDCtype.Visible = False
        '
        'pnlEDC
        '
        Me.pnlEDC.Controls.Add(Me.txtDirectType)
        Me.pnlEDC.Controls.Add(Me.cmdDirectType)
        Me.pnlEDC.Controls.Add(Me.txtEDCAmountLen)
        Me.pnlEDC.Controls.Add(Me.cmdEDCAmountLen)
        Me.pnlEDC.Controls.Add(Me.txtEDCAmountPos)
        Me.pnlEDC.Controls.Add(Me.cmdEDCAmountPos)
        Me.pnlEDC.Controls.Add(Me.txtEDCTransType)
        Me.pnlEDC.Controls.Add(Me.cmdEDCTransType)
        Me.pnlEDC.Controls.Add(Me.txtRespCodeLen)
        Me.pnlEDC.Controls.Add(Me.cmdRespCodeLen)
        Me.pnlEDC.Controls.Add(Me.txtApprCodeLen)
        Me.pnlEDC.Controls.Add(Me.cmdApprCodeLen)
        Me.pnlEDC.Controls.Add(Me.txtRespCodePos)
        Me.pnlEDC.Controls.Add(Me.cmdRespCodePos)
        Me.pnlEDC.Controls.Add(Me.txtApprCodePos)
        Me.pnlEDC.Controls.Add(Me.cmdApprCodePos)
        Me.pnlEDC.Controls.Add(Me.txtEDCMsgLen)
        Me.pnlEDC.Controls.Add(Me.cmdEDCMsgLen)
        Me.pnlEDC.Controls.Add(Me.txtEDCHostID)
        Me.pnlEDC.Controls.Add(Me.cmdEDCHostID)
        Me.pnlEDC.Controls.Add(Me.txtEDCBaudRate)
        Me.pnlEDC.Controls.Add(Me.cmdEDCBaudRate)
        Me.pnlEDC.Controls.Add(Me.cmdEDCPort)
        Me.pnlEDC.Controls.Add(Me.txtEDCPort)
        Me.pnlEDC.Controls.Add(Me.txtEDCPortSetting)
    End Sub

End Class
