' Provides a set of byte-array hash, checksum and length functions, each a class whose Compute
' method takes the whole input and returns its digest. The hand-written integer hashes fold bytes
' into a 16- or 32-bit accumulator, then convert it with BitConverter and reverse it, so on
' little-endian hosts the most significant byte comes first. SIZE_HASH_8 and XOR_8 instead return
' a single Byte. The cryptographic classes each hold one framework hash object per instance and
' pass the input to its ComputeHash. Apart from those held objects and the lookup table XUM_32
' builds in its constructor, no class keeps state between calls.
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

Imports System.BitConverter
Imports System.Math
Imports System.Array

Namespace Algorithm_Tool.Algorithms

#Region "Non Cryptographic Hash Algorithms"
    ''' <summary>
    ''' Mixes four-byte words into h with a multiply, xorshift, multiply step, then finishes with an
    ''' xorshift cascade; the default seed is 0.
    ''' </summary>
    Public Class MURMUR_HASH_2
        Public Function Compute(bytes As Byte(), Optional seed As UInt32 = &H0) As Byte()

            Dim m As UInt32 = &H5BD1E995
            Dim r As UInt32 = 24

            Dim length As UInt32 = bytes.Length
            ' Starting from seed Xor length makes inputs of different lengths begin from different
            ' states; seed 0 with a 5-byte input gives h = 5.
            Dim h As UInt32 = seed Xor length
            Dim currentIndex As UInt32 = 0

            Dim k As UInt32

            ' Each pass consumes one block, and length counts the bytes still unread, so after the
            ' loop it is 0 to 3 and currentIndex points at the tail.
            While length >= 4
                ' Bytes are assembled low byte first, so bytes 01 02 03 04 give k = &H04030201
                ' whatever the machine byte order.
                k = bytes(currentIndex + 0) And &HFF
                k = k Or ((bytes(currentIndex + 1) And &HFF) << 8)
                k = k Or ((bytes(currentIndex + 2) And &HFF) << 16)
                k = k Or ((bytes(currentIndex + 3) And &HFF) << 24)

                k *= m
                ' Shifting right by r = 24 folds the top byte of k into its low byte between the
                ' two multiplies.
                k = k Xor (k >> r)
                k *= m

                h *= m
                h = h Xor k

                currentIndex += 4
                length -= 4
            End While

            ' Each of the up to three trailing bytes is mixed in, then h is multiplied once.
            If length >= 3 Then h = h Xor ((bytes(currentIndex + 2) And &HFF) << 16)
            If length >= 2 Then h = h Xor ((bytes(currentIndex + 1) And &HFF) << 8)
            If length >= 1 Then
                h = h Xor (bytes(currentIndex + 0) And &HFF)
                h = h * m
            End If

            ' The final avalanche still runs for empty input, where h is just seed Xor 0.
            h = h Xor (h >> 13)
            h = h * m
            h = h Xor (h >> 15)

            ' GetBytes uses machine order, and the reverse puts the most significant byte first on
            ' little-endian hosts, so &H12345678 becomes 12 34 56 78.
            bytes = GetBytes(h)
            Reverse(bytes)

            Return bytes
        End Function
    End Class
    ''' <summary>
    ''' Matches MURMUR_HASH_2 step for step and differs only in its default seed, so both classes
    ''' return the same bytes when given the same explicit seed.
    ''' </summary>
    Public Class MURMUR_HASH_2_FFFFFFFF
        Public Function Compute(bytes As Byte(), Optional seed As UInt32 = &HFFFFFFFFUI) As Byte()

            Dim m As UInt32 = &H5BD1E995
            Dim r As UInt32 = 24

            Dim length As UInt32 = bytes.Length
            ' With the default seed and a 3-byte input, h starts at &HFFFFFFFC.
            Dim h As UInt32 = seed Xor length
            Dim currentIndex As UInt32 = 0

            Dim k As UInt32

            While length >= 4
                k = bytes(currentIndex + 0) And &HFF
                k = k Or ((bytes(currentIndex + 1) And &HFF) << 8)
                k = k Or ((bytes(currentIndex + 2) And &HFF) << 16)
                k = k Or ((bytes(currentIndex + 3) And &HFF) << 24)

                k *= m
                k = k Xor (k >> r)
                k *= m

                h *= m
                h = h Xor k

                currentIndex += 4
                length -= 4
            End While

            ' Each of the up to three trailing bytes is mixed in, then h is multiplied once.
            If length >= 3 Then h = h Xor ((bytes(currentIndex + 2) And &HFF) << 16)
            If length >= 2 Then h = h Xor ((bytes(currentIndex + 1) And &HFF) << 8)
            If length >= 1 Then
                h = h Xor (bytes(currentIndex + 0) And &HFF)
                h = h * m
            End If

            h = h Xor (h >> 13)
            h = h * m
            h = h Xor (h >> 15)

            bytes = GetBytes(h)
            Reverse(bytes)

            Return bytes
        End Function
    End Class
    ''' <summary>
    ''' Adds each byte, then mixes with a shift-add and an xorshift; three final steps spread the
    ''' last bytes' bits. Empty input stays 0 throughout and returns four zero bytes.
    ''' </summary>
    Public Class ONE_AT_A_TIME_HASH
        Public Function Compute(ByVal bytes As [Byte]()) As [Byte]()

            Dim ulHash As UInt32 = 0

            For Each b As [Byte] In bytes
                ulHash += b
                ulHash += (ulHash << 10)
                ulHash = ulHash Xor (ulHash >> 6)
            Next

            ulHash += (ulHash << 3)
            ulHash = ulHash Xor (ulHash >> 11)
            ulHash += (ulHash << 15)

            bytes = BitConverter.GetBytes(ulHash)
            Array.Reverse(bytes)

            Return bytes
        End Function
    End Class
    Public Class PJW_HASH_BOOK
        Public Function Compute(ByVal bytes As [Byte]()) As [Byte]()

            ' Marshal.SizeOf of a UInt32 is 4, so the width is 32 bits, giving three_quarters =
            ' 24, one_eighth = 4 and highBits = &HF0000000.
            Dim nBitsInUInt As UInt32 = CType(Marshal.SizeOf(UInt32.MaxValue), UInt32) * 8
            Dim three_quarters As UInt32 = CType((nBitsInUInt * 3) / 4, UInt32)
            Dim one_eighth As UInt32 = nBitsInUInt \ 8
            Dim highBits As UInt32 = UInt32.MaxValue << CType((nBitsInUInt - one_eighth), Integer)
            Dim hash As UInt32 = 0
            Dim test As UInt32 = 0

            For Each b As [Byte] In bytes
                ' Each byte is added after shifting the hash left four bits, so the top nibble
                ' starts filling after about seven bytes.
                hash = (hash << CType(one_eighth, Integer)) + b
                test = hash And highBits

                ' When the top nibble is set, it is moved down 24 bits into bits 4 to 7 and then
                ' cleared, so after every byte the hash stays below 2^28.
                If test <> 0 Then
                    hash = ((hash Xor (test >> CType(three_quarters, Integer))) And (Not highBits))
                End If
            Next

            bytes = BitConverter.GetBytes(hash)
            Array.Reverse(bytes)

            Return bytes
        End Function
    End Class

