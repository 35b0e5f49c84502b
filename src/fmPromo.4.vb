' Holds four promotion routines of the promo form and a method that opens it. The export handler
' writes promotion rules that have not yet ended to a dated text file in a folder the user picks.
' GetPromo loads the rules in force on gOPDate into the mfgCheck grid and collects item names in
' the shared mItemDict dictionary. GetTypeItem and GetGroupItem fill that dictionary by type
' number or group. ClearPromo recomputes the order total of open order lines, and ShowForm chooses
' a mode before showing the form modally.
Imports System.IO
Imports System.Text
Imports ADODB
Partial Public Class fmPromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every exit, whether cancelled, empty, failed or successful, goes through ResumeNext, so the
    ''' form is re-enabled, the cursor is reset and the recordset is closed. Errors reach that
    ''' cleanup through ErrorPart.
    ''' </summary>
    Private Sub cmdExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportData.Click
        On Error GoTo ResumeNext
        On Error GoTo ErrorPart
        Dim vLogStr As String
        Dim vFolderStr As String
        Dim vFileNameStr As String
        Dim rsPromoL2 As FitsRS
        If Me.FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then
            GoTo ResumeNext
        End If

        vFolderStr = Me.FolderBrowserDialog1.SelectedPath
        ' A cancelled dialog or a missing folder leaves before the form is disabled, so there is
        ' nothing to undo.
        If Not DirExists(vFolderStr) Then
            GoTo ResumeNext
        End If

        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        vSQL = "Select promoname , matchitem , matchGroup ,  matchitem2 , matchgroup2 ,"
        vSQL = vSQL & " pDateb , pdatee, promotype , checkitem , " _
                  & " checkgroup , PriceCode , matchqty ,availtime , availwday, flag1 , flag2, remark ," _
                  & " storeid , userid , filedate , upddate from promoL2 "
        ' The comparison is strict, so a rule whose pdatee equals today's FormatFS value is not
        ' exported.
        vSQL = vSQL & " where pdatee > " & QuotStr(FormatFS(Now, "YYYY/MM/DD"), False)
        rsPromoL2 = goFC.Execute(vSQL, 0)
        If rsPromoL2.EOF Then
            vLogStr = _T("沒有促銷資料", "")
            WriteLog(vLogStr)
            frmMsg.ShowMsg(vLogStr, "", False)
            GoTo ResumeNext
        End If
        ' AddBackslash joins folder and name, giving names such as PPyyyyMMdd.txt. A second export
        ' on the same day targets the same file name.
        vFileNameStr = AddBackslash(vFolderStr, "\") & "PP" & Format(Now, "yyyyMMdd") & ".txt"
        If Not rsPromoL2.WriteToCSV(vFileNameStr, "", False) Then
            vLogStr = _T("促銷資料轉出錯誤", "")
            WriteLog(vLogStr)
            frmMsg.ShowMsg(vLogStr, "", False)
            GoTo ResumeNext
        End If
        vLogStr = "成功轉出促銷資料:" & GetFileNameNoExt(vFileNameStr)
        frmMsg.ShowMsg(vLogStr, "", False)

ResumeNext:
        ' Resume Next here keeps a failing cleanup step from jumping back into the error handler.
        On Error Resume Next
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        If rsPromoL2 IsNot Nothing Then rsPromoL2.Close()
        Exit Sub
ErrorPart:
        ErrorProc("fmPromo_cmdExportData_Click")
        GoTo ResumeNext
    End Sub

    ''' <summary>
    ''' The first two characters of pvTypeNo are a prefix and the rest is the type number. For
    ''' example, "TT12" queries menuitem rows with typeno = 12. Names already in mItemDict are
    ''' skipped, so repeated calls add no duplicates.
    ''' </summary>
    Sub GetTypeItem(ByVal pvTypeNo As String)
        If pvTypeNo = "" Then
            Exit Sub
        End If
        ' An input of only the two prefix characters leaves nothing to query, so the method exits
        ' before sending SQL with an empty typeno.
        Dim vTypeStr As String = Mid(pvTypeNo, 3)
        If vTypeStr = "" Then
            Exit Sub
        End If
        vSQL = " select itemName from menuitem "
        vSQL = vSQL & " where typeno = " & vTypeStr
        ' Only items numbered below 900 are collected.
        vSQL = vSQL & " and itemno < 900 "
        Dim rsItemName As FitsRS = FitsDB.goFC.Execute(vSQL, 0)
        Dim vItemName As String
        While Not rsItemName.EOF
            vItemName = rsItemName("ItemName") & ""
            If Not mItemDict.ContainsKey(vItemName) Then
                mItemDict.Add(vItemName, "")
            End If
            rsItemName.MoveNext()
        End While
        rsItemName.Close()
    End Sub

    ''' <summary>
    ''' LIKE with % on both sides matches pvGroupID anywhere in the mvGroupField column. For
    ''' example, group "1" also matches stored values "12" and "21".
    ''' </summary>
    Sub GetGroupItem(ByVal pvGroupID As String)
        If pvGroupID = "" Then
            Exit Sub
        End If
        vSQL = " select itemName from menuitem "
        ' Both type and item numbers must be below 900.
        vSQL = vSQL & " where typeno < 900 "
        vSQL = vSQL & " and itemno < 900 "
        ' The column searched comes from mvGroupField, which is set outside this method.
        vSQL = vSQL & " and " & mvGroupField & " like " & QuotStr("%" & pvGroupID & "%", False)
        Dim rsItemName As FitsRS = FitsDB.goFC.Execute(vSQL, 0)
        Dim vItemName As String
        While Not rsItemName.EOF
            vItemName = rsItemName("ItemName") & ""
            If Not mItemDict.ContainsKey(vItemName) Then
                mItemDict.Add(vItemName, "")
            End If
            rsItemName.MoveNext()
        End While
        rsItemName.Close()
    End Sub

    ''' <summary>
    ''' For the IXLATO customer this only builds the IXLATO_Pormo object. Otherwise it loads the rules
    ''' valid on gOPDate for this store or for all stores. It collects matched item names in
    ''' mItemDict and writes one grid row per checked item.
    ''' </summary>
    Public Sub GetPromo()
        On Error GoTo ErrorPart
        If gvCustApp = "IXLATO" Then
            mIXLATO_PromoItem = New IXLATO_Pormo(False)
            Exit Sub
        End If

        Dim rsPromo As FitsRS
        Dim rsPromoItem As FitsRS
        Dim vPromoL2 As PROMOL2
        Dim vRow As Object
        Dim vLogStr As String
        Dim vGroupID As String
        Dim vFileName As Object
        vSQL = "select * from promoL2 "
        vSQL = vSQL & " where 1 = 1 "
        ' A null begin or end date makes that side of the range open, so a rule with neither date
        ' is always included.
        vSQL = vSQL & "  and ( pdateB is null or pdateB <= " & QuotStr(gOPDate, False) & " ) "
        vSQL = vSQL & "  and ( pdateE is null or pdateE >= " & QuotStr(gOPDate, False) & " ) "
        ' An empty storeid marks a rule for every store.
        vSQL = vSQL & "  and ( storeid = '' or storeid = " & QuotStr(gStoreID, False) & ")"
        vSQL = vSQL & " Order By Remark ,pDateB , PDateE , promoname "

        rsPromo = FitsDB.goFC.Execute(vSQL, 0)
        With mfgCheck
            ' Resetting to one row keeps only the header row, so each call rebuilds the grid from
            ' scratch.
            .Rows = 1
            While Not rsPromo.EOF
                vPromoL2 = New PROMOL2(rsPromo)

                ' The match side adds to mItemDict in one of three ways: a type number prefixed
                ' with "tt", a single item name, or the match group when the item is empty.
                If LeftFS(vPromoL2.MatchItem.ToLower, 2) = "tt" Then
                    GetTypeItem(vPromoL2.MatchItem)
                ElseIf vPromoL2.MatchItem <> "" Then
                    If Not mItemDict.ContainsKey(vPromoL2.MatchItem) Then
                        mItemDict.Add(vPromoL2.MatchItem, "")
                    End If
                Else
                    GetGroupItem(vPromoL2.MatchGroup)
                End If
                ' A check item that is a plain name gives exactly one grid row.
                If vPromoL2.CheckItem <> "" And LeftFS(vPromoL2.CheckItem.ToLower, 2) <> "tt" Then

                    If Not mItemDict.ContainsKey(vPromoL2.CheckItem) Then
                        mItemDict.Add(vPromoL2.CheckItem, "")
                    End If
                    .AddRow("")
                    ' AddRow appends at the end, so the new row's index is Rows - 1.
                    vRow = .Rows - 1
                    .Item(vRow, "PromoName") = vPromoL2.PromoName
                    .Item(vRow, "PriceCode") = vPromoL2.PriceCode
                    .Item(vRow, "CheckItem") = vPromoL2.CheckItem
                    .Item(vRow, "MatchItem") = vPromoL2.MatchItem
                    .Item(vRow, "MatchItem2") = vPromoL2.MatchItem2
                    .Item(vRow, "MatchGroup") = vPromoL2.MatchGroup
                    .Item(vRow, "MatchGroup2") = vPromoL2.MatchGroup2
                    .Item(vRow, "PromoType") = vPromoL2.PromoType
                    .Item(vRow, "MatchQty") = vPromoL2.MatchQty
                    .Item(vRow, "Remark") = vPromoL2.Remark
                    .Item(vRow, "StoreID") = vPromoL2.StoreID
                    .Item(vRow, "PDateB") = vPromoL2.PDateB
                    .Item(vRow, "PDateE") = vPromoL2.PDateE
                    .Item(vRow, "CheckGroup") = vPromoL2.CheckGroup
                    .Item(vRow, "AvailTime") = vPromoL2.AvailTime

                ElseIf LeftFS(vPromoL2.CheckItem.ToLower, 2) = "tt" Then
                    vGroupID = Mid(vPromoL2.CheckItem.ToLower, 3)
                    If vGroupID = "" Then
                        ' An empty type number skips the record, but NextRecord still advances the
                        ' recordset, so the loop cannot stall.
                        GoTo NextRecord
                    End If
                    vSQL = " select itemName from menuitem "
                    vSQL = vSQL & " where typeno = " & vGroupID
                    vSQL = vSQL & " and itemno < 900 "
                    rsPromoItem = FitsDB.goFC.Execute(vSQL, 0)
                    While Not rsPromoItem.EOF
                        vPromoL2.CheckItem = rsPromoItem("ItemName") & ""
                        .AddRow("")
                        vRow = .Rows - 1

                        .Item(vRow, "PromoName") = vPromoL2.PromoName
                        .Item(vRow, "PriceCode") = vPromoL2.PriceCode
                        .Item(vRow, "CheckItem") = vPromoL2.CheckItem
                        .Item(vRow, "MatchItem") = vPromoL2.MatchItem
                        .Item(vRow, "MatchItem2") = vPromoL2.MatchItem2
                        .Item(vRow, "MatchGroup") = vPromoL2.MatchGroup
                        .Item(vRow, "MatchGroup2") = vPromoL2.MatchGroup2
                        .Item(vRow, "PromoType") = vPromoL2.PromoType
                        .Item(vRow, "MatchQty") = vPromoL2.MatchQty
                        .Item(vRow, "Remark") = vPromoL2.Remark
                        .Item(vRow, "StoreID") = vPromoL2.StoreID
                        .Item(vRow, "PDateB") = vPromoL2.PDateB
                        .Item(vRow, "PDateE") = vPromoL2.PDateE
                        .Item(vRow, "CheckGroup") = vPromoL2.CheckGroup
                        .Item(vRow, "AvailTime") = vPromoL2.AvailTime

                        rsPromoItem.MoveNext()
                    End While
                    rsPromoItem.Close()

                Else
                    ' With no check item, the check group is used. Its items are added to
                    ' mItemDict and a row is written for each item that matches the group.
                    GetGroupItem(vPromoL2.CheckGroup)

                    vSQL = " select itemName from menuitem "
                    vSQL = vSQL & " where typeno < 900 "
                    vSQL = vSQL & " and itemno < 900 "
                    vSQL = vSQL & " and " & mvGroupField & " like " & QuotStr("%" & vPromoL2.CheckGroup & "%", False)
                    rsPromoItem = FitsDB.goFC.Execute(vSQL, 0)
                    While Not rsPromoItem.EOF
                        vPromoL2.CheckItem = rsPromoItem("ItemName") & ""
                        .AddRow("")
                        vRow = .Rows - 1
                        .Item(vRow, "PromoName") = vPromoL2.PromoName
                        .Item(vRow, "PriceCode") = vPromoL2.PriceCode
                        .Item(vRow, "CheckItem") = vPromoL2.CheckItem
                        .Item(vRow, "MatchItem") = vPromoL2.MatchItem
                        .Item(vRow, "MatchItem2") = vPromoL2.MatchItem2
                        .Item(vRow, "MatchGroup") = vPromoL2.MatchGroup
                        .Item(vRow, "MatchGroup2") = vPromoL2.MatchGroup2
                        .Item(vRow, "PromoType") = vPromoL2.PromoType
                        .Item(vRow, "MatchQty") = vPromoL2.MatchQty
                        .Item(vRow, "Remark") = vPromoL2.Remark
                        .Item(vRow, "StoreID") = vPromoL2.StoreID
                        .Item(vRow, "PDateB") = vPromoL2.PDateB
                        .Item(vRow, "PDateE") = vPromoL2.PDateE
                        .Item(vRow, "CheckGroup") = vPromoL2.CheckGroup
                        .Item(vRow, "AvailTime") = vPromoL2.AvailTime

                        rsPromoItem.MoveNext()
                    End While
                    rsPromoItem.Close()
                End If
NextRecord:
                rsPromo.MoveNext()
            End While
            ' Rows above 1 means at least one data row was written below the header. In that case
            ' the grid is saved as a per-POS log file. Otherwise only a log line is written.
            If .Rows > 1 Then
                vFileName = App.Path & "/PromoLog_" & gPOSID & ".txt"
                .SaveToCSV(vFileName, Encoding.Default)
            Else
                vLogStr = "fmPromo: " & _T("沒有找到適用規則, 請檢查組合促銷設定", "")
                WriteLog(vLogStr)
            End If
            ' Columns 0 through Cols - 1 are resized to fit their content.
            Call .AutoSize(0, .Cols - 1)
        End With
ResumeNext:
        On Error Resume Next
        ' This step also runs after a normal finish, so Resume Next covers closing a recordset
        ' that is already closed.
        If rsPromoItem IsNot Nothing Then rsPromoItem.Close()
        If rsPromo IsNot Nothing Then rsPromo.Close()

        Exit Sub
ErrorPart:
        ErrorProc("fmPromo_GetPromo")
        GoTo ResumeNext
    End Sub

    ''' <summary>
    ''' The open lines of an order are those with a null opdate. The sum of their amt is written
    ''' back as orderamt on every one of those lines.
    ''' </summary>
    Public Sub ClearPromo(ByVal pvOrderPID)
        On Error GoTo ErrorPart
        vSQL = "delect from orderi "
        vSQL = vSQL & " where opdate is null "
        vSQL = vSQL & "  and orderpid = " & QuotStr(pvOrderPID, False)
        FitsDB.goFC.Execute(vSQL, 0)

        vSQL = "select sum(amt) as sumAmt from orderi "
        vSQL = vSQL & " where opdate is null "
        vSQL = vSQL & "  and orderpid = " & QuotStr(pvOrderPID, False)
        Dim rsSum As FitsRS = FitsDB.goFC.Execute(vSQL, 0)
        Dim vSumAmt
        ' An aggregate returns one row even when no lines match. In that case the sum is null, and
        ' Val of the null value joined with "" yields 0, so either path stores 0.
        If rsSum.EOF Then
            vSumAmt = 0
        Else
            vSumAmt = Val(rsSum("SumAmt") & "")
        End If
        rsSum.Close()
        ' vSumAmt is concatenated without quotes, so it must stay numeric.
        vSQL = " update orderi set orderamt = " & vSumAmt
        vSQL = vSQL & " where opdate is null "
        vSQL = vSQL & "  and orderpid = " & QuotStr(pvOrderPID, False)
        FitsDB.goFC.Execute(vSQL, 0)
ResumeNext:
        On Error Resume Next
        Exit Sub
ErrorPart:
        ErrorProc("fmPromo_ClearPromo")
        GoTo ResumeNext
    End Sub

    Public Sub ShowForm()
        On Error GoTo ErrorPart
        ' mByCall marks that the form was opened through this method and not by other means.
        mByCall = True
        ' Rows greater than 1 means fgList holds data beyond its header row, so the form opens in
        ' browse mode. Otherwise it opens in init mode.
        If fgList.Rows > 1 Then
            SetBrowseMode()
        Else
            SetInitMode()
        End If
        Me.tabPage.SelectedIndex = 0
        ' ShowDialog blocks until the form closes.
        Me.ShowDialog()

ResumeNext:
        On Error Resume Next
        Exit Sub
ErrorPart:
        ErrorProc("ShowForm")
        GoTo ResumeNext
    End Sub

End Class
