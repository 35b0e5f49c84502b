Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' POS data helpers: a menu item's control flag, the staff-order check of LANRAREL, the day's
''' sales totals, and the text files of orders, promotions and the daily menu.
''' The order and daily-menu files hold one block per table: a line "[TABLE]", then the table's
''' field names and rows as FitsRS.WriteToFile writes them (comma separated, each field in double
''' quotes), which FitsConnection.LoadText reads back.
''' </summary>
Public Module bmPOS

    ''' <summary>
    ''' The control flag and remark of the menu item psItemName in menu type psTypeNo (MENUITEM).
    ''' Both are cleared when there is no such item, so a reused line takes nothing from the one
    ''' before. True when the item was found.
    ''' </summary>
    Public Function getItemInfo(ByVal psTypeNo As String, ByVal psItemName As String, ByRef psCtrlFlag As String, ByRef psRemark As String) As Boolean
        On Error GoTo ErrorHandler
        Dim loRS As FitsRS
        getItemInfo = False
        loRS = goFC.ExecuteP("SELECT CtrlFlag, Remark FROM MENUITEM WHERE TypeNo = ? AND ItemName = ? ORDER BY RNo", _
                             CInt(ValFS(psTypeNo)), psItemName & "")
        If loRS.EOF Then
            psCtrlFlag = ""
            psRemark = ""
            Exit Function
        End If
        psCtrlFlag = loRS("CtrlFlag") & ""
        psRemark = loRS("Remark") & ""
        getItemInfo = True
        Exit Function
