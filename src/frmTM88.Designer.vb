<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTM88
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
        Me.vsp.Preview = False
        Me.vsp.Size = New System.Drawing.Size(392, 473)
        Me.vsp.TabIndex = 0
        '
        'frmTM88
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 473)
        Me.Controls.Add(Me.vsp)
        Me.Name = "frmTM88"
        Me.ShowInTaskbar = False
        Me.Text = "frmTM88"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents vsp As VSPrinter8Lib.VSPrinter
End Class
