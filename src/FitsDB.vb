''' <summary>
''' The program's two open connections: goFC is the business database (gCntStr), goFC_IDMENU
''' the menu, user and rights database (gIDMENUCNTSTR). Both are set by the start.
''' </summary>
Public Module FitsDB
    Public goFC As FitsConnection
    Public goFC_IDMENU As FitsConnection
End Module
