' Event handlers for the menu form's settings pages. Each button gets a value from a keypad input
' dialog or a frmCombo pick list, shows it in the matching text box and stores it in one of three
' places: invoice heads through goFC.SetParamValue, card-terminal (EDC) settings through
' SaveSetting under the "AP7" key, and payment-type labels as xxCode rows. The code-table buttons
' load a CodeType through xxCodeQry and keep it in cmdQryCode.Tag, and cmdAddCode falls back to
' that Tag when no grid row gives a type. Every trapped handler sends a failure to ErrorProc with
' its name and then leaves through ExitProc. A cancelled dialog exits before anything is written.
Option Strict Off
Option Explicit On

Imports C1.Win.C1Sizer
Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic

Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

    Private Sub cmdInvHead1_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdInvHead1.Click

        ' The trap is armed first so that a failure in the dialog or in the save goes to ErrorProc
        ' instead of escaping the click event.
        On Error GoTo ErrHand
        Const PROC = "cmdInvHead1_Click"

        Dim ls_Code As String = ""
        Dim ls_Cap As String = ""

        ' The prompt is the _T result joined to the clicked button's own Text, which is read
        ' late-bound under Option Strict Off. A False return (cancel) leaves both the text box and
        ' the stored parameter unchanged.
        If frmANumKey.ShowInput2(ls_Code, _
            _T("請輸入", "") & sender.Text, "") = False _
                Then Exit Sub

        ' The text box is updated before the parameter is stored, so if SetParamValue raises, the
        ' screen shows the new value while the error goes to ErrorProc.
        txtInvHead1.Text = ls_Code
        goFC.SetParamValue("InvHead1", ls_Code)

