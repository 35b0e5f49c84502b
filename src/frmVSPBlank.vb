Option Strict Off
Option Explicit On

''' <summary>
''' Report form: the caller writes a report or slip into vsp between StartDoc and EndDoc and may
''' keep its rows in the list as well (AddFGLine); ShowDialog previews it, 列印 prints it on the
''' printer set in vsp.Device, 明細 switches between the page and the list. The default instance
''' also serves the printer lists (vsp.Devices).
''' </summary>
Public Class frmVSPBlank
    Private msHeader As String = ""

    ''' <summary>The report title, printed at the top of every page.</summary>
    Public Property fvHeader() As String
        Get
            Return msHeader
        End Get
        Set(ByVal value As String)
            msHeader = value & ""
            vsp.Header = msHeader
            If msHeader <> "" Then Me.Text = msHeader
        End Set
    End Property

    ''' <summary>True when psPrinter is an installed printer or a device the settings map to a file.</summary>
    Public Function IsPrinterInstalled(ByVal psPrinter As String) As Boolean
        On Error GoTo ErrorHandler
        Dim i As Integer
        IsPrinterInstalled = False
        If Trim(psPrinter & "") = "" Then Exit Function
        If bmBase.GetDevFile(psPrinter) <> "" Then
            IsPrinterInstalled = True
            Exit Function
        End If
        For i = 0 To vsp.NDevices - 1
            If String.Compare(vsp.Devices(i), Trim(psPrinter), True) = 0 Then
                IsPrinterInstalled = True
                Exit Function
            End If
        Next
ExitHere:
        Exit Function
ErrorHandler:
        ErrorSave("frmVSPBlank_IsPrinterInstalled", psPrinter)
        Resume ExitHere
    End Function

    ''' <summary>
    ''' Starts a new report layout: portrait A4, page margins of pnMargin millimetres, the default
    ''' font and alignment, an empty list, and psHeader as the title.
    ''' </summary>
    Public Sub ResetPage(ByVal pnMargin As Integer, Optional ByVal psHeader As String = "")
        On Error GoTo ErrorHandler
        Dim nMargin As Double
        nMargin = pnMargin * 1440 / 25.4
        With vsp
            .Orientation = VSPrinter8Lib.OrientationSettings.orPortrait
            .PaperWidth = 0
            .PaperHeight = 0
            .MarginLeft = nMargin
            .MarginRight = nMargin
            .MarginTop = nMargin
            .MarginBottom = nMargin
            .FontName = _T("新細明體", "")
            .FontSize = 10
            .FontBold = False
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftTop
            .LineSpacing = 100
            .SpaceBefore = 0
            .TableSep = "|;"
        End With
        fgList.Rows = 0
        fgList.Cols = 1
        fvHeader = psHeader
ExitHere:
        Exit Sub
ErrorHandler:
        ErrorProc("frmVSPBlank_ResetPage")
        Resume ExitHere
    End Sub

    ''' <summary>Adds a report row to the list: cells split at the table's column separator, a trailing row separator dropped.</summary>
    Public Sub AddFGLine(ByVal psLine As String)
        On Error GoTo ErrorHandler
        Dim sSep As String = vsp.TableSep & ""
        Dim sLine As String = psLine & ""
        Dim aCell() As String
        If Len(sSep) >= 2 Then
            If RightFS(sLine, 1) = Mid(sSep, 2, 1) Then sLine = LeftFS(sLine, Len(sLine) - 1)
        End If
        If Len(sSep) >= 1 Then
            aCell = Split(sLine, LeftFS(sSep, 1))
        Else
            aCell = New String() {sLine}
        End If
        If fgList.Cols < aCell.Length Then fgList.Cols = aCell.Length
        fgList.AddItem(Join(aCell, vbTab))
ExitHere:
        Exit Sub
ErrorHandler:
        ErrorProc("frmVSPBlank_AddFGLine")
        Resume ExitHere
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        On Error GoTo ErrorHandler
        If vsp.PageCount = 0 Then Exit Sub
        vsp.PrintDoc()
        lblMsg.Text = _T("已送出列印", "") & ":" & vsp.Device
ExitHere:
        Exit Sub
ErrorHandler:
        ErrorProc("frmVSPBlank_cmdPrint_Click")
        Resume ExitHere
    End Sub

    Private Sub cmdList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdList.Click
        fgList.Visible = Not fgList.Visible
        vsp.Visible = Not fgList.Visible
        If fgList.Visible Then
            cmdList.Text = _T("報表", "")
        Else
            cmdList.Text = _T("明細", "")
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub frmVSPBlank_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        lblMsg.Text = ""
        vsp.Invalidate()
    End Sub
End Class
