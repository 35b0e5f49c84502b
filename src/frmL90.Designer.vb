<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmL90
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
        Me.vsp = New VSPrinter8Lib.VSPrinter()
        Me.SuspendLayout()
        '
        'vsp
        '
        Me.vsp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vsp.Location = New System.Drawing.Point(0, 0)
        Me.vsp.Name = "vsp"
        Me.vsp.MarginBottom = 0.0R
        Me.vsp.MarginLeft = 0.0R
        Me.vsp.MarginRight = 0.0R
        Me.vsp.MarginTop = 0.0R
        Me.vsp.PaperHeight = 1417.0R
        Me.vsp.PaperWidth = 1984.0R
        Me.vsp.Preview = False
        Me.vsp.Size = New System.Drawing.Size(300, 220)
        Me.vsp.TabIndex = 0
        '
        'frmL90
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 220)
        Me.Controls.Add(Me.vsp)
        Me.Name = "frmL90"
        Me.ShowInTaskbar = False
        Me.Text = "frmL90"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents vsp As VSPrinter8Lib.VSPrinter
End Class
