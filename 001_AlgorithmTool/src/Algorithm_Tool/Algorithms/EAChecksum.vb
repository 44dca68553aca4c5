Namespace Algorithm_Tool.Algorithms

    ''' <summary>
    ''' Frostbite EA Checksum
    ''' </summary>
    Public Class EAChecksum

#Region " Hash Variables "
        ''' <summary>
        ''' m_Register is the running 32-bit register that every byte is folded into. m_State only
        ''' ever receives the last value read through GetHash.
        ''' </summary>
        Private m_FirstBlockCached As Boolean = False, m_Register As UInt32 = 0, m_State As UInt32 = 0
        ''' <summary>
        ''' This zeroed array is replaced by the default table in the constructor, so lookups never
        ''' run against it.
        ''' </summary>
        Private m_CurrentTable(1023) As UInt32
#End Region

#Region " Default Hash Table "
        ''' <summary>
        ''' Each entry is used as one byte, and Lookup reads them four at a time. The 1024 entries
        ''' therefore act as 256 big-endian 32-bit words. The CurrentTable setter never clears this
        ''' array.
        ''' </summary>
        ReadOnly m_DefaultTable() As UInt32 = {
            &H0UI, &H0UI, &H0UI, &H0UI, &H4UI, &HC1UI, &H1DUI, &HB7UI, &H9UI, &H82UI, &H3BUI, &H6EUI, &HDUI, &H43UI, &H26UI, &HD9UI,
            &H13UI, &H4UI, &H76UI, &HDCUI, &H17UI, &HC5UI, &H6BUI, &H6BUI, &H1AUI, &H86UI, &H4DUI, &HB2UI, &H1EUI, &H47UI, &H50UI, &H5UI,
            &H26UI, &H8UI, &HEDUI, &HB8UI, &H22UI, &HC9UI, &HF0UI, &HFUI, &H2FUI, &H8AUI, &HD6UI, &HD6UI, &H2BUI, &H4BUI, &HCBUI, &H61UI,
            &H35UI, &HCUI, &H9BUI, &H64UI, &H31UI, &HCDUI, &H86UI, &HD3UI, &H3CUI, &H8EUI, &HA0UI, &HAUI, &H38UI, &H4FUI, &HBDUI, &HBDUI,
            &H4CUI, &H11UI, &HDBUI, &H70UI, &H48UI, &HD0UI, &HC6UI, &HC7UI, &H45UI, &H93UI, &HE0UI, &H1EUI, &H41UI, &H52UI, &HFDUI, &HA9UI,
            &H5FUI, &H15UI, &HADUI, &HACUI, &H5BUI, &HD4UI, &HB0UI, &H1BUI, &H56UI, &H97UI, &H96UI, &HC2UI, &H52UI, &H56UI, &H8BUI, &H75UI,
            &H6AUI, &H19UI, &H36UI, &HC8UI, &H6EUI, &HD8UI, &H2BUI, &H7FUI, &H63UI, &H9BUI, &HDUI, &HA6UI, &H67UI, &H5AUI, &H10UI, &H11UI,
            &H79UI, &H1DUI, &H40UI, &H14UI, &H7DUI, &HDCUI, &H5DUI, &HA3UI, &H70UI, &H9FUI, &H7BUI, &H7AUI, &H74UI, &H5EUI, &H66UI, &HCDUI,
            &H98UI, &H23UI, &HB6UI, &HE0UI, &H9CUI, &HE2UI, &HABUI, &H57UI, &H91UI, &HA1UI, &H8DUI, &H8EUI, &H95UI, &H60UI, &H90UI, &H39UI,
            &H8BUI, &H27UI, &HC0UI, &H3CUI, &H8FUI, &HE6UI, &HDDUI, &H8BUI, &H82UI, &HA5UI, &HFBUI, &H52UI, &H86UI, &H64UI, &HE6UI, &HE5UI,
            &HBEUI, &H2BUI, &H5BUI, &H58UI, &HBAUI, &HEAUI, &H46UI, &HEFUI, &HB7UI, &HA9UI, &H60UI, &H36UI, &HB3UI, &H68UI, &H7DUI, &H81UI,
            &HADUI, &H2FUI, &H2DUI, &H84UI, &HA9UI, &HEEUI, &H30UI, &H33UI, &HA4UI, &HADUI, &H16UI, &HEAUI, &HA0UI, &H6CUI, &HBUI, &H5DUI,
            &HD4UI, &H32UI, &H6DUI, &H90UI, &HD0UI, &HF3UI, &H70UI, &H27UI, &HDDUI, &HB0UI, &H56UI, &HFEUI, &HD9UI, &H71UI, &H4BUI, &H49UI,
            &HC7UI, &H36UI, &H1BUI, &H4CUI, &HC3UI, &HF7UI, &H6UI, &HFBUI, &HCEUI, &HB4UI, &H20UI, &H22UI, &HCAUI, &H75UI, &H3DUI, &H95UI,
            &HF2UI, &H3AUI, &H80UI, &H28UI, &HF6UI, &HFBUI, &H9DUI, &H9FUI, &HFBUI, &HB8UI, &HBBUI, &H46UI, &HFFUI, &H79UI, &HA6UI, &HF1UI,
            &HE1UI, &H3EUI, &HF6UI, &HF4UI, &HE5UI, &HFFUI, &HEBUI, &H43UI, &HE8UI, &HBCUI, &HCDUI, &H9AUI, &HECUI, &H7DUI, &HD0UI, &H2DUI,
            &H34UI, &H86UI, &H70UI, &H77UI, &H30UI, &H47UI, &H6DUI, &HC0UI, &H3DUI, &H4UI, &H4BUI, &H19UI, &H39UI, &HC5UI, &H56UI, &HAEUI,
            &H27UI, &H82UI, &H6UI, &HABUI, &H23UI, &H43UI, &H1BUI, &H1CUI, &H2EUI, &H0UI, &H3DUI, &HC5UI, &H2AUI, &HC1UI, &H20UI, &H72UI,
            &H12UI, &H8EUI, &H9DUI, &HCFUI, &H16UI, &H4FUI, &H80UI, &H78UI, &H1BUI, &HCUI, &HA6UI, &HA1UI, &H1FUI, &HCDUI, &HBBUI, &H16UI,
            &H1UI, &H8AUI, &HEBUI, &H13UI, &H5UI, &H4BUI, &HF6UI, &HA4UI, &H8UI, &H8UI, &HD0UI, &H7DUI, &HCUI, &HC9UI, &HCDUI, &HCAUI,
            &H78UI, &H97UI, &HABUI, &H7UI, &H7CUI, &H56UI, &HB6UI, &HB0UI, &H71UI, &H15UI, &H90UI, &H69UI, &H75UI, &HD4UI, &H8DUI, &HDEUI,
            &H6BUI, &H93UI, &HDDUI, &HDBUI, &H6FUI, &H52UI, &HC0UI, &H6CUI, &H62UI, &H11UI, &HE6UI, &HB5UI, &H66UI, &HD0UI, &HFBUI, &H2UI,
            &H5EUI, &H9FUI, &H46UI, &HBFUI, &H5AUI, &H5EUI, &H5BUI, &H8UI, &H57UI, &H1DUI, &H7DUI, &HD1UI, &H53UI, &HDCUI, &H60UI, &H66UI,
            &H4DUI, &H9BUI, &H30UI, &H63UI, &H49UI, &H5AUI, &H2DUI, &HD4UI, &H44UI, &H19UI, &HBUI, &HDUI, &H40UI, &HD8UI, &H16UI, &HBAUI,
            &HACUI, &HA5UI, &HC6UI, &H97UI, &HA8UI, &H64UI, &HDBUI, &H20UI, &HA5UI, &H27UI, &HFDUI, &HF9UI, &HA1UI, &HE6UI, &HE0UI, &H4EUI,
            &HBFUI, &HA1UI, &HB0UI, &H4BUI, &HBBUI, &H60UI, &HADUI, &HFCUI, &HB6UI, &H23UI, &H8BUI, &H25UI, &HB2UI, &HE2UI, &H96UI, &H92UI,
            &H8AUI, &HADUI, &H2BUI, &H2FUI, &H8EUI, &H6CUI, &H36UI, &H98UI, &H83UI, &H2FUI, &H10UI, &H41UI, &H87UI, &HEEUI, &HDUI, &HF6UI,
            &H99UI, &HA9UI, &H5DUI, &HF3UI, &H9DUI, &H68UI, &H40UI, &H44UI, &H90UI, &H2BUI, &H66UI, &H9DUI, &H94UI, &HEAUI, &H7BUI, &H2AUI,
            &HE0UI, &HB4UI, &H1DUI, &HE7UI, &HE4UI, &H75UI, &H0UI, &H50UI, &HE9UI, &H36UI, &H26UI, &H89UI, &HEDUI, &HF7UI, &H3BUI, &H3EUI,
            &HF3UI, &HB0UI, &H6BUI, &H3BUI, &HF7UI, &H71UI, &H76UI, &H8CUI, &HFAUI, &H32UI, &H50UI, &H55UI, &HFEUI, &HF3UI, &H4DUI, &HE2UI,
            &HC6UI, &HBCUI, &HF0UI, &H5FUI, &HC2UI, &H7DUI, &HEDUI, &HE8UI, &HCFUI, &H3EUI, &HCBUI, &H31UI, &HCBUI, &HFFUI, &HD6UI, &H86UI,
            &HD5UI, &HB8UI, &H86UI, &H83UI, &HD1UI, &H79UI, &H9BUI, &H34UI, &HDCUI, &H3AUI, &HBDUI, &HEDUI, &HD8UI, &HFBUI, &HA0UI, &H5AUI,
            &H69UI, &HCUI, &HE0UI, &HEEUI, &H6DUI, &HCDUI, &HFDUI, &H59UI, &H60UI, &H8EUI, &HDBUI, &H80UI, &H64UI, &H4FUI, &HC6UI, &H37UI,
            &H7AUI, &H8UI, &H96UI, &H32UI, &H7EUI, &HC9UI, &H8BUI, &H85UI, &H73UI, &H8AUI, &HADUI, &H5CUI, &H77UI, &H4BUI, &HB0UI, &HEBUI,
            &H4FUI, &H4UI, &HDUI, &H56UI, &H4BUI, &HC5UI, &H10UI, &HE1UI, &H46UI, &H86UI, &H36UI, &H38UI, &H42UI, &H47UI, &H2BUI, &H8FUI,
            &H5CUI, &H0UI, &H7BUI, &H8AUI, &H58UI, &HC1UI, &H66UI, &H3DUI, &H55UI, &H82UI, &H40UI, &HE4UI, &H51UI, &H43UI, &H5DUI, &H53UI,
            &H25UI, &H1DUI, &H3BUI, &H9EUI, &H21UI, &HDCUI, &H26UI, &H29UI, &H2CUI, &H9FUI, &H0UI, &HF0UI, &H28UI, &H5EUI, &H1DUI, &H47UI,
            &H36UI, &H19UI, &H4DUI, &H42UI, &H32UI, &HD8UI, &H50UI, &HF5UI, &H3FUI, &H9BUI, &H76UI, &H2CUI, &H3BUI, &H5AUI, &H6BUI, &H9BUI,
            &H3UI, &H15UI, &HD6UI, &H26UI, &H7UI, &HD4UI, &HCBUI, &H91UI, &HAUI, &H97UI, &HEDUI, &H48UI, &HEUI, &H56UI, &HF0UI, &HFFUI,
            &H10UI, &H11UI, &HA0UI, &HFAUI, &H14UI, &HD0UI, &HBDUI, &H4DUI, &H19UI, &H93UI, &H9BUI, &H94UI, &H1DUI, &H52UI, &H86UI, &H23UI,
            &HF1UI, &H2FUI, &H56UI, &HEUI, &HF5UI, &HEEUI, &H4BUI, &HB9UI, &HF8UI, &HADUI, &H6DUI, &H60UI, &HFCUI, &H6CUI, &H70UI, &HD7UI,
            &HE2UI, &H2BUI, &H20UI, &HD2UI, &HE6UI, &HEAUI, &H3DUI, &H65UI, &HEBUI, &HA9UI, &H1BUI, &HBCUI, &HEFUI, &H68UI, &H6UI, &HBUI,
            &HD7UI, &H27UI, &HBBUI, &HB6UI, &HD3UI, &HE6UI, &HA6UI, &H1UI, &HDEUI, &HA5UI, &H80UI, &HD8UI, &HDAUI, &H64UI, &H9DUI, &H6FUI,
            &HC4UI, &H23UI, &HCDUI, &H6AUI, &HC0UI, &HE2UI, &HD0UI, &HDDUI, &HCDUI, &HA1UI, &HF6UI, &H4UI, &HC9UI, &H60UI, &HEBUI, &HB3UI,
            &HBDUI, &H3EUI, &H8DUI, &H7EUI, &HB9UI, &HFFUI, &H90UI, &HC9UI, &HB4UI, &HBCUI, &HB6UI, &H10UI, &HB0UI, &H7DUI, &HABUI, &HA7UI,
            &HAEUI, &H3AUI, &HFBUI, &HA2UI, &HAAUI, &HFBUI, &HE6UI, &H15UI, &HA7UI, &HB8UI, &HC0UI, &HCCUI, &HA3UI, &H79UI, &HDDUI, &H7BUI,
            &H9BUI, &H36UI, &H60UI, &HC6UI, &H9FUI, &HF7UI, &H7DUI, &H71UI, &H92UI, &HB4UI, &H5BUI, &HA8UI, &H96UI, &H75UI, &H46UI, &H1FUI,
            &H88UI, &H32UI, &H16UI, &H1AUI, &H8CUI, &HF3UI, &HBUI, &HADUI, &H81UI, &HB0UI, &H2DUI, &H74UI, &H85UI, &H71UI, &H30UI, &HC3UI,
            &H5DUI, &H8AUI, &H90UI, &H99UI, &H59UI, &H4BUI, &H8DUI, &H2EUI, &H54UI, &H8UI, &HABUI, &HF7UI, &H50UI, &HC9UI, &HB6UI, &H40UI,
            &H4EUI, &H8EUI, &HE6UI, &H45UI, &H4AUI, &H4FUI, &HFBUI, &HF2UI, &H47UI, &HCUI, &HDDUI, &H2BUI, &H43UI, &HCDUI, &HC0UI, &H9CUI,
            &H7BUI, &H82UI, &H7DUI, &H21UI, &H7FUI, &H43UI, &H60UI, &H96UI, &H72UI, &H0UI, &H46UI, &H4FUI, &H76UI, &HC1UI, &H5BUI, &HF8UI,
            &H68UI, &H86UI, &HBUI, &HFDUI, &H6CUI, &H47UI, &H16UI, &H4AUI, &H61UI, &H4UI, &H30UI, &H93UI, &H65UI, &HC5UI, &H2DUI, &H24UI,
            &H11UI, &H9BUI, &H4BUI, &HE9UI, &H15UI, &H5AUI, &H56UI, &H5EUI, &H18UI, &H19UI, &H70UI, &H87UI, &H1CUI, &HD8UI, &H6DUI, &H30UI,
            &H2UI, &H9FUI, &H3DUI, &H35UI, &H6UI, &H5EUI, &H20UI, &H82UI, &HBUI, &H1DUI, &H6UI, &H5BUI, &HFUI, &HDCUI, &H1BUI, &HECUI,
            &H37UI, &H93UI, &HA6UI, &H51UI, &H33UI, &H52UI, &HBBUI, &HE6UI, &H3EUI, &H11UI, &H9DUI, &H3FUI, &H3AUI, &HD0UI, &H80UI, &H88UI,
            &H24UI, &H97UI, &HD0UI, &H8DUI, &H20UI, &H56UI, &HCDUI, &H3AUI, &H2DUI, &H15UI, &HEBUI, &HE3UI, &H29UI, &HD4UI, &HF6UI, &H54UI,
            &HC5UI, &HA9UI, &H26UI, &H79UI, &HC1UI, &H68UI, &H3BUI, &HCEUI, &HCCUI, &H2BUI, &H1DUI, &H17UI, &HC8UI, &HEAUI, &H0UI, &HA0UI,
            &HD6UI, &HADUI, &H50UI, &HA5UI, &HD2UI, &H6CUI, &H4DUI, &H12UI, &HDFUI, &H2FUI, &H6BUI, &HCBUI, &HDBUI, &HEEUI, &H76UI, &H7CUI,
            &HE3UI, &HA1UI, &HCBUI, &HC1UI, &HE7UI, &H60UI, &HD6UI, &H76UI, &HEAUI, &H23UI, &HF0UI, &HAFUI, &HEEUI, &HE2UI, &HEDUI, &H18UI,
            &HF0UI, &HA5UI, &HBDUI, &H1DUI, &HF4UI, &H64UI, &HA0UI, &HAAUI, &HF9UI, &H27UI, &H86UI, &H73UI, &HFDUI, &HE6UI, &H9BUI, &HC4UI,
            &H89UI, &HB8UI, &HFDUI, &H9UI, &H8DUI, &H79UI, &HE0UI, &HBEUI, &H80UI, &H3AUI, &HC6UI, &H67UI, &H84UI, &HFBUI, &HDBUI, &HD0UI,
            &H9AUI, &HBCUI, &H8BUI, &HD5UI, &H9EUI, &H7DUI, &H96UI, &H62UI, &H93UI, &H3EUI, &HB0UI, &HBBUI, &H97UI, &HFFUI, &HADUI, &HCUI,
            &HAFUI, &HB0UI, &H10UI, &HB1UI, &HABUI, &H71UI, &HDUI, &H6UI, &HA6UI, &H32UI, &H2BUI, &HDFUI, &HA2UI, &HF3UI, &H36UI, &H68UI,
            &HBCUI, &HB4UI, &H66UI, &H6DUI, &HB8UI, &H75UI, &H7BUI, &HDAUI, &HB5UI, &H36UI, &H5DUI, &H3UI, &HB1UI, &HF7UI, &H40UI, &HB4UI
            }
