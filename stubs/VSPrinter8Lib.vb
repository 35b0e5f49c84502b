' Stands in for ComponentOne's VSPrinter 8 print and preview control (namespace VSPrinter8Lib),
' which the forms frmTM88, frmVSPBlank, frmPrint and frmL90 carry as their "vsp" control. It has
' only the members that the program calls, worked out from those calls.
'
' It keeps the document it is given as pages of laid-out text lines (twips for positions and
' widths, one text column per 120 twips, a character wider than U+00FF taking two columns) and
' renders it:
'   - on screen: the control paints the first page (the preview);
'   - EndDoc with Preview True: the whole document goes to VSPreview.TXT (UTF-8) in the work folder;
'   - EndDoc with Preview False, or PrintDoc: the document is "printed" to Device. A device that
'     the registry maps to a file (GetSetting("AP7", "DEVFILE", <device>), a relative path being
'     under the work folder) gets the pages appended there in Big5, as the device files of the
'     ESC/POS path hold them; an installed Windows printer gets them through PrintDocument; any
'     other device name gets them appended to VSP_<device>.TXT (UTF-8) in the work folder.
' The work folder is the program's registry setting SYS/AP7/WorkDir, else the temp folder.
' Devices lists the installed printers and then the device names mapped to files.
Imports System.IO
Imports System.Text
Imports System.Drawing.Printing

Namespace VSPrinter8Lib

    ''' <summary>Alignment: value Mod 4 is left, right, centre, justified; value \ 4 is top, middle, bottom.</summary>
    Public Enum TextAlignSettings
        taLeftTop = 0
        taCenterMiddle = 6
        taJustMiddle = 7
        taLeftBottom = 8
        taRightBottom = 9
        taCenterBottom = 10
        taJustBottom = 11
    End Enum

    Public Enum TableBorderSettings
        tbNone = 0
    End Enum

    Public Enum OrientationSettings
        orPortrait = 0
        orLandscape = 1
    End Enum

    Public Class VSPrinter
        Inherits Control

        Private Const TwipsPerCol As Double = 120
        Private Const PageW As Double = 11906   ' A4, twips
        Private Const PageH As Double = 16838

        Private Class VLine
            Public Text As String = ""
            Public Y As Double
            Public Height As Double
            Public FontSize As Single
            Public Bold As Boolean
            Public Color As Color
        End Class

        Private mPages As New List(Of List(Of VLine))
        Private mDevice As String = ""
        Private mInDoc As Boolean
        ' Set when EndDoc (Preview False) printed the document, so that one PrintDoc after it adds no copy.
        Private mAutoPrinted As Boolean
        Private mY As Double
        Private mTableCols As Integer
        Private mParagraph As String = ""
        Private mCtlText As String = ""

        Public Sub New()
            MyBase.New()
            Preview = True
            FontName = "新細明體"
            FontSize = 10
            LineSpacing = 100
            MarginLeft = 1440 : MarginRight = 1440 : MarginTop = 1440 : MarginBottom = 1440
            TableSep = "|;"
            Zoom = 100
            HdrFontSize = 10
            Header = "" : Footer = ""
            BackColor = Color.White
            DoubleBuffered = True
        End Sub

#Region "Devices"
        ''' <summary>The printer (or device name) the document goes to.</summary>
        Public Property Device() As String
            Get
                Return mDevice
            End Get
            Set(ByVal value As String)
                mDevice = If(value, "")
            End Set
        End Property

        Private Function DeviceList() As List(Of String)
            Dim l As New List(Of String)
            Try
                For Each s As String In PrinterSettings.InstalledPrinters
                    l.Add(s)
                Next
            Catch
            End Try
            Try
                Dim a As String(,) = GetAllSettings("AP7", "DEVFILE")
                If a IsNot Nothing Then
                    For i As Integer = 0 To a.GetUpperBound(0)
                        If Not l.Contains(a(i, 0)) Then l.Add(a(i, 0))
                    Next
                End If
            Catch
            End Try
            Return l
        End Function

        Public ReadOnly Property NDevices() As Integer
            Get
                Return DeviceList.Count
            End Get
        End Property

        Public ReadOnly Property Devices(ByVal pnIndex As Integer) As String
            Get
                Dim l As List(Of String) = DeviceList()
                If pnIndex < 0 OrElse pnIndex >= l.Count Then Return ""
                Return l(pnIndex)
            End Get
        End Property