#Region "Managed"
    Public Class RIPE_MD_160_Managed
        ''' <summary>
        ''' Each instance keeps one RIPEMD160Managed object and reuses it on every call; ComputeHash
        ''' returns the 20-byte digest of the whole array.
        ''' </summary>
        Private MD160 As New System.Security.Cryptography.RIPEMD160Managed

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return MD160.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#End Region

#Region "Non Cryptographic Hash Algorithms"
    ''' <summary>
    ''' Multiplies the running hash by a multiplier that grows by a factor of 378551 after each
    ''' byte, so every position is weighted differently; a single byte c returns c because h starts
    ''' at 0.
    ''' </summary>
    Public Class RS_HASH
        Public Function Compute(ByVal bytes As [Byte]()) As [Byte]()
            Dim b As UInteger = 378551
            Dim a As UInteger = 63689

            Dim h As UInteger = 0

            For Each c As [Byte] In bytes
                h = h * a + c
                a = a * b
            Next

            bytes = BitConverter.GetBytes(h)
            Array.Reverse(bytes)

            Return bytes
        End Function
    End Class
    Public Class SDBM_HASH
        'This algorithm was created for sdbm (a public-domain reimplementation of ndbm) database library. 
        'It was found to do well in scrambling bits, causing better distribution of the keys and fewer splits. 
        'It also happens to be a good general hashing function with good distribution.
        Public Function Compute(ByVal bytes As [Byte]()) As [Byte]()

            Dim h As UInteger = 0

            For Each c As [Byte] In bytes
                ' The two shifts minus h equal h * 65599 (64 + 65536 - 1), so each step is h = h *
                ' 65599 + c.
                h = c + (h << 6) + (h << 16) - h
            Next

            bytes = BitConverter.GetBytes(h)
            Array.Reverse(bytes)

            Return bytes
        End Function
    End Class
#End Region

#Region "Size Algorithms"
    Public Class SIZE_HASH_8
        Public Function Compute(bytes As Byte()) As Byte
            Dim Value As Byte = 0
            ' And binds more loosely than +, so this is (0 + length) And &HFF; a 300-byte input
            ' gives 44.
            Value = Value + bytes.Length And &HFF
            Return Value
        End Function
    End Class
    Public Class SIZE_HASH_16
        Public Function Compute(bytes As Byte()) As Byte()
            Dim Value As UInt16 = 0
            ' Keeps the low 16 bits of the length, so 70000 bytes gives 4464, returned as two
            ' bytes with the high byte first on little-endian hosts.
            Value = Value + bytes.Length And &HFFFF
            bytes = BitConverter.GetBytes(Value)
            Array.Reverse(bytes)
            Return bytes
        End Function
    End Class
    Public Class SIZE_HASH_32
        Public Function Compute(bytes As Byte()) As Byte()
            Dim Value As UInt32 = 0
            ' The result is the input length as four bytes, reversed like the other integer
            ' hashes.
            Value = Value + bytes.Length And &HFFFFFFFFFFFFFFFFL
            bytes = BitConverter.GetBytes(Value)
            Array.Reverse(bytes)
            Return bytes
        End Function
    End Class
    Public Class SIZE_HASH_64
        Public Function Compute(bytes As Byte()) As Byte()
            Dim Value As UInt64 = 0
            ' The length is widened to eight bytes, so a 5-byte input returns seven zero bytes
            ' followed by 05 on little-endian hosts.
            Value = Value + bytes.Length And &HFFFFFFFFFFFFFFFFL
            bytes = BitConverter.GetBytes(Value)
            Array.Reverse(bytes)
            Return bytes
        End Function
    End Class
#End Region

#Region "SUM ALGROTHIMS ORIGIN FROM GNU"
    Public Class SUM_BSD
        Public Function Compute(bytes As Byte()) As Byte()
            Dim ret As UInt32 = 0
            For Each b As Byte In bytes
                Dim tmp As UInt32 = ret
                ' Rotates the 16-bit sum right by one bit before adding each byte, then masks it
                ' to 16 bits; bytes 01 02 give 1, which rotates to &H8000, and adding 2 gives
                ' &H8002.
                tmp = (tmp >> 1) + ((tmp And 1) << 15)
                tmp = tmp + b
                tmp = tmp And &HFFFF
                ret = tmp
            Next
            ' ret never exceeds &HFFFF, so the UInt16 conversion keeps the full value and yields
            ' exactly two bytes.
            bytes = BitConverter.GetBytes(CType(ret, UInt16))
            Array.Reverse(bytes)
            Return bytes
        End Function
    End Class
    Public Class SUM_SYSV
        Public Function Compute(ByVal Bytes As Byte()) As Byte()
            Dim s As Object = 0
            For Each B As Byte In Bytes
                ' And binds more loosely than +, so this keeps a running 16-bit sum; bytes FF 02
                ' give &H0101.
                s = s + B And &HFFFF
            Next
            Bytes = BitConverter.GetBytes(CType(s, UInt16))
            ' GetBytes of a UInt16 already yields two bytes, so resizing to 2 leaves them
            ' unchanged.
            Resize(Bytes, 2)
            Reverse(Bytes)
            Return Bytes
        End Function
    End Class
#End Region

#Region "Super Fast"
    Public Class SUPER_FAST_HASH
        Public Function Compute(bytes As Byte()) As Byte()

            Dim len As Integer = bytes.Length
            Dim index As Integer = 0
            Dim hash As UInt32
            Dim tmp As UInt32
            Dim [rem] As Integer

            ' Empty input returns the four-byte value 0, like every other input's four bytes.
            If len = 0 Then
                Return New Byte(3) {}
            End If

            ' The hash starts as the byte count, rem holds the 0 to 3 leftover bytes, and len
            ' becomes the number of whole four-byte blocks; 7 bytes give one block with rem 3.
            hash = Convert.ToUInt32(len)
            [rem] = len And 3
            len = len >> 2

            ' /* Main loop */
            While len > 0

                ' ToUInt16 reads in machine byte order, so on little-endian hosts the low
                ' half-word is bytes index and index+1; the high half-word, shifted left 11,
                ' enters through tmp.
                hash += BitConverter.ToUInt16(bytes, index)
                tmp = (CType(BitConverter.ToUInt16(bytes, index + 2), UInt32) << 11) Xor hash
                hash = (hash << 16) Xor tmp
                hash += (hash >> 11)
                index += 4
                len -= 1
            End While

            ' /* Handle end cases */
            Select Case [rem]

                Case 3
                    ' Three leftover bytes are taken as one half-word followed by the last single
                    ' byte, which is shifted into bit 18 and up.
                    hash += BitConverter.ToUInt16(bytes, index)
                    hash = hash Xor (hash << 16)
                    hash = hash Xor (CType(bytes(index + 2), UInt32) << 18)
                    hash += hash >> 11

                Case 2
                    hash += BitConverter.ToUInt16(bytes, index)
                    hash = hash Xor (hash << 11)
                    hash += hash >> 17

                Case 1
                    ' A single leftover byte is added as a plain value, not as a half-word.
                    hash += bytes(index)
                    hash = hash Xor (hash << 10)
                    hash += hash >> 1
            End Select

            '/* Force "avalanching" of final 127 bits */
            hash = hash Xor (hash << 3)
            hash += hash >> 5
            hash = hash Xor (hash << 4)
            hash += hash >> 17
            hash = hash Xor (hash << 25)
            hash += hash >> 6

            bytes = GetBytes(hash)
            Reverse(bytes)

            Return bytes
        End Function
    End Class
#End Region

#Region "Cryptographic Hash Algorithms"

#Region "SHA_1"
#Region "Non Managed"
    Public Class SHA_1
        ''' <summary>
        ''' The provider is created once per instance and reused; each call returns the 20-byte
        ''' SHA-1 digest of the entire array.
        ''' </summary>
        Private SHA1 As New SHA1CryptoServiceProvider

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return SHA1.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#Region "Managed"
    ''' <summary>
    ''' SHA_1_Cng
    ''' </summary>
    Public Class SHA_1_Cng
        ''' <summary>
        ''' Gives the same 20-byte SHA-1 digest as SHA_1, computed through the CNG implementation.
        ''' </summary>
        Private SHA1 As New SHA1Cng

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return SHA1.ComputeHash(Bytes)
        End Function
    End Class
#End Region
#End Region

#Region "SHA_256"
#Region "Non Managed"
    Public Class SHA_256
        ''' <summary>
        ''' Each call returns the 32-byte SHA-256 digest of the whole array, using the provider held
        ''' by this instance.
        ''' </summary>
        Private _SHA_256 As New SHA256CryptoServiceProvider

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _SHA_256.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#Region "Managed"
    ''' <summary>
    ''' SHA_256_Managed
    ''' </summary>
    Public Class SHA_256_Managed
        ''' <summary>
        ''' Gives the same 32-byte result as SHA_256, computed by the managed implementation.
        ''' </summary>
        Private _SHA_256 As New SHA256Managed

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _SHA_256.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#Region "Cng"
    ''' <summary>
    ''' SHA_256_Cng
    ''' </summary>
    Public Class SHA_256_Cng
        ''' <summary>
        ''' Gives the same 32-byte result as SHA_256, computed through CNG.
        ''' </summary>
        Private _SHA_256 As New SHA256Cng

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _SHA_256.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#End Region

#Region "SHA_384"
#Region "Non Managed"
    Public Class SHA_384
        ''' <summary>
        ''' Each call returns the 48-byte SHA-384 digest of the whole array, using the provider held
        ''' by this instance.
        ''' </summary>
        Private _SHA_384 As New SHA384CryptoServiceProvider()

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _SHA_384.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#Region "Managed"
    ''' <summary>
    ''' SHA_384_Managed
    ''' </summary>
    Public Class SHA_384_Managed
        ''' <summary>
        ''' Gives the same 48-byte result as SHA_384, computed by the managed implementation.
        ''' </summary>
        Private _SHA_384 As New SHA384Managed

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _SHA_384.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#Region "Cng"
    ''' <summary>
    ''' SHA_384_Cng
    ''' </summary>
    Public Class SHA_384_Cng
        ''' <summary>
        ''' Gives the same 48-byte result as SHA_384, computed through CNG.
        ''' </summary>
        Private _SHA_384 As New SHA384Cng

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _SHA_384.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#End Region

#Region "SHA_512"
#Region "Non Managed"
    Public Class SHA_512
        ''' <summary>
        ''' Each call returns the 64-byte SHA-512 digest of the whole array, using the provider held
        ''' by this instance.
        ''' </summary>
        Private _SHA_512 As New SHA512CryptoServiceProvider

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _SHA_512.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#Region "Managed"
    ''' <summary>
    ''' SHA_512_Managed
    ''' </summary>
    Public Class SHA_512_Managed
        ''' <summary>
        ''' Gives the same 64-byte result as SHA_512, computed by the managed implementation.
        ''' </summary>
        Private _SHA_512 As New SHA512Managed

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _SHA_512.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#Region "Cng"
    ''' <summary>
    ''' SHA_512_Cng
    ''' </summary>
    Public Class SHA_512_Cng
        ''' <summary>
        ''' Gives the same 64-byte result as SHA_512, computed through CNG.
        ''' </summary>
        Private _SHA_512 As New SHA512Cng

        Public Function Compute(ByVal Bytes As [Byte]()) As [Byte]()
            Return _SHA_512.ComputeHash(Bytes)
        End Function
    End Class
#End Region

#End Region

#Region "XOR Algorithms"
    Public Class XOR_8
        Public Function Compute(Bytes As Byte()) As Byte
            Dim Value As Byte
            For Each B As Byte In Bytes
                ' Value starts at the Visual Basic default of 0, so empty input returns 0, and
                ' bytes 0F F0 give FF.
                Value = Value Xor B
            Next
            Return Value
        End Function
    End Class
#End Region

#Region "XUM-32"
    Public Class XUM_32
        ''' <summary>
        ''' A 256-entry lookup table, filled once in the constructor and read by every Compute call.
        ''' </summary>
        Private xPLUM_CRC32 As UInt32()
        Private CRC32_POLY As UInt32
        Private crc As UInt32

        Sub New()
            xPLUM_CRC32 = New UInt32(255) {}
            CRC32_POLY = &HEDB88320UI
            crc = &HFFFFFFFFUI
            Dim i As UInt32
            ' Each entry is its index shifted right eight times, with CRC32_POLY xored in whenever
            ' the bit shifted out is 1, which is the usual reflected table-driven CRC-32 setup.
            For r As Integer = 0 To 255
                i = CType(r, UInt32)
                For t As Integer = 0 To 7
                    If (i And 1) <> 0 Then
                        i = (i >> (1)) Xor (CRC32_POLY)
                    Else
                        i = (i >> (1))
                    End If
                Next
                xPLUM_CRC32(r) = i
            Next

        End Sub

        Public Function Compute(bytes As Byte()) As Byte()
            ' Compute keeps its own register and restarts it from &HFFFFFFFF on every call, so
            ' earlier calls never affect the result.
            Dim seed As UInt32 = &HFFFFFFFFUI
            Dim m As UInt32 = 0
            Dim i As UInt32 = 0
            Dim len As Long = 0
            Dim value As UInt32

            Dim tmp As UInt32
            Dim [rem] As UInt32
            Dim ch As Byte

            i = 0
            m = seed
            value = i

            For Each ch In bytes

                ' The table step: the low byte of m xored with the input byte selects an entry,
                ' and m shifts right eight bits.
                m = (m >> 8) Xor (xPLUM_CRC32((m Xor ch) And &HFF))

                ' A second, separate accumulator shifts left four bits, adds the byte, folds the
                ' top nibble down 24 bits and clears it, keeping value below 2^28.
                value = (value << 4) + ch

                [rem] = &HF0000000UI And value
                value = value Xor ([rem] >> 24)
                value = value And (Not [rem])

                i = value
                seed = m
                len += 1
            Next

            ' The length with its 16-bit halves swapped is combined with the complemented CRC and
            ' the second accumulator reduced mod 997; empty input gives 0, and a single byte
            ' contributes &H10000 from the length term.
            tmp = ((len << 16) + (len >> 16))
            tmp = tmp Xor (Not seed)
            tmp = tmp Xor (i Mod 997)

            bytes = BitConverter.GetBytes(tmp)
            Array.Reverse(bytes)

            Return bytes
        End Function

    End Class
#End Region

#End Region

End Namespace
