''' <summary>
''' One menu type row, the group that menu items are listed under. fmAP03 declares a MENUTYPE
''' for the selected type but reads and writes no column through it, so the class has no
''' column properties of its own; Item still reaches any column by name.
''' </summary>
Public Class MENUTYPE
    Inherits FitsData

    Public Sub New()    '建構函式
        MyBase.new("MENUTYPE")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.new("MENUTYPE", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.new("MENUTYPE", pRS)
    End Sub

End Class
