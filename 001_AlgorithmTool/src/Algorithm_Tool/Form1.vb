' Searches a loaded binary for a checksum or hash stored inside it, working out which algorithm
' and which byte range of the file produce it. The search button fills securityTypes with
' candidate algorithms and starts a background thread. That thread runs SearchKnownHash, for a
' hash typed in as hex, or SearchUnknownHash, which hashes ranges and looks for each result
' anywhere in the file. Both searches cut binaryfile into blocks, hash them with ComputeData and
' check them with CompareBytes and Getbytes. Each hit goes through FoundLog into foundHashes, the
' log control and an optional log file. The worker updates the progress bar, log and buttons
' through Invoke with the delegates declared here, polls the Cancel flag that the UI sets, and
' finishes through CloseOP, which resets the UI and aborts the worker.
Imports System.IO
Imports System.Text

Namespace Algorithm_Tool
Public Class Form1

    ''' <summary>
    ''' The whole file read by the open button. Both searches slice it and Getbytes scans it.
    ''' closeapp sets it back to Nothing, and the search button checks for that before starting.
    ''' </summary>
    Private binaryfile As Byte() = Nothing

    ''' <summary>
    ''' Runs ProcessKnownHashSearch or ProcessUnknownHashSearch. CloseOP aborts it and, on the UI
    ''' thread, waits until it is no longer alive.
    ''' </summary>
    Private BinarySearchThread As System.Threading.Thread
    ''' <summary>
    ''' Algorithms each search step tries, in list order. The search button rebuilds it before
    ''' starting the thread, and SetSingleType can cut it down to one entry while the search runs.
    ''' </summary>
    Private securityTypes As List(Of SecurityType)

    ''' <summary>
    ''' Results of the current run. Each search replaces it with a new list, and entries are added
    ''' only when Contains finds no equal one. ProgressBarValue reads its Count for the tray text.
    ''' </summary>
    Private foundHashes As List(Of HashBase)

    ''' <summary>
    ''' Declaration order fixes the values 0 to 16. SingleAlgo_CheckedChanged fills AlgorithmCombo
    ''' in this order, and the search button casts the combo's SelectedIndex back to a member, so
    ''' the two match only while the values stay consecutive from 0.
    ''' </summary>
    Public Enum SecurityType
        EAChecksum
        ADLER16
        ADLER32
        Checksum16
        Checksum32
        CRC16
        CRC16_CCITT
        CRC16_CCITT_1D0F
        CRC16_CCITT_FFFF
        CRC24
        CRC32
        CRC32_Jam
        CRC32_Bzip2
        CRC32_MPEG2
        MD5
        SHA1
        SHA2_256
    End Enum
    ''' <summary>
    ''' Shared delegate for WriteLog, passed to Logger.Invoke so that log lines coming from the
    ''' search thread are written on the UI thread.
    ''' </summary>
    Private xwriteLogsInvoker As New xwriteLogs(AddressOf WriteLog)

    ''' <summary>
    ''' Open log file once saving has been set up. FoundLog writes to it only while SaveLogCheck is
    ''' checked, and closeapp closes it.
    ''' </summary>
    Private outputstream As FileStream = Nothing
    ''' <summary>
    ''' Set by the UI thread when the Search button reads "Cancel". The search loops poll it before
    ''' each block and before each algorithm.
    ''' </summary>
    Private Cancel As Boolean = False
    ''' <summary>
    ''' Counts the completed slide rounds of the full-phase loop. It is reset to 0 when that phase
    ''' starts and is shown by updateSlideValue.
    ''' </summary>
    Private slidevalue As Integer = 0

    ' Hex / Big Endian to Bytes
#Region "Hex to bytes"
    ''' <summary>
    ''' Turns hex text into bytes, two characters per byte, after dropping CR/LF pairs, lone LFs,
    ''' dashes and spaces. An odd count gets a leading zero, so "AB CD-E" becomes "0ABCDE" and gives
    ''' {&amp;H0A, &amp;HBC, &amp;HDE}. Any other non-hex character makes Convert.ToByte fail, which
    ''' comes out as the generic exception below. Text with nothing left gives an empty array.
    ''' </summary>
    Public Function HexToBytes(ByVal input As String) As Byte()
        ' Remove any newline(s) and/or white-space
        input = input.Replace(vbCrLf, "")
        input = input.Replace("-", "")
        input = input.Replace(vbLf, "")
        input = input.Replace(" ", "")
        If (input.Length Mod 2) <> 0 Then
            ' I want to keep this at a fixed length. So if there is a byte missing then add a zero as place holder
            input = "0" & input
        End If

        ' After the padding the length is even, so the division is exact: six characters give an
        ' upper bound of 2, which is three bytes. An empty string gives an upper bound of -1,
        ' which is an empty array.
        Dim returnBytes(CInt(input.Length / 2 - 1)) As Byte
        Try
            For i As Integer = 0 To returnBytes.Length - 1

                returnBytes(i) = Convert.ToByte((input.Substring(i * 2, 2)), 16)

            Next

            Return returnBytes
        Catch
            Throw New Exception("Failed to convert String to Byte()")
        End Try
    End Function
#End Region

    ' Write text to Log
#Region "writeLog"


    ''' <summary>
    ''' Builds a five-line entry for a hit: the algorithm, the hash in hex, the offset where the
    ''' hash bytes sit, and the start and length of the block that was hashed. It goes to the log
    ''' file when saving is on and to Logger through Invoke, so the search thread can call it.
    ''' </summary>
    Public Sub FoundLog(ByVal hash As Byte(), ByVal Type As SecurityType, ByVal Hashstart As Integer, ByVal Calculationstart As Integer, ByVal Calculationlength As Integer)
        Dim log As New Text.StringBuilder

        log.AppendLine("Hash Found # " & Type.ToString & " #")

        log.AppendLine("Hashvalue = " & BitConverter.ToString(hash).Replace("-", ""))


        log.AppendLine("Hash found @ " & Hashstart)


        log.AppendLine("Calc. started @ " & Calculationstart)

        log.AppendLine("calculated with " & Calculationlength)
        log.AppendLine("")

        If SaveLogCheck.Checked AndAlso outputstream IsNot Nothing Then
            ' ASCII encodes each character as one byte, so log.Length is also the byte count of
            ' the encoded text.
            outputstream.Write(ASCIIEncoding.ASCII.GetBytes(log.ToString), 0, log.Length)
        End If
        Logger.Invoke(xwriteLogsInvoker, Formatter.Default, log.ToString)
    End Sub

    ''' <summary>
    ''' Enable or Disable the single algorithm checkbox
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Sub SetCheck(ByVal value As Boolean)
        Me.SingleAlgoCheck.Checked = value
    End Sub
    ''' <summary>
    ''' Set Hashtype for next searches
    ''' </summary>
    ''' <param name="type"></param>
    ''' <remarks></remarks>
    Public Sub SetSingleType(ByVal type As SecurityType)
        ' Set hashtypes to Single
        Me.securityTypes.Clear()
        ' Together with the Clear above, this changes securityTypes while a search loop is running
        ' a For Each over it. That is why every caller leaves that loop with Exit For straight
        ' after this call.
        Me.securityTypes.Add(type)

        ' Checking SingleAlgoCheck first fires SingleAlgo_CheckedChanged, which fills
        ' AlgorithmCombo with the member names and clears UseFirstCheck. Only after that can the
        ' next line find the name. Later matches in the same run therefore no longer call this
        ' method.
        Me.SingleAlgoCheck.Invoke(New xsetcheck(AddressOf SetCheck), True)
        ' SetCombobox selects by index only for an empty value. Here the name is given, so the
        ' item is selected by its text and the -1 is not used.
        Me.AlgorithmCombo.Invoke(New xsetCombobox(AddressOf SetCombobox), type.ToString, -1)


    End Sub

    ''' <summary>
    ''' Enable or disable the open file button
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Sub EnableButton(ByVal value As Boolean)
        ToolStripButton1.Enabled = value
    End Sub

    ''' <summary>
    ''' Close Current Op
    ''' </summary>
    ''' <param name="log"></param>
    ''' <remarks></remarks>
    Public Sub CloseOP(ByVal log As Boolean)
        ' From the search thread every control change is marshalled with Invoke. From the UI
        ' thread, as in closeapp, the same steps run directly.
        If InvokeRequired = True Then
            ' Idle True sets the bar back to 0 and clears the tray text.
            Invoke(New UpdateProgressDelegate(AddressOf ProgressBarValue), New Object() {0, True})
            Me.SearchButton.Invoke(New XButtontext(AddressOf Me.Buttontext), "Search")
            If log = True Then
                Logger.Invoke(xwriteLogsInvoker, Formatter.ErrorFixed, "Error fixed by admin :)")

            End If

            Invoke(New XenableButton(AddressOf EnableButton), True)
        Else
            ProgressBarValue(0, True)
            SearchButton.Text = "Search"

            If log = True Then

                xwriteLogsInvoker.Invoke(Formatter.ErrorFixed, "Error fixed by admin :)")

            End If
            EnableButton(True)
        End If

        ' The worker is aborted afterwards. When CloseOP runs on the search thread itself, the
        ' abort targets the current thread. When it runs on the UI thread, the loop waits for the
        ' worker to end, and DoEvents keeps the form handling messages so that Invoke calls the
        ' worker makes in the meantime can be served.
        If BinarySearchThread IsNot Nothing Then
            BinarySearchThread.Abort()
            While BinarySearchThread.IsAlive
                Application.DoEvents()
            End While

        End If

    End Sub
    ''' <summary>
    ''' Target of xwriteLogsInvoker, so it runs on the UI thread. Invalidate makes Logger repaint
    ''' with the new line.
    ''' </summary>
    Public Sub WriteLog(ByVal formatter As Formatter, ByVal value As String)
        Logger.AppendLine(formatter, value)
        Logger.Invalidate()
    End Sub
    ''' <summary>
    ''' Delegate types for Control.Invoke, one for each UI method the search thread calls.
    ''' </summary>
    Public Delegate Sub XButtontext(ByVal value As String)
    Public Delegate Sub xsetCombobox(ByVal value As String, ByVal index As Integer)
    Public Delegate Sub XenableButton(ByVal value As Boolean)
    Public Delegate Sub xwriteLogs(ByVal formatter As Formatter, ByVal value As String)
    Public Delegate Sub xsetcheck(ByVal value As Boolean)
    Public Delegate Sub xClearLog()
    ''' <summary>
    ''' Change text of the serach button (Search <> Cancel)
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Sub Buttontext(ByVal value As String)
        Me.SearchButton.Text = value
    End Sub

#End Region

    ''' <summary>
    ''' Seareches for matches of an Array in another oen
    ''' </summary>
    ''' <param name="searcharray"></param>
    ''' <param name="Start"></param>
    ''' <param name="abortatfirstmatch"></param>
    ''' <param name="maxlength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Getbytes(ByVal searcharray As Byte(), ByVal Start As Integer, ByVal abortatfirstmatch As Boolean, ByVal maxlength As Integer) As List(Of Long)
        ' Returns, in ascending order, the offsets where searcharray occurs in binaryfile at or
        ' after Start. Array.IndexOf jumps to each place holding the first byte, and the whole
        ' block there is then compared. After a hit the next search begins past it, so hits never
        ' overlap. searcharray must hold at least one byte, because its first byte is read.
        Dim MatchIndex As Integer = Array.IndexOf(binaryfile, searcharray(0), Start)
        Dim Matches As New List(Of Long)

        ' wenn der begin vom Such array mit einem Byte der Hauptarray übereinstimmrt Indexof findet den index <> -1
        While MatchIndex > -1 AndAlso MatchIndex < maxlength - (searcharray.Length - 1)
            ' With abortatfirstmatch the list never holds more than one offset. This check and the
            ' one after the next search both end the loop after the first hit.
            If Matches.Count > 0 AndAlso abortatfirstmatch Then
                Exit While
            End If


            ' Ein teilarray von $searcharray.length bytes erzeugen
            Dim samplearray(searcharray.Length - 1) As Byte
            ' The maxlength bound keeps this copy inside binaryfile as long as maxlength is not
            ' larger than the file length.
            System.Buffer.BlockCopy(binaryfile, MatchIndex, samplearray, 0, searcharray.Length)

            ' Den teilarray mit dem gesuchten array vergleichen
            If Me.CompareBytes(samplearray, searcharray) Then
                Matches.Add(MatchIndex)

                ' Wenn es übereinstimmt setze die nächste Suche nach dem match
                MatchIndex = Array.IndexOf(binaryfile, searcharray(0), MatchIndex + searcharray.Length)
            Else
                ' Sonst die nächste Suche auf dem nächsten Platz beginnen
                MatchIndex = Array.IndexOf(binaryfile, searcharray(0), MatchIndex + 1)
            End If


            If Matches.Count > 0 AndAlso abortatfirstmatch Then
                Exit While
            End If
        End While
        Return Matches
    End Function

    ''' <summary>
    ''' Hashes the given data
    ''' </summary>
    ''' <param name="Type"></param>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ComputeData(ByVal Type As SecurityType, ByVal Data As Byte()) As Byte()
        ' Maps a SecurityType to its implementation and returns the digest of all of Data,
        ' creating a new instance on each call. A value outside the enum, such as a cast of a
        ' combo SelectedIndex of -1, matches no Case and falls through to Nothing, which
        ' CompareBytes treats as no match.
        If Data Is Nothing Then
            Throw New Exception("No Data")
        End If

        Select Case Type
            Case SecurityType.EAChecksum
                ' EAChecksum needs at least 4 bytes; a shorter block gives the 4-byte zero result,
                ' which the unknown-hash search skips.
                If Data.Length < 4 Then Return New Byte(3) {}
                Dim EAChecksum As New Algorithm_Tool.Algorithms.EAChecksum()
                EAChecksum.TransformBlock(Data)

                Dim hash As Byte() = EAChecksum.GetHashBytes
                EAChecksum.Dispose()
                Return hash

            Case SecurityType.ADLER16
                Dim adler_16 As New Algorithm_Tool.Algorithms.ADLER_16
                Return adler_16.Compute(Data)
            Case SecurityType.ADLER32
                Dim adler_32 As New Algorithm_Tool.Algorithms.ADLER_32
                Return adler_32.Compute(Data)

            Case SecurityType.Checksum16
                Dim checksum_16 As New Algorithm_Tool.Algorithms.CHECKSUM_16
                Return checksum_16.Compute(Data)

            Case SecurityType.Checksum32
                Dim checksum_32 As New Algorithm_Tool.Algorithms.CHECKSUM_32
                Return checksum_32.Compute(Data)

            Case SecurityType.CRC16
                Dim CRC16 As New Algorithm_Tool.Algorithms.CRC_16
                Return CRC16.Compute(Data)

            Case SecurityType.CRC16_CCITT
                Dim CRC16_CCITT As New Algorithm_Tool.Algorithms.CRC_16_CCITT
                Return CRC16_CCITT.Compute(Data)

            Case SecurityType.CRC16_CCITT_1D0F
                Dim CRC16_CCITT_1D0F As New Algorithm_Tool.Algorithms.CRC_16_CCITT_1D0F
                Return CRC16_CCITT_1D0F.Compute(Data)

            Case SecurityType.CRC16_CCITT_FFFF
                Dim CRC16_CCITT_FFFF As New Algorithm_Tool.Algorithms.CRC_16_CCITT_FFFF
                Return CRC16_CCITT_FFFF.Compute(Data)

            Case SecurityType.CRC24
                Dim CRC24 As New Algorithm_Tool.Algorithms.CRC_24
                Return CRC24.Compute(Data)

            Case SecurityType.CRC32

                Dim CRC32 As New Algorithm_Tool.Algorithms.CRC_32
                Return CRC32.Compute(Data)

            Case SecurityType.CRC32_Bzip2
                Dim CRC32_BZIP2 As New Algorithm_Tool.Algorithms.CRC_32_BZIP2
                Return CRC32_BZIP2.Compute(Data)

            Case SecurityType.CRC32_Jam
                Dim CRC32_JAM As New Algorithm_Tool.Algorithms.CRC_32_JAM
                Return CRC32_JAM.Compute(Data)

            Case SecurityType.CRC32_MPEG2
                Dim CRC32_MPEG2 As New Algorithm_Tool.Algorithms.CRC_32_MPEG2
                Return CRC32_MPEG2.Compute(Data)

            Case SecurityType.MD5
                Dim MD5 As New Algorithm_Tool.Algorithms.MD_5
                Return MD5.Compute(Data)

            Case SecurityType.SHA1
                Dim SHA1 As New Algorithm_Tool.Algorithms.SHA_1
                Return SHA1.Compute(Data)

            Case SecurityType.SHA2_256
                ' This is the one Case that uses the framework provider. ComputeHash returns 32
                ' bytes.
                Dim SHA256 As New System.Security.Cryptography.SHA256CryptoServiceProvider
                Return SHA256.ComputeHash(Data)
        End Select

        ' Reached only for a value that is not a declared member, because every member has its own
        ' Case.
        Return Nothing
    End Function




    ''' <summary>
    ''' Gets all possible SecurityTypes after the given bytecount
    ''' </summary>
    ''' <param name="bytecount"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSecuritytypes(ByVal bytecount As Integer) As List(Of SecurityType)
        ' Maps the byte length of a hash to candidate algorithms. 2 gives five types, 3 gives
        ' CRC24, 4 gives EAChecksum and the four CRC32 variants, 16 gives MD5, 20 gives SHA1 and
        ' 32 gives SHA2_256. ADLER32 and Checksum32 are not among the 4-byte candidates, and
        ' CRC16_CCITT is not among the 2-byte ones. Any other length, such as 5 or 8, gives an
        ' empty list, and the search loops then have nothing to try.
        Dim types As New List(Of SecurityType)
        ' Return all posible types after the given bytecounf
        If bytecount = 2 Then
            types.Add(SecurityType.ADLER16)
            types.Add(SecurityType.Checksum16)
            types.Add(SecurityType.CRC16)
            types.Add(SecurityType.CRC16_CCITT_1D0F)
            types.Add(SecurityType.CRC16_CCITT_FFFF)


        ElseIf bytecount = 3 Then
            types.Add(SecurityType.CRC24)

        ElseIf bytecount = 4 Then
            types.Add(SecurityType.EAChecksum)
            types.Add(SecurityType.CRC32)
            types.Add(SecurityType.CRC32_Bzip2)
            types.Add(SecurityType.CRC32_Jam)
            types.Add(SecurityType.CRC32_MPEG2)

        ElseIf bytecount = 16 Then
            types.Add(SecurityType.MD5)

        ElseIf bytecount = 20 Then
            types.Add(SecurityType.SHA1)

        ElseIf bytecount = 32 Then
            types.Add(SecurityType.SHA2_256)

        End If

        Return types
    End Function

    ' Updates probarvalue from other Thread or same Thread
    Private Delegate Sub UpdateProgressDelegate(ByVal Currentvalue As Integer, ByVal Idle As Boolean)
    ''' <summary>
    ''' Currentvalue is a percentage, and callers marshal this method to the UI thread. The non-idle
    ''' branch also shows the hit count in the tray text. It reads foundHashes, which each search
    ''' sets before its first progress call.
    ''' </summary>
    Private Sub ProgressBarValue(ByVal Currentvalue As Integer, Optional ByVal Idle As Boolean = False)
        If Idle Then
            ProgressBar1.Value = 0
            StatusLabel.Text = "{0}%"
            NotifyIcon1.Text = ""
        Else

            ProgressBar1.Value = Currentvalue
            StatusLabel.Text = Currentvalue & "%"
            Me.NotifyIcon1.Text = "Progress " & Currentvalue & vbNewLine & "Found: " & Me.foundHashes.Count & " Hash(es)"
        End If

        ' Invalidate asks both controls to repaint.
        Me.ProgressBar1.Invalidate()
        Me.StatusLabel.Invalidate()

    End Sub

    ''' <summary>
    ''' Shows on TriesLabel the slide loops done out of filelength \ slidestep, e.g. "Slider&lt;Byte&gt;
    ''' loops completed 3 / 250". The search thread calls it too, so it is marshalled.
    ''' </summary>
    Private Sub updateSlideValue(ByVal filelength As Integer, ByVal loopsdone As Integer, ByVal slidestep As Integer)
        If InvokeRequired Then
            Invoke(New Action(Of Integer, Integer, Integer)(AddressOf updateSlideValue), filelength, loopsdone, slidestep)
            Return
        End If
        TriesLabel.Text = "Slider<Byte> loops completed " & loopsdone & " / " & filelength \ slidestep
    End Sub

    ''' <summary>
    ''' Compares element by element. Nothing on either side counts as unequal, different lengths are
    ''' unequal, and two empty arrays are equal. The searches use it to test a computed digest
    ''' against the target and to skip the all-zero 4-byte result.
    ''' </summary>
    Public Function CompareBytes(ByVal array1 As Byte(), ByVal array2 As Byte()) As Boolean
        If array1 Is Nothing OrElse array2 Is Nothing Then
            Return False
        End If

        If array1.Length <> array2.Length Then
            Return False
        End If

        If array1.Length = 0 OrElse array2.Length = 0 Then
            Return True
        End If

        For i As Integer = 0 To array1.Length - 1
            If array1(i) <> array2(i) Then
                Return False
            End If
        Next

        Return True
    End Function

