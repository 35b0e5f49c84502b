''' <summary>
''' Lets an operator enter e-invoice options for one invoice: a donation (love) code, a carrier code
''' with its carrier type, and, where a parameter allows it, a changed invoice amount. ShowForm sets
''' up the dialog, shows it modally and returns mbOK. The input buttons fill the text boxes through
''' keypad dialogs. cmdOK checks the entries against each other, sets mvCarrierType and mbOK, and
''' then hides the form; cmdExit hides it with mbOK left False. Each handler routes runtime errors
''' to ErrorProc under its own name and then exits without passing the error on.
''' </summary>
Public Class fmInvE
    ''' <summary>
    ''' Result flag read by ShowForm once ShowDialog returns. Only cmdOK sets it to True, after
    ''' every check has passed.
    ''' </summary>
    Private mbOK As Boolean = False
    ''' <summary>
    ''' Public so the caller can read it after ShowForm. "0" means the carrier code is a mobile
    ''' barcode, "1" means it is a 16-character certificate, and "" means no carrier code was
    ''' entered.
    ''' </summary>
    Public mvCarrierType As String = ""

    Private Sub initForm()
        On Error GoTo L1

        ' The sizer is turned off while the caption is set up so it does not re-lay out the
        ' controls halfway through. It is turned back on only on the success path.
        C1SizerLight1.Enabled = False
        Cursor = Cursors.WaitCursor
        DoEvents()

        ' The clock timer is stopped during setup. Its Tick handler only formats the current time
        ' into a local variable.
        Timer1.Enabled = False
        Call initCaption(Me, False)

        Cursor = Cursors.Default
        DoEvents()

        C1SizerLight1.Enabled = True

L0:
        On Error Resume Next

        Exit Sub

L1:
        ' Runs when any statement above raises an error. After ErrorProc logs or reports it,
        ' control jumps to L0, which exits the method.
        Call ErrorProc("initForm")
        GoTo L0
        Resume Next
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Cancelling reports False to ShowForm even if earlier entries passed validation.
        mbOK = False
        Me.Hide()
    End Sub

    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim hhmmss As String

        hhmmss = Format(Now, "HH:mm:ss")
    End Sub

    Private Sub cmdViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1

        Dim tDir As String

        tDir = Application.StartupPath

L0:
        On Error Resume Next

        Exit Sub

L1:
        Call ErrorProc("cmdViewLog_Click")
        GoTo L0
        Resume Next
    End Sub

    Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1

        Dim d2 As Object
        Dim fInfo As System.IO.FileInfo
        Dim tDir As String
        Dim tFName As String

        tDir = Application.StartupPath
        tFName = System.Reflection.Assembly.GetExecutingAssembly().Location
        tFName = System.IO.Path.GetFileName(tFName)
        fInfo = My.Computer.FileSystem.GetFileInfo(tDir & "\" & tFName)
        d2 = CDate(fInfo.CreationTime)

        Dim t As New ToolTip()

L0:
        On Error Resume Next

        Exit Sub

L1:
        Call ErrorProc("lblProgID_Click")
        GoTo L0
        Resume Next
    End Sub

    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Call initForm()

    End Sub

    Private Sub cmdLoveCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoveCode.Click
        On Error GoTo L1

        Dim tCode1 As String = ""
        Dim tCode2 As String = ""
        Dim tCode As Object
        Dim i As Object
        Dim tVal As Object


        ' The field is cleared before the keypad opens, so a cancelled or rejected entry leaves no
        ' donation code behind.
        txtLoveCode.Text = ""
        If frmANumKey.ShowInput2(tCode, "請輸入愛心碼,長度3~7碼，數字0~9", "") Then
            ' Trimming and upper-casing happen before the checks, so " 12x " becomes "12X", 3
            ' characters long, and passes the 3 to 7 length rule.
            tCode = Trim(tCode)
            tCode = UCase(tCode)

            '長度3~7
            If Len(tCode) < 3 Or Len(tCode) > 7 Then
                vMsg = "愛心碼長度限制3至7碼"
                DisplblMsg(lblMsg, vMsg, 0)
                GoTo L0
            End If

            '數字0~9
            For i = 1 To Len(tCode)
                tVal = Mid(tCode, i, 1)
                ' Each character must be a digit or X; the range test is a string comparison on a
                ' single character. "12X" passes, but "12A" stops at "A" and leaves the field
                ' empty.
                Select Case tVal
                    Case "0" To "9"
                        '
                    Case "X"
                        '
                    Case Else
                        vMsg = "愛心碼需為0~9組成"
                        DisplblMsg(lblMsg, vMsg, 0)
                        GoTo L0
                End Select
            Next

            txtLoveCode.Text = UCase(tCode)
        End If

L0:
        On Error Resume Next

        Exit Sub

L1:
        Call ErrorProc("cmdLoveCode_Click")
        GoTo L0
        Resume Next

    End Sub

    Private Sub cmdCarrierCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCarrierCode.Click
        On Error GoTo L1

        Dim tCode1 As String = ""
        Dim tCode2 As String = ""
        Dim tCode As Object
        Dim tVal As Object

        ' This clears any earlier message so that a new one is not confused with an old one.
        lblMsg.Text = ""
        If frmANumKey.ShowInput2(tCode, "手機條碼由/起始 0~9 A~Z + - . 組成", "") Then
            ' The code is stored upper-cased whether or not the type can be inferred below.
            txtCarrierCode.Text = UCase(tCode)
            ' The carrier type option is guessed from the first character. A "/" selects the
            ' mobile barcode option. A letter selects the certificate option only if the third
            ' character is numeric, so "AB12345678901234" selects it because the third character
            ' is "1". Any other start leaves the current option unchanged.
            tVal = UCase(LeftFS(tCode, 1))
            Select Case tVal
                Case "/"
                    optCarrierType0.Checked = True
                Case "A" To "Z"
                    If IsNumeric(Mid(tCode, 3, 1)) Then
                        optCarrierType1.Checked = True
                    End If
            End Select
        End If

L0:
        On Error Resume Next

        Exit Sub

L1:
        Call ErrorProc("cmdCarrierCode_Click")
        GoTo L0
        Resume Next

    End Sub

    Private Sub cmdSetInvAmt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetInvAmt.Click
        On Error GoTo L1

        Dim tMsg As String
        Dim tVal As Object

        tMsg = "確定要修改本張電子發票的金額嗎? 請確認"
        ' The operator must confirm before the amount keypad opens; declining leaves txtInvAmt as
        ' it was.
        If Not frmSure.ShowMsg(tMsg, "", True) Then
            GoTo L0
        End If


        If frmNumKey.ShowInput(tVal, "請輸入發票金額", "") Then
            txtInvAmt.Text = tVal

        End If


L0:
        On Error Resume Next

        Exit Sub

L1:
        Call ErrorProc("cmdSetInvAmt_Click")
        GoTo L0
        Resume Next

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo L1

        Dim i As Integer
        Dim tMsg As String
        Dim tVal As String

        ' The type comes from the option buttons, with any choice other than optCarrierType0
        ' treated as "1".
        If optCarrierType0.Checked Then
            mvCarrierType = "0"
        Else
            mvCarrierType = "1"
        End If

        ' A blank carrier code clears the type, which skips all carrier checks below and returns
        ' "" to the caller.
        If Trim(txtCarrierCode.Text) = "" Then
            mvCarrierType = ""
        End If
        If mvCarrierType <> "" Then

            Select Case mvCarrierType
                    Case "0"
                        ' Taken together, the two length checks below require exactly 8 characters
                        ' with a leading "/". "/ABC+1.2" passes.
                        If LeftFS(txtCarrierCode.Text, 1) <> "/" Then
                            tMsg = "手機條碼第1碼需為/"
                            Call frmMsg.ShowMsg(tMsg, "", False)
                            GoTo L0
                        End If
                        If Len(txtCarrierCode.Text) < 8 Then
                            tMsg = "手機條碼必須8碼以上"
                            Call frmMsg.ShowMsg(tMsg, "", False)
                            GoTo L0
                        End If
                        If Len(txtCarrierCode.Text) > 8 Then
                            tMsg = "手機條碼必須8碼以內"
                            Call frmMsg.ShowMsg(tMsg, "", False)
                            GoTo L0
                        End If
                        ' Characters 2 to 8 may only be A to Z, 0 to 9, "+", "-" or ".". A
                        ' lower-case letter fails because this path does not upper-case the text.
                        For i = 2 To Len(txtCarrierCode.Text)
                            tVal = Mid(txtCarrierCode.Text, i, 1)
                            Select Case tVal
                                Case "0" To "9"
                                'ok
                                Case "A" To "Z"
                                'ok
                                Case "+"
                                'ok
                                Case "-"
                                'ok
                                Case "."
                                'ok
                                Case Else
                                    tMsg = "手機條碼需/起始,0~9、A~Z、+ - . 等符號組成"
                                    Call frmMsg.ShowMsg(tMsg, "", False)
                                    GoTo L0
                            End Select
                        Next

                    Case "1"
                        ' The certificate format is checked in three parts: a length of exactly
                        ' 16, letters A to Z at positions 1 and 2, and digits at positions 3 to
                        ' 16.
                        If Len(txtCarrierCode.Text) <> 16 Then
                            tMsg = "自然人憑證長度需為16碼"
                            Call frmMsg.ShowMsg(tMsg, "", False)
                            GoTo L0
                        End If
                        'check 1-2 A-Z
                        tVal = Mid(txtCarrierCode.Text, 1, 1)
                        Select Case tVal
                            Case "A" To "Z"
                            'ok
                            Case Else
                                tMsg = "自然人憑證前2碼英文+14碼數字"
                                Call frmMsg.ShowMsg(tMsg, "", False)
                                GoTo L0
                        End Select
                        tVal = Mid(txtCarrierCode.Text, 2, 1)
                        Select Case tVal
                            Case "A" To "Z"
                            'ok
                            Case Else
                                tMsg = "自然人憑證前2碼英文+14碼數字"
                                Call frmMsg.ShowMsg(tMsg, "", False)
                                GoTo L0
                        End Select
                        'check 3-16
                        For i = 3 To Len(txtCarrierCode.Text)
                            tVal = Mid(txtCarrierCode.Text, i, 1)
                            Select Case tVal
                                Case "0" To "9"
                                'ok
                                Case Else
                                    tMsg = "自然人憑證前2碼英文+14碼數字"
                                    Call frmMsg.ShowMsg(tMsg, "", False)
                                    GoTo L0
                            End Select
                        Next
                End Select
        End If

        '電子發票載具資訊
        '0=EAS手機條碼
        '1=EAS自然人憑證16碼前兩碼需為A-Z，後面14碼為0-9

        If txtLoveCode.Text <> "" And txtCarrierCode.Text <> "" Then
            ' A donation code and a carrier code cannot both be given. This check runs after the
            ' carrier checks, so a bad carrier code is reported first.
            tMsg = "愛心碼和載具號碼，只可擇一輸入"
            Call frmMsg.ShowMsg(tMsg, "", False)
            GoTo L0
        End If

        ' The amount is not checked here. It is only logged, and the caller reads txtInvAmt
        ' itself.
        If txtInvAmt.Text <> "" Then
            tMsg = "修改電子發票的金額:" & txtInvAmt.Text
            WriteLog(tMsg)
        End If

        ' Setting the flag before Hide makes the Boolean ready when ShowDialog returns in
        ' ShowForm.
        mbOK = True
        Me.Hide()
L0:
        On Error Resume Next

        Exit Sub

L1:
        Call ErrorProc("cmdOK_Click")
        GoTo L0
        Resume Next
    End Sub

    Public Function ShowForm() As Boolean
        On Error GoTo L1
        Dim tVal As String

        ' Both results are reset so that an earlier use of this form instance cannot leak a True.
        ShowForm = False
        mbOK = False

        ' If the parameter cannot be read, it is treated as empty, which hides the amount
        ' controls.
        If Not FitsDB.goFC.GetParamValue("InvESetAmt", tVal) Then
            tVal = ""
        End If
        If tVal = "Y" Then
            cmdSetInvAmt.Visible = True
            txtInvAmt.Visible = True
        Else
            cmdSetInvAmt.Visible = False
            txtInvAmt.Visible = False
        End If

        Call CCenterForm(Me)

        ' The form starts on the mobile barcode type each time it is shown.
        mvCarrierType = "0"

        ' The next invoice number is taken from the stored application setting, and an empty value
        ' is shown when none exists.
        lblMsg.Text = _T("下張發票號碼:", "") & GetSetting("BK3", "IP", "NextInvNo", "")
        ' ShowDialog blocks until cmdOK or cmdExit calls Hide, so mbOK holds the outcome by then.
        Me.ShowDialog()

        ShowForm = mbOK

L0:
        On Error Resume Next
        Exit Function

L1:
        Call ErrorProc("fmInvE_ShowForm")
        GoTo L0
        Resume Next
    End Function

End Class
