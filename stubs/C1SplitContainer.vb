' Stands in for ComponentOne's split container (C1SplitContainer), the control fmPromo calls
' C1Splitter: panels stacked from top to bottom that share the container's height; a collapsed
' panel is hidden and the others take its room. Only the members the program uses.
Namespace C1.Win.C1SplitContainer

    Public Class C1SplitterPanel
        Inherits Panel

        Private mCollapsed As Boolean

        Public Property Collapsed() As Boolean
            Get
                Return mCollapsed
            End Get
            Set(ByVal value As Boolean)
                mCollapsed = value
                Visible = Not value
                If Parent IsNot Nothing Then Parent.PerformLayout()
            End Set
        End Property
    End Class

    Public Class C1SplitContainer
        Inherits Control

        Private ReadOnly mPanels As New List(Of C1SplitterPanel)

        ''' <summary>A new container holds its two panels, top and bottom.</summary>
        Public Sub New()
            Controls.Add(New C1SplitterPanel)
            Controls.Add(New C1SplitterPanel)
        End Sub

        ''' <summary>The panels, top first.</summary>
        Public ReadOnly Property Panels() As List(Of C1SplitterPanel)
            Get
                Return mPanels
            End Get
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is C1SplitterPanel AndAlso Not mPanels.Contains(DirectCast(e.Control, C1SplitterPanel)) Then
                mPanels.Add(DirectCast(e.Control, C1SplitterPanel))
            End If
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim l As List(Of C1SplitterPanel) = mPanels.FindAll(Function(p) Not p.Collapsed)
            Dim y As Integer = 0
            For i As Integer = 0 To l.Count - 1
                Dim h As Integer = If(i = l.Count - 1, ClientSize.Height - y, ClientSize.Height \ l.Count)
                l(i).SetBounds(0, y, ClientSize.Width, h)
                y += h
            Next
        End Sub
    End Class

End Namespace
