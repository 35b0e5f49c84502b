''' <summary>
''' The on-screen keyboard for text: digits, letters and the signs that codes, ports and
''' addresses use. ShowInput edits psValue, ShowInput2 starts from psDefault, EnterPWD takes a
''' password behind "*". The starting text is selected, so the first key replaces it; a keyboard
''' or scanner types into the entry too. OK hands the entry back through psValue and returns
''' True; cancel returns False and leaves psValue as it was.
''' </summary>
Public Class frmANumKey
    ''' <summary>
    ''' Only cmdOK_Click sets this True, and GetInput reads it after ShowDialog returns; closing the
    ''' form any other way leaves it False.
    ''' </summary>
    Private mbOK As Boolean = False
    ''' <summary>
    ''' True while the starting text is untouched, so the first on-screen key clears it instead of
    ''' appending to it.
    ''' </summary>
    Private mbFirst As Boolean = False

    Public Function ShowInput(ByRef psValue As String, Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo ErrorHandler
        ' & "" turns a Nothing psValue into an empty starting text.
        ShowInput = GetInput(psValue, psTitle, psValue & "", False)
        Exit Function
ErrorHandler:
        ErrorProc("frmANumKey.ShowInput")
    End Function

    Public Function ShowInput2(ByRef psValue As String, Optional ByVal psTitle As String = "", Optional ByVal psDefault As String = "") As Boolean
        On Error GoTo ErrorHandler
        ShowInput2 = GetInput(psValue, psTitle, psDefault & "", False)
        Exit Function
ErrorHandler:
        ErrorProc("frmANumKey.ShowInput2")
    End Function

    Public Function EnterPWD(ByRef psValue As String, Optional ByVal psTitle As String = "") As Boolean
        On Error GoTo ErrorHandler
        If psTitle = "" Then psTitle = _T("請輸入密碼", "")
        ' The password entry always starts empty, whatever psValue holds.
        EnterPWD = GetInput(psValue, psTitle, "", True)
        Exit Function
ErrorHandler:
        ErrorProc("frmANumKey.EnterPWD")
    End Function

    Private Function GetInput(ByRef psValue As String, ByVal psTitle As String, ByVal psStart As String, ByVal pbPassword As Boolean) As Boolean
        GetInput = False
        lblTitle.Text = _T("請輸入", "")
        If psTitle <> "" Then lblTitle.Text = psTitle
        ' NullChar turns masking off again, so a plain entry after EnterPWD on the same form shows
        ' its text.
        txtInput.PasswordChar = If(pbPassword, "*"c, ControlChars.NullChar)
        txtInput.Text = psStart
        mbFirst = True
        ' Both flags are reset on every call because the form is reused; a True left from an
        ' earlier OK would otherwise be returned again.
        mbOK = False
        ' ShowDialog fails on a form that is already visible, so the form is hidden first.
        If Me.Visible Then Me.Hide()
        Me.ActiveControl = txtInput
        ' With the start text selected, the first keyboard or scanner key replaces it.
        txtInput.SelectAll()
        Me.ShowDialog()
        If mbOK = False Then Exit Function
        ' psValue is written only after OK.
        psValue = txtInput.Text
        GetInput = True
    End Function

    ''' <summary>One button per key, row by row; "BS", "CLR" and "SP" are back, clear and space.</summary>
    Private Sub AddKeys(ByVal psRows() As String, ByVal piCols As Integer)
        Dim i As Integer, j As Integer, iMargin As Integer = 5, iWidth As Integer, iHeight As Integer
        Dim aKeys() As String, oKey As Button
        ' Each gap is iMargin wide; with a panel 600 wide and 11 columns, (600 - 60) / 11 = 49.09,
        ' which Int rounds down to 49.
        iWidth = Int((pnlKeys.Width - (piCols + 1) * iMargin) / piCols)
        iHeight = Int((pnlKeys.Height - (psRows.Length + 1) * iMargin) / psRows.Length)
        For i = 0 To psRows.Length - 1
            aKeys = Split(psRows(i), " ")
            For j = 0 To aKeys.Length - 1
                oKey = New Button()
                oKey.Tag = aKeys(j)
                Select Case aKeys(j)
                    Case "BS" : oKey.Text = _T("←", "")
                    Case "CLR" : oKey.Text = _T("清除", "")
                    Case "SP" : oKey.Text = _T("空白", "")
                    Case Else : oKey.Text = aKeys(j)
                End Select
                oKey.Font = pnlKeys.Font
                oKey.TabStop = False
                ' Keys sit left-aligned, so a short row such as "_ * # SP" keeps the same key size
                ' and leaves its right side empty.
                oKey.SetBounds(iMargin + j * (iWidth + iMargin), iMargin + i * (iHeight + iMargin), iWidth, iHeight)
                AddHandler oKey.Click, AddressOf Key_Click
                pnlKeys.Controls.Add(oKey)
            Next
        Next
    End Sub

    Private Sub Key_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sKey As String = sender.Tag
        ' Even BS or CLR as the first key clears the start text.
        If mbFirst Then txtInput.Text = ""
        mbFirst = False
        Select Case sKey
            Case "BS"
                ' BS on an empty entry does nothing.
                If txtInput.Text <> "" Then txtInput.Text = Strings.Left(txtInput.Text, Len(txtInput.Text) - 1)
            Case "CLR"
                txtInput.Text = ""
            Case "SP"
                txtInput.Text = txtInput.Text & " "
            Case Else
                txtInput.Text = txtInput.Text & sKey
        End Select
        ' Focus and the caret return to the entry's end, so later typed keys append after the
        ' on-screen ones.
        txtInput.Focus()
        txtInput.SelectionStart = Len(txtInput.Text)
    End Sub

    Private Sub txtInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        ' The TextBox itself replaces the selected start text, so later on-screen keys must
        ' append.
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
        Me.Text = _T("鍵盤", "")
        cmdOK.Text = _T("確定", "")
        cmdCancel.Text = _T("取消", "")
        ' 11 columns fits the longest rows, each of which has 11 keys.
        AddKeys(New String() {"1 2 3 4 5 6 7 8 9 0 BS", "Q W E R T Y U I O P CLR", "A S D F G H J K L - .", _
                              "Z X C V B N M / : + @", "_ * # SP"}, 11)
    End Sub
End Class
