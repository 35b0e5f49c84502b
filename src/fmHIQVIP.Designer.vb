<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmHIQVIP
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
        Me.optCardNumber = New System.Windows.Forms.RadioButton()
        Me.optName = New System.Windows.Forms.RadioButton()
        Me.optMobile = New System.Windows.Forms.RadioButton()
        Me.optOther = New System.Windows.Forms.RadioButton()
        Me.txtVIPNo = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'optCardNumber
        '
        Me.optCardNumber.AutoSize = True
        Me.optCardNumber.Location = New System.Drawing.Point(17, 15)
        Me.optCardNumber.Name = "optCardNumber"
        Me.optCardNumber.Size = New System.Drawing.Size(90, 20)
        Me.optCardNumber.TabIndex = 0
        Me.optCardNumber.TabStop = True
        Me.optCardNumber.Text = "會員編號"
        Me.optCardNumber.UseVisualStyleBackColor = True
        '
        'optName
        '
        Me.optName.AutoSize = True
        Me.optName.Location = New System.Drawing.Point(168, 15)
        Me.optName.Name = "optName"
        Me.optName.Size = New System.Drawing.Size(90, 20)
        Me.optName.TabIndex = 1
        Me.optName.TabStop = True
        Me.optName.Text = "會員姓名"
        Me.optName.UseVisualStyleBackColor = True
        '
        'optMobile
        '
        Me.optMobile.AutoSize = True
        Me.optMobile.Location = New System.Drawing.Point(326, 15)
        Me.optMobile.Name = "optMobile"
        Me.optMobile.Size = New System.Drawing.Size(90, 20)
        Me.optMobile.TabIndex = 2
        Me.optMobile.TabStop = True
        Me.optMobile.Text = "手機號碼"
        Me.optMobile.UseVisualStyleBackColor = True
        '
        'optOther
        '
        Me.optOther.AutoSize = True
        Me.optOther.Location = New System.Drawing.Point(470, 15)
        Me.optOther.Name = "optOther"
        Me.optOther.Size = New System.Drawing.Size(90, 20)
        Me.optOther.TabIndex = 3
        Me.optOther.TabStop = True
        Me.optOther.Text = "精誠卡號"
        Me.optOther.UseVisualStyleBackColor = True
        '
        'txtVIPNo
        '
        Me.txtVIPNo.Location = New System.Drawing.Point(12, 58)
        Me.txtVIPNo.Name = "txtVIPNo"
        Me.txtVIPNo.Size = New System.Drawing.Size(585, 27)
        Me.txtVIPNo.TabIndex = 4
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancel.ForeColor = System.Drawing.Color.Black
        Me.cmdCancel.Location = New System.Drawing.Point(397, 139)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(90, 39)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "取消"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.Location = New System.Drawing.Point(507, 139)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(90, 39)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "確定"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'fmHIQVIP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(619, 198)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtVIPNo)
        Me.Controls.Add(Me.optOther)
        Me.Controls.Add(Me.optMobile)
        Me.Controls.Add(Me.optName)
        Me.Controls.Add(Me.optCardNumber)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "fmHIQVIP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "請輸入會員姓名/卡號/手機號碼"
        Me.ResumeLayout(False)
        Me.PerformLayout()
        Me.optName.Visible = False
        Me.optOther.Visible = False

    End Sub
    Friend WithEvents optCardNumber As System.Windows.Forms.RadioButton
    Friend WithEvents optName As System.Windows.Forms.RadioButton
    Friend WithEvents optMobile As System.Windows.Forms.RadioButton
    Friend WithEvents optOther As System.Windows.Forms.RadioButton
    Friend WithEvents txtVIPNo As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
