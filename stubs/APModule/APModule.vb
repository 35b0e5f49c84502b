''' <summary>
''' Stands in for the product's other programs that the menu starts (the 常用作業 modules through
''' MenuProc, AP220, BKPOS01.exe, BKSaveLocal.exe). It is copied into the program folder under each
''' of those names. Started, it appends to APModule.LOG in the work folder (registry
''' SYS\AP7\WorkDir) the name it was started under, its arguments and the SYS\ID values the menu
''' wrote for it (IDMENUCNTSTR without its password, IDMENUTITLE, APID, GrpID, UserID), then ends.
''' </summary>
Module APModule

    Function Main() As Integer
        On Error GoTo ErrorProc
        Dim lsName As String
        Dim lsWorkDir As String
        Dim lsLine As String
        lsName = IO.Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location)
        lsWorkDir = GetSetting("SYS", "AP7", "WorkDir", "").Replace("\"c, IO.Path.DirectorySeparatorChar)
        If lsWorkDir = "" OrElse Not IO.Directory.Exists(lsWorkDir) Then lsWorkDir = Environment.CurrentDirectory
        lsLine = Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & lsName
        lsLine = lsLine & " Args=" & Join(Environment.GetCommandLineArgs().Skip(1).ToArray(), " ")
        For Each lsKey As String In {"IDMENUCNTSTR", "IDMENUTITLE", "APID", "GrpID", "UserID"}
            lsLine = lsLine & " " & lsKey & "=" & HidePwd(GetSetting("SYS", "ID", lsKey, ""))
        Next
        IO.File.AppendAllText(IO.Path.Combine(lsWorkDir, "APModule.LOG"), lsLine & vbCrLf)
        Console.WriteLine(lsLine)
        Return 0
ErrorProc:
        Console.Error.WriteLine(Err.Description)
        Return 1
    End Function

    ' The connection string with the value of PWD= left out.
    Private Function HidePwd(ByVal psCnt As String) As String
        Return Text.RegularExpressions.Regex.Replace(psCnt, "(?i)(PWD|Password)=[^;]*", "$1=***")
    End Function

End Module