ExitProc:
        ' Resume Next is set inside ExitProc so that nothing done while leaving can jump back into
        ' ErrHand and loop.
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        ' Resume clears the pending error and ends the sub through the normal exit, so callers of
        ' the event never see the exception.
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Same flow as cmdInvHead1_Click, but it writes txtInvHead2 and the "InvHead2" parameter.
    ''' </summary>
    Private Sub cmdInvHead2_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdInvHead2.Click

        On Error GoTo ErrHand
        Const PROC = "cmdInvHead2_Click"

        Dim ls_Code As String = ""
        Dim ls_Cap As String = ""

        If frmANumKey.ShowInput2(ls_Code, _
            _T("請輸入", "") & sender.Text, "") = False _
                Then Exit Sub

        txtInvHead2.Text = ls_Code
        goFC.SetParamValue("InvHead2", ls_Code)

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Same flow as cmdInvHead1_Click, but it writes txtInvHead3 and the "InvHead3" parameter.
    ''' </summary>
    Private Sub cmdInvHead3_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdInvHead3.Click

        On Error GoTo ErrHand
        Const PROC = "cmdInvHead3_Click"

        Dim ls_Code As String = ""
        Dim ls_Cap As String = ""

        If frmANumKey.ShowInput2(ls_Code, _
            _T("請輸入", "") & sender.Text, "") = False _
                Then Exit Sub

        txtInvHead3.Text = ls_Code
        goFC.SetParamValue("InvHead3", ls_Code)

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub chkPrintCheckOFF_CheckedChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles chkPrintCheckOFF.CheckedChanged

        ' This handler has no error trap, so an exception from SetChkParam propagates out of the
        ' event. The checkbox is passed as it is, with no key of its own.
        SetChkParam(sender)
    End Sub

    Private Sub cmdBK0216_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdBK0216.Click

        ' The button's Tag is the only thing handed to MenuProc, so the Tag set on cmdBK0216
        ' decides what runs.
        MenuProc(sender.Tag)
    End Sub

    Private Sub cmdEDCType_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdEDCType.Click

        On Error GoTo ErrHand
        Const PROC = "cmdEDCType_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""

        ' The picker is made 100 units taller, and its grid fills the new height less the bottom
        ' panel and a 40-unit margin. For example, with Height 400 and pnlBottom 50 the grid
        ' becomes 500 - 50 - 40 = 410, which gives room for the long list.
        Dim ofrm As New frmCombo
        ofrm.Height = ofrm.Height + 100
        ofrm.fgCode.Height = ofrm.Height - ofrm.pnlBottom.Height - 40

        ' Setting Rows to 1 drops everything but the first row, so the AddItem calls below build
        ' the list from scratch. Column 0 spans the grid width less 3, and column 1 is hidden, so
        ' only one column shows.
        ofrm.fgCode.Rows = 1
        ofrm.fgCode.ColWidth(0) = ofrm.fgCode.Width - 3
        ofrm.fgCode.ColHidden(1) = True

        ' The blank first entry lets the user clear the type. A blank saves "" and hides pnlEDC,
        ' because it is not "DIRECT".
        ofrm.fgCode.AddItem("")
        ofrm.fgCode.AddItem("DIRECT")
        ' Only when LLID is empty are the other types offered. Otherwise the list holds just the
        ' blank entry and DIRECT.
        If LLID = "" Then
            ofrm.fgCode.AddItem("聯信電票")
            ofrm.fgCode.AddItem("聯邦400")
            ofrm.fgCode.AddItem("永豐400")
            ofrm.fgCode.AddItem("台新400")
            ofrm.fgCode.AddItem("聯信400")
            ofrm.fgCode.AddItem("第一400")
            ofrm.fgCode.AddItem("合庫UK")
            ofrm.fgCode.AddItem("中信S200")
            ofrm.fgCode.AddItem("國泰世華600")
            ofrm.fgCode.AddItem("上海GP")
            ofrm.fgCode.AddItem("經貿2016")
            ofrm.fgCode.AddItem("NEXSYS")
            ofrm.fgCode.AddItem("經貿GP")
            ofrm.fgCode.AddItem("台新")
            ofrm.fgCode.AddItem("國泰世華")
            ofrm.fgCode.AddItem("聯信V2.2")
            ofrm.fgCode.AddItem("聯信V1.8")
            ofrm.fgCode.AddItem("聯信VF18")
            ofrm.fgCode.AddItem("永旺AEON")
            ofrm.fgCode.AddItem("中信AS")
            ofrm.fgCode.AddItem("中信VF")
            ofrm.fgCode.AddItem("中信200")
            ofrm.fgCode.AddItem("合庫VF")
            ofrm.fgCode.AddItem("聯信VF")
            ofrm.fgCode.AddItem("中信聯信")
            ofrm.fgCode.AddItem("玉山聯信")
            ofrm.fgCode.AddItem("玉山VF")
            ofrm.fgCode.AddItem("聯信AL")
            ofrm.fgCode.AddItem("遠百AS")
            ofrm.fgCode.AddItem("永豐AS")
            ofrm.fgCode.AddItem("永豐VF")
        End If

        ' On cancel the sub exits before SaveSetting, so the stored type and the panel stay as
        ' they were. The picked text comes back in ls_Code.
        If Not ofrm.PickList(ls_Code, ls_Dscp, "", "") Then Exit Sub

        txtEDCtype.Text = ls_Code
        ' The type is kept under section "IP", while the DIRECT connection values below live under
        ' section "EDC".
        SaveSetting("AP7", "IP", "EDC_Type", ls_Code)
        ' Only DIRECT shows pnlEDC. It first reloads all nine EDC fields from the "AP7\EDC"
        ' settings, defaulting to "", so the panel shows what the buttons below last saved.
        If txtEDCtype.Text = "DIRECT" Then
            txtEDCPort.Text = GetSetting("AP7", "EDC", "Port", "")
            txtEDCPortSetting.Text = GetSetting("AP7", "EDC", "PortSetting", "")
            txtEDCBaudRate.Text = GetSetting("AP7", "EDC", "BaudRate", "")
            txtEDCHostID.Text = GetSetting("AP7", "EDC", "HostID", "")
            txtEDCMsgLen.Text = GetSetting("AP7", "EDC", "MsgLen", "")
            txtApprCodePos.Text = GetSetting("AP7", "EDC", "ApprCodePos", "")
            txtApprCodeLen.Text = GetSetting("AP7", "EDC", "ApprCodeLen", "")
            txtRespCodePos.Text = GetSetting("AP7", "EDC", "RespCodePos", "")
            txtRespCodeLen.Text = GetSetting("AP7", "EDC", "RespCodeLen", "")
            pnlEDC.Visible = True
        Else
            pnlEDC.Visible = False
        End If

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdEDCPort_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdEDCPort.Click

        On Error GoTo ErrHand
        Const PROC = "cmdEDCPort_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""

        ' Offers COM1 to COM5, a blank entry and "..." for any other port name. Whatever is chosen
        ' or typed is saved as text with no check.
        Dim ofrm As New frmCombo

        ofrm.fgCode.Rows = 1
        ofrm.fgCode.ColWidth(0) = ofrm.fgCode.Width - 3
        ofrm.fgCode.ColHidden(1) = True

        ofrm.fgCode.AddItem("")
        ofrm.fgCode.AddItem("COM1")
        ofrm.fgCode.AddItem("COM2")
        ofrm.fgCode.AddItem("COM3")
        ofrm.fgCode.AddItem("COM4")
        ofrm.fgCode.AddItem("COM5")
        ofrm.fgCode.AddItem("...")

        If Not ofrm.PickList(ls_Code, ls_Dscp, "", "") Then Exit Sub
        ' "..." is a marker, not a value. Picking it opens free keypad entry, and the typed text
        ' replaces ls_Code. Cancelling that entry exits without saving, so "..." itself is never
        ' stored.
        If ls_Code = "..." Then
            If frmANumKey.ShowInput2(ls_Code, "COM6/COM7/...", "") = False _
                    Then Exit Sub
        End If

        txtEDCPort.Text = ls_Code
        SaveSetting("AP7", "EDC", "Port", ls_Code)