#End Region

#Region " Exceptions "
        ''' <summary>
        ''' These are Shared, so every throw from every instance reuses the same Exception object.
        ''' </summary>
        Private Shared ShortDataException As New Exception("Call TransformFinalBlock Instead")
        Private Shared ShortLengthException As New Exception("Data length Is < 4")
        Private Shared TableSizeException As New Exception("Invalid amount Of Table Entries")
#End Region

#Region " Constructors "
        ''' <summary>
        ''' New Instance Of EA Checksum Class
        ''' </summary>
        Sub New()
            ' The default table and a zeroed state are installed before any custom table can be
            ' set.
            Reset()
        End Sub

        ''' <summary>
        ''' New Instance Of EA Checksum Class With Selected Hash Table
        ''' </summary>
        ''' <param name="CustomTable">1024 Long Custom Hash Table</param>
        Sub New(ByVal CustomTable() As UInt32)
            ' Running the default constructor first means the setter below replaces the default
            ' table, which it never clears.
            Me.New()
            CurrentTable = CustomTable
        End Sub
#End Region

#Region " Settings "
        ''' <summary>
        ''' Gets if The First 4 Bytes Were Cached To The Running State
        ''' </summary>
        Public ReadOnly Property FirstBlockCached() As Boolean
            Get
                Return m_FirstBlockCached
            End Get
        End Property

        ''' <summary>
        ''' Gets or Sets The Current Hash Table Used To Calculate The Hash
        ''' </summary>
        Public Property CurrentTable() As UInt32()
            Get
                Return m_CurrentTable
            End Get
            Set(ByVal value() As UInt32)
                ' Anything but exactly 1024 entries is rejected. Lookup can index up to &H3FC + 3
                ' = 1023.
                If value.Length <> &H400 Then Throw TableSizeException
                ' A previously supplied custom array is zeroed in place when it is replaced. A
                ' caller must not reuse that array after passing a different table or calling
                ' Reset.
                If m_CurrentTable IsNot value AndAlso m_CurrentTable IsNot m_DefaultTable Then Array.Clear(m_CurrentTable, 0, &H400)
                m_CurrentTable = value
            End Set
        End Property

        ''' <summary>
        ''' Rotation Direction
        ''' </summary>
        Private Enum RotationDirection As Integer
            Right = 0
            Left = 1
        End Enum
#End Region

#Region " Shifting Functions "
        ''' <summary>
        ''' Caches First 4 Bytes Into The Running State
        ''' </summary>
        ''' <param name="Data">First 4 Bytes Of Data</param>
        Private Sub CacheFirstBlock(ByVal Data() As Byte)
            ' Only the first block is cached. Every later block goes through the loop byte by
            ' byte, so input may be split across calls at any point after the first 4 bytes.
            If m_FirstBlockCached Then Exit Sub

            'Cache First 4 Bytes
            Dim res As UInt32 = rotate32(Data(0), 8, RotationDirection.Left) Or rotate32(Data(1), &H10, RotationDirection.Left)
            res = res Or rotate32(Data(2), 8, RotationDirection.Right)
            ' res is the first four bytes read big-endian, and the register starts at its
            ' complement. For example, bytes 01 02 03 04 give &H01020304 and a register of
            ' &HFEFDFCFB.
            m_Register = Not (res Or Data(3))
            m_FirstBlockCached = True
        End Sub

        ''' <summary>
        ''' Transforms A Data Block
        ''' </summary>
        ''' <param name="Data">Data To Digest</param>
        Public Sub TransformBlock(ByVal Data() As Byte)
            ' Data.Length is read here, so Nothing throws a NullReferenceException instead of
            ' being skipped.
            TransformBlock(Data, Data.Length)
        End Sub

        ''' <summary>
        ''' Transforms A Data Block
        ''' </summary>
        ''' <param name="Data">Data To Digest</param>
        ''' <param name="Length">Length To Use (Fast Processing Only)</param>
        Public Sub TransformBlock(ByVal Data() As Byte, ByVal Length As UInt64)
            ' The 4-byte minimum applies only until the first block is cached. Later blocks may be
            ' any length, including empty.
            If Not m_FirstBlockCached Then
                If Data.Length < 4 Then Throw ShortDataException
                If Length < 4 Then Throw ShortLengthException
            End If
            TransformBlockDirect(Data, Length)
        End Sub

        ''' <summary>
        ''' Transforms The Final Block And Returns The Hash If Data Needs To Digested Again
        ''' </summary>
        Public Function TransformFinalBlock() As UInt32
            ' This only reads the hash, and the register is left as it is. More data can still
            ' follow, or Reset starts a new computation.
            Return GetHash
        End Function

        ''' <summary>
        ''' Transforms The Final Block And Returns The Hash If Data Needs To Digested Again
        ''' </summary>
        ''' <param name="Data">Data To Digest</param>
        Public Function TransformFinalBlock(ByVal Data() As Byte) As UInt32
            Return TransformFinalBlock(Data, Data.Length)
        End Function

        ''' <summary>
        ''' Transforms The Final Block And Returns The Hash If Data Needs To Digested Again
        ''' </summary>
        ''' <param name="Data">Data To Digest</param>
        ''' <param name="Length">Length Of Buffer To Fast Compute</param>
        Public Function TransformFinalBlock(ByVal Data() As Byte, ByVal Length As UInt64) As UInt32
            If Not m_FirstBlockCached Then
                If Data.Length < 4 Then Throw ShortDataException
                If Length < 4 Then Throw ShortLengthException
            End If
            TransformBlockDirect(Data, Length)
            ' Nothing is reset here. Hashing another file on this instance needs Reset first, or
            ' the new data continues the old state.
            Return GetHash
        End Function

        ''' <summary>
        ''' Computes Hash Directly
        ''' </summary>
        ''' <param name="Data">Data To Compute</param>
        ''' <param name="Length">Length Of Data To Compute</param>
        Private Sub TransformBlockDirect(ByVal Data() As Byte, ByVal Length As UInt64)
            If Data Is Nothing Then Exit Sub
            If Data.Length = 0 Then Exit Sub
            ' This guard is needed because Length - 1 below would wrap to UInt64.MaxValue for a
            ' zero Length.
            If Length = 0 Then Exit Sub

            'Loop
            Dim i As UInt64 = 0
            If Not m_FirstBlockCached Then
                CacheFirstBlock(Data)
                i = 4
            End If
            ' j becomes the register's top byte times four, so it always lands in 0..&H3FC. For
            ' example, register &HFEFDFCFB gives &H3F8.
            Dim j As UInt32
            ' When the first call is exactly 4 bytes long, i starts at 4 and the loop body never
            ' runs.
            While i <= Length - 1
                'Shuffle Bytes
                j = (rotate32(m_Register, 10, RotationDirection.Right) And &H3FC)
                ' j must be taken before this shift, because the shift discards the top byte it
                ' was built from.
                m_Register = m_Register << 8
                ' A Length larger than Data.Length throws an IndexOutOfRangeException here. CInt
                ' also throws for an index above Int32.MaxValue.
                m_Register = m_Register Or Data(CInt(i))
                j = Lookup(j)
                m_Register = m_Register Xor j
                i += 1UL
            End While
        End Sub
#End Region

#Region " Extra Lookup Functions "
        ''' <summary>
        ''' Rotates Bits A Specified Amount Of Times
        ''' </summary>
        ''' <param name="Block">32Bit Value To Rotate</param>
        ''' <param name="Times">Rotation Length</param>
        ''' <param name="Direction">Direction To Rotate, Left or Right</param>
        ''' <returns>Rotated Block</returns>
        Private Function rotate32(ByVal Block As UInt32, ByVal Times As UInt32, ByVal Direction As RotationDirection) As UInt32
            ' Times is kept in 0..31. When it is 0, VB also masks the shift by 32 down to 0, so
            ' Block comes back unchanged. With Left, a byte shifted by 8 ends up in bits 24..31.
            ' With Right, a byte shifted by 8 ends up in bits 8..15.
            Times = Times And &H1F

            'Rotate left or rotate right
            If Direction = RotationDirection.Right Then
                'Right Bitshift
                Block = Block >> (32 - Times) Or Block << Times
            Else
                'Left Bitshift
                Block = (Block << (32 - Times)) Or (Block >> Times)
            End If

            Return Block
        End Function

        ''' <summary>
        ''' Gets The Hash Value From The Specified State
        ''' </summary>
        ''' <param name="State">State Value to Extract</param>
        Private Function Lookup(ByVal State As UInt32) As UInt32
            Dim buf(3) As Byte
            For i As Byte = 0 To 3
                ' Every table entry must be 0..255 because each one is narrowed with CByte.
                buf(i) = CByte(CurrentTable(State + i))
            Next

            'Reverse Bytes And Convert To UInt32
            Array.Reverse(buf)
            ' On a little-endian machine, reversing first makes the four entries read big-endian.
            ' For example, &HAA, &HBB, &HCC, &HDD give &HAABBCCDD.
            Return BitConverter.ToUInt32(buf, 0)
        End Function
