' Builds a 256-entry lookup table from a 32-bit polynomial and uses it to hash a byte range into
' four big-endian bytes. The constructor's seed becomes the polynomial, and each SetPolynomial
' call rebuilds the table to match it. ComputeHash starts from zero on every call.
Namespace Support
Friend NotInheritable Class Crc32

    Private Sbox() As UInt32 = Nothing

    Private _polynomial As UInt32 = &HEDB88320UI
    Private _currentCrc As UInt32 = &HFFFFFFFFUI

    Public Sub New(ByVal seed As UInt32)

        SetPolynomial(seed)
        GenerateCRCTable()

    End Sub

    Public Function GetPolynomial() As UInt32
        Return _polynomial
    End Function

    Public Sub SetPolynomial(ByVal value As UInt32)

        ' Ensure this value cannot be less than zero or greater than the value of uint.Max 
        If (value > System.UInt32.MaxValue) OrElse (value < 0) Then
            Throw New System.Exception("Parameter 'value' must be between 0 and uint.MaxValue")
        End If

        _polynomial = value
        ' The table follows the polynomial, so a later call rebuilds it.
        GenerateCRCTable()

    End Sub

    Public Function GetCurrentCrc() As UInt32
        Return _currentCrc
    End Function

    Public Sub SetCurrentCrc(ByVal value As UInt32)

        ' Ensure this value cannot be less than zero or greater than the value of uint.Max 
        If (value > System.UInt32.MaxValue) OrElse (value < 0) Then
            Throw New System.Exception("Parameter 'value' must be between 0 and uint.MaxValue")
        End If

        _currentCrc = value
    End Sub

    Private Sub GenerateCRCTable()
        ' The array is reallocated only when absent or not 256 long; otherwise its entries are
        ' overwritten in place.
        If (Sbox Is Nothing) OrElse (Sbox.Length <> &H100) Then
            Sbox = New UInt32(255) {}
        End If

        Dim tabVal As UInt32 = 0
        Dim i As UInt32 = &H0
        Dim j As SByte
        ' Each entry is its index shifted right eight times, XORing in the polynomial whenever the
        ' bit shifted out is 1.
        While i <= Sbox.Length - 1
            tabVal = i
            j = 8

            While j >= 1
                If (tabVal And 1) = 1 Then
                    tabVal = ((tabVal >> 1) Xor GetPolynomial())
                Else
                    tabVal >>= 1
                End If
                j -= 1
            End While
            Sbox(i) = tabVal
            i += 1
        End While
    End Sub

    Public Function ComputeHash(buffer As Byte(), index As Integer, count As Integer) As Byte()

        Dim rHash, a As UInt32
        rHash = 0
        Dim i As Integer = index
        ' The loop runs from index to count - 1, so count is an exclusive end position, not a
        ' length measured from index.
        While i <= (count - 1)
            a = buffer(i)
            Dim t1 As UInt32 = (rHash >> 24)
            Dim t2 As UInt32 = (rHash << 8)
            Dim t3 As UInt32 = (a Xor t1)

            ' Shifting left by two and dividing by four gives back t3 (at most 255), so the index
            ' is the byte XOR the top byte: rHash &H12345678 with byte &H9A gives Sbox(&H88) Xor
            ' &H34567800.
            rHash = t3 << 2 And &H3FFFFF
            a = Sbox(rHash / 4)
            rHash = (a Xor t2)

            i += 1
        End While

        ' Reversing the little-endian bytes yields big-endian order: &H11223344 becomes 11 22 33
        ' 44.
        buffer = BitConverter.GetBytes(rHash)
        Array.Reverse(buffer)

        Return buffer
    End Function

    Public Function ComputeHash(buffer As Byte(), count As UInt32) As Byte()
        Return ComputeHash(buffer, &H0, CInt(count))
    End Function

    Public Function ComputeHash(buffer As Byte()) As Byte()
        Return ComputeHash(buffer, &H0, buffer.Length)
    End Function

End Class
End Namespace
