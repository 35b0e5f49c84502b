''' <summary>
''' Shows a modal grid of numbered hold buttons and returns the caption of the one the user clicks.
''' The constructor lays out a 5 by 6 grid of buttons once. Each PickItem or ShowSave call recolors
''' the buttons by whether a matching hold file exists, sets the mode, then blocks in ShowDialog.
''' The shared click handler checks the clicked button against the mode, stores its text in msItem
''' and hides the form, which ends ShowDialog.
''' </summary>
Public Class fmPickTblHold
    ''' <summary>
    ''' Filled once by initForm. DispItem relies on this order, so button i shows number i+1.
    ''' </summary>
    Private mButtonList As New List(Of Button)
    Private msItem As String = ""
    Private msTime As String = ""
    ''' <summary>
    ''' "P" accepts only a button with saved data, "A" only one without; any other value accepts any
    ''' button.
    ''' </summary>
    Private msPickMode As String = ""
    Public Function PickItem(ByRef psItem As String) As Boolean
        On Error GoTo L1
        Dim sVal As String = "", sCaption As String = ""
        PickItem = False
        DispItem()
        lblMsg.Text = _T("請選擇保留號碼", "")
        msPickMode = "P"
        ' Clearing msItem first means closing through cmdExit returns False and leaves psItem
        ' unchanged.
        msItem = ""
        Me.ShowDialog()
        If msItem = "" Then Exit Function
        psItem = msItem
        PickItem = True
L0:
        Exit Function
L1:
        ErrorProc("PickItem")
        Resume L0
    End Function
    Public Function ShowSave(ByRef psItem As String) As Boolean
        On Error GoTo L1
        Dim sVal As String = "", sCaption As String = ""
        ShowSave = False
        DispItem()
        lblMsg.Text = _T("請選擇保留號碼", "")
        msPickMode = "A"
        msItem = ""
        msTime = ""
        Me.ShowDialog()
        If msItem = "" Then Exit Function
        psItem = msItem
        ShowSave = True
L0:
        Exit Function
L1:
        ErrorProc("ShowSave")
        Resume L0
    End Function
    Private Sub AddButtonToPanel(ByRef pPanel As Panel, ByVal piRows As Integer, ByVal piCols As Integer, ByRef pList As List(Of Button))
        Dim iButtonHeight As Integer, iButtonWidth As Integer, iButtonMargin As Integer = 10, iPad As Integer = 0
        Dim i As Integer, j As Integer
        On Error GoTo L1
        ' With zero rows the method returns before the panel is cleared, so existing buttons stay.
        If piRows <= 0 Then Exit Sub
        pPanel.Controls.Clear()
        ' Example: a panel 300 high with 5 rows leaves 300 - 60 = 240, so each button is Int(240 /
        ' 5) = 48 high.
        iPad = (piRows + 1) * iButtonMargin
        iButtonHeight = Int((pPanel.Height - iPad) / piRows)
        iPad = (piCols + 1) * iButtonMargin
        iButtonWidth = Int((pPanel.Width - iPad) / piCols)
        Dim NewButton As Button
        For i = 0 To piRows - 1
            For j = 0 To piCols - 1
                NewButton = New Button()
                NewButton.Width = iButtonWidth
                NewButton.Height = iButtonHeight
                NewButton.Font = cmdItem.Font
                ' Example: with width 48, column 2 starts at 10 + 2 * 58 = 126.
                NewButton.Left = iButtonMargin + j * (iButtonMargin + iButtonWidth)
                NewButton.Top = iButtonMargin + i * (iButtonMargin + iButtonHeight)
                NewButton.FlatStyle = FlatStyle.Standard
                pPanel.Controls.Add(NewButton)
                ' Every generated button shares cmdItem_Click, which identifies the slot from the
                ' sender.
                AddHandler NewButton.Click, AddressOf cmdItem_Click
                pList.Add(NewButton)
            Next
        Next
L0:
        Exit Sub
L1:
        ErrorProc("AddButtonToPanel")
        Resume L0
    End Sub
    Private Sub DispItem()
        Dim iCount As Integer, i As Integer, sText As String, sFileName As String
        On Error GoTo L1
        iCount = mButtonList.Count
        For i = 0 To mButtonList.Count - 1
            sText = i + 1 & _T("號", "")
            mButtonList(i).Text = sText
            ' A slot counts as holding data when a text file exists whose name is built from "HT",
            ' the last six characters of gvNoByDate and the button caption. Such a slot turns
            ' yellow and gets Tag "P".
            sFileName = App.Path & "\HT" & RightFS(gvNoByDate, 6) & "_" & sText & ".txt"
            If FileExists(sFileName) Then
                mButtonList(i).BackColor = Color.Yellow
                mButtonList(i).Tag = "P"
            Else
                mButtonList(i).BackColor = Color.White
                mButtonList(i).Tag = ""
            End If
        Next
L0:
        Exit Sub
L1:
        ErrorProc("DispItem")
        Resume L0
    End Sub
    Private Sub initForm()
        On Error GoTo L1
        initCaption(Me, False)
        ' cmdItem is hidden but still supplies the font for the generated buttons.
        cmdItem.Visible = False
        AddButtonToPanel(pnlMain, 5, 6, mButtonList)

        Me.CenterToScreen()
        Me.Cursor = System.Windows.Forms.Cursors.Default
L0:
        Exit Sub
L1:
        ErrorProc("InitForm")
        Resume L0
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Hiding without setting msItem makes the waiting PickItem or ShowSave return False.
        Me.Hide()
    End Sub
    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()
    End Sub

    Private Sub cmdItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdItem.Click
        On Error GoTo L2
        Dim oButton As Button = TryCast(sender, Button)
        Dim sText As String = ""
        Select Case msPickMode
            Case "A"
                ' Tag was set by DispItem: "P" for a slot with a file, empty otherwise.
                If oButton.Tag <> "" Then
                    sText = _T("需選擇沒有保留資料的號碼", "")
                    frmMsg.ShowMsg(sText, "", False)
                    Exit Sub
                End If
            Case "P"
                If oButton.Tag = "" Then
                    sText = _T("需選擇有保留資料的號碼", "")
                    frmMsg.ShowMsg(sText, "", False)
                    Exit Sub
                End If
        End Select
        msItem = oButton.Text
        ' Hide rather than Close keeps the instance and its buttons for later calls and lets
        ' ShowDialog return.
        Me.Hide()
L1:
        Exit Sub
L2:
        ErrorProc("frmPickButton_cmdItem_Click")
        Resume L1
    End Sub

End Class