ExitProc:
        On Error Resume Next
        ' Setting ofrm to Nothing runs after success and after an error. A cancel takes the Exit
        ' Sub at the pick and skips this line.
        ofrm = Nothing
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdEDCPortSetting_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdEDCPortSetting.Click

        On Error GoTo ErrHand
        Const PROC = "cmdEDCPortSetting_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""

        ' Offers 8N1, 7E1, 7E0, a blank and "...". The value is saved under "PortSetting" exactly
        ' as chosen or typed.
        Dim ofrm As New frmCombo

        ofrm.fgCode.Rows = 1
        ofrm.fgCode.ColWidth(0) = ofrm.fgCode.Width - 3
        ofrm.fgCode.ColHidden(1) = True

        ofrm.fgCode.AddItem("")
        ofrm.fgCode.AddItem("8N1")
        ofrm.fgCode.AddItem("7E1")
        ofrm.fgCode.AddItem("7E0")
        ofrm.fgCode.AddItem("...")

        If Not ofrm.PickList(ls_Code, ls_Dscp, "", "") Then Exit Sub
        If ls_Code = "..." Then
            ' Cancelling free entry after "..." exits before SaveSetting, so the earlier
            ' PortSetting is kept.
            If frmANumKey.ShowInput2(ls_Code, "7E1/8N1/...", "") = False _
                    Then Exit Sub
        End If

        txtEDCPortSetting.Text = ls_Code
        SaveSetting("AP7", "EDC", "PortSetting", ls_Code)

