Option Strict Off
Option Explicit On

''' <summary>
''' The A4 report form of the sales queries: frmVSPBlank with the program id (fvProgID) printed
''' at the foot of every page beside the page number.
''' </summary>
Public Class frmPrint
    Private msProgID As String = ""

    Public Sub New()
        InitializeComponent()
        ' The sales reports built on this form separate the table columns with # and the rows with ;.
        vsp.TableSep = "#;"
    End Sub

    Public Property fvProgID() As String
        Get
            Return msProgID
        End Get
        Set(ByVal value As String)
            msProgID = value & ""
            vsp.Footer = msProgID & "  " & Format(Now, "yyyy/MM/dd HH:mm")
        End Set
    End Property
End Class
