' Adds promotion-file import, grid navigation and full-query handlers to fmPromo, plus a private
' price-ranked PromoItem type. Import optionally clears PromoL2 and loads a PP*.txt file inside
' one goFC transaction, then reports row counts. Grid row changes refresh through DataDisp only
' when the row differs from the last one shown. Each handler sends errors to ErrorProc and leaves
' through a label that restores the cursor and controls.
Imports C1.Win.C1FlexGrid

Partial Public Class fmPromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row last passed to DataDisp. Because it starts at 0, a first move onto row 0 does not
    ''' refresh the display.
    ''' </summary>
    Dim m As Long
    ''' <summary>
    ''' Ordering and equality both use only Price. Two items with different names but equal prices
    ''' compare as 0 and are Equal, and sorting a list of them gives ascending price.
    ''' </summary>
    Private Class PromoItem
        Implements IComparable(Of PromoItem), IEquatable(Of PromoItem)


        Property TypeNo As String
        Property ItemName As String
        Property Price As Decimal
        Property Tag As String
        Property CtrlFlag As String
        Property RefIdx As Integer


        Sub New(ByVal psTypeNo As String, ByVal psItemName As String, ByVal pdPrice As Decimal, ByVal psCtrlFlag As String, ByVal piRefIdx As Integer)
            Me.ItemName = psItemName
            Me.Price = pdPrice
            Me.Tag = ""
            Me.CtrlFlag = psCtrlFlag
            Me.TypeNo = psTypeNo
            Me.RefIdx = piRefIdx
        End Sub

        Public Function CompareTo(ByVal other As PromoItem) As Integer Implements IComparable(Of PromoItem).CompareTo
            Return Me.Price.CompareTo(other.Price)
        End Function

        Public Overloads Function Equals(ByVal other As PromoItem) As Boolean Implements IEquatable(Of PromoItem).Equals
            Return Me.Price.Equals(other.Price)
        End Function


    End Class


    Private Sub cmdImportData_Click(sender As Object, e As EventArgs) Handles cmdImportData.Click

        On Error GoTo ErrorHandler

        OpenFileDialog1.Filter = _T("促銷資料檔", "") & "|PP*.txt"
        If Me.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim lsPath As String = Me.OpenFileDialog1.FileName
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim lnTotal As Integer = 0
            Dim lnSkip As Integer = 0


            Dim lsMsg As String = ""
            lsMsg = _T("是否要載入:", "") & lsPath
            ' Declining jumps straight to ErrorPoint, which re-enables the form and restores the
            ' cursor.
            If frmSure.ShowMsg(lsMsg, "", True) = False Then
                GoTo ErrorPoint
            End If

            ' The delete and the load are one transaction, so a failed load keeps the old rows.
            goFC.BeginTrans()
            lsMsg = _T("是否要清除促銷資料?", "")
            If frmSure.ShowMsg(lsMsg, "", True) = True Then
                goFC.SQL = "delete from PromoL2 "
                goFC.Execute("", 0)

                DoEvents()
            End If

            If goFC.LoadText(lsPath, "PromoL2", lnTotal, lnSkip, Nothing) = False Then
                goFC.RollbackTrans()
                lsMsg = _T("促銷資料檔載入失敗", "")
                frmMsg.ShowMsg(lsMsg, "", False)
            Else
                goFC.CommitTrans()
                ' The success count is total minus skipped; for example, 120 total with 5 skipped
                ' reports 115.
                lsMsg = _T("促銷資料檔載入成功", "") & vbCrLf & _T("總筆數", "") & ":" & lnTotal & vbCrLf _
                    & _T("成功筆數", "") & ":" & (lnTotal - lnSkip)
                frmMsg.ShowMsg(lsMsg, "", False)
            End If
        End If

ErrorPoint:

        ' Resume Next lets the rollback and the UI restore run even if the rollback raises an
        ' error, so the form is re-enabled on every exit.
        On Error Resume Next
        goFC.RollbackTrans()

        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
' After logging, control goes to ErrorPoint, whose rollback undoes any delete or partial load in
' the open transaction.
ErrorHandler:
        ErrorProc("fmPromo_cmdExportData_Click")
        GoTo ErrorPoint
        Resume Next

    End Sub
    Private Sub txtAvailTime_TextChanged(sender As Object, e As EventArgs) Handles txtAvailTime.TextChanged

    End Sub

    Private Sub fgList_Click(sender As Object, e As EventArgs) Handles fgList.Click

    End Sub

    Private Sub fgList_RowColChange(sender As Object, e As EventArgs) Handles fgList.RowColChange

        On Error GoTo ErrorPoint
        If m = fgList.Row Then
        Else
            DataDisp()
            m = fgList.Row
        End If

ExitPoint:
        On Error Resume Next
        Exit Sub
ErrorPoint:
        ErrorProc("fgList_RowColChange")
        GoTo ExitPoint
        Resume Next

    End Sub

    Private Sub cmdQueryALL_Click(sender As Object, e As EventArgs) Handles cmdQueryALL.Click
        On Error GoTo ErrorPoint

        lblMsg.Text = ""
        Me.Cursor = Cursors.WaitCursor
        ' Only cmdQuery is disabled during the query. ExitPoint re-enables it and resets the
        ' cursor whether ExecQuery succeeds, fails or raises.
        cmdQuery.Enabled = False
        If ExecQuery(True) = False Then
            cmdQuery.Focus()
        End If

ExitPoint:
        On Error Resume Next

        Me.Cursor = Cursors.Default
        cmdQuery.Enabled = True
        Exit Sub
ErrorPoint:
        ErrorProc("cmdQueryALL_Click")
        GoTo ExitPoint
        Resume Next

    End Sub

    Private Sub txtPromoType_TextChanged(sender As Object, e As EventArgs) Handles txtPromoType.TextChanged

    End Sub
End Class