#End Region

#Region "Layout settings"
        Public Property Preview As Boolean
        Public Property FontName As String
        Public Property FontSize As Single
        Public Property FontBold As Boolean
        Public Property TextAlign As TextAlignSettings
        ''' <summary>Line spacing in percent of the font height.</summary>
        Public Property LineSpacing As Integer
        ''' <summary>Space before each paragraph, twips.</summary>
        Public Property SpaceBefore As Double
        Public Property MarginLeft As Double
        Public Property MarginRight As Double
        Public Property MarginTop As Double
        Public Property MarginBottom As Double
        Public Property Orientation As OrientationSettings
        Public Property PageBorder As Integer
        Public Property HdrFontSize As Single
        Public Property TableBorder As TableBorderSettings
        Public Property Zoom As Integer
        ''' <summary>Two characters: the column separator and the row separator of AddTable.</summary>
        Public Property TableSep As String
        ''' <summary>Text printed at the top of every page.</summary>
        Public Property Header As String
        ''' <summary>Text printed at the bottom of every page, before the page number.</summary>
        Public Property Footer As String
        Public Property CurrentX As Double
        ''' <summary>Paper size in twips; 0 is A4.</summary>
        Public Property PaperWidth As Double
        Public Property PaperHeight As Double
        Public Property TextColor As Color = Color.Black

        Public Property CurrentY() As Double
            Get
                Return mY
            End Get
            Set(ByVal value As Double)
                mY = value
            End Set
        End Property

        Public ReadOnly Property PageCount() As Integer
            Get
                Return mPages.Count
            End Get
        End Property

        Private ReadOnly Property PageWidth() As Double
            Get
                Dim w As Double = If(PaperWidth > 0, PaperWidth, PageW), h As Double = If(PaperHeight > 0, PaperHeight, PageH)
                Return If(Orientation = OrientationSettings.orLandscape, h, w)
            End Get
        End Property

        Private ReadOnly Property PageHeight() As Double
            Get
                Dim w As Double = If(PaperWidth > 0, PaperWidth, PageW), h As Double = If(PaperHeight > 0, PaperHeight, PageH)
                Return If(Orientation = OrientationSettings.orLandscape, w, h)
            End Get
        End Property

        Private ReadOnly Property LineCols() As Integer
            Get
                Return Math.Max(10, CInt(Int((PageWidth - MarginLeft - MarginRight) / TwipsPerCol)))
            End Get
        End Property

        Private ReadOnly Property LineHeight() As Double
            Get
                Return Math.Max(1, FontSize) * 20 * Math.Max(10, LineSpacing) / 100
            End Get
        End Property
#End Region

