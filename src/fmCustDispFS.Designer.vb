<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmCustDispFS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmCustDispFS))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.lblLine2 = New System.Windows.Forms.Label
        Me.lblLine1 = New System.Windows.Forms.Label
        Me.lblLine3 = New System.Windows.Forms.Label
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.fgTmp = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.pnlMain.SuspendLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Blue
        Me.pnlMain.Controls.Add(Me.lblLine2)
        Me.pnlMain.Controls.Add(Me.lblLine1)
        Me.pnlMain.Controls.Add(Me.lblLine3)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(792, 132)
        Me.pnlMain.TabIndex = 4
        '
        'lblLine2
        '
        Me.lblLine2.Font = New System.Drawing.Font("Times New Roman", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLine2.ForeColor = System.Drawing.Color.Yellow
        Me.lblLine2.Location = New System.Drawing.Point(12, 83)
        Me.lblLine2.Name = "lblLine2"
        Me.lblLine2.Size = New System.Drawing.Size(764, 40)
        Me.lblLine2.TabIndex = 2
        Me.lblLine2.Text = ".."
        Me.lblLine2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLine1
        '
        Me.lblLine1.Font = New System.Drawing.Font("Times New Roman", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLine1.ForeColor = System.Drawing.Color.Yellow
        Me.lblLine1.Location = New System.Drawing.Point(12, 40)
        Me.lblLine1.Name = "lblLine1"
        Me.lblLine1.Size = New System.Drawing.Size(764, 40)
        Me.lblLine1.TabIndex = 1
        Me.lblLine1.Text = "."
        Me.lblLine1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLine3
        '
        Me.lblLine3.Font = New System.Drawing.Font("Times New Roman", 24.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLine3.ForeColor = System.Drawing.Color.Yellow
        Me.lblLine3.Location = New System.Drawing.Point(54, 0)
        Me.lblLine3.Name = "lblLine3"
        Me.lblLine3.Size = New System.Drawing.Size(722, 40)
        Me.lblLine3.TabIndex = 0
        Me.lblLine3.Text = "歡迎光臨"
        Me.lblLine3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.Enabled = False
        '
        'fgTmp
        '
        Me.fgTmp.BackColorBkg = System.Drawing.Color.Green
        Me.fgTmp.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fgTmp.BackColorSel = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.fgTmp.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgTmp.Dock = System.Windows.Forms.DockStyle.Left
        Me.fgTmp.ExtendLastCol = True
        Me.fgTmp.FixedCols = 0
        Me.fgTmp.ForeColorSel = System.Drawing.SystemColors.ControlText
        Me.fgTmp.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgTmp.Location = New System.Drawing.Point(0, 132)
        Me.fgTmp.Name = "fgTmp"
        Me.fgTmp.NodeClosedPicture = Nothing
        Me.fgTmp.NodeOpenPicture = Nothing
        Me.fgTmp.OutlineCol = -1
        Me.fgTmp.RowHeightMin = 30
        Me.fgTmp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fgTmp.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgTmp.Size = New System.Drawing.Size(316, 430)
        Me.fgTmp.StyleInfo = resources.GetString("fgTmp.StyleInfo")
        Me.fgTmp.TabIndex = 5
        Me.fgTmp.TreeColor = System.Drawing.Color.DarkGray
        '
        'fmCustDispFS
        '
        Me.C1SizerLight1.SetAutoResize(Me, False)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Blue
        Me.ClientSize = New System.Drawing.Size(792, 562)
        Me.ControlBox = False
        Me.Controls.Add(Me.fgTmp)
        Me.Controls.Add(Me.pnlMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmCustDispFS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "fmCustDispFS"
        Me.pnlMain.ResumeLayout(False)
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgTmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblLine2 As System.Windows.Forms.Label
    Friend WithEvents lblLine1 As System.Windows.Forms.Label
    Friend WithEvents lblLine3 As System.Windows.Forms.Label
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents fgTmp As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
End Class
