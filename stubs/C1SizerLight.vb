' Stand-in for ComponentOne's C1SizerLight component (C1.Win.C1Sizer, not available here),
' written from the way the program's forms use it. SetAutoResize(form, on) ties it to the form
' and switches it on or off; Enabled switches it later (the forms turn it off while they lay
' themselves out in Load and back on afterwards). While it is on and the form is shown, a
' change of the form's size moves and sizes every control on it in proportion (and, with
' ResizeFonts, scales their fonts). Each control is scaled from where it stood when the
' component last saw the form, so a control the code moves or adds later is taken as it is.

Imports System.ComponentModel

Namespace C1.Win.C1Sizer

    Public Class C1SizerLight
        Inherits Component
        Implements ISupportInitialize

        Private Class Placement
            Public Bounds As Rectangle
            Public FormSize As Size
            Public LastSet As Rectangle
            Public FontSize As Single
        End Class

        Private mForm As Form
        Private mEnabled As Boolean = True
        Private mResizeFonts As Boolean = True
        Private mLastSize As Size
        Private mBusy As Boolean
        Private ReadOnly mPlaces As New Dictionary(Of Control, Placement)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Whether the form's controls follow its size.</summary>
        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Not mEnabled Then Restart()
                mEnabled = value
            End Set
        End Property

        ''' <summary>Whether fonts are scaled with the controls.</summary>
        Public Property ResizeFonts As Boolean
            Get
                Return mResizeFonts
            End Get
            Set(ByVal value As Boolean)
                mResizeFonts = value
            End Set
        End Property

        ''' <summary>Ties the component to the form and switches resizing on or off.</summary>
        Public Sub SetAutoResize(ByVal form As Form, ByVal value As Boolean)
            If form IsNot mForm Then
                If mForm IsNot Nothing Then RemoveHandler mForm.Resize, AddressOf Form_Resize
                mForm = form
                If mForm IsNot Nothing Then AddHandler mForm.Resize, AddressOf Form_Resize
            End If
            Enabled = value
            Restart()
        End Sub

        ''' <summary>Forgets the placements; the next resize scales from the current layout.</summary>
        Private Sub Restart()
            mPlaces.Clear()
            If mForm IsNot Nothing Then mLastSize = mForm.ClientSize
        End Sub

        Private Sub Form_Resize(ByVal sender As Object, ByVal e As EventArgs)
            If mBusy OrElse mForm Is Nothing Then Return
            Dim newSize As Size = mForm.ClientSize
            If newSize.Width <= 0 OrElse newSize.Height <= 0 Then Return
            ' Before the form has a window (designer code, automatic scaling) and while switched
            ' off, the new size just becomes the starting point.
            If Not mEnabled OrElse Not mForm.IsHandleCreated OrElse mLastSize.Width <= 0 OrElse mLastSize.Height <= 0 Then
                Restart()
                Return
            End If
            If newSize = mLastSize Then Return

            Dim all As New List(Of Control)
            Collect(mForm, all)
            ' First note every control's place, before any of them moves.
            For Each c As Control In all
                Dim pl As Placement = Nothing
                If Not mPlaces.TryGetValue(c, pl) OrElse c.Bounds <> pl.LastSet Then
                    pl = New Placement With {.Bounds = c.Bounds, .FormSize = mLastSize, .LastSet = c.Bounds, .FontSize = c.Font.Size}
                    mPlaces(c) = pl
                End If
            Next
            For Each k As Control In New List(Of Control)(mPlaces.Keys)
                If k.IsDisposed OrElse Not all.Contains(k) Then mPlaces.Remove(k)
            Next

            mBusy = True
            mForm.SuspendLayout()
            Try
                For Each c As Control In all
                    Dim pl As Placement = mPlaces(c)
                    Dim rx As Double = newSize.Width / pl.FormSize.Width
                    Dim ry As Double = newSize.Height / pl.FormSize.Height
                    If c.Dock = DockStyle.None AndAlso Not IsLaidOutByParent(c) Then
                        Dim nb As New Rectangle(CInt(pl.Bounds.X * rx), CInt(pl.Bounds.Y * ry),
                                                CInt(pl.Bounds.Width * rx), CInt(pl.Bounds.Height * ry))
                        If c.Bounds <> nb Then c.Bounds = nb
                    End If
                    If mResizeFonts Then
                        Dim fs As Single = CSng(pl.FontSize * Math.Min(rx, ry))
                        If fs > 0 AndAlso Math.Abs(c.Font.Size - fs) > 0.05 Then
                            c.Font = New Font(c.Font.FontFamily, fs, c.Font.Style, c.Font.Unit)
                        End If
                    End If
                Next
                For Each c As Control In all
                    mPlaces(c).LastSet = c.Bounds
                Next
            Finally
                mForm.ResumeLayout(True)
                mBusy = False
            End Try
            mLastSize = newSize
        End Sub

        ''' <summary>Pages of tab controls are placed by their tab control.</summary>
        Private Shared Function IsLaidOutByParent(ByVal c As Control) As Boolean
            Return TypeOf c Is TabPage OrElse TypeOf c Is Global.C1.Win.C1Command.C1DockingTabPage
        End Function

        ''' <summary>All controls on the form, parents before children; a grid's own parts are
        ''' left to the grid.</summary>
        Private Shared Sub Collect(ByVal parent As Control, ByVal list As List(Of Control))
            For Each c As Control In parent.Controls
                list.Add(c)
                If Not TypeOf c Is Global.C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then Collect(c, list)
            Next
        End Sub

    End Class

End Namespace