ErrorHandler:
        ErrorProc("getItemInfo")
    End Function

    ''' <summary>
    ''' LANRAREL's staff order (員工點) may not be taken on an order that already holds promotion
    ''' discount lines: item type PD in column 7 of the open POS form's order grid (fgTmp), the
    ''' quantity in column 3. True when there is none; otherwise a message and False.
    ''' </summary>
    Public Function CheckLANRAREL_ITEM_PD() As Boolean
        On Error GoTo ErrorHandler
        Dim loForm As Form
        Dim laCtl() As Control
        Dim loGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim ldQty As Decimal
        Dim i As Integer
        Dim lsMsg As String

        CheckLANRAREL_ITEM_PD = False
        ldQty = 0
        loForm = Application.OpenForms("fmAP03")
        If loForm IsNot Nothing Then
            laCtl = loForm.Controls.Find("fgTmp", True)
            If laCtl.Length > 0 Then
                loGrid = CType(laCtl(0), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                For i = 1 To loGrid.Rows - 1
                    If CStr(loGrid.Item(i, 7)) = "PD" Then ldQty = ldQty + CDec(ValFS(CStr(loGrid.Item(i, 3))))
                Next
            End If
        End If
        If ldQty > 0 Then
            lsMsg = _T("本單已有促銷折價項目, 不可使用員工點", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If
        CheckLANRAREL_ITEM_PD = True
        Exit Function
ErrorHandler:
        ErrorProc("CheckLANRAREL_ITEM_PD")
    End Function

    ''' <summary>
    ''' The sales totals of the business day pvOPDate from its checks (OCHECK), of the POS psPOSID
    ''' or of all POS when it is "": check amount, cash, service, tax, discount, order amount,
    ''' guests, and the pay amounts 1-4 (card, charge, prepaid, other). False when they could not
    ''' be read.
    ''' </summary>
    Public Function CalcDailySales(ByVal pvOPDate As String, ByVal psPOSID As String, _
                                   ByRef pdCheckAmt As Decimal, ByRef pdCashAmt As Decimal, ByRef pdServiceAmt As Decimal, _
                                   ByRef pdTax As Decimal, ByRef pdDiscount As Decimal, ByRef pdOrderAmt As Decimal, _
                                   ByRef pnCustTotal As Integer, ByRef pdCardAmt As Decimal, ByRef pdSignAmt As Decimal, _
                                   ByRef pdPPayAmt As Decimal, ByRef pdOtherAmt As Decimal) As Boolean
        On Error GoTo ErrorHandler
        Dim loRS As FitsRS
        CalcDailySales = False
        vSQL = "SELECT Sum(CheckAmt) AS SumCheckAmt, Sum(CashAmt) AS SumCashAmt, Sum(Service) AS SumService,"
        vSQL &= " Sum(Tax) AS SumTax, Sum(Discount) AS SumDiscount, Sum(OrderAmt) AS SumOrderAmt,"
        vSQL &= " Sum(CustTotal) AS SumCustTotal, Sum(PayAmt1) AS SumPayAmt1, Sum(PayAmt2) AS SumPayAmt2,"
        vSQL &= " Sum(PayAmt3) AS SumPayAmt3, Sum(PayAmt4) AS SumPayAmt4"
        vSQL &= " FROM OCHECK WHERE OPDate = ?"
        If psPOSID <> "" Then
            loRS = goFC.ExecuteP(vSQL & " AND POSID = ?", CVDate(pvOPDate), psPOSID)
        Else
            loRS = goFC.ExecuteP(vSQL, CVDate(pvOPDate))
        End If
        If loRS.EOF Then Exit Function
        pdCheckAmt = CDec(ValFS(loRS("SumCheckAmt") & ""))
        pdCashAmt = CDec(ValFS(loRS("SumCashAmt") & ""))
        pdServiceAmt = CDec(ValFS(loRS("SumService") & ""))
        pdTax = CDec(ValFS(loRS("SumTax") & ""))
        pdDiscount = CDec(ValFS(loRS("SumDiscount") & ""))
        pdOrderAmt = CDec(ValFS(loRS("SumOrderAmt") & ""))
        pnCustTotal = CInt(ValFS(loRS("SumCustTotal") & ""))
        pdCardAmt = CDec(ValFS(loRS("SumPayAmt1") & ""))
        pdSignAmt = CDec(ValFS(loRS("SumPayAmt2") & ""))
        pdPPayAmt = CDec(ValFS(loRS("SumPayAmt3") & ""))
        pdOtherAmt = CDec(ValFS(loRS("SumPayAmt4") & ""))
        CalcDailySales = True
        Exit Function
ErrorHandler:
        ErrorProc("CalcDailySales")
    End Function

    ''' <summary>Writes the rows of poRS to the text file psFile with their field names first, comma separated, each field in double quotes (FitsConnection.LoadText reads it back).</summary>
    Public Function SaveRST2CSV(ByVal poRS As FitsRS, ByVal psFile As String, ByVal pbAppend As Boolean) As Boolean
        On Error GoTo ErrorHandler
        SaveRST2CSV = poRS.WriteToCSV(FixPath(psFile), """", pbAppend)
        Exit Function
ErrorHandler:
        ErrorProc("SaveRST2CSV:" & psFile)
    End Function

    ' Appends the block of table psTable to psFile: "[TABLE]", then its rows that psWhere picks
    ' (its values in paValues) without RNo, FileDate and UpdDate.
    Friend Function WriteTableBlock(ByVal psFile As String, ByVal psTable As String, ByVal psWhere As String, ByVal ParamArray paValues() As Object) As Boolean
        Dim loRS As FitsRS
        loRS = goFC.ExecuteP(SelectForText(psTable) & " " & psWhere, paValues)
        If WriteText("[" & psTable & "]", psFile) = False Then Return False
        Return loRS.WriteToFile(FixPath(psFile), New UTF8Encoding(False), """", True, True, ",")
    End Function

    ''' <summary>
    ''' Writes the order psOrderNo (PO_H and its PO_I lines) to PO_&lt;OrderNo&gt;.TXT in the folder
    ''' psDir, from where it is sent on. An earlier file of the order is replaced.
    ''' </summary>
    Public Function GenPOFile(ByVal psDir As String, ByVal psOrderNo As String) As Boolean
        On Error GoTo ErrorHandler
        Dim lsFile As String
        GenPOFile = False
        lsFile = AddBackslash(psDir) & "PO_" & psOrderNo & ".TXT"
        If FileExists(lsFile) Then Kill(lsFile)
        If WriteTableBlock(lsFile, "PO_H", "WHERE OrderNo = ? ORDER BY RNo", psOrderNo) = False Then GoTo ErrorExit
        If WriteTableBlock(lsFile, "PO_I", "WHERE OrderNo = ? ORDER BY RNo", psOrderNo) = False Then GoTo ErrorExit
        WriteLog("GenPOFile:" & lsFile)
        GenPOFile = True
        Exit Function
ErrorExit:
        WriteLog(_T("訂單檔轉出失敗", "") & ":" & lsFile)
        Exit Function
ErrorHandler:
        ErrorProc("GenPOFile:" & psOrderNo)
    End Function

    ''' <summary>
    ''' Loads the daily menu backup psFile (bmBK3.DailyMenuBackup, one block per table) into the
    ''' database. Without pbAppend each table's rows are replaced by the file's. False, with the
    ''' reason logged, when the file cannot be read or a table cannot be loaded; rows the database
    ''' refuses are logged and skipped.
    ''' </summary>
    Public Function LoadDDMenu(ByVal psFile As String, ByVal pbAppend As Boolean) As Boolean
        On Error GoTo ErrorHandler
        Dim lsText As String, lsTable As String, lsTmp As String
        Dim loBlocks As New List(Of KeyValuePair(Of String, StringBuilder))
        Dim sb As StringBuilder = Nothing
        Dim lnTotal As Integer, lnSkip As Integer
        Dim lbOK As Boolean

        LoadDDMenu = False
        If FileExists(psFile) = False Then
            WriteLog(_T("找不到檔案:", "") & psFile)
            Exit Function
        End If
        lsText = GetFileText(psFile)
        For Each lsLine As String In Split(Replace(lsText, vbCrLf, vbLf), vbLf)
            If Regex.IsMatch(Trim(lsLine), "^\[[A-Za-z_][A-Za-z0-9_]*\]$") Then
                sb = New StringBuilder
                loBlocks.Add(New KeyValuePair(Of String, StringBuilder)(Mid(Trim(lsLine), 2, Len(Trim(lsLine)) - 2), sb))
            ElseIf sb IsNot Nothing Then
                If Trim(lsLine) <> "" Then sb.Append(lsLine & vbLf)
            End If
        Next
        If loBlocks.Count = 0 Then
            WriteLog(_T("菜單備份檔沒有資料:", "") & psFile)
            Exit Function
        End If

        lbOK = True
        lsTmp = AddBackslash(gWorkDir) & "DDMenu.TMP"
        For Each loBlock As KeyValuePair(Of String, StringBuilder) In loBlocks
            lsTable = loBlock.Key
            If FileExists(lsTmp) Then Kill(lsTmp)
            File.WriteAllText(FixPath(lsTmp), loBlock.Value.ToString, New UTF8Encoding(False))
            ' The DELETE and the load are one transaction, so a table that fails to load keeps its rows.
            goFC.BeginTrans()
            If pbAppend = False Then goFC.Execute("DELETE FROM " & lsTable)
            If goFC.LoadText(FixPath(lsTmp), lsTable, lnTotal, lnSkip, Nothing) = False Then
                goFC.RollbackTrans()
                WriteLog("LoadDDMenu:" & lsTable & " " & _T("載入失敗", ""))
                lbOK = False
            Else
                goFC.CommitTrans()
                WriteLog("LoadDDMenu:" & lsTable & " " & (lnTotal - lnSkip) & "/" & lnTotal)
            End If
        Next
        If FileExists(lsTmp) Then Kill(lsTmp)
        LoadDDMenu = lbOK
        Exit Function
ErrorHandler:
        goFC.RollbackTrans()
        ErrorProc("LoadDDMenu:" & psFile)
    End Function

End Module
