Imports System.Reflection

Namespace Algorithm_Tool.Tests
''' <summary>
''' Runs the window's jobs through Form1. The loaded file is set on binaryfile, since no test can
''' answer the file dialog, and each search is waited for while messages are pumped.
''' </summary>
Public Class Form1Tests

    Private Shared Function OpenWindow(ByVal data As Byte()) As Form1
        Dim form As New Form1()
        form.Show()
        GetType(Form1).GetField("binaryfile", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, data)
        Return form
    End Function

    ''' <summary>
    ''' Clicks Search, waits for the search thread to end and returns the log. A message box the
    ''' search shows is closed, as a user would. A thread still running after two minutes is
    ''' aborted and fails the test.
    ''' </summary>
    Private Shared Function Search(ByVal form As Form1) As String
        form.SearchButton.PerformClick()
        Dim thread As Threading.Thread = GetType(Form1).GetField("BinarySearchThread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While thread.IsAlive
            If watch.Elapsed.TotalMinutes > 2 Then
                thread.Abort()
                Assert.True(False, "The search did not end within two minutes")
            End If
            For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form AndAlso f.IsHandleCreated).ToArray()
                box.Invoke(New MethodInvoker(AddressOf box.Close))
            Next
            Application.DoEvents()
        End While
        Application.DoEvents()
        Return form.Logger.Text
    End Function

    Private Shared Function RandomFile(ByVal length As Integer) As Byte()
        Dim data(length - 1) As Byte
        Call New Random(7).NextBytes(data)
        Return data
    End Function

    ''' <summary>
    ''' Random bytes of the given length, with the CRC-32 of the first covered bytes stored
    ''' big-endian right after them.
    ''' </summary>
    Private Shared Function FileWithCrc32(ByVal length As Integer, ByVal covered As Integer) As Byte()
        Dim data As Byte() = RandomFile(length)
        Dim crc As Byte() = New Algorithms.CRC_32().Compute(data.Take(covered).ToArray())
        crc.CopyTo(data, covered)
        Return data
    End Function

    <Fact>
    Public Sub WindowOpens()
        Dim form As Form1 = OpenWindow(Nothing)
        Assert.True(form.Visible)
        form.Close()
    End Sub

    <Fact>
    Public Sub KnownHashQuickSearchFindsTheCrc32()
        Dim data As Byte() = FileWithCrc32(644, 600)
        Dim form As Form1 = OpenWindow(data)
        form.UnknownHashCheck.Checked = False
        ' Separators in the typed hash do not change how many bytes it stands for.
        form.HexInputBox.Text = BitConverter.ToString(data, 600, 4).Replace("-", " ")

        Dim log As String = Search(form)
        Assert.Contains("Hash Found # CRC32 #", log)
        Assert.Contains("Hash found @ 600", log)
        Assert.Contains("Calc. started @ 0", log)
        Assert.Contains("calculated with 600", log)
        form.Close()
    End Sub

    <Fact>
    Public Sub KnownHashQuickSearchFindsTheSha1()
        Dim data As Byte() = RandomFile(644)
        Dim sha1 As Byte() = Security.Cryptography.SHA1.Create().ComputeHash(data, 0, 600)
        sha1.CopyTo(data, 600)
        Dim form As Form1 = OpenWindow(data)
        form.UnknownHashCheck.Checked = False
        form.HexInputBox.Text = BitConverter.ToString(sha1).Replace("-", "")

        Dim log As String = Search(form)
        Assert.Contains("Hash Found # SHA1 #", log)
        Assert.Contains("Hash found @ 600", log)
        Assert.Contains("calculated with 600", log)
        form.Close()
    End Sub

    <Fact>
    Public Sub KnownHashWithANonHexCharacterEndsTheRun()
        Dim form As Form1 = OpenWindow(RandomFile(644))
        form.UnknownHashCheck.Checked = False
        form.HexInputBox.Text = "12G4"

        Dim log As String = Search(form)
        Assert.DoesNotContain("Hashstring does not exist", log)
        Assert.EndsWith("Error fixed by admin :)", log.TrimEnd())
        form.Close()
    End Sub

    <Fact>
    Public Sub UnknownHashQuickSearchFindsTheCrc32()
        Dim form As Form1 = OpenWindow(FileWithCrc32(644, 600))

        Dim log As String = Search(form)
        Assert.Contains("Hash Found # CRC32 #", log)
        Assert.Contains("Hash found @ 600", log)
        Assert.Contains("calculated with 600", log)
        form.Close()
    End Sub

    <Fact>
    Public Sub ResetAndClearAfterASearchStopsTheServer()
        Dim form As Form1 = OpenWindow(FileWithCrc32(105, 101))
        form.FullSearchRadio.Checked = True
        Search(form)

        form.StopButton.PerformClick()
        Assert.EndsWith("Server stopped, disposing objects", form.Logger.Text.TrimEnd())
        form.Close()
    End Sub

    <Fact>
    Public Sub UnknownHashQuickSearchOfA512ByteFileEndsWithItsSummary()
        Dim form As Form1 = OpenWindow(RandomFile(512))
        form.UseFirstCheck.Checked = False

        ' EAChecksum of the last four bytes is those bytes, so the search always finds them.
        Assert.Contains("Binary found 1 possible Hash(es)", Search(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub KnownHashFullSearchFindsTheCrc32InFrontOfTheLastFourBytes()
        Dim data As Byte() = FileWithCrc32(105, 101)
        Dim form As Form1 = OpenWindow(data)
        form.UnknownHashCheck.Checked = False
        form.FullSearchRadio.Checked = True
        form.HexInputBox.Text = BitConverter.ToString(data, 101, 4).Replace("-", "")

        Dim log As String = Search(form)
        Assert.Contains("Hash Found # CRC32 #", log)
        Assert.Contains("calculated with 101", log)
        form.Close()
    End Sub

    ''' <summary>
    ''' In a 41-byte file the CRC-32 of bytes 5..16 stands at 17, so only a start moved on from 0
    ''' at the halfway point, which an odd length leaves fractional, covers it.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub FullSearchOfAnOddLengthFileMovesTheStart(ByVal unknownHash As Boolean)
        Dim data As Byte() = RandomFile(41)
        Dim crc As Byte() = New Algorithms.CRC_32().Compute(data.Skip(5).Take(12).ToArray())
        crc.CopyTo(data, 17)
        Dim form As Form1 = OpenWindow(data)
        form.UnknownHashCheck.Checked = unknownHash
        form.HexInputBox.Text = BitConverter.ToString(crc)
        form.FullSearchRadio.Checked = True
        form.SingleAlgoCheck.Checked = True
        form.AlgorithmCombo.SelectedIndex = Form1.SecurityType.CRC32

        Dim log As String = Search(form)
        Assert.Contains("Hash found @ 17", log)
        Assert.Contains("Calc. started @ 5", log)
        Assert.Contains("calculated with 12", log)
        form.Close()
    End Sub

    <Theory>
    <InlineData(106, 96)>
    <InlineData(107, 97)>
    Public Sub KnownHashFullSearchWithoutAMatchEndsWithItsSummary(ByVal length As Integer, ByVal offset As Integer)
        Dim data As Byte() = RandomFile(length)
        Dim hash As Byte() = {&H11, &H22, &H33, &H44}
        hash.CopyTo(data, offset)
        Dim form As Form1 = OpenWindow(data)
        form.UnknownHashCheck.Checked = False
        form.FullSearchRadio.Checked = True
        form.HexInputBox.Text = "11223344"

        Assert.Contains("Could not find known Checksum-Pattern", Search(form))
        form.Close()
    End Sub
End Class
End Namespace
