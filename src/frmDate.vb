''' <summary>
''' The date picker: a calendar starting on pvDate (today when it is not a date). OK keeps the
''' chosen day in DatePicked, as text in gCalendar (yyyy/MM/dd), and returns True; cancel returns
''' False and leaves DatePicked as it was.
''' </summary>
Public Class frmDate
    Private msDatePicked As String = ""
    Private mbOK As Boolean = False

    Public ReadOnly Property DatePicked() As String
        Get
            Return msDatePicked
        End Get
    End Property

    Public Function PickDate(Optional ByVal pvDate As Object = "", Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo ErrorHandler
        PickDate = False
        Me.Text = _T("請選擇日期", "")
        If psTitle <> "" Then Me.Text = psTitle
        If IsDate(pvDate) Then
            mcDate.SetDate(CVDate(pvDate))
        Else
            mcDate.SetDate(Today)
        End If
        mbOK = False
        If Me.Visible Then Me.Hide()
        Me.ActiveControl = mcDate
        Me.ShowDialog()
        If mbOK = False Then Exit Function
        msDatePicked = Format(mcDate.SelectionStart, gCalendar)
        PickDate = True
        Exit Function
ErrorHandler:
        ErrorProc("frmDate.PickDate")
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        mbOK = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        mbOK = False
        Me.Close()
    End Sub

    Public Sub New()
        InitializeComponent()
        cmdOK.Text = _T("確定", "")
        cmdCancel.Text = _T("取消", "")
    End Sub
End Class
