Imports System.Security.Cryptography

Namespace Algorithm_Tool.Algorithms

#Region "Checksum Algorithms"
    Public Class ADLER_16
        Public Function Compute(bytes As Byte()) As Byte()
            ' Both sums are kept modulo 251, the largest prime below 256. The result is b, then a.
            Dim a As UInt16 = 1
            Dim b As UInt16 = 0

            For Each c As Byte In bytes
                a = (a + c) Mod 251
                b = (b + a) Mod 251
            Next

            bytes = BitConverter.GetBytes(CType((b << 8) Or a, UInt16))
            Array.Reverse(bytes)

            Return bytes
        End Function
    End Class
    Public Class ADLER_32
        Public Function Compute(bytes As Byte()) As Byte()
            Dim a As UInt32 = 1
            Dim b As UInt32 = 0

            For Each c As Byte In bytes
                a = (a + c) Mod 65521
                b = (b + a) Mod 65521
            Next

            bytes = BitConverter.GetBytes((b << 16) Or a)
            Array.Reverse(bytes)

            Return bytes
        End Function
    End Class
    Public Class CHECKSUM_16
        Public Function Compute(bytes As Byte()) As Byte()
            ' The sum wraps around at 2^16.
            Dim sum As UInt16 = 0
            For Each c As Byte In bytes
                sum += c
            Next

            bytes = BitConverter.GetBytes(sum)
            Array.Reverse(bytes)

            Return bytes
        End Function
    End Class
    Public Class CHECKSUM_32
        Public Function Compute(bytes As Byte()) As Byte()
            ' The sum wraps around at 2^32.
            Dim sum As UInt32 = 0
            For Each c As Byte In bytes
                sum += c
            Next

            bytes = BitConverter.GetBytes(sum)
            Array.Reverse(bytes)

            Return bytes
        End Function
    End Class
#End Region

#Region "CRC Algorithms"
    ''' <summary>
    ''' Table-driven CRC of 16 to 32 bits that the CRC classes below share. A reflected CRC takes
    ''' its polynomial in reflected form (&amp;HA001 for &amp;H8005) and shifts right; the others
    ''' shift left. The result has width / 8 bytes, most significant first.
    ''' </summary>
    Public MustInherit Class CRC_BASE
        Private ReadOnly width As Integer
        Private ReadOnly init As UInt32
        Private ReadOnly reflected As Boolean
        Private ReadOnly xorOut As UInt32
        Private ReadOnly mask As UInt32
        Private ReadOnly table(255) As UInt32

        Protected Sub New(width As Integer, poly As UInt32, init As UInt32, reflected As Boolean, xorOut As UInt32)
            Me.width = width
            Me.init = init
            Me.reflected = reflected
            Me.xorOut = xorOut
            mask = &HFFFFFFFFUI >> (32 - width)

            Dim topBit As UInt32 = 1UI << (width - 1)
            For n As Integer = 0 To 255
                Dim r As UInt32
                If reflected Then
                    r = CUInt(n)
                    For k As Integer = 0 To 7
                        r = If((r And 1UI) <> 0, (r >> 1) Xor poly, r >> 1)
                    Next
                Else
                    r = CUInt(n) << (width - 8)
                    For k As Integer = 0 To 7
                        r = If((r And topBit) <> 0, (r << 1) Xor poly, r << 1) And mask
                    Next
                End If
                table(n) = r
            Next
        End Sub

        Public Function Compute(bytes As Byte()) As Byte()
            Dim crc As UInt32 = init

            For Each c As Byte In bytes
                If reflected Then
                    crc = (crc >> 8) Xor table(CInt((crc Xor c) And &HFFUI))
                Else
                    crc = ((crc << 8) Xor table(CInt(((crc >> (width - 8)) Xor c) And &HFFUI))) And mask
                End If
            Next

            bytes = BitConverter.GetBytes(crc Xor xorOut)
            Array.Reverse(bytes)

            Return bytes.Skip(4 - width \ 8).ToArray()
        End Function
    End Class
    ''' <summary>
    ''' CRC-16/ARC: poly &amp;H8005 reflected, init 0.
    ''' </summary>
    Public Class CRC_16
        Inherits CRC_BASE
        Sub New()
            MyBase.New(16, &HA001UI, &H0UI, True, &H0UI)
        End Sub
    End Class
    ''' <summary>
    ''' CRC-16/XMODEM: poly &amp;H1021, init 0.
    ''' </summary>
    Public Class CRC_16_CCITT
        Inherits CRC_BASE
        Sub New()
            MyBase.New(16, &H1021UI, &H0UI, False, &H0UI)
        End Sub
    End Class
    ''' <summary>
    ''' CRC-16/AUG-CCITT: poly &amp;H1021, init &amp;H1D0F.
    ''' </summary>
    Public Class CRC_16_CCITT_1D0F
        Inherits CRC_BASE
        Sub New()
            MyBase.New(16, &H1021UI, &H1D0FUI, False, &H0UI)
        End Sub
    End Class
    ''' <summary>
    ''' CRC-16/CCITT-FALSE: poly &amp;H1021, init &amp;HFFFF.
    ''' </summary>
    Public Class CRC_16_CCITT_FFFF
        Inherits CRC_BASE
        Sub New()
            MyBase.New(16, &H1021UI, &HFFFFUI, False, &H0UI)
        End Sub
    End Class
    ''' <summary>
    ''' CRC-24/OpenPGP: poly &amp;H864CFB, init &amp;HB704CE.
    ''' </summary>
    Public Class CRC_24
        Inherits CRC_BASE
        Sub New()
            MyBase.New(24, &H864CFBUI, &HB704CEUI, False, &H0UI)
        End Sub
    End Class
    ''' <summary>
    ''' CRC-32 as zip computes it: poly &amp;H04C11DB7 reflected, init and final xor &amp;HFFFFFFFF.
    ''' </summary>
    Public Class CRC_32
        Inherits CRC_BASE
        Sub New()
            MyBase.New(32, &HEDB88320UI, &HFFFFFFFFUI, True, &HFFFFFFFFUI)
        End Sub
    End Class
    ''' <summary>
    ''' CRC-32/BZIP2: poly &amp;H04C11DB7 not reflected, init and final xor &amp;HFFFFFFFF.
    ''' </summary>
    Public Class CRC_32_BZIP2
        Inherits CRC_BASE
        Sub New()
            MyBase.New(32, &H4C11DB7UI, &HFFFFFFFFUI, False, &HFFFFFFFFUI)
        End Sub
    End Class
    ''' <summary>
    ''' CRC-32/JAMCRC: CRC_32 without the final xor.
    ''' </summary>
    Public Class CRC_32_JAM
        Inherits CRC_BASE
        Sub New()
            MyBase.New(32, &HEDB88320UI, &HFFFFFFFFUI, True, &H0UI)
        End Sub
    End Class
    ''' <summary>
    ''' CRC-32/MPEG-2: poly &amp;H04C11DB7 not reflected, init &amp;HFFFFFFFF, no final xor.
    ''' </summary>
    Public Class CRC_32_MPEG2
        Inherits CRC_BASE
        Sub New()
            MyBase.New(32, &H4C11DB7UI, &HFFFFFFFFUI, False, &H0UI)
        End Sub
    End Class
#End Region

#Region "MD_5"
    Public Class MD_5
        ''' <summary>
        ''' MD5 digest, always 16 bytes, in standard digest order.
        ''' </summary>
        Private _MD_5 As New MD5CryptoServiceProvider

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _MD_5.ComputeHash(Bytes)
        End Function
    End Class
#End Region

End Namespace
