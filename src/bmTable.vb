Option Strict Off
Option Explicit On

''' <summary>
''' Table helpers shared by the POS screen and the table map.
''' </summary>
Public Module bmTable

    ''' <summary>
    ''' The service group of a table: 外送 (delivery), 平台 (delivery platform), 外帶 (take-out) or
    ''' 內用 (dine-in); "" when no table is given. The table name's first two characters decide
    ''' first (外送…, 外帶…/外賣…, 平台…), then the area's name (TBLAREA.AreaName containing 平台,
    ''' 外送, 外帶 or 外賣), then the area number: 90 and above is take-out, as everywhere in the
    ''' POS. Anything else is dine-in.
    ''' </summary>
    Public Function SetTblGroup(ByVal psTblName As String, ByVal psAreaNo As String) As String
        On Error GoTo ErrHand
        Dim rs As FitsRS
        Dim lsAreaName As String

        SetTblGroup = ""
        If Trim(psTblName & "") = "" Then Exit Function

        Select Case LeftFS(psTblName, 2)
            Case _T("外送", "")
                SetTblGroup = _T("外送", "")
                Exit Function
            Case _T("外帶", ""), _T("外賣", "")
                SetTblGroup = _T("外帶", "")
                Exit Function
            Case _T("平台", "")
                SetTblGroup = _T("平台", "")
                Exit Function
        End Select

        lsAreaName = ""
        If Trim(psAreaNo & "") <> "" Then
            vSQL = "SELECT AreaName FROM TBLAREA WHERE AreaNo = ?"
            rs = goFC.ExecuteP(vSQL, CInt(Val(psAreaNo)))
            If Not rs.EOF Then
                lsAreaName = rs("AreaName") & ""
            End If
        End If
        If InStr(lsAreaName, _T("平台", "")) > 0 Then
            SetTblGroup = _T("平台", "")
        ElseIf InStr(lsAreaName, _T("外送", "")) > 0 Then
            SetTblGroup = _T("外送", "")
        ElseIf InStr(lsAreaName, _T("外帶", "")) > 0 Or InStr(lsAreaName, _T("外賣", "")) > 0 Then
            SetTblGroup = _T("外帶", "")
        ElseIf Val(psAreaNo) >= 90 Then '外帶, 外送區
            SetTblGroup = _T("外帶", "")
        Else
            SetTblGroup = _T("內用", "")
        End If

ExitPos:
        On Error Resume Next
        Exit Function
ErrHand:
        ErrorProc("SetTblGroup")
        Resume ExitPos
    End Function

End Module
