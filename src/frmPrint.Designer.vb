<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrint
    Inherits frmVSPBlank

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmPrint
        '
        ' Size and scaling come from frmVSPBlank, whose InitializeComponent has already scaled
        ' the form with its buttons; scaling again here would push the buttons past the width.
        Me.Name = "frmPrint"
        Me.Text = "frmPrint"
        Me.ResumeLayout(False)

    End Sub
End Class
