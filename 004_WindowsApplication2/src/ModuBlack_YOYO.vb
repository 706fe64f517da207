''' <summary>
''' The PRL578_YOYO reader's frames end in a CRC-16 (Modbus) over all bytes before it, high byte
''' first.
''' </summary>
Public Module ModuBlack_YOYO

    Private Function Crc16(ByVal frame() As Byte) As UShort
        Dim crc As UShort = &HFFFF
        For i As Integer = 0 To frame.Length - 3
            crc = crc Xor frame(i)
            For bit As Integer = 1 To 8
                If (crc And 1) = 1 Then
                    crc = (crc >> 1) Xor &HA001US
                Else
                    crc >>= 1
                End If
            Next
        Next
        Return crc
    End Function

    Public Function CRCHIGH(ByVal frame() As Byte) As Byte
        Return CByte(Crc16(frame) >> 8)
    End Function

    Public Function CRCLOW(ByVal frame() As Byte) As Byte
        Return CByte(Crc16(frame) And &HFF)
    End Function

    ''' <summary>True when the reply's last two bytes are the CRC of the bytes before them.</summary>
    Public Function ReadInData_CRC_Check(ByVal reply() As Byte) As Boolean
        If reply.Length < 3 Then Return False
        Return reply(reply.Length - 2) = CRCHIGH(reply) AndAlso reply(reply.Length - 1) = CRCLOW(reply)
    End Function
End Module
