Imports Adodb
Module bmAP03
    Public gVERSION_ID As String = "R.230116" ' 文件更新日期 update date
    ''' <summary>
    ''' Shared ADODB connection for the program; nothing here opens or closes it.
    ''' </summary>
    Public gCntIDMENU As Adodb.Connection
End Module
