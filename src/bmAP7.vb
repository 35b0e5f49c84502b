''' <summary>
''' The AP7 programs: the map between the menu's BK program IDs and the AP7 program that does the
''' same job (ID_PROG, APID AP7), and the licence's maintenance date.
''' </summary>
Public Module bmAP7

    ' BK program ID and its AP7 program, as SetID_PROG registers the AP7 programs.
    Private ReadOnly maProgMap(,) As String = { _
        {"BK0011", "AP011"}, {"BK0012", "AP012"}, _
        {"BK0101", "AP101"}, {"BK0102", "AP102"}, {"BK0103", "AP103"}, {"BK0104", "AP104"}, {"BK0105", "AP105"}, _
        {"BK0110", "AP110"}, {"BK0111", "AP111"}, _
        {"BK0201", "AP201"}, {"BK0208", "AP208"}, {"BK0209", "AP209"}, {"BK0213", "AP213"}, {"BK0215", "AP215"}, _
        {"BK0217", "AP217"}, {"BK0220", "AP220"}, _
        {"BK0301", "AP301"}, {"BK0302", "AP302"}, {"BK0303", "AP303"}, {"BK0306", "AP306"}, {"BK0309", "AP309"}, _
        {"BK0401", "AP401"}, {"BKPO", "AP402"}, {"BK0403", "AP403"}, _
        {"BHQ0601", "AP601"}, {"BHQ0611", "AP611"}, _
        {"VIP101", "APV101"}, {"VIP201", "APV201"}}

    ''' <summary>
    ''' The AP7 program that does the job of the menu's program psProgID (BK0101 → AP101, BKPO →
    ''' AP402, VIP101 → APV101 …); an ID without an AP7 program is returned as it is.
    ''' </summary>
    Public Function getAP7ProgID(ByVal psProgID As String) As String
        For i As Integer = 0 To maProgMap.GetUpperBound(0)
            If String.Compare(maProgMap(i, 0), psProgID, True) = 0 Then Return maProgMap(i, 1)
        Next
        Return psProgID
    End Function

    ''' <summary>The BK program ID of the AP7 program psProgID (AP101 → BK0101); any other ID as it is.</summary>
    Public Function getBKProgID(ByVal psProgID As String) As String
        For i As Integer = 0 To maProgMap.GetUpperBound(0)
            If String.Compare(maProgMap(i, 1), psProgID, True) = 0 Then Return maProgMap(i, 0)
        Next
        Return psProgID
    End Function

    ''' <summary>
    ''' Asks for the maintenance end date (MCDateE) of the licence of the customer ID psCID. The
    ''' date is issued by the vendor's licence service, which this program has no connection to,
    ''' so no date can be obtained: psMCDateE stays empty, psMsg says why and the result is False.
    ''' </summary>
    Public Function CheckCustMCDateE(ByVal psCID As String, ByRef psMCDateE As String, ByRef psMsg As String) As Boolean
        On Error GoTo ErrorHandler
        CheckCustMCDateE = False
        psMCDateE = ""
        psMsg = _T("無法連線授權主機, 未取得授權期限", "") & vbCrLf & "AP7CID:" & psCID
        WriteLog("CheckCustMCDateE: " & Replace(psMsg, vbCrLf, " "))
        Exit Function
ErrorHandler:
        psMsg = Err.Description
        ErrorSave("CheckCustMCDateE", psCID)
    End Function

End Module
