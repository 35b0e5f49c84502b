''' <summary>
''' Stands in for BKPrintInv.exe, the product's invoice reprint program that the sales query
''' (fmOPQuery) starts with an invoice number for an invoice printer other than the T70E2. It
''' records the number it was given in BKPrintInv.LOG in the work folder (registry
''' SYS\AP7\WorkDir), then ends.
''' </summary>
Module BKPrintInv

    Function Main(ByVal paArgs() As String) As Integer
        Dim lsDir As String = Replace(GetSetting("SYS", "AP7", "WorkDir", ""), "\", Path.DirectorySeparatorChar)
        If lsDir = "" OrElse Not Directory.Exists(lsDir) Then lsDir = Environment.CurrentDirectory
        File.AppendAllText(Path.Combine(lsDir, "BKPrintInv.LOG"), Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & Join(paArgs, " ") & vbCrLf)
        Return 0
    End Function

End Module
