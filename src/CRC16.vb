''' <summary>
''' The XMODEM CRC: polynomial &amp;H1021, initial value 0, most significant bit first, eight shifts
''' a byte. "123456789" gives &amp;H31C3.
''' </summary>
Module CRC16
    Function CRC16_ccitt(ByVal Buffer() As Byte, ByVal index As Integer, ByVal len As Integer) As UShort
        Dim i As Long
        Dim tmp, crc As Long
        crc = 0
        For i = index To index + len - 1
            tmp = CLng(Buffer(i)) * 256
            crc = crc Xor tmp
            For j As Integer = 0 To 7
                If (crc And &H8000) <> 0 Then
                    crc = ((crc * 2) Xor &H1021) And &HFFFF
                Else
                    crc = (crc * 2) And &HFFFF
                End If
            Next
        Next
        Return CUShort(crc And &HFFFF)
    End Function
End Module
