' Stand-in for ComponentOne's C1DockingTab tab control, its C1DockingTabPage pages and the
' C1DockingTabPages collection (C1.Win.C1Command, not available here), written from the way the
' program's forms use them. The control draws a strip of tabs (wrapping to more rows when they
' do not fit) and shows the selected page below it. TabPages holds every page in the order the
' designer adds them, whether its tab is shown or not, and is indexed by number or page name;
' SelectedIndex and TabCount count in that same list. TabVisible hides or shows a page's tab; a
' hidden selected page hands the selection to a visible neighbour, or to none (-1).
' SelectedIndexChanging (cancelable), SelectedIndexChanged and SelectedTabChanged are raised on
' changes made by a click or by code, but not while the designer initialises the control.
' Style properties are kept; TabAreaBackColor, ItemSize, TabsSpacing, SelectedTabBold and the
' pages' TabBackColor/TabBackColorSelected are drawn.

Imports System.ComponentModel

Namespace C1.Win.C1Command

    ''' <summary>Look of the tabs; kept.</summary>
    Public Enum VisualStyle
        Custom = 0
        System = 1
        Office2003Blue = 2
        Office2007Blue = 3
        Office2010Blue = 4
        Office2010Silver = 5
        Office2010Black = 6
    End Enum

    ''' <summary>Shape of the tabs; kept.</summary>
    Public Enum TabStyleEnum
        [Default] = 0
        Office2003 = 1
        Office2007Document = 2
        Office2010 = 3
        Office2010Ribbon = 4
        VS2008 = 5
    End Enum

    ''' <summary>Tab layout; kept. The designer only writes CType(1, …).</summary>
    Public Enum ButtonLayoutEnum
        [Default] = 0
    End Enum

    ''' <summary>SelectedIndexChanging: the index about to be selected; Cancel keeps the current one.</summary>
    Public Class SelectedIndexChangingEventArgs
        Inherits EventArgs

        Private ReadOnly mNewIndex As Integer

        Public Sub New(ByVal newIndex As Integer)
            mNewIndex = newIndex
        End Sub

        Public ReadOnly Property NewIndex As Integer
            Get
                Return mNewIndex
            End Get
        End Property

        Public Property Cancel As Boolean
    End Class

    ''' <summary>All pages of a C1DockingTab, in the order they were added.</summary>
    Public Class C1DockingTabPages
        Implements IEnumerable(Of C1DockingTabPage)

        Friend ReadOnly List As New List(Of C1DockingTabPage)

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DockingTabPage
            Get
                Return List(index)
            End Get
        End Property

        ''' <summary>The page with this Name (Nothing if none).</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As C1DockingTabPage
            Get
                For Each p As C1DockingTabPage In List
                    If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of C1DockingTabPage) Implements IEnumerable(Of C1DockingTabPage).GetEnumerator
            Return List.GetEnumerator()
        End Function

        Private Function GetEnumeratorObj() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    ''' <summary>One page of a C1DockingTab; Text is its tab's caption.</summary>
    Public Class C1DockingTabPage
        Inherits Panel

        Private mTabVisible As Boolean = True
        Private mCaptionText As String = ""
        Private mTabBackColor As Color = Color.Empty
        Private mTabBackColorSelected As Color = Color.Empty

        Private ReadOnly Property Owner As C1DockingTab
            Get
                Return TryCast(Parent, C1DockingTab)
            End Get
        End Property

        ''' <summary>Whether the page has a tab in the strip.</summary>
        Public Property TabVisible As Boolean
            Get
                Return mTabVisible
            End Get
            Set(ByVal value As Boolean)
                If value = mTabVisible Then Return
                mTabVisible = value
                If Owner IsNot Nothing Then Owner.PageTabVisibleChanged(Me)
            End Set
        End Property

        ''' <summary>Caption kept for the page (the tab shows Text).</summary>
        Public Property CaptionText As String
            Get
                Return mCaptionText
            End Get
            Set(ByVal value As String)
                mCaptionText = If(value, "")
            End Set
        End Property

        ''' <summary>Colour of the page's tab when not selected.</summary>
        Public Property TabBackColor As Color
            Get
                Return mTabBackColor
            End Get
            Set(ByVal value As Color)
                mTabBackColor = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        ''' <summary>Colour of the page's tab when selected.</summary>
        Public Property TabBackColorSelected As Color
            Get
                Return mTabBackColorSelected
            End Get
            Set(ByVal value As Color)
                mTabBackColorSelected = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                If Owner IsNot Nothing Then Owner.PagesChanged()
            End Set
        End Property
    End Class

    ''' <summary>The tab control.</summary>
    Public Class C1DockingTab
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly mPages As New C1DockingTabPages
        Private mSelected As Integer = -1
        Private mInit As Boolean
        Private mPendingIndex As Integer = -1
        Private mTabRects As New List(Of KeyValuePair(Of Integer, Rectangle))
        Private mStripHeight As Integer

        Private mItemSize As Size = Size.Empty
        Private mTabsSpacing As Integer
        Private mTabStyle As TabStyleEnum
        Private mVisualStyle As Global.C1.Win.C1Command.VisualStyle
        Private mVisualStyleBase As Global.C1.Win.C1Command.VisualStyle
        Private mTabAreaBackColor As Color = SystemColors.Control
        Private mSelectedTabBold As Boolean
        Private mTabAreaBorder As Boolean
        Private mTabAreaSpacing As Integer
        Private mTabLayout As ButtonLayoutEnum

        Public Event SelectedIndexChanging As EventHandler(Of SelectedIndexChangingEventArgs)
        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedTabChanged As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInit = False
            If mPendingIndex >= 0 AndAlso mPendingIndex < mPages.Count AndAlso mPages(mPendingIndex).TabVisible Then
                mSelected = mPendingIndex
            End If
            mPendingIndex = -1
            PagesChanged()
        End Sub

        Public ReadOnly Property TabPages As C1DockingTabPages
            Get
                Return mPages
            End Get
        End Property

        ''' <summary>Number of pages, shown or not.</summary>
        Public ReadOnly Property TabCount As Integer
            Get
                Return mPages.Count
            End Get
        End Property

        ''' <summary>Index of the selected page in TabPages; -1 when none. Setting an index that is
        ''' out of range or whose tab is hidden changes nothing.</summary>
        Public Property SelectedIndex As Integer
            Get
                Return mSelected
            End Get
            Set(ByVal value As Integer)
                If mInit Then
                    mPendingIndex = value
                    Return
                End If
                If value < 0 OrElse value >= mPages.Count OrElse Not mPages(value).TabVisible Then Return
                ChangeSelection(value, True)
            End Set
        End Property

        Public ReadOnly Property SelectedTab As C1DockingTabPage
            Get
                If mSelected < 0 OrElse mSelected >= mPages.Count Then Return Nothing
                Return mPages(mSelected)
            End Get
        End Property

        Private Sub ChangeSelection(ByVal index As Integer, ByVal cancelable As Boolean)
            If index = mSelected Then Return
            If mInit Then
                mSelected = index
                PagesChanged()
                Return
            End If
            If cancelable Then
                Dim args As New SelectedIndexChangingEventArgs(index)
                RaiseEvent SelectedIndexChanging(Me, args)
                If args.Cancel Then Return
            End If
            mSelected = index
            PagesChanged()
            RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            RaiseEvent SelectedTabChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub PageTabVisibleChanged(ByVal page As C1DockingTabPage)
            Dim i As Integer = mPages.List.IndexOf(page)
            If page.TabVisible Then
                If mSelected < 0 Then ChangeSelection(i, False)
            ElseIf i = mSelected Then
                ChangeSelection(NearestVisible(i), False)
            End If
            PagesChanged()
        End Sub

        Private Function NearestVisible(ByVal i As Integer) As Integer
            For j As Integer = i + 1 To mPages.Count - 1
                If mPages(j).TabVisible Then Return j
            Next
            For j As Integer = i - 1 To 0 Step -1
                If mPages(j).TabVisible Then Return j
            Next
            Return -1
        End Function

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim page As C1DockingTabPage = TryCast(e.Control, C1DockingTabPage)
            If page Is Nothing Then Return
            mPages.List.Add(page)
            If mSelected < 0 AndAlso page.TabVisible Then mSelected = mPages.Count - 1
            PagesChanged()
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            Dim page As C1DockingTabPage = TryCast(e.Control, C1DockingTabPage)
            If page Is Nothing Then Return
            Dim i As Integer = mPages.List.IndexOf(page)
            If i < 0 Then Return
            Dim wasSelected As Boolean = (i = mSelected)
            mPages.List.RemoveAt(i)
            If i < mSelected Then mSelected -= 1
            If wasSelected Then
                mSelected = -1
                Dim n As Integer = NearestVisible(i - 1)
                If n >= 0 Then ChangeSelection(n, False)
            End If
            PagesChanged()
        End Sub

#Region "Style properties"
        ''' <summary>Size of a tab; a width of 0 fits each tab to its text.</summary>
        Public Property ItemSize As Size
            Get
                Return mItemSize
            End Get
            Set(ByVal value As Size)
                mItemSize = value
                PagesChanged()
            End Set
        End Property

        Public Property TabsSpacing As Integer
            Get
                Return mTabsSpacing
            End Get
            Set(ByVal value As Integer)
                mTabsSpacing = value
                PagesChanged()
            End Set
        End Property

        Public Property TabStyle As TabStyleEnum
            Get
                Return mTabStyle
            End Get
            Set(ByVal value As TabStyleEnum)
                mTabStyle = value
            End Set
        End Property

        Public Property VisualStyle As Global.C1.Win.C1Command.VisualStyle
            Get
                Return mVisualStyle
            End Get
            Set(ByVal value As Global.C1.Win.C1Command.VisualStyle)
                ' Only stored: OnPaint draws every tab the same way whatever the visual style,
                ' unlike ComponentOne's control, whose visual style changes the colours and look
                ' of the strip.
                mVisualStyle = value
            End Set
        End Property

        Public Property VisualStyleBase As Global.C1.Win.C1Command.VisualStyle
            Get
                Return mVisualStyleBase
            End Get
            Set(ByVal value As Global.C1.Win.C1Command.VisualStyle)
                mVisualStyleBase = value
            End Set
        End Property

        ''' <summary>Background of the tab strip.</summary>
        Public Property TabAreaBackColor As Color
            Get
                Return mTabAreaBackColor
            End Get
            Set(ByVal value As Color)
                mTabAreaBackColor = value
                Invalidate()
            End Set
        End Property

        Public Property SelectedTabBold As Boolean
            Get
                Return mSelectedTabBold
            End Get
            Set(ByVal value As Boolean)
                mSelectedTabBold = value
                Invalidate()
            End Set
        End Property

        Public Property TabAreaBorder As Boolean
            Get
                Return mTabAreaBorder
            End Get
            Set(ByVal value As Boolean)
                ' Only stored: OnPaint always draws the frame around the page area and never reads
                ' this flag, unlike the library control, where it switches the tab area's border.
                mTabAreaBorder = value
            End Set
        End Property

        Public Property TabAreaSpacing As Integer
            Get
                Return mTabAreaSpacing
            End Get
            Set(ByVal value As Integer)
                ' Only stored: PagesChanged never reads this spacing, so the tab strip's layout
                ' stays the same whatever it is set to, unlike the library control.
                mTabAreaSpacing = value
            End Set
        End Property

        Public Property TabLayout As ButtonLayoutEnum
            Get
                Return mTabLayout
            End Get
            Set(ByVal value As ButtonLayoutEnum)
                ' Only stored: PagesChanged always lays the tabs out left to right and wraps them
                ' to new rows, whatever this value is.
                mTabLayout = value
            End Set
        End Property
#End Region

#Region "Layout and painting"
        Private Function TabHeight() As Integer
            Return If(mItemSize.Height > 0, mItemSize.Height, Font.Height + 10)
        End Function

        Private Function TabWidth(ByVal page As C1DockingTabPage, ByVal f As Font) As Integer
            If mItemSize.Width > 0 Then Return mItemSize.Width
            Return TextRenderer.MeasureText(If(page.Text, ""), f).Width + 20
        End Function

        ''' <summary>Places the tabs (wrapping rows as needed), sizes the page area and shows only
        ''' the selected page.</summary>
        Friend Sub PagesChanged()
            mTabRects.Clear()
            Dim h As Integer = TabHeight()
            Dim x As Integer = 2, y As Integer = 0
            Dim rowsUsed As Integer = 0
            Using bold As New Font(Font, FontStyle.Bold)
                For i As Integer = 0 To mPages.Count - 1
                    Dim p As C1DockingTabPage = mPages(i)
                    If Not p.TabVisible Then Continue For
                    Dim w As Integer = TabWidth(p, If(mSelectedTabBold, bold, Font))
                    If rowsUsed = 0 Then rowsUsed = 1
                    If x > 2 AndAlso x + w > Width - 2 Then
                        x = 2 : y += h : rowsUsed += 1
                    End If
                    mTabRects.Add(New KeyValuePair(Of Integer, Rectangle)(i, New Rectangle(x, y, w, h)))
                    x += w + mTabsSpacing
                Next
            End Using
            mStripHeight = Math.Max(1, rowsUsed) * h
            Dim area As New Rectangle(1, mStripHeight + 1, Math.Max(0, Width - 2), Math.Max(0, Height - mStripHeight - 2))
            For i As Integer = 0 To mPages.Count - 1
                Dim p As C1DockingTabPage = mPages(i)
                If p.Bounds <> area Then p.Bounds = area
                ' Set each time: before the form shows, Visible reads False for every page.
                p.Visible = (i = mSelected)
            Next
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            PagesChanged()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            PagesChanged()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Using b As New SolidBrush(BackColor)
                g.FillRectangle(b, ClientRectangle)
            End Using
            Using b As New SolidBrush(mTabAreaBackColor)
                g.FillRectangle(b, 0, 0, Width, mStripHeight + 1)
            End Using
            Using bold As New Font(Font, FontStyle.Bold)
                For Each kv As KeyValuePair(Of Integer, Rectangle) In mTabRects
                    Dim p As C1DockingTabPage = mPages(kv.Key)
                    Dim sel As Boolean = (kv.Key = mSelected)
                    Dim rc As Rectangle = kv.Value
                    Dim back As Color
                    If sel Then
                        back = If(p.TabBackColorSelected.IsEmpty, p.BackColor, p.TabBackColorSelected)
                    Else
                        back = If(p.TabBackColor.IsEmpty, SystemColors.Control, p.TabBackColor)
                        rc = New Rectangle(rc.X, rc.Y + 2, rc.Width, rc.Height - 2)
                    End If
                    Using b As New SolidBrush(back)
                        g.FillRectangle(b, rc)
                    End Using
                    g.DrawRectangle(SystemPens.ControlDark, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
                    TextRenderer.DrawText(g, If(p.Text, ""), If(sel AndAlso mSelectedTabBold, bold, Font), rc, ForeColor,
                                          TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis)
                Next
            End Using
            g.DrawRectangle(SystemPens.ControlDark, 0, mStripHeight, Width - 1, Height - mStripHeight - 1)
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            For Each kv As KeyValuePair(Of Integer, Rectangle) In mTabRects
                If kv.Value.Contains(e.Location) Then
                    ChangeSelection(kv.Key, True)
                    Exit For
                End If
            Next
        End Sub
#End Region

    End Class

End Namespace
