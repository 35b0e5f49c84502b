''' <summary>
''' Stands in for QRDLL.dll, the product's library beside the e-invoice uploader. The menu's
''' e-invoice set-up (cmdInvE_init) and settings list only check that the file is there; nothing
''' in the program calls into it, so it has no members.
''' </summary>
Friend Module QRDLL
End Module