#Region "Document"
        Public Sub StartDoc()
            mPages.Clear()
            mInDoc = True
            mAutoPrinted = False
            NewPage()
        End Sub

        Public Sub NewPage()
            mPages.Add(New List(Of VLine))
            mY = MarginTop
            mTableCols = 0
            If Not mInDoc Then mInDoc = True
        End Sub

        Public Sub EndDoc()
            If mPages.Count = 0 Then Exit Sub
            mInDoc = False
            Invalidate()
            If Preview Then
                File.WriteAllText(Path.Combine(WorkDir, "VSPreview.TXT"), DocText, New UTF8Encoding(False))
            Else
                SendToDevice()
                mAutoPrinted = True
            End If
        End Sub

        ''' <summary>Prints the document to Device; right after an EndDoc that already printed it, it adds no copy.</summary>
        Public Sub PrintDoc()
            If mPages.Count = 0 Then Exit Sub
            If mInDoc Then EndDoc()
            If mAutoPrinted Then
                mAutoPrinted = False
                Exit Sub
            End If
            SendToDevice()
        End Sub

        ''' <summary>Adds one paragraph (lines split at CR/LF) at CurrentY in the current font and alignment.</summary>
        Public Property Paragraph() As String
            Get
                Return mParagraph
            End Get
            Set(ByVal value As String)
                mParagraph = If(value, "")
                mY += SpaceBefore
                AddText(mParagraph)
            End Set
        End Property

        ''' <summary>Adds text at CurrentY; a trailing line break ends it.</summary>
        Public Property CtlText() As String
            Get
                Return mCtlText
            End Get
            Set(ByVal value As String)
                mCtlText = If(value, "")
                Dim s As String = mCtlText
                If s.EndsWith(vbCrLf) Then s = s.Substring(0, s.Length - 2)
                AddText(s)
            End Set
        End Property

        Private Sub AddText(ByVal psText As String)
            Dim sa() As String = psText.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(CChar(vbLf))
            Dim n As Integer = LineCols
            For Each s As String In sa
                Select Case CInt(TextAlign) Mod 4
                    Case 1 : s = PadTo(s, n, ">"c)
                    Case 2 : s = PadTo(s, n, "^"c)
                End Select
                AddLine(s.TrimEnd)
            Next
        End Sub

        Private Sub AddLine(ByVal psText As String)
            If mPages.Count = 0 Then StartDoc()
            Dim h As Double = LineHeight
            If mY + h > PageHeight - MarginBottom AndAlso mPages(mPages.Count - 1).Count > 0 Then NewPage()
            mPages(mPages.Count - 1).Add(New VLine With {.Text = psText, .Y = mY, .Height = h, .FontSize = FontSize, .Bold = FontBold, .Color = TextColor})
            mY += h
        End Sub

        ''' <summary>Draws a rule; a horizontal one becomes a line of dashes from x1 to x2.</summary>
        Public Sub DrawLine(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double)
            Dim c1 As Integer = Math.Max(0, CInt((Math.Min(X1, X2) - MarginLeft) / TwipsPerCol))
            Dim c2 As Integer = c1 + Math.Max(1, CInt(Math.Abs(X2 - X1) / TwipsPerCol))
            mY = Math.Max(mY, Math.Min(Y1, Y2))
            AddLine(New String(" "c, c1) & New String("-"c, c2 - c1))
        End Sub

        ''' <summary>
        ''' Adds a table. psFormat gives the columns ("&lt;" left, "^" centre, "&gt;" right, then the
        ''' width in twips), separated by the first TableSep character; psBody holds the rows, ended
        ''' by the second TableSep character. The header row is printed unless pbAppend continues the
        ''' table before it.
        ''' </summary>
        Public Sub AddTable(ByVal psFormat As String, ByVal psHeader As String, ByVal psBody As String, _
                            Optional ByVal pvHdrColor As Object = Nothing, Optional ByVal pvBodyColor As Object = Nothing, _
                            Optional ByVal pbAppend As Boolean = False)
            Dim cSep As Char = If(TableSep <> "" AndAlso TableSep.Length > 0, TableSep(0), "|"c)
            Dim rSep As Char = If(TableSep IsNot Nothing AndAlso TableSep.Length > 1, TableSep(1), ";"c)
            Dim fmt As String = If(psFormat, "").TrimEnd(rSep)
            Dim aAlign As New List(Of Char), aWidth As New List(Of Integer)
            For Each f As String In fmt.Split(cSep)
                Dim a As Char = "<"c
                f = f.Trim
                If f <> "" AndAlso "<^>".IndexOf(f(0)) >= 0 Then a = f(0) : f = f.Substring(1)
                aAlign.Add(a)
                aWidth.Add(Math.Max(1, CInt(Int(Val(f) / TwipsPerCol))))
            Next
            If Not pbAppend AndAlso If(psHeader, "") <> "" Then AddRows(psHeader, cSep, rSep, aAlign, aWidth)
            AddRows(If(psBody, ""), cSep, rSep, aAlign, aWidth)
        End Sub

        Private Sub AddRows(ByVal psRows As String, ByVal cSep As Char, ByVal rSep As Char, ByVal aAlign As List(Of Char), ByVal aWidth As List(Of Integer))
            Dim s As String = psRows
            If s.EndsWith(rSep) Then s = s.Substring(0, s.Length - 1)
            For Each sRow As String In s.Split(rSep)
                Dim sb As New StringBuilder
                Dim aCell() As String = sRow.Split(cSep)
                For i As Integer = 0 To aWidth.Count - 1
                    Dim c As String = If(i < aCell.Length, aCell(i), "")
                    sb.Append(PadTo(c, aWidth(i), aAlign(i)))
                Next
                ' Cells past the format's columns are added after the last one.
                For i As Integer = aWidth.Count To aCell.Length - 1
                    sb.Append(" ").Append(aCell(i))
                Next
                AddLine(sb.ToString.TrimEnd)
            Next
        End Sub

        Private Shared Function ColWidth(ByVal ch As Char) As Integer
            Return If(AscW(ch) > 255, 2, 1)
        End Function

        ''' <summary>psText fitted to pnCols columns: cut, or padded by the alignment mark.</summary>
        Private Shared Function PadTo(ByVal psText As String, ByVal pnCols As Integer, ByVal pcAlign As Char) As String
            Dim sb As New StringBuilder
            Dim w As Integer = 0
            For Each ch As Char In If(psText, "")
                If w + ColWidth(ch) > pnCols Then Exit For
                sb.Append(ch)
                w += ColWidth(ch)
            Next
            Dim nPad As Integer = pnCols - w
            Select Case pcAlign
                Case ">"c : Return New String(" "c, nPad) & sb.ToString
                Case "^"c : Return New String(" "c, nPad \ 2) & sb.ToString & New String(" "c, nPad - nPad \ 2)
                Case Else : Return sb.ToString & New String(" "c, nPad)
            End Select
        End Function
#End Region

#Region "Output"
        Private Shared Function WorkDir() As String
            Dim s As String = ""
            Try
                s = GetSetting("SYS", "AP7", "WorkDir", "")
            Catch
            End Try
            If s = "" OrElse Not Directory.Exists(s) Then s = Path.GetTempPath
            Return s
        End Function

        Private Shared Function DevFile(ByVal psDevice As String) As String
            Dim s As String = ""
            If psDevice = "" Then Return ""
            Try
                s = GetSetting("AP7", "DEVFILE", psDevice, "")
            Catch
            End Try
            If s = "" Then Return ""
            s = s.Replace("\", Path.DirectorySeparatorChar)
            If Not Path.IsPathRooted(s) Then s = Path.Combine(WorkDir, s)
            Return s
        End Function

        Private Function PageLines(ByVal pnPage As Integer) As List(Of String)
            Dim l As New List(Of String)
            Dim n As Integer = LineCols
            If Header <> "" Then l.Add(PadTo(Header, n, "^"c).TrimEnd) : l.Add("")
            Dim dBottom As Double = MarginTop
            For Each v As VLine In mPages(pnPage)
                If v.Y - dBottom >= v.Height * 0.9 Then
                    For i As Integer = 1 To CInt(Int((v.Y - dBottom) / v.Height))
                        l.Add("")
                    Next
                End If
                l.Add(v.Text)
                dBottom = Math.Max(dBottom, v.Y + v.Height)
            Next
            If Footer <> "" OrElse (Header <> "" AndAlso mPages.Count > 1) Then
                l.Add("")
                l.Add((Footer & "  " & (pnPage + 1) & "/" & mPages.Count).Trim)
            End If
            Return l
        End Function

        ''' <summary>The document as text, pages separated by a form feed.</summary>
        Private Function DocText() As String
            Dim sb As New StringBuilder
            For p As Integer = 0 To mPages.Count - 1
                If p > 0 Then sb.Append(vbFormFeed & vbCrLf)
                For Each s As String In PageLines(p)
                    sb.Append(s).Append(vbCrLf)
                Next
            Next
            Return sb.ToString
        End Function

        Private Sub SendToDevice()
            Dim sFile As String = DevFile(mDevice)
            If sFile <> "" Then
                File.AppendAllText(sFile, DocText, Encoding.GetEncoding(950))
                Exit Sub
            End If
            Dim bInstalled As Boolean = False
            Try
                For Each s As String In PrinterSettings.InstalledPrinters
                    If String.Compare(s, mDevice, True) = 0 Then bInstalled = True
                Next
            Catch
            End Try
            If bInstalled Then
                PrintToPrinter()
            Else
                Dim sName As String = If(mDevice = "", "NODEVICE", mDevice)
                For Each c As Char In Path.GetInvalidFileNameChars
                    sName = sName.Replace(c, "_"c)
                Next
                File.AppendAllText(Path.Combine(WorkDir, "VSP_" & sName & ".TXT"), DocText, New UTF8Encoding(False))
            End If
        End Sub

        Private Sub PrintToPrinter()
            Dim nPage As Integer = 0
            Using pd As New PrintDocument
                pd.PrinterSettings.PrinterName = mDevice
                pd.DefaultPageSettings.Landscape = (Orientation = OrientationSettings.orLandscape)
                AddHandler pd.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                             DrawPage(e.Graphics, nPage, 100.0F / 1440.0F)
                                             nPage += 1
                                             e.HasMorePages = nPage < mPages.Count
                                         End Sub
                pd.Print()
            End Using
        End Sub

        ''' <summary>Draws a page; pfScale turns twips into the graphics units (1/100 inch for printers).</summary>
        Private Sub DrawPage(ByVal g As Graphics, ByVal pnPage As Integer, ByVal pfScale As Single)
            If pnPage >= mPages.Count Then Exit Sub
            Dim x As Single = CSng(MarginLeft) * pfScale
            Dim dy As Single = 0
            If Header <> "" Then
                ' The header takes two header lines above the page's own lines.
                Using f As New Font(FontFamily.GenericMonospace, Math.Max(0.5F, HdrFontSize * 20 * pfScale), FontStyle.Bold, GraphicsUnit.World)
                    g.DrawString(Header, f, Brushes.Black, x, CSng(MarginTop) * pfScale)
                End Using
                dy = HdrFontSize * 40 * pfScale
            End If
            For Each v As VLine In mPages(pnPage)
                Using f As New Font(FontFamily.GenericMonospace, Math.Max(0.5F, v.FontSize * 20 * pfScale), If(v.Bold, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.World)
                    Using b As New SolidBrush(v.Color)
                        g.DrawString(v.Text, f, b, x, CSng(v.Y) * pfScale + dy)
                    End Using
                End Using
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Try
                Dim fScale As Single = CSng(Math.Min(Width / PageWidth, Height / PageHeight))
                If fScale <= 0 Then Exit Sub
                e.Graphics.FillRectangle(Brushes.White, 0, 0, CSng(PageWidth * fScale), CSng(PageHeight * fScale))
                e.Graphics.DrawRectangle(Pens.Gray, 0, 0, CSng(PageWidth * fScale) - 1, CSng(PageHeight * fScale) - 1)
                DrawPage(e.Graphics, 0, fScale)
            Catch
            End Try
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Invalidate()
        End Sub
#End Region

    End Class

End Namespace