#End Region

#Region " Public Functions "
        ''' <summary>
        ''' Gets The Fast Computed Hash Value From The Accumulated Buffer
        ''' </summary>
        Public ReadOnly Property GetHash() As UInt32
            Get
                ' This is the complement of the register. Reading it leaves m_Register untouched, so
                ' repeated reads return the same value.
                m_State = Not m_Register
                Return m_State
            End Get
        End Property

        ''' <summary>
        ''' Gets The Fast Computed Hash Value From The Accumulated Buffer As Bytes
        ''' </summary>
        Public ReadOnly Property GetHashBytes() As Byte()
            Get
                Dim res As Byte() = BitConverter.GetBytes(GetHash)
                ' On a little-endian machine this yields big-endian bytes, so &H12345678 becomes
                ' 12 34 56 78.
                Array.Reverse(res)
                Return res
            End Get
        End Property

        ''' <summary>
        ''' Resets The Transformation Variables With Default EA Seed Values
        ''' </summary>
        Public Sub Reset()
            ' If a custom table is active, switching back to the default zeroes that custom array
            ' through the setter.
            Reset(m_DefaultTable)
        End Sub

        ''' <summary>
        ''' Resets The Transformation Variables With Custom Seed Values
        ''' </summary>
        ''' <param name="CustomTable">1024 Long Custom Hash Table</param>
        Public Sub Reset(ByVal CustomTable() As UInt32)
            ' The state is cleared before the table is assigned. If the new table has the wrong
            ' length, the setter throws after the state is already reset, and the old table stays.
            m_FirstBlockCached = False
            m_State = 0UI
            m_Register = 0UI
            CurrentTable = CustomTable
        End Sub

        ''' <summary>
        ''' Suppresses Finalization
        ''' </summary>
        Public Sub Dispose()
            ' Nothing is released here, and the tables and state remain usable after this call.
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
