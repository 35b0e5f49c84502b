''' <summary>
''' The on-screen number keypad. ShowInput puts the default in the entry, selected, so the first
''' key replaces it; the keys and a keyboard or scanner both type into the entry. OK hands the
''' entry back through psValue and returns True; cancel returns False and leaves psValue as it was.
''' </summary>
Public Class frmNumKey
    Private mbOK As Boolean = False
    Private mbFirst As Boolean = False

    Public Function ShowInput(ByRef psValue As String, Optional ByVal psTitle As String = "", Optional ByVal psDefault As String = "") As Boolean
        On Error GoTo ErrorHandler
        ShowInput = False
        lblTitle.Text = _T("請輸入數字", "")
        If psTitle <> "" Then lblTitle.Text = psTitle
        txtInput.Text = psDefault & ""
        mbFirst = True
        mbOK = False
        If Me.Visible Then Me.Hide()
        Me.ActiveControl = txtInput
        txtInput.SelectAll()
        Me.ShowDialog()
        If mbOK = False Then Exit Function
        psValue = txtInput.Text
        ShowInput = True
        Exit Function
ErrorHandler:
        ErrorProc("frmNumKey.ShowInput")
    End Function

    ''' <summary>Sets the texts through _T; the start calls it again once the captions are loaded.</summary>
    Public Sub init()
        On Error GoTo ErrorHandler
        Me.Text = _T("數字鍵盤", "")
        cmdOK.Text = _T("確定", "")
        cmdCancel.Text = _T("取消", "")
        For Each oKey As Control In pnlKeys.Controls
            If oKey.Tag = "BS" Then oKey.Text = _T("←", "")
            If oKey.Tag = "CLR" Then oKey.Text = _T("清除", "")
        Next
        Exit Sub
ErrorHandler:
        ErrorProc("frmNumKey.init")
    End Sub

    ''' <summary>One button per key, row by row; "BS" and "CLR" are the back and clear keys.</summary>
    Private Sub AddKeys(ByVal psRows() As String, ByVal piCols As Integer)
        Dim i As Integer, j As Integer, iMargin As Integer = 6, iWidth As Integer, iHeight As Integer
        Dim aKeys() As String, oKey As Button
        iWidth = Int((pnlKeys.Width - (piCols + 1) * iMargin) / piCols)
        iHeight = Int((pnlKeys.Height - (psRows.Length + 1) * iMargin) / psRows.Length)
        For i = 0 To psRows.Length - 1
            aKeys = Split(psRows(i), " ")
            For j = 0 To aKeys.Length - 1
                oKey = New Button()
                oKey.Tag = aKeys(j)
                oKey.Text = aKeys(j)
                oKey.Font = pnlKeys.Font
                oKey.TabStop = False
                oKey.SetBounds(iMargin + j * (iWidth + iMargin), iMargin + i * (iHeight + iMargin), iWidth, iHeight)
                AddHandler oKey.Click, AddressOf Key_Click
                pnlKeys.Controls.Add(oKey)
            Next
        Next
    End Sub

    Private Sub Key_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sKey As String = sender.Tag
        If mbFirst Then txtInput.Text = ""
        mbFirst = False
        Select Case sKey
            Case "BS"
                If txtInput.Text <> "" Then txtInput.Text = Strings.Left(txtInput.Text, Len(txtInput.Text) - 1)
            Case "CLR"
                txtInput.Text = ""
            Case Else
                txtInput.Text = txtInput.Text & sKey
        End Select
        txtInput.Focus()
        txtInput.SelectionStart = Len(txtInput.Text)
    End Sub

    Private Sub txtInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        mbFirst = False
    End Sub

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
        AddKeys(New String() {"7 8 9", "4 5 6", "1 2 3", "0 00 .", "BS CLR"}, 3)
        init()
    End Sub
End Class
