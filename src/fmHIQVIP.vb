''' <summary>
''' Dialog that asks for a lookup value and which kind it is; on OK it stores the trimmed text in
''' VIPNo and a one-letter code for the checked option in NumberType, then closes with an OK result
''' for the caller to read.
''' </summary>
Public Class fmHIQVIP

    Private _NumberType As String
    Private _VIPNo As String

    Public Property NumberType() As String
        Get
            Return _NumberType
        End Get
        Set(ByVal value As String)
            _NumberType = value
        End Set
    End Property

    Public Property VIPNo() As String
        Get
            Return _VIPNo
        End Get
        Set(ByVal value As String)
            _VIPNo = value
        End Set
    End Property

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Dim s1 As String = Me.txtVIPNo.Text.Trim
        ' Blank or whitespace-only input shows a message and keeps the dialog open, leaving both
        ' properties unchanged.
        If s1 = "" Then
            frmMsg.ShowMsg(Me.Text, 15, False)
            Exit Sub
        End If
        ' If no option is checked, NumberType keeps its previous value, possibly Nothing; a later
        ' checked option overrides an earlier one.
        If Me.optCardNumber.Checked = True Then
            Me.NumberType = "C"
        End If
        If Me.optName.Checked = True Then
            Me.NumberType = "N"
        End If
        If Me.optMobile.Checked = True Then
            Me.NumberType = "M"
        End If
        If Me.optOther.Checked = True Then
            Me.NumberType = "S"
        End If
        Me.VIPNo = s1
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub optCardNumber_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optCardNumber.CheckedChanged

    End Sub
End Class
