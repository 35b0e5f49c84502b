''' <summary>
''' The D8 contactless card reader, driven through its Windows library dcrf32.dll. The Declares
''' stay as they are: where the library cannot be loaded the call raises, and the caller's own
''' error path runs.
''' </summary>
Public Module bmD8Lib

    ''' <summary>The handle dc_init returned; negative while the reader is not open.</summary>
    Public icdev As Integer = -1
    ''' <summary>The status of the last reader call; 0 is success.</summary>
    Public st As Integer = 0

    ''' <summary>
    ''' int dc_init(int port, long baud): opens the reader on port (0 USB, 100-108 COM1-9) and
    ''' returns its handle, negative on failure.
    ''' </summary>
    Public Declare Function dc_init Lib "dcrf32.dll" (ByVal port As Integer, ByVal baud As Integer) As Integer

    ''' <summary>
    ''' short dc_load_key_hex(HANDLE icdev, unsigned char mode, unsigned char secnr, char *key):
    ''' loads the sector key, given as 12 hex digits, into the reader; 0 on success.
    ''' </summary>
    Public Declare Function dc_load_key_hex Lib "dcrf32.dll" (ByVal icdev As Integer, ByVal mode As Short, ByVal secnr As Short, ByVal key As String) As Short

End Module