ExitProc:
        On Error Resume Next
        ofrm = Nothing
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdEDCHostID_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdEDCHostID.Click

        On Error GoTo ErrHand
        Const PROC = "cmdEDCHostID_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""

        ' Offers host IDs 01 to 03, a blank and "...". They are stored as strings, so "01" keeps
        ' its leading zero.
        Dim ofrm As New frmCombo

        ofrm.fgCode.Rows = 1
        ofrm.fgCode.ColWidth(0) = ofrm.fgCode.Width - 3
        ofrm.fgCode.ColHidden(1) = True

        ofrm.fgCode.AddItem("")
        ofrm.fgCode.AddItem("01")
        ofrm.fgCode.AddItem("02")
        ofrm.fgCode.AddItem("03")
        ofrm.fgCode.AddItem("...")

        If Not ofrm.PickList(ls_Code, ls_Dscp, "", "") Then Exit Sub
        If ls_Code = "..." Then
            If frmANumKey.ShowInput2(ls_Code, "01/02/03/...", "") = False _
                    Then Exit Sub
        End If

        txtEDCHostID.Text = ls_Code
        SaveSetting("AP7", "EDC", "HostID", ls_Code)

ExitProc:
        On Error Resume Next
        ofrm = Nothing
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Offers message lengths 144, 200 and 400, a blank and "...". The value is stored as text, and
    ''' nothing here parses it as a number.
    ''' </summary>
    Private Sub cmdEDCMsgLen_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdEDCMsgLen.Click

        On Error GoTo ErrHand
        Const PROC = "cmdEDCMsgLen_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""

        Dim ofrm As New frmCombo

        ofrm.fgCode.Rows = 1
        ofrm.fgCode.ColWidth(0) = ofrm.fgCode.Width - 3
        ofrm.fgCode.ColHidden(1) = True

        ofrm.fgCode.AddItem("")
        ofrm.fgCode.AddItem("144")
        ofrm.fgCode.AddItem("200")
        ofrm.fgCode.AddItem("400")
        ofrm.fgCode.AddItem("...")

        If Not ofrm.PickList(ls_Code, ls_Dscp, "", "") Then Exit Sub
        If ls_Code = "..." Then
            If frmANumKey.ShowInput2(ls_Code, "144/200/...", "") = False _
                    Then Exit Sub
        End If

        txtEDCMsgLen.Text = ls_Code
        SaveSetting("AP7", "EDC", "MsgLen", ls_Code)

