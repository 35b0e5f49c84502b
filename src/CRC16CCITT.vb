''' <summary>
''' The CRC of the coin dispenser frames (fmAPMenu.13 DumpCoin): the project's CRC16 of bmCRC,
''' which starts its register at FFFF (NonZero1). ComputeCheckSumBytes gives the two bytes in the
''' order the frame carries them.
''' </summary>
Public Class CRC16CCITT
    Public Enum InitialCRCValue
        NonZero1 = &HFFFF
    End Enum

    Private mInitial As InitialCRCValue

    Public Sub New(ByVal pInitial As InitialCRCValue)
        mInitial = pInitial
    End Sub

    Public Function ComputeCheckSumBytes(ByVal pbData() As Byte) As Byte()
        Return CRC16(pbData)
    End Function
End Class
