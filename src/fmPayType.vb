''' <summary>
''' Changes the payment type of a check (OCHECK): the whole check amount goes to the type chosen,
''' cash or one of the xxCODE PayType codes, as a check paid with one type is saved at the POS.
''' </summary>
Public Class fmPayType

    Private mButtonList As New List(Of Button)
    Private msCheckNo As String
    Private mbOK As Boolean

    ''' <summary>
    ''' Shows the payment types for check pvCheckNo (amount pvCheckAmt) and saves the one chosen.
    ''' True when a type was chosen and saved; False on cancel.
    ''' </summary>
    Public Function ShowForm(ByVal pvCheckNo As String, ByVal pvCheckAmt As Decimal) As Boolean
        On Error GoTo L1
        Dim lRS As FitsRS
        Dim lsPayType As String, lsPayName As String = ""

        ShowForm = False
        msCheckNo = pvCheckNo
        lRS = goFC.ExecuteP("SELECT PayType FROM OCHECK WHERE CheckNo = ?", pvCheckNo)
        If lRS.EOF Then
            frmMsg.ShowMsg(_T("找不到帳單:", "") & pvCheckNo, "", False)
            Exit Function
        End If
        lsPayType = lRS("PayType") & ""
        Select Case lsPayType
            Case ""
                lsPayName = _T("現金", "")
            Case "X"
                lsPayName = _T("多重付款", "")
            Case Else
                If goFC.GetCodeDscp("PayType", lsPayType, lsPayName) = False Then lsPayName = lsPayType
        End Select
        lblCheckNo.Text = _T("帳單號碼:", "") & pvCheckNo
        lblCheckAmt.Text = _T("金額:", "") & Format(pvCheckAmt, gAmtFmt)
        lblPayType.Text = _T("付款方式:", "") & lsPayName

        DispPayType()
        mbOK = False
        Me.ShowDialog()
        ShowForm = mbOK
L0:
        On Error Resume Next
        Exit Function
L1:
        ErrorProc("fmPayType_ShowForm")
        Resume L0
    End Function

    ''' <summary>One button for cash and one for each PayType code; the Tag is the code ("" = cash).</summary>
    Private Sub DispPayType()
        On Error GoTo L1
        Dim lRS As FitsRS
        Dim loButton As Button
        Dim liButtonWidth As Integer = 150, liButtonHeight As Integer = 60, liMargin As Integer = 10
        Dim liCols As Integer, i As Integer

        pnlMain.Controls.Clear()
        mButtonList.Clear()
        loButton = New Button
        loButton.Text = _T("現金", "")
        loButton.Tag = ""
        mButtonList.Add(loButton)
        lRS = goFC.Execute("SELECT Code, Dscp FROM xxCODE WHERE CodeType = 'PayType' ORDER BY Code", 0)
        While Not lRS.EOF
            loButton = New Button
            loButton.Text = lRS("Dscp") & ""
            loButton.Tag = lRS("Code") & ""
            mButtonList.Add(loButton)
            lRS.MoveNext()
        End While

        liCols = Int((pnlMain.Width - liMargin) / (liButtonWidth + liMargin))
        If liCols < 1 Then liCols = 1
        For i = 0 To mButtonList.Count - 1
            loButton = mButtonList(i)
            loButton.Width = liButtonWidth
            loButton.Height = liButtonHeight
            loButton.Left = liMargin + (i Mod liCols) * (liButtonWidth + liMargin)
            loButton.Top = liMargin + (i \ liCols) * (liButtonHeight + liMargin)
            loButton.Font = cmdExit.Font
            loButton.BackColor = Color.LightYellow
            pnlMain.Controls.Add(loButton)
            AddHandler loButton.Click, AddressOf cmdPayType_Click
        Next
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmPayType_DispPayType")
        Resume L0
    End Sub

    Private Sub cmdPayType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1
        Dim loButton As Button = TryCast(sender, Button)
        Dim lsPayType As String = loButton.Tag & ""
        Dim lsAmtCol As String
        Dim lsMsg As String

        lsMsg = _T("帳單號碼:", "") & msCheckNo & vbCrLf & _T("付款方式改為", "") & " " & loButton.Text & " ?"
        If frmSure.ShowMsg(lsMsg, "", True) = False Then Exit Sub

        ' The check amount goes to cash for "", to PayAmt1-4 for codes 1-4; for other codes every
        ' amount is 0 and the type alone carries it (CheckAmt - CashAmt), as at the POS.
        Select Case lsPayType
            Case ""
                lsAmtCol = "CashAmt"
            Case "1", "2", "3", "4"
                lsAmtCol = "PayAmt" & lsPayType
            Case Else
                lsAmtCol = ""
        End Select
        vSQL = "UPDATE OCHECK SET PayType = ?"
        For Each lsCol As String In New String() {"CashAmt", "PayAmt1", "PayAmt2", "PayAmt3", "PayAmt4"}
            If lsCol = lsAmtCol Then
                vSQL = vSQL & " , " & lsCol & " = CheckAmt"
            Else
                vSQL = vSQL & " , " & lsCol & " = 0"
            End If
        Next
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " WHERE CheckNo = ?"
        goFC.ExecuteP(vSQL, lsPayType, msCheckNo)
        mbOK = True
        ' Setting DialogResult hides the form as Hide does; under Mono it also enables the calling
        ' form again, which Hide leaves disabled.
        Me.DialogResult = DialogResult.OK
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmPayType_cmdPayType_Click")
        Resume L0
    End Sub

    Private Sub initForm()
        On Error GoTo L1
        initCaption(Me, False)
        Me.CenterToScreen()
        Me.Cursor = Cursors.Default
L0:
        Exit Sub
L1:
        ErrorProc("InitForm")
        Resume L0
    End Sub

    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        initForm()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        mbOK = False
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