ExitProc:
        On Error Resume Next
        ofrm = Nothing
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdApprCodePos_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdApprCodePos.Click

        On Error GoTo ErrHand
        Const PROC = "cmdApprCodePos_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""

        ' The numeric keypad fills ls_Dscp, and ls_Code is never used. The " 58" appended to the
        ' prompt is only shown as a sample, and whatever is entered is saved as ApprCodePos as
        ' text.
        If frmNumKey.ShowInput(ls_Dscp, _
            _T("需輸入起始位置在第幾碼, 如:", "") & " 58", "") = False _
                Then Exit Sub

        txtApprCodePos.Text = ls_Dscp
        SaveSetting("AP7", "EDC", "ApprCodePos", ls_Dscp)

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdRespCodePos_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdRespCodePos.Click

        On Error GoTo ErrHand
        Const PROC = "cmdRespCodePos_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""

        ' Same pattern as cmdApprCodePos_Click with sample 76. The entry is saved as RespCodePos
        ' with no range check.
        If frmNumKey.ShowInput(ls_Dscp, _
            _T("需輸入起始位置在第幾碼, 如:", "") & " 76", "") = False _
                Then Exit Sub

        txtRespCodePos.Text = ls_Dscp
        SaveSetting("AP7", "EDC", "RespCodePos", ls_Dscp)

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdApprCodeLen_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdApprCodeLen.Click

        On Error GoTo ErrHand
        Const PROC = "cmdApprCodeLen_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""

        ' Same pattern with sample 6. The entry is saved as ApprCodeLen.
        If frmNumKey.ShowInput(ls_Dscp, _
            _T("需輸入長度有幾碼, 如:", "") & " 6", "") = False _
                Then Exit Sub

        txtApprCodeLen.Text = ls_Dscp
        SaveSetting("AP7", "EDC", "ApprCodeLen", ls_Dscp)

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdRespCodeLen_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdRespCodeLen.Click

        On Error GoTo ErrHand
        Const PROC = "cmdRespCodeLen_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""

        ' Same pattern with sample 4. The entry is saved as RespCodeLen.
        If frmNumKey.ShowInput(ls_Dscp, _
            _T("需輸入長度有幾碼, 如:", "") & " 4", "") = False _
                Then Exit Sub

        txtRespCodeLen.Text = ls_Dscp
        SaveSetting("AP7", "EDC", "RespCodeLen", ls_Dscp)

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdPayCode1_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdPayCode1.Click

        On Error GoTo ErrHand
        Const PROC = "cmdPayCode1_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""
        Dim ln_Affect As Integer
        Dim ls_Code1 As String
        Dim ls_Dscp1 As String
        Dim ls_SQL As String

        ' The description is asked for first. Cancelling leaves the xxCode table and txtPayCode1
        ' unchanged.
        If frmANumKey.ShowInput2(ls_Dscp, _
            _T("請輸入付款別", ""), "") = False Then Exit Sub

        ls_Code1 = "1"
        ' The description goes through QuotStr before it is placed in the SQL text, and the fixed
        ' code "1" goes through it as well.
        ls_SQL = "Update xxCode Set Dscp = " & QuotStr(ls_Dscp, False)
        ' On Postgres, upper(CodeType) is compared with 'PAYTYPE', so a row stored as "PayType" or
        ' "paytype" matches either way. Other databases compare the literal directly, and whether
        ' case matters there depends on the database collation.
        If goFC.Dscp = DBType.Postgres Then
            ls_SQL = ls_SQL & " Where upper(CodeType) = 'PAYTYPE' "
        Else
            ls_SQL = ls_SQL & " Where CodeType = 'PayType' "
        End If
        ls_SQL = ls_SQL & "  and Code = " & QuotStr(ls_Code1, False)
        ' Update first, then insert: ln_Affect receives the affected-row count. The first time,
        ' code "1" has no row, so 0 rows are updated and xxCodeAddNew adds PayType/"1" with the
        ' description. Later clicks update that one row and insert nothing.
        goFC.Execute(ls_SQL, ln_Affect)
        If ln_Affect < 1 Then
            ' If the insert fails, the sub exits before the text box changes, so the screen never
            ' shows a label the table lacks.
            If bmBK3.xxCodeAddNew("PayType", ls_Code1, ls_Dscp, "", 0) = False _
                    Then Exit Sub
        End If
        txtPayCode1.Text = ls_Dscp

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Same update-or-insert flow as cmdPayCode1_Click, for code "2" and txtPayCode2.
    ''' </summary>
    Private Sub cmdPayCode2_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdPayCode2.Click

        On Error GoTo ErrHand
        Const PROC = "cmdPayCode2_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""
        Dim ln_Affect As Integer
        Dim ls_Code1 As String
        Dim ls_Dscp1 As String
        Dim ls_SQL As String

        If frmANumKey.ShowInput2(ls_Dscp, _
            _T("請輸入付款別", ""), "") = False Then Exit Sub

        ls_Code1 = "2"
        ls_SQL = "Update xxCode Set Dscp = " & QuotStr(ls_Dscp, False)
        If goFC.Dscp = DBType.Postgres Then
            ls_SQL = ls_SQL & " Where upper(CodeType) = 'PAYTYPE' "
        Else
            ls_SQL = ls_SQL & " Where CodeType = 'PAYTYPE' "
        End If
        ls_SQL = ls_SQL & "  and Code = " & QuotStr(ls_Code1, False)
        goFC.Execute(ls_SQL, ln_Affect)
        If ln_Affect < 1 Then
            If bmBK3.xxCodeAddNew("PayType", ls_Code1, ls_Dscp, "", 0) = False _
                    Then Exit Sub
        End If
        txtPayCode2.Text = ls_Dscp

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Same update-or-insert flow, for code "3" and txtPayCode3.
    ''' </summary>
    Private Sub cmdPayCode3_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdPayCode3.Click

        On Error GoTo ErrHand
        Const PROC = "cmdPayCode3_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""
        Dim ln_Affect As Integer
        Dim ls_Code1 As String
        Dim ls_Dscp1 As String
        Dim ls_SQL As String

        If frmANumKey.ShowInput2(ls_Dscp, _
            _T("請輸入付款別", ""), "") = False Then Exit Sub

        ls_Code1 = "3"
        ls_SQL = "Update xxCode Set Dscp = " & QuotStr(ls_Dscp, False)
        If goFC.Dscp = DBType.Postgres Then
            ls_SQL = ls_SQL & " Where upper(CodeType) = 'PAYTYPE' "
        Else
            ls_SQL = ls_SQL & " Where CodeType = 'PAYTYPE' "
        End If
        ls_SQL = ls_SQL & "  and Code = " & QuotStr(ls_Code1, False)
        goFC.Execute(ls_SQL, ln_Affect)
        If ln_Affect < 1 Then
            If bmBK3.xxCodeAddNew("PayType", ls_Code1, ls_Dscp, "", 0) = False _
                    Then Exit Sub
        End If
        txtPayCode3.Text = ls_Dscp

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Same update-or-insert flow, for code "4" and txtPayCode4.
    ''' </summary>
    Private Sub cmdPayCode4_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdPayCode4.Click

        On Error GoTo ErrHand
        Const PROC = "cmdPayCode4_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""
        Dim ln_Affect As Integer
        Dim ls_Code1 As String
        Dim ls_Dscp1 As String
        Dim ls_SQL As String

        If frmANumKey.ShowInput2(ls_Dscp, _
            _T("請輸入付款別", ""), "") = False Then Exit Sub

        ls_Code1 = "4"
        ls_SQL = "Update xxCode Set Dscp = " & QuotStr(ls_Dscp, False)
        If goFC.Dscp = DBType.Postgres Then
            ls_SQL = ls_SQL & " Where upper(CodeType) = 'PAYTYPE' "
        Else
            ls_SQL = ls_SQL & " Where CodeType = 'PAYTYPE' "
        End If
        ls_SQL = ls_SQL & "  and Code = " & QuotStr(ls_Code1, False)
        goFC.Execute(ls_SQL, ln_Affect)
        If ln_Affect < 1 Then
            If bmBK3.xxCodeAddNew("PayType", ls_Code1, ls_Dscp, "", 0) = False _
                    Then Exit Sub
        End If
        txtPayCode4.Text = ls_Dscp

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdCode_KPType_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdCode_KPType.Click

        On Error GoTo ErrHand
        Const PROC = "cmdCode_KPType_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""
        ' A fixed CodeType is loaded into the grid through xxCodeQry. Tag is then set from ls_Type
        ' as it stands after that call, so a later cmdAddCode with no selected row adds to this
        ' type.
        Dim ls_Type As String = "KPType"
        Call xxCodeQry(ls_Type)
        cmdQryCode.Tag = ls_Type

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdCode_Discount_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdCode_Discount.Click

        On Error GoTo ErrHand
        Const PROC = "cmdCode_Discount_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""
        ' Same as cmdCode_KPType_Click, for the "Discount" type.
        Dim ls_Type As String = "Discount"
        Call xxCodeQry(ls_Type)
        cmdQryCode.Tag = ls_Type

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdCode_FreeTypeCode_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdCode_FreeTypeCode.Click

        On Error GoTo ErrHand
        Const PROC = "cmdCode_FreeTypeCode_Click"

        Dim ls_Code As String = ""
        Dim ls_Dscp As String = ""
        ' Same as cmdCode_KPType_Click, for the "FreeTypeCode" type.
        Dim ls_Type As String = "FreeTypeCode"
        Call xxCodeQry(ls_Type)
        cmdQryCode.Tag = ls_Type

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdCode_Set_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdCode_Set.Click

        On Error GoTo ErrHand
        Const PROC = "cmdCode_Set_Click"

        Dim ls_SQL As String
        Dim ls_Dscp As String = ""
        Dim ls_Type As String

        ' The pick list is built from every distinct CodeType already present in xxCode, so a type
        ' with no rows cannot be chosen here.
        ls_SQL = "Select Distinct CodeType From xxCode Order By CodeType"

        Dim ofrm As New frmCombo
        ' The chosen CodeType comes back in the second argument, ls_Dscp. On cancel the grid and
        ' cmdQryCode.Tag are left as they were.
        If Not ofrm.PickSQL(ls_SQL, ls_Dscp, "", "", "") Then Exit Sub

        ls_Type = ls_Dscp
        Call xxCodeQry(ls_Type)
        cmdQryCode.Tag = ls_Type

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdAddCode_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdAddCode.Click

        On Error GoTo ErrHand
        Const PROC = "cmdAddCode_Click"

        Dim ln_Row As Integer
        Dim ls_Code As String
        Dim ls_Dscp As String
        Dim ls_Dscp2 As String
        Dim ls_CodeType As String
        Dim ls_Value As String = ""
        Dim ls_Type As String = ""

        ' The type is resolved in order: the selected grid row's column 1, then cmdQryCode.Tag,
        ' then a typed entry. If it is still empty, nothing is added.
        ln_Row = 0

        ln_Row = fgCode.Row
        ' Row 0 is skipped, so only a row from 1 up supplies a type.
        If ln_Row > 0 Then
            ls_Type = fgCode(ln_Row, 1)
        End If

        If ls_Type = "" Then
            ls_Type = cmdQryCode.Tag
        End If

        If ls_Type = "" Then
            If frmANumKey.ShowInput2(ls_Value, _
                _T("請輸入代碼類別", ""), ls_Type) = False Then Exit Sub
            ls_Type = ls_Value
        End If
        If ls_Type = "" Then Exit Sub

        Select Case ls_Type

            ' A TSColor code is numbered from the current row count. With 5 rows the new code is
            ' "Color5". Its second description slot gets a _T placeholder instead of "".
            Case "TSColor"
                ls_Code = "Color" & fgCode.Rows
                ls_Dscp = _T("顏色代碼..", "")
                ls_Dscp2 = _T("切換分鐘數..", "")

            Case Else
                ' Other types get _T placeholders for the code and description, and an empty
                ' second description, to be edited in the grid afterwards.
                ls_Code = _T("新代碼..", "")
                ls_Dscp = _T("說明..", "")
                ls_Dscp2 = ""

        End Select

        ' ln_Code starts at 0 and is written to column 0 of the new row as it stands after
        ' xxCodeAddNew.
        Dim ln_Code As Integer = 0

        ' The grid row is added only when xxCodeAddNew returns True, so a failed insert leaves the
        ' grid matching the table.
        If xxCodeAddNew(ls_Type, ls_Code, ls_Dscp, ls_Dscp2, ln_Code) = False _
                Then Exit Sub

        Dim ls_Item As String = ""
        ' The row is tab-separated into columns: 0 ln_Code, 1 type, 2 code, 3 description, 4
        ' empty, 5 second description. The double vbTab keeps column 4 blank so ls_Dscp2 lands in
        ' column 5.
        ls_Item = CStr(ln_Code) & vbTab & ls_Type & vbTab _
         & ls_Code & vbTab & ls_Dscp _
         & vbTab & vbTab _
         & ls_Dscp2

        Me.fgCode.AddItem(ls_Item)
        ' Rows - 1 is the row just appended, so the new code becomes the selection. That also
        ' makes its type the one the next add picks up.
        Me.fgCode.Row = fgCode.Rows - 1

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

    Private Sub cmdQryCode_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdQryCode.Click

        On Error GoTo ErrHand
        Const PROC As String = "ProcessName"

        ' The query starts with an empty type, and Tag takes ls_Type as it stands after xxCodeQry.
        ' If it is still empty, a later cmdAddCode with no selected row falls through to prompting
        ' for the type.
        Dim ls_Type As String = ""
        Call xxCodeQry(ls_Type)
        cmdQryCode.Tag = ls_Type

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc(PROC)
        Resume ExitProc
    End Sub

End Class
