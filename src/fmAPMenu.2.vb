Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports ADODB
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class fmAPMenu
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
