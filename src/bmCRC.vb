' Computes a two-byte checksum over a byte array with a bitwise loop, returning the high byte
' first and the low byte second.
Imports System.Runtime.InteropServices

Module bmCRC
    Private Declare Function RtlMoveMemory Lib "kernel32" ( _
      ByRef dest As Short, _
      ByRef src As Byte, _
      ByVal cb As Integer) As Integer
    Public Function CRC16(ByVal data() As Byte) As Byte()
        Dim GenPoly As Byte = 255
        Dim CRC As Byte = 255
        Dim table As Byte = 5
        Dim high As Byte = 128
        Dim i As Integer
        Dim c As Integer
        ' The two bytes act as one 16-bit register. Each input byte is XORed into the low byte,
        ' then shifted right eight times. An empty array skips the loop and returns the starting
        ' values.
        For c = 0 To UBound(data)
            CRC = CRC Xor data(c)

            For i = 0 To 7 Step 1
                Dim p1 As Byte = GenPoly
                Dim p2 As Byte = CRC

                GenPoly = GenPoly \ 2
                CRC = CRC \ 2

                ' The bit shifted out of the high byte moves into the top of the low byte, so the
                ' pair shifts as a single value.
                If (p1 And &H1) = 1 Then
                    CRC = CRC Or &H80
                End If

                ' The bit that left the low byte decides whether both bytes are XORed with the
                ' constants.
                If (p2 And &H1) = 1 Then
                    GenPoly = GenPoly Xor high
                    CRC = CRC Xor table
                End If
            Next
        Next
        Dim result(0 To 1) As Byte
        result(0) = GenPoly
        result(1) = CRC
        Return result
    End Function
End Module
