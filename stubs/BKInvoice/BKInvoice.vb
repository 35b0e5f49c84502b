''' <summary>
''' Stands in for BKInvoice.exe, the product's invoice program that the POS runs with a check
''' number (BKInvoice.PrintInv) after writing the sale's details to the registry's BK3\BKInvoice.
''' It issues no invoice: it declines, leaving the reason in BK3\BKInvoice\ErrorMsg, where
''' PrintInv reads it, and ends with exit code 1.
''' </summary>
Module BKInvoice

    Function Main(ByVal paArgs() As String) As Integer
        Dim lsCheckNo As String = If(paArgs.Length > 0, paArgs(0), GetSetting("BK3", "BKInvoice", "CheckNo", ""))
        SaveSetting("BK3", "BKInvoice", "ErrorMsg", "發票開立被拒絕(BKInvoice):" & lsCheckNo)
        Console.Error.WriteLine("BKInvoice declined " & lsCheckNo)
        Return 1
    End Function

End Module
