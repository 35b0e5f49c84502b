Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D

''' <summary>
''' A Button with rounded corners, used for round tables on the table screens (fmSelectTBL). The
''' corners are cut by the button's Region, which is rebuilt whenever the size changes; the corner
''' radius is a quarter of the shorter side.
''' </summary>
Public Class RoundButton
    Inherits Button

    Public Sub New()
        MyBase.New()
        FlatStyle = FlatStyle.Flat
        FlatAppearance.BorderSize = 0
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        SetRoundRegion()
    End Sub

    Private Sub SetRoundRegion()
        Dim liR As Integer
        Dim loPath As GraphicsPath
        If Width <= 0 Or Height <= 0 Then Exit Sub
        liR = Int(Math.Min(Width, Height) / 4)
        If liR < 1 Then liR = 1
        loPath = New GraphicsPath
        loPath.AddArc(0, 0, liR * 2, liR * 2, 180, 90)
        loPath.AddArc(Width - liR * 2, 0, liR * 2, liR * 2, 270, 90)
        loPath.AddArc(Width - liR * 2, Height - liR * 2, liR * 2, liR * 2, 0, 90)
        loPath.AddArc(0, Height - liR * 2, liR * 2, liR * 2, 90, 90)
        loPath.CloseFigure()
        If Region IsNot Nothing Then Region.Dispose()
        Region = New Region(loPath)
        loPath.Dispose()
    End Sub

End Class