#Region "Searchprocess with static stringlength"


    ''' <summary>
    ''' Looks for a block of binaryfile whose digest equals the hex Value. The quick phase trims up
    ''' to 511 bytes from the end or from the start of the file. The full phase then slides a start
    ''' offset from bytecount and grows one block while shrinking another. Each hit is logged and
    ''' stored together with the offset where the hash bytes themselves were found. Runs on
    ''' BinarySearchThread and ends through CloseOP.
    ''' </summary>
    Private Sub SearchKnownHash(ByVal Value As String, ByVal bytecount As Integer)

        Dim found As HashBase
        Dim HashbyteBlocks As Byte() = New Byte() {}
        Dim Filter2 As Byte() = New Byte() {}

        ' A new list for each run, so hits from an earlier run are dropped.
        foundHashes = New List(Of HashBase)
        Dim progress As Integer = 0
        ' Progressvaluefunciton
        Dim progressvalueinvoker As New UpdateProgressDelegate(AddressOf ProgressBarValue)

        ' Suchhash erzeugen zu überprüfen
        ' A non-hex character leaves searchHash Nothing, which the check below reports.
        Dim searchHash As Byte() = Nothing
        Try
            searchHash = HexToBytes(Value)
        Catch
        End Try
        ' And binds tighter than OrElse, so the accepted hash sizes are exactly 2, 3, 4, 16, 20 and
        ' 32 bytes; every other size ends the run.
        If searchHash Is Nothing OrElse searchHash.Length < 2 OrElse searchHash.Length > 4 And searchHash.Length < 16 OrElse searchHash.Length > 16 And searchHash.Length < 32 And searchHash.Length <> 20 OrElse searchHash.Length > 32 Then
            MsgBox("No hash or Hash of wrong length", MsgBoxStyle.Critical)
            CloseOP(True)
        End If
        ' The same button now cancels: while its text is "Cancel", SearchButton_Click sets Cancel
        ' instead of starting a thread.
        Me.SearchButton.Invoke(New XButtontext(AddressOf Me.Buttontext), "Cancel")

        ' Gesamtbytesize
        Dim Gesamtbytes As Integer = binaryfile.Length

        ' First offset where the target bytes occur. Every HashBase and log entry of this run
        ' records indexes(0) as the hash position.
        Dim indexes As List(Of Long) = Me.Getbytes(searchHash, 0, True, Gesamtbytes)

        ' If the target is not in the file, the run ends, because no stored hash can match it.
        If indexes.Count = 0 Then
            MsgBox("Hashstring does not exist", MsgBoxStyle.Exclamation)
            Logger.Invoke(xwriteLogsInvoker, Formatter.Error, "Hashstring does not exist")
            CloseOP(True)
        End If

        ' Enable Cancel Button
        Invoke(New XenableButton(AddressOf EnableButton), False)
        ' Teste alle möglichen bytes einstellungen
        If Me.FullSearchRadio.Checked = False Then
            ' The quick phase runs unless FullSearchRadio is checked. With QuickSearchRadio
            ' checked the run ends after it; otherwise the full phase follows. Pass i hashes the
            ' file minus its last i bytes (test 1) and, from i = 4, the file minus its first i
            ' bytes (test 2). In a 10000-byte file, i = 7 tests bytes 0 to 9992 and bytes 7 to
            ' 9999.
            For i As Integer = 0 To 511

                ' Reset block
                Me.updateSlideValue(512, 0, 512)

                ' Files under 512 bytes skip the quick phase, because trimming up to 511 bytes
                ' needs at least 512.
                If Gesamtbytes < 512 Then
                    Exit For
                End If

                ' möglichkeit zum canceln
                If Me.Cancel = True Then
                    CloseOP(True)
                End If

                ' Resize keeps the array's contents up to the new size, and the copy then
                ' overwrites all of them from offset 0.
                Array.Resize(HashbyteBlocks, Gesamtbytes - i)
                Array.Copy(binaryfile, 0, HashbyteBlocks, 0, HashbyteBlocks.Length)

                ' i / 512 is the share of the 512 passes done, so i = 256 gives 50.
                progress = Convert.ToInt32(Math.Round(Convert.ToDecimal(i / 512 * 100), 2))

                Try
                    Me.Invoke(progressvalueinvoker, New Object() {progress, False})
                Catch
                End Try


                ' For each type test 1 comes first. Test 2 runs only when test 1 fails for that
                ' type, and the first hit of either ends the type loop for this i.
                For Each type As SecurityType In securityTypes
                    ' möglichkeit zum canceln
                    If Me.Cancel = True Then
                        CloseOP(True)
                    End If


                    ' Test 1 wenn hash von 2 bytes nach start begginnt
                    If Me.CompareBytes(Me.ComputeData(type, HashbyteBlocks), searchHash) Then
                        found = New HashBase(searchHash, type, indexes(0), 0, HashbyteBlocks.Length)
                        Me.FoundLog(searchHash, type, indexes(0), 0, HashbyteBlocks.Length)
                        If foundHashes.Contains(found) = False Then
                            foundHashes.Add(found)
                        End If


                        If Me.StopAtFirstCheck.Checked Then
                            'Write  Cancle operation
                            CloseOP(True)
                        End If

                        ' Wenn nur mit einem hash name gearbeitet werden soll
                        If Me.UseFirstCheck.Checked Then
                            SetSingleType(type)
                            ' Exit For straight after SetSingleType leaves the For Each over
                            ' securityTypes, which has just been cleared and refilled. Moving the
                            ' List enumerator on after that change would throw.
                            Exit For
                        End If
                        ' Without UseFirstCheck the loop also ends here, so at most one hit is
                        ' recorded per pass.
                        Exit For
                    Else
                        ' Test 2 wenn hash von 2 bytes nach start begginnt
                        If i >= 4 Then
                            ' From i = 4 the block starts at offset i and runs to the end of the
                            ' file.
                            Array.Resize(Filter2, Gesamtbytes - i)
                            Array.Copy(binaryfile, i, Filter2, 0, Filter2.Length)

                            If Me.CompareBytes(Me.ComputeData(type, Filter2), searchHash) Then
                                ' The calculation start is i here, where test 1 records 0.
                                found = New HashBase(searchHash, type, indexes(0), i, Filter2.Length)
                                Me.FoundLog(searchHash, type, indexes(0), i, Filter2.Length)

                                If foundHashes.Contains(found) = False Then
                                    foundHashes.Add(found)
                                End If

                                If Me.StopAtFirstCheck.Checked Then
                                    'Write  Cancle operation
                                    CloseOP(True)
                                End If

                                ' Wenn nur mit einem hash name gearbeitet werden soll
                                If Me.UseFirstCheck.Checked Then
                                    SetSingleType(type)
                                    Exit For
                                End If
                                Exit For
                            End If
                        End If
                    End If
                Next

            Next

            ' With QuickSearchRadio checked the run reports its result and ends here. Otherwise
            ' execution goes on to the full phase with the hits found so far kept.
            If Me.QuickSearchRadio.Checked Then
                ' Wenn kein pattern gefundene wurde anzeigen
                If foundHashes.Count > 0 Then
                    Logger.Invoke(xwriteLogsInvoker, Formatter.DebugOutput, "Binary found " & foundHashes.Count & " possible Hash(es) loading" & vbNewLine & "======================================================================")

                Else
                    Logger.Invoke(xwriteLogsInvoker, Formatter.Default, "Could not find known Checksum-Pattern")

                End If
                CloseOP(True)
            End If
        End If


        ' A new count of slide rounds for the full phase.
        slidevalue = 0
        ' Supress settingcursor so the value must be below 4294967295
        Me.updateSlideValue(Gesamtbytes, slidevalue, Convert.ToInt32(Me.XPositionNumeric.Value))

        ' In the full phase the window starts at bytecount. Test 1 hashes i bytes from there and
        ' test 2 hashes the Gesamtbytes - i bytes from there. After a match, or at the halfway
        ' point, bytecount moves on by the XPositionNumeric step and i restarts from it. As in
        ' the unknown-hash search, i stops at the middle, so both blocks stay inside the file.
        For i As Integer = bytecount To Gesamtbytes / 2 - 1

            If Me.Cancel = True Then
                CloseOP(True)
            End If

            ' For i below 4 test 1 is skipped, and HashbyteBlocks keeps whatever the quick phase
            ' left in it.
            If i >= 4 Then Array.Resize(HashbyteBlocks, i)

            Array.Resize(Filter2, Gesamtbytes - i)


            If i >= 4 Then
                Array.Copy(binaryfile, bytecount, HashbyteBlocks, 0, HashbyteBlocks.Length)
            End If


            ' Example: in a 1000-byte file with bytecount 10 and i = 100, test 1 hashes bytes 10
            ' to 109 and test 2 hashes bytes 10 to 909.
            Array.Copy(binaryfile, bytecount, Filter2, 0, Filter2.Length)

            ' Progress is i measured against the halfway bound, so i = 250 in a 1000-byte file
            ' gives 50.
            progress = Convert.ToInt32(Math.Round(Convert.ToDecimal(i / (Gesamtbytes / 2) * 100), 2))
            Try
                If Me.InvokeRequired Then
                    Invoke(progressvalueinvoker, New Object() {progress, False})
                Else
                    progressvalueinvoker.Invoke(progress, False)
                End If

            Catch

            End Try

            For Each type As SecurityType In securityTypes


                If Me.Cancel = True Then
                    CloseOP(True)
                End If

                If i >= 4 Then
                    If Me.CompareBytes(Me.ComputeData(type, HashbyteBlocks), searchHash) Then

                        found = New HashBase(searchHash, type, indexes(0), bytecount, HashbyteBlocks.Length)
                        Me.FoundLog(searchHash, type, indexes(0), bytecount, HashbyteBlocks.Length)

                        If foundHashes.Contains(found) = False Then
                            foundHashes.Add(found)
                        End If


                        ' The start moves on only while bytecount plus the step stays inside the
                        ' file. XPositionNumeric.Value is a Decimal, which is why the result is
                        ' converted.
                        If bytecount + Me.XPositionNumeric.Value < Gesamtbytes Then
                            ' Search next hash after the matched one
                            bytecount = Convert.ToInt32(bytecount + Me.XPositionNumeric.Value)
                            ' Next then adds 1, so the following pass has i = bytecount + 1. For
                            ' example, bytecount 100 with step 16 gives bytecount 116 and a first
                            ' test-1 block of 117 bytes starting at offset 116.
                            i = bytecount
                        End If
                        If foundHashes.Count > 0 Then
                            ' Here StopAtFirstCheck only leaves the type loop and the slide goes
                            ' on. In the quick phase the same option calls CloseOP.
                            If Me.StopAtFirstCheck.Checked Then Exit For
                        End If

                        If Me.UseFirstCheck.Checked Then
                            SetSingleType(type)
                            Exit For
                        End If
                        Exit For

                    End If

                End If
                ' Test 2 wenn hash von 2 bytes vor Start begginnt
                If Me.CompareBytes(Me.ComputeData(type, Filter2), searchHash) Then

                    ' Test 2 also runs after test 1 has failed for the same type. A hit here moves
                    ' bytecount on by the step in every case, and the bytecount >= Gesamtbytes
                    ' test at the end of the pass stops the loop once the start reaches the file
                    ' length.
                    found = New HashBase(searchHash, type, indexes(0), bytecount, Filter2.Length)
                    Me.FoundLog(searchHash, type, indexes(0), bytecount, Filter2.Length)

                    ' Possibly to Same hash two times
                    If foundHashes.Contains(found) = False Then
                        foundHashes.Add(found)
                    End If
                    ' Next start point from aktual start point
                    bytecount = Convert.ToInt32(bytecount + Me.XPositionNumeric.Value)
                    i = bytecount


                    If foundHashes.Count > 0 Then
                        If Me.StopAtFirstCheck.Checked Then Exit For
                    End If

                    If Me.UseFirstCheck.Checked Then
                        SetSingleType(type)
                        Exit For
                    End If
                    Exit For
                End If



            Next
            ' On the last i before the bound the window has grown as far as it can. bytecount
            ' moves on by the step, i starts again from it, and slidevalue counts the round.
            ' XStartNumeric is set on the UI thread, and its ValueChanged handler then refreshes
            ' TriesLabel from slidevalue.
            If i = Gesamtbytes \ 2 - 1 Then
                bytecount = Convert.ToInt32(bytecount + Me.XPositionNumeric.Value)
                i = bytecount

                slidevalue += 1
                If Me.XStartNumeric.InvokeRequired Then
                    Me.XStartNumeric.Invoke(New MethodInvoker(
            Sub()
                Me.XStartNumeric.Value = bytecount
            End Sub))
                Else
                    Me.XStartNumeric.Value = bytecount
                End If

            End If

            ' Ends the full phase once the start offset reaches the end of the file. Until then,
            ' setting i back keeps the For loop running.
            If bytecount >= Gesamtbytes Then
                Exit For
            End If
        Next


        ' The summary is marshalled when this method runs off the UI thread, which is the case on
        ' BinarySearchThread.
        If foundHashes.Count > 0 Then
            If Me.Logger.InvokeRequired Then
                Me.Logger.Invoke(xwriteLogsInvoker, Formatter.DebugOutput, "Binary found " & foundHashes.Count & " possible Hash(es) loading" & vbNewLine & "======================================================================")
            Else
                xwriteLogsInvoker.Invoke(Formatter.DebugOutput, "Binary found " & foundHashes.Count & " possible Hash(es) loading" & vbNewLine & "======================================================================")
            End If
        Else
            If Me.Logger.InvokeRequired Then
                Me.Logger.Invoke(xwriteLogsInvoker, Formatter.Default, "Could not find known Checksum-Pattern")
            Else
                xwriteLogsInvoker.Invoke(Formatter.Default, "Could not find known Checksum-Pattern")
            End If


        End If
        ' ToolStripButton4 works as a toggle (see its click handler). When it is on, the shutdown
        ' form is shown modally after the search and before CloseOP.
        If Me.ToolStripButton4.Checked Then
            Dim shutdowndialog As New shutdown

            shutdowndialog.ShowDialog()
        End If

        ' Ende

        CloseOP(True)

    End Sub
#End Region
#Region "Searchprocess with dynamic stringsize"

    ''' <summary>
    ''' Looks for a block whose digest also appears somewhere in the file, with no target given. It
    ''' uses the same two phases as SearchKnownHash, but each digest is searched for with Getbytes
    ''' instead of being compared, and a 4-byte all-zero digest is skipped. A hit records where the
    ''' digest was found and which block produced it.
    ''' </summary>
    Private Sub SearchUnknownHash(ByVal bytecount As Integer)


        ' Filters, 2 different
        Dim Filter1 As Byte() = New Byte() {}
        Dim Filter2 As Byte() = New Byte() {}

        Dim found As HashBase
        Dim hash As Byte()
        Dim Indexes As List(Of Long)

        foundHashes = New List(Of HashBase)

        ' Signal the Cancel button is available
        Me.SearchButton.Invoke(New XButtontext(AddressOf Buttontext), "Cancel")

        Dim progressvalueinvoker As New UpdateProgressDelegate(AddressOf ProgressBarValue)

        ' gesamt Bytes
        Dim Gesamtbytes As Integer = binaryfile.Length

        ' Enable Cancel Button
        Invoke(New XenableButton(AddressOf EnableButton), False)
        ' Teste alle möglichen bytes einstellungen
        If Me.FullSearchRadio.Checked = False Then
            Me.Logger.Invoke(xwriteLogsInvoker, Formatter.DebugOutput, "GO!")
            ' Quick phase: pass i hashes the file minus its last i bytes (Filter1). If that finds
            ' nothing for a type, then from i = 4 it also hashes the file minus its first i bytes
            ' (Filter2).
            For i As Integer = 0 To 511

                If Gesamtbytes < 512 Then
                    Exit For
                End If

                Me.updateSlideValue(512, 0, 512)

                ' möglichkeit zum canceln
                If Me.Cancel = True Then
                    Me.CloseOP(True)
                End If

                Array.Resize(Filter1, Gesamtbytes - i)
                Array.Copy(binaryfile, 0, Filter1, 0, Filter1.Length)
                System.Windows.Forms.Application.DoEvents()

                Dim progress = Convert.ToInt32(Math.Round(Convert.ToDecimal(i / 512 * 100), 2))
                ' dby() is on another thread
                If Me.InvokeRequired Then
                    Me.Invoke(progressvalueinvoker, New Object() {progress, False})
                Else
                    progressvalueinvoker.Invoke(progress, False)
                End If


                For Each type As SecurityType In securityTypes


                    If Me.Cancel = True Then
                        Me.CloseOP(True)
                    End If


                    hash = Me.ComputeData(type, Filter1)
                    ' Skipping the all-zero 4-byte digest also means it is never searched for,
                    ' since it would match any four zero bytes in the file.
                    If Me.CompareBytes(hash, {0, 0, 0, 0}) Then
                        Continue For
                    End If


                    System.Windows.Forms.Application.DoEvents()
                    ' Search start for Filter1's digest. When the trimmed tail can hold the
                    ' digest, the search begins right after Filter1; otherwise it starts at 0. In
                    ' a 1000-byte file with a 4-byte digest and i = 10, Filter1 is 990 bytes and
                    ' 990 < 996, so the search starts at 990. At i = 3 Filter1 is 997 bytes and
                    ' the whole file is searched.
                    Indexes = Me.Getbytes(hash, If(Filter1.Length < binaryfile.Length - hash.Length, Filter1.Length, 0), True, Gesamtbytes)

                    If Indexes.Count > 0 Then

                        ' write log so others can read it
                        Me.FoundLog(hash, type, Indexes(0), 0, Filter1.Length)
                        found = New HashBase(hash, type, Indexes(0), 0, Filter1.Length)
                        If foundHashes.Contains(found) = False Then
                            foundHashes.Add(found)
                        End If

                        If Me.StopAtFirstCheck.Checked Then
                            Me.CloseOP(True)
                        End If

                        ' Wenn nur mit einem hash name gearbeitet werden soll
                        If Me.UseFirstCheck.Checked Then
                            SetSingleType(type)
                            Exit For
                        End If
                        Exit For

                    Else
                        If i >= 4 Then
                            Array.Resize(Filter2, Gesamtbytes - i)
                            Array.Copy(binaryfile, i, Filter2, 0, Filter2.Length)
                            hash = Me.ComputeData(type, Filter2) ' Hash function
                            System.Windows.Forms.Application.DoEvents()

                            ' buffer 512, miese Rechnung
                            Indexes = Me.Getbytes(hash, 0, True, 512)
                            If Indexes.Count > 0 Then

                                ' foudnLog(hash, actualwe, also pos where we are i, found hash at i
                                Me.FoundLog(hash, type, Indexes(0), i, Filter2.Length)

                                found = New HashBase(hash, type, Indexes(0), i, Filter2.Length)

                                If foundHashes.Contains(found) = False Then
                                    foundHashes.Add(found)
                                End If

                                If Me.StopAtFirstCheck.Checked Then
                                    Me.CloseOP(True)
                                End If

                                ' Wenn nur mit einem hash name gearbeitet werden soll
                                If Me.UseFirstCheck.Checked Then
                                    SetSingleType(type)
                                    Exit For
                                End If
                                Exit For

                            End If
                        End If
                    End If
                Next
            Next

            If Me.QuickSearchRadio.Checked Then
                ' Wenn kein pattern gefundene wurde anzeigen
                If foundHashes.Count > 0 Then
                    Logger.Invoke(xwriteLogsInvoker, Formatter.DebugOutput, "Binary found " & foundHashes.Count & " possible Hash(es) loading" & vbNewLine & "======================================================================")
                Else
                    Logger.Invoke(xwriteLogsInvoker, Formatter.Default, "Could not find known Checksum-Pattern")

                End If
                CloseOP(True)
            End If

        End If
        Me.Logger.Invoke(xwriteLogsInvoker, Formatter.DebugOutput, "NEW ROUND")

        slidevalue = 0
        ' Supress settingcursor so the value must be below 4294967295
        Me.updateSlideValue(Gesamtbytes, slidevalue, Convert.ToInt32(Me.XPositionNumeric.Value))


        ' Full phase, as in SearchKnownHash: Filter1 is i bytes from bytecount and Filter2 is
        ' Gesamtbytes - i bytes from bytecount. Both copies stay inside binaryfile because i
        ' starts at bytecount and is set back to it whenever bytecount moves, so bytecount is
        ' never above i and i stays at or below the halfway bound.
        For i As Integer = bytecount To Gesamtbytes / 2 - 1

            If Me.Cancel = True Then
                Me.CloseOP(True)
            End If

            If i >= 4 Then
                ' For i below 4, Filter1 keeps its earlier content and is not hashed.
                Array.Resize(Filter1, i)
            End If

            Array.Resize(Filter2, Gesamtbytes - i)


            If i >= 4 Then
                Array.Copy(binaryfile, bytecount, Filter1, 0, Filter1.Length)
            End If
            Array.Copy(binaryfile, bytecount, Filter2, 0, Filter2.Length)

            Dim progress = Convert.ToInt32(Math.Round(Convert.ToDecimal(i / (Gesamtbytes / 2) * 100), 2))
            If Me.InvokeRequired Then
                Me.Invoke(progressvalueinvoker, New Object() {progress, False})
            Else
                progressvalueinvoker.Invoke(progress, False)
            End If

            For Each type As SecurityType In securityTypes

                If Me.Cancel = True Then
                    Me.CloseOP(True)
                End If

                If i >= 4 Then
                    ' Nach alen gefundenen hashes (wird bei test 2 auch hinzugefügt) ab dem letzten gefundenen weiter machen
                    hash = Me.ComputeData(type, Filter1)
                    If Me.CompareBytes(hash, {0, 0, 0, 0}) Then
                        Continue For
                    End If


                    ' Suche Ab HashLänge bis zum Ende + oder
                    Indexes = Me.Getbytes(hash, IIf(bytecount >= hash.Length, 0, Filter1.Length), True, IIf(Filter1.Length + (bytecount + hash.Length) >= binaryfile.Length, binaryfile.Length - hash.Length, (Filter1.Length + (bytecount + hash.Length))))
                    If Indexes.Count > 0 Then
                        found = New HashBase(hash, type, Indexes(0), bytecount, Filter1.Length)
                        FoundLog(hash, type, Indexes(0), bytecount, Filter1.Length)

                        If foundHashes.Contains(found) = False Then
                            foundHashes.Add(found)
                        End If
                        If foundHashes.Count > 0 Then
                            If Me.StopAtFirstCheck.Checked Then Me.CloseOP(True)
                        End If


                        If Me.UseFirstCheck.Checked Then
                            SetSingleType(type)
                            Exit For
                        End If
                        Exit For

                    End If
                End If

                hash = Me.ComputeData(type, Filter2)
                ' Filter2 uses the same bounds. With the numbers above, Filter2 holds 800 bytes,
                ' the sum 904 stays under 1000, and a hit must start below 901.
                Indexes = Me.Getbytes(hash, IIf(bytecount >= hash.Length, 0, Filter2.Length), True, IIf(Filter2.Length + (bytecount + hash.Length) >= binaryfile.Length, binaryfile.Length - hash.Length, (Filter2.Length + (bytecount + hash.Length))))


                If Indexes.Count > 0 Then

                    ' 1 hash = 1 hash, mehr nicht
                    found = New HashBase(hash, type, Indexes(0), bytecount, Filter2.Length)
                    FoundLog(hash, type, Indexes(0), bytecount, Filter2.Length)

                    If foundHashes.Contains(found) = False Then
                        foundHashes.Add(found)
                    End If


                    If foundHashes.Count > 0 Then
                        If Me.StopAtFirstCheck.Checked Then Me.CloseOP(True)
                    End If

                    If Me.UseFirstCheck.Checked Then
                        SetSingleType(type)
                        Exit For
                    End If
                    Exit For

                End If


            Next
            ' As in SearchKnownHash: at the halfway bound the start moves by the step, i starts
            ' again, and XStartNumeric is updated on the UI thread.
            If i = Gesamtbytes \ 2 - 1 Then
                bytecount = Convert.ToInt32(bytecount + Me.XPositionNumeric.Value)
                i = bytecount


                slidevalue += 1
                If Me.XStartNumeric.InvokeRequired Then
                    Me.XStartNumeric.Invoke(New MethodInvoker(
                        Sub()
                            Me.XStartNumeric.Value = bytecount
                        End Sub))
                Else
                    Me.XStartNumeric.Value = bytecount
                End If

            End If
            If bytecount >= Gesamtbytes Then
                Exit For
            End If
        Next

        If foundHashes.Count > 0 Then
            Logger.Invoke(xwriteLogsInvoker, Formatter.DebugOutput, "Binary found " & foundHashes.Count & " possible Hash(es) loading" & vbNewLine & "======================================================================")
        Else
            Logger.Invoke(xwriteLogsInvoker, Formatter.Default, "Could not find known Checksum-Pattern")
        End If


        ' When the toolbar toggle is on, the shutdown form is shown modally before the final
        ' CloseOP.
        If Me.ToolStripButton4.Checked Then
            Dim shutdowndialog As New shutdown

            shutdowndialog.ShowDialog()
        End If
        Me.CloseOP(True)

    End Sub
#End Region

    ''' <summary>
    ''' Thread entry point. It reads the hex text and the start offset from the form and is started
    ''' by SearchButton_Click.
    ''' </summary>
    Public Sub ProcessKnownHashSearch()
        SearchKnownHash(Me.HexInputBox.Text, Convert.ToInt32(Me.XStartNumeric.Value))
    End Sub

    ''' <summary>
    ''' Thread entry point for the unknown-hash search. The start offset comes from XStartNumeric.
    ''' </summary>
    Public Sub ProcessUnknownHashSearch()
        SearchUnknownHash(Convert.ToInt32(Me.XStartNumeric.Value))
    End Sub


    ''' <summary>
    ''' Either starts a search on BinarySearchThread or, while the button reads "Cancel", only sets
    ''' the Cancel flag that the running search polls. securityTypes is rebuilt before each start.
    ''' It holds the combo's choice when SingleAlgoCheck is on; otherwise it holds candidates by
    ''' target length for a known hash, or a fixed list for an unknown one.
    ''' </summary>
    Private Sub SearchButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        If binaryfile Is Nothing OrElse binaryfile.Length = 0 Then
            MsgBox("No file loaded", MsgBoxStyle.Exclamation, "Open New File")
            Exit Sub
        End If


        If SearchButton.Text = "Cancel" Then
            Me.Cancel = True
            Exit Sub
        End If
        ' Clears a cancel left over from an earlier run, because the new search polls the same
        ' flag.
        Me.Cancel = False

        Dim secTypes As Array
        ' Check what algorithms should be used
        If Not Me.UnknownHashCheck.Checked Then
            ' A known-hash search needs input, and text made only of spaces counts as empty.
            If String.IsNullOrEmpty(HexInputBox.Text.Replace(" ", "")) Then
                MsgBox("No Pattern.", MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            End If
        End If

        securityTypes = New List(Of SecurityType)
        If Not Me.UnknownHashCheck.Checked Then
            If Me.SingleAlgoCheck.Checked Then
                ' This cast works because the combo holds the enum names in declaration order, so
                ' index n is member n. With nothing selected the index is -1, which ComputeData
                ' matches to no Case.
                securityTypes.Add(CType(Me.AlgorithmCombo.SelectedIndex, SecurityType))
            Else
                ' Candidates come from the bytes the text stands for, separators dropped:
                ' "12 34 AB CD" gives 4, which selects the CRC32 family.
                ' A non-hex character leaves the list empty, and the search thread reports it.
                Try
                    securityTypes = GetSecuritytypes(HexToBytes(HexInputBox.Text).Length)
                Catch
                End Try
            End If
        Else
            If Me.SingleAlgoCheck.Checked Then
                securityTypes.Add(CType(Me.AlgorithmCombo.SelectedIndex, SecurityType))
            Else


                ' All members except the 2- and 3-byte types and Checksum32. That leaves nine:
                ' EAChecksum, ADLER32, the four CRC32 variants, MD5, SHA1 and SHA2_256.
                secTypes = System.Enum.GetValues(GetType(SecurityType))

                For Each type As SecurityType In secTypes
                    Select Case type
                        Case SecurityType.ADLER16, SecurityType.Checksum16, SecurityType.CRC16, SecurityType.CRC16_CCITT, SecurityType.CRC16_CCITT_1D0F, SecurityType.CRC16_CCITT_FFFF, SecurityType.CRC24, SecurityType.Checksum32
                            Continue For
                        Case Else
                            securityTypes.Add(type)
                    End Select

                Next
            End If

        End If
        ' if the hash is unknown search params for all hashes
        If Me.UnknownHashCheck.Checked Then
            ' While running, the thread reads securityTypes, binaryfile and form controls. Exit
            ' Sub keeps the known-hash thread from being started as well.
            BinarySearchThread = New Threading.Thread(AddressOf Me.ProcessUnknownHashSearch)
            BinarySearchThread.Start()
            Exit Sub
        End If
        ' the hash is known so only search for params hash
        BinarySearchThread = New Threading.Thread(AddressOf Me.ProcessKnownHashSearch)
        BinarySearchThread.Start()

    End Sub


    Private Sub UnknownHashCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnknownHashCheck.CheckedChanged
        ' Disable input length
        If Me.UnknownHashCheck.Checked Then
            Me.HexInputBox.Enabled = False
        Else
            Me.HexInputBox.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Loads the whole file into memory and fits the numeric controls to it: the start offset may
    ''' go up to the length minus 4, and the step up to half the length.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim op As New OpenFileDialog

        If op.ShowDialog = DialogResult.OK Then
            binaryfile = System.IO.File.ReadAllBytes(op.FileName)

            Dim myBuilder As New Text.StringBuilder

            'Format builder
            myBuilder.AppendLine("Filename = " & op.FileName)
            myBuilder.AppendLine("Size = " & Math.Round(binaryfile.Length / 1024) & " kb << >> " & binaryfile.Length & " Byte")

            ' Set maximum for the start position
            Me.XStartNumeric.Maximum = binaryfile.Length - 4

            ' Calculate slider = Filter if filename loaded and set slider value
            Me.XPositionNumeric.Maximum = binaryfile.Length / 2

            ' Initial loop count. A 1000-byte file with start 0 and step 4 shows 250. A step of 0
            ' makes the Decimal division throw.
            Me.TriesLabel.Text = "Slider<Byte> loops completed " & System.Convert.ToUInt32((binaryfile.Length - Me.XStartNumeric.Value) / Me.XPositionNumeric.Value)



            ' Output
            xwriteLogsInvoker.Invoke(Formatter.DebugOutput, myBuilder.ToString)

        End If

    End Sub

    ''' <summary>
    ''' Checking fills AlgorithmCombo with every member name in declaration order, then turns off
    ''' and disables UseFirstCheck. Unchecking empties the combo and turns UseFirstCheck back on.
    ''' </summary>
    Private Sub SingleAlgo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SingleAlgoCheck.CheckedChanged
        If Me.SingleAlgoCheck.Checked Then
            Me.UseFirstCheck.Checked = False
            Me.UseFirstCheck.Enabled = False
            Dim secTypes = System.Enum.GetValues(GetType(SecurityType))

            For Each type As SecurityType In secTypes
                Me.AlgorithmCombo.Items.Add(type.ToString)

            Next
            AlgorithmCombo.SelectedIndex = 0
            AlgorithmCombo.Enabled = True
        Else
            Me.UseFirstCheck.Checked = True
            Me.UseFirstCheck.Enabled = True
            AlgorithmCombo.Items.Clear()
            AlgorithmCombo.Text = ""
            AlgorithmCombo.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' An empty value selects by index; any other value selects the item with that text.
    ''' </summary>
    Public Sub SetCombobox(ByVal value As String, ByVal index As Integer)
        If value = "" Then
            AlgorithmCombo.SelectedIndex = index
        Else
            AlgorithmCombo.SelectedItem = value
        End If

    End Sub

    ''' <summary>
    ''' Flips the toolbar button's checked state, which the searches read at their end to decide on
    ''' the shutdown form.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If ToolStripButton4.Checked Then
            ToolStripButton4.Checked = False
        Else
            ToolStripButton4.Checked = True
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        ' Info Dialog
        Dim Infotext As New Text.StringBuilder

        Infotext.AppendLine("Checksumanalyzer")
        Infotext.AppendLine("Build: " & Me.ProductVersion)
        Infotext.AppendLine("")
        Infotext.AppendLine("Support Filesizes: 2^64bit (large)")
        Infotext.AppendLine("")
        Infotext.AppendLine("Supported Hashes: ADLER-16, ADLER-32, CHECKSUM-16, CHECKSUM-32, CRC-16, CRC-16/CCIITT-FFFF, CRC-16/CCIITT-1D0F, CRC-16/CCIITT, CRC-24, CRC-32, CRC-32-BZIP2, CRC-32-JAM, CRC-32-MPEG2, MD5, SHA1, SHA2-256")

        MessageBox.Show(Infotext.ToString(), "About", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Public Sub clearLog()
        Me.Logger.Text = ""
    End Sub

    Private Sub ClearLogMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearLogMenuItem.Click

        ' Marshals the clear when it is called off the UI thread.
        If Logger.InvokeRequired Then
            Me.Logger.Invoke(New xClearLog(AddressOf Me.clearLog))
        Else
            Me.Logger.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the dialog is cancelled, and the callers then undo the log setting.
    ''' </summary>
    Private Function getpath() As String
        Dim dialog As New SaveFileDialog
        dialog.Title = "Safe to.."
        dialog.Filter = "Text files|*.log"
        dialog.FileName = ""
        dialog.OverwritePrompt = True

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return dialog.FileName
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Write the log to a file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SaveLogCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveLogCheck.CheckedChanged

        ' Datei verzeichnis festlegen
        Me.LogPathBox.Enabled = SaveLogCheck.Checked

        ' Checking opens a new log file only if none is open yet. Cancelling the dialog unchecks
        ' the box again, which runs this handler a second time with Checked False and clears the
        ' path box. Unchecking leaves the stream open, and FoundLog simply stops writing to it.
        If SaveLogCheck.Checked = True Then
            If Me.outputstream Is Nothing Then
                Dim path As String = getpath()
                If path IsNot Nothing Then
                    ' FileMode.Create empties an existing file of the same name.
                    Me.outputstream = New FileStream(path, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                    Me.LogPathBox.Text = Me.outputstream.Name
                Else
                    Me.SaveLogCheck.Checked = False
                    Me.LogPathBox.Text = ""
                End If
            Else
                Me.LogPathBox.Text = Me.outputstream.Name
            End If
        Else
            LogPathBox.Text = ""
        End If
    End Sub


    Private Sub CloseMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseMenuItem.Click
        Me.Close()
    End Sub


    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.DoubleClick
        NotifyIcon1.Visible = False

        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
    End Sub


    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Reacts only while the tray icon is hidden. Minimizing hides the form and shows the icon
        ' with a balloon tip, and the icon's double-click handler reverses both.
        If Not NotifyIcon1.Visible Then
            ' Check if Minimizedd
            If Me.WindowState = FormWindowState.Minimized Then
                ' hide the window
                Me.Visible = False

                ' Put it down there
                NotifyIcon1.BalloonTipIcon = ToolTipIcon.Info
                Me.NotifyIcon1.BalloonTipText = "Minimized to tray"
                Me.NotifyIcon1.BalloonTipTitle = "Checksumanalyzer"
                'Show  Icon in Taskbar
                NotifyIcon1.Visible = True

                ' Show Tooltip
                NotifyIcon1.ShowBalloonTip(1000)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks a new log file. The previous stream is closed first, and setting the check afterwards
    ''' fires SaveLogCheck_CheckedChanged, which finds a stream open and only shows its name.
    ''' </summary>
    Private Sub Loadfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadFileButton.Click
        ' Search the file to log
        Dim path As String = getpath()
        If path IsNot Nothing Then
            If Me.outputstream IsNot Nothing Then Me.outputstream.Close()
            Me.outputstream = New FileStream(path, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)

            Me.LogPathBox.Text = Me.outputstream.Name
            Me.SaveLogCheck.Checked = True

        Else
            Me.SaveLogCheck.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Closing the form runs the same teardown as the stop button, so a running search is aborted
    ''' and the log file is closed.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        closeapp()
    End Sub

    Private Sub StopButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopButton.Click
        If binaryfile IsNot Nothing Then
            closeapp()
        End If
    End Sub

    ''' <summary>
    ''' CloseOP comes first so that the worker is stopped before binaryfile and foundHashes, which
    ''' it reads, are cleared. The log file is closed after that.
    ''' </summary>
    Private Sub closeapp()

        Me.CloseOP(False)

        Me.binaryfile = Nothing
        foundHashes = Nothing

        If outputstream IsNot Nothing Then
            outputstream.Close()
            outputstream.Dispose()
            outputstream = Nothing
        End If

        If Me.InvokeRequired Then
            Logger.Invoke(xwriteLogsInvoker, Formatter.DebugOutput, "Server stopped, disposing objects")
        Else
            xwriteLogsInvoker.Invoke(Formatter.DebugOutput, "Server stopped, disposing objects")

        End If
    End Sub
    ''' <summary>
    ''' Opens the product page with the shell's default handler.
    ''' </summary>
    Private Sub HomepageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripLabel2.Click
        Process.Start("http://www.checksum-tools.example/software/ChecksumAnalyser/")
    End Sub

    ''' <summary>
    ''' This also runs when the search thread sets XStartNumeric at the end of a slide round, so the
    ''' label shows the new slidevalue. Without a loaded file nothing happens.
    ''' </summary>
    Private Sub XStartNumeric_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XStartNumeric.ValueChanged
        If Me.binaryfile Is Nothing Then
            Exit Sub
        End If

        If Me.binaryfile.Length = 0 Then
            Exit Sub
        End If
        ' Calculate slider = Filter if filename loaded and set slider value

        updateSlideValue(Me.binaryfile.Length, slidevalue, Convert.ToInt32(Me.XPositionNumeric.Value))

    End Sub

    ''' <summary>
    ''' Recomputes the loop count shown on TriesLabel for the new step. Without a loaded file
    ''' nothing happens.
    ''' </summary>
    Private Sub XPositionNumeric_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XPositionNumeric.ValueChanged

        If Me.binaryfile Is Nothing Then
            Exit Sub
        End If

        If Me.binaryfile.Length = 0 Then
            Exit Sub
        End If
        'calculate overall loops for slider
        updateSlideValue(Me.binaryfile.Length, slidevalue, Convert.ToInt32(Me.XPositionNumeric.Value))
    End Sub
End Class
End Namespace
