Namespace Algorithm_Tool.Algorithms
Public Class DeadRising2

    Public Shared Function DR2CRC(ByVal buf() As Byte, ByVal length As Integer) As UInt32
        Dim v As UInteger
        Dim l As UInteger = 0

        Dim crc As UInteger = 0
        Dim t As UInteger
        ' l is a byte offset that steps one little-endian word at a time; the length Mod 4 bytes
        ' behind the last whole word are left out.
        While length >= l + 4
            crc = BitConverter.ToUInt32(buf, l)
            For j As Integer = 0 To 31
                t = (v >> 31) Xor crc
                v = v << 1

                If t And 1 Then
                    v = v Xor &HEDB88320UI
                End If

                crc = crc >> 1
            Next
            l += 4
        End While

        ' This swaps the byte order of the CRC register v, so &H11223344 is returned as &H44332211.
        Return ((v And 255) << 24 Or (v And &HFF00) << 8 Or (v And &HFF0000) >> 8 Or (v And &HFF000000L) >> 24)

    End Function

End Class
End Namespace
