Imports System.Text

''' <summary>
''' ESC/POS command builders for Epson TM receipt and kitchen printers. The BCMD_ functions return
''' the command as a String holding one character (0-255) per byte, as EP_Put and EscP_Text send
''' it; ESC_QRCode_CMD returns the bytes themselves for EscP_Bytes.
''' </summary>
Public Module EPSON_TM

    ''' <summary>Characters 0-255 of pBytes as a string, one character per byte.</summary>
    Private Function ByteStr(ByVal pBytes() As Byte) As String
        Dim sb As New StringBuilder(pBytes.Length)
        For Each b As Byte In pBytes
            sb.Append(ChrW(b))
        Next
        Return sb.ToString
    End Function

    ''' <summary>ESC @: clears the print buffer and resets the printer modes.</summary>
    Public Function BCMD_Reset() As String
        Return ChrW(27) & "@"
    End Function

    ''' <summary>ESC a n: 0 left, 1 centre, 2 right.</summary>
    Public Function BCMD_SetAlign(ByVal pnAlign As Integer) As String
        Return ChrW(27) & "a" & ChrW(pnAlign And 255)
    End Function

    ''' <summary>Double height and double width, for single-byte (ESC !) and Chinese (FS !) text.</summary>
    Public Function BCMD_SetDHDW() As String
        Return ChrW(27) & "!" & ChrW(48) & ChrW(28) & "!" & ChrW(12)
    End Function

    ''' <summary>Sets the print mode of single-byte text (ESC ! pnMode) and of Chinese text (FS ! pnModeC); (0, 0) is normal size.</summary>
    Public Function BCMD_SetSHSW(ByVal pnMode As Integer, ByVal pnModeC As Integer) As String
        Return ChrW(27) & "!" & ChrW(pnMode And 255) & ChrW(28) & "!" & ChrW(pnModeC And 255)
    End Function

    ''' <summary>ESC r n: 0 black, 1 red (two-colour printers).</summary>
    Public Function BCMD_SetColor(ByVal pnColor As Integer) As String
        Return ChrW(27) & "r" & ChrW(pnColor And 255)
    End Function

    ''' <summary>ESC d n: prints the buffer and feeds n lines.</summary>
    Public Function BCMD_Feed(ByVal pnLines As Integer) As String
        Return ChrW(27) & "d" & ChrW(pnLines And 255)
    End Function

    ''' <summary>GS V 66 0: feeds to the cutter and cuts.</summary>
    Public Function BCMD_CutV() As String
        Return ChrW(29) & "V" & ChrW(66) & ChrW(0)
    End Function

    ''' <summary>
    ''' GS ( k: prints psData as a QR code of model pnModel (49 model 1, 50 model 2), with pnSize
    ''' dots per module (1-16) and error correction pnErrLevel (48 L, 49 M, 50 Q, 51 H). The data
    ''' is stored as UTF-8.
    ''' </summary>
    Public Function ESC_QRCode_CMD(ByVal pnModel As Integer, ByVal pnSize As Integer, ByVal pnErrLevel As Integer, ByVal psData As String) As Byte()
        Dim l As New List(Of Byte)
        Dim aData() As Byte = Encoding.UTF8.GetBytes(If(psData, ""))
        Dim n As Integer = aData.Length + 3
        ' Model: GS ( k 4 0 49 65 n1 n2
        l.AddRange(New Byte() {29, 40, 107, 4, 0, 49, 65, CByte(pnModel And 255), 0})
        ' Module size: GS ( k 3 0 49 67 n
        l.AddRange(New Byte() {29, 40, 107, 3, 0, 49, 67, CByte(pnSize And 255)})
        ' Error correction level: GS ( k 3 0 49 69 n
        l.AddRange(New Byte() {29, 40, 107, 3, 0, 49, 69, CByte(pnErrLevel And 255)})
        ' Store the data: GS ( k pL pH 49 80 48 d1...dk
        l.AddRange(New Byte() {29, 40, 107, CByte(n Mod 256), CByte(n \ 256), 49, 80, 48})
        l.AddRange(aData)
        ' Print the stored symbol: GS ( k 3 0 49 81 48
        l.AddRange(New Byte() {29, 40, 107, 3, 0, 49, 81, 48})
        Return l.ToArray
    End Function

    ''' <summary>A QR code of psData (model 2, error level M) with pnSize dots per module, as a byte string.</summary>
    Public Function BCMD_QRCode(ByVal psData As String, ByVal pnSize As Integer) As String
        Return ByteStr(ESC_QRCode_CMD(50, pnSize, 49, psData))
    End Function

End Module
