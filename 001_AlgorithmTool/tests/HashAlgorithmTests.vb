Namespace Algorithm_Tool.Tests
''' <summary>
''' Each hash class gives its check value: the published one where the algorithm is published,
''' else one worked out by hand from the code.
''' </summary>
Public Class HashAlgorithmTests

    ''' <summary>
    ''' Each row gives a class name in Algorithm_Tool.Algorithms, an ASCII input and the expected
    ''' result as uppercase hex without separators. The name must match the class exactly: an
    ''' unknown name makes GetType return Nothing, and CreateInstance then throws.
    ''' </summary>
    <Theory>
    <InlineData("ADLER_16", "123456789", "4BE3")>
    <InlineData("ADLER_32", "123456789", "091E01DE")>
    <InlineData("CHECKSUM_16", "123456789", "01DD")>
    <InlineData("CHECKSUM_32", "123456789", "000001DD")>
    <InlineData("CRC_16", "123456789", "BB3D")>
    <InlineData("CRC_16_CCITT", "123456789", "31C3")>
    <InlineData("CRC_16_CCITT_1D0F", "123456789", "E5CC")>
    <InlineData("CRC_16_CCITT_FFFF", "123456789", "29B1")>
    <InlineData("CRC_24", "123456789", "21CF02")>
    <InlineData("CRC_32", "123456789", "CBF43926")>
    <InlineData("CRC_32_BZIP2", "123456789", "FC891918")>
    <InlineData("CRC_32_JAM", "123456789", "340BC6D9")>
    <InlineData("CRC_32_MPEG2", "123456789", "0376E6E7")>
    <InlineData("MD_5", "123456789", "25A4A81B2F792C43F44F9FB14D58D01B")>
    <InlineData("MURMUR_HASH_2", "123456789", "DCCB0167")>
    <InlineData("MURMUR_HASH_2", "abcdefg", "F9A1CEF3")>
    <InlineData("MURMUR_HASH_2_FFFFFFFF", "123456789", "A1C1E4A4")>
    <InlineData("MURMUR_HASH_2_FFFFFFFF", "abcdefg", "F02294D3")>
    <InlineData("ONE_AT_A_TIME_HASH", "a", "CA2E9442")>
    <InlineData("PJW_HASH_BOOK", "123456789", "0678AEE9")>
    <InlineData("RIPE_MD_160_Managed", "abc", "8EB208F7E05D987A9B044A8E98C6B087F15A0BFC")>
    <InlineData("RS_HASH", "123456789", "704952E9")>
    <InlineData("SDBM_HASH", "123456789", "68A07035")>
    <InlineData("SIZE_HASH_8", "123456789", "09")>
    <InlineData("SIZE_HASH_16", "123456789", "0009")>
    <InlineData("SIZE_HASH_32", "123456789", "00000009")>
    <InlineData("SIZE_HASH_64", "123456789", "0000000000000009")>
    <InlineData("SUM_BSD", "123456789", "D16F")>
    <InlineData("SUM_SYSV", "123456789", "01DD")>
    <InlineData("SUPER_FAST_HASH", "abc", "D2BE198A")>
    <InlineData("SUPER_FAST_HASH", "123456789", "7A93BD40")>
    <InlineData("SUPER_FAST_HASH", "", "00000000")>
    <InlineData("SHA_1", "abc", "A9993E364706816ABA3E25717850C26C9CD0D89D")>
    <InlineData("SHA_1_Cng", "abc", "A9993E364706816ABA3E25717850C26C9CD0D89D")>
    <InlineData("SHA_256", "abc", "BA7816BF8F01CFEA414140DE5DAE2223B00361A396177A9CB410FF61F20015AD")>
    <InlineData("SHA_256_Managed", "abc", "BA7816BF8F01CFEA414140DE5DAE2223B00361A396177A9CB410FF61F20015AD")>
    <InlineData("SHA_256_Cng", "abc", "BA7816BF8F01CFEA414140DE5DAE2223B00361A396177A9CB410FF61F20015AD")>
    <InlineData("SHA_384", "abc", "CB00753F45A35E8BB5A03D699AC65007272C32AB0EDED1631A8B605A43FF5BED8086072BA1E7CC2358BAECA134C825A7")>
    <InlineData("SHA_384_Managed", "abc", "CB00753F45A35E8BB5A03D699AC65007272C32AB0EDED1631A8B605A43FF5BED8086072BA1E7CC2358BAECA134C825A7")>
    <InlineData("SHA_384_Cng", "abc", "CB00753F45A35E8BB5A03D699AC65007272C32AB0EDED1631A8B605A43FF5BED8086072BA1E7CC2358BAECA134C825A7")>
    <InlineData("SHA_512", "abc", "DDAF35A193617ABACC417349AE20413112E6FA4E89A97EA20A9EEEE64B55D39A2192992A274FC1A836BA3C23A3FEEBBD454D4423643CE80E2A9AC94FA54CA49F")>
    <InlineData("SHA_512_Managed", "abc", "DDAF35A193617ABACC417349AE20413112E6FA4E89A97EA20A9EEEE64B55D39A2192992A274FC1A836BA3C23A3FEEBBD454D4423643CE80E2A9AC94FA54CA49F")>
    <InlineData("SHA_512_Cng", "abc", "DDAF35A193617ABACC417349AE20413112E6FA4E89A97EA20A9EEEE64B55D39A2192992A274FC1A836BA3C23A3FEEBBD454D4423643CE80E2A9AC94FA54CA49F")>
    <InlineData("XOR_8", "123456789", "31")>
    <InlineData("XUM_32", "123456789", "CBFD397C")>
    Public Sub ComputeGivesTheCheckValue(ByVal name As String, ByVal input As String, ByVal expected As String)
        ' The type is found by its full name in the assembly that holds Form1. Compute is bound
        ' late, at run time, so each named class needs a public parameterless constructor and a
        ' Compute method that takes a Byte array.
        Dim algorithm As Object = Activator.CreateInstance(GetType(Form1).Assembly.GetType("Algorithm_Tool.Algorithms." & name))
        ' SIZE_HASH_8 and XOR_8 return a single Byte, the others an array.
        Dim result As Object = algorithm.Compute(Text.Encoding.ASCII.GetBytes(input))
        ' A single Byte is wrapped in a one-element array, so every result goes through the same
        ' hex comparison. Any other result is converted to Byte() directly.
        Dim bytes As Byte() = If(TypeOf result Is Byte, New Byte() {result}, result)
        ' BitConverter.ToString gives dashed uppercase pairs such as CB-F4-39-26. The bytes keep
        ' the order Compute returns them in. CRC_32, for example, turns the value CBF43926 into
        ' little-endian bytes 26 39 F4 CB and reverses them, giving CBF43926 here.
        Assert.Equal(expected, BitConverter.ToString(bytes).Replace("-", ""))
    End Sub

    ''' <summary>
    ''' EAChecksum has no Compute method, so it is driven through TransformBlock and GetHashBytes
    ''' instead of the theory above.
    ''' </summary>
    <Fact>
    Public Sub EAChecksumGivesItsValueWithTheDefaultAndACustomTable()
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes("123456789")
        Dim defaultTable As New Algorithms.EAChecksum()
        ' The data is fed in with TransformBlock first, and the result is then read from
        ' GetHashBytes.
        defaultTable.TransformBlock(data)
        Assert.Equal("74527081", BitConverter.ToString(defaultTable.GetHashBytes).Replace("-", ""))

        ' With an all-zero table every lookup is 0, so the register ends as the last four bytes.
        Dim zeroTable As New Algorithms.EAChecksum(New UInt32(1023) {})
        ' The table passed in has 1024 entries, indices 0 to 1023.
        zeroTable.TransformBlock(data)
        ' The last four input bytes, 6789, are 36 37 38 39 hex. Each expected byte is the bitwise
        ' complement of its input byte, in the same order: 36 to C9, 37 to C8, 38 to C7 and 39 to
        ' C6.
        Assert.Equal("C9C8C7C6", BitConverter.ToString(zeroTable.GetHashBytes).Replace("-", ""))
    End Sub

    <Fact>
    Public Sub DR2CRCDependsOnTheData()
        ' The second argument is the byte count, here the whole array. The two inputs differ only
        ' in their first byte, so equal results would mean that byte is ignored. DR2CRC returns a
        ' UInt32, which is why the expected value below is a UI literal.
        Assert.NotEqual(Algorithms.DeadRising2.DR2CRC({1, 0, 0, 0}, 4), Algorithms.DeadRising2.DR2CRC({2, 0, 0, 0}, 4))
        ' Every whole four-byte word counts, read little-endian; the two bytes behind them do not.
        Assert.Equal(&H80B671C0UI, Algorithms.DeadRising2.DR2CRC(Text.Encoding.ASCII.GetBytes("1234567890"), 10))
    End Sub
End Class
End Namespace
