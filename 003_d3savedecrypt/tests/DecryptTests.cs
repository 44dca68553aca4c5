/*
 * Tests the decryption program through its entry point with temporarily redirected console output.
 * One test writes bytes to a temporary file, runs the program on that path and expects readable
 * text back. The other test checks that zero or two arguments only print the usage line and leave
 * the file unchanged.
 */
using System;
using System.IO;
using System.Reflection;
using System.Text;
using Xunit;

namespace d3savedecrypt.Tests
{
    public class DecryptTests
    {
        private static string RunMain(params string[] args)
        {
            var output = new StringWriter();
            var previous = Console.Out;
            Console.SetOut(output);
            try
            {
                Assembly.Load("d3savedecrypt").EntryPoint.Invoke(null, new object[] { args });
            }
            finally
            {
                // Restored in finally so a throwing entry point still leaves later tests writing
                // to the real console.
                Console.SetOut(previous);
            }
            return output.ToString();
        }

        private static string WriteTempFile(byte[] data)
        {
            string path = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            File.WriteAllBytes(path, data);
            return path;
        }

        [Fact]
        public void DecryptsTheFileInPlace()
        {
            // These bytes equal the hex the encryption test expects, so the two tests together
            // cover a round trip.
            string path = WriteTempFile(new byte[] { 0x53, 0xC5, 0xA5, 0x42, 0xB7, 0xBE, 0x7F, 0x43, 0x32, 0xB3, 0xC0, 0x62, 0xD1, 0xD7, 0x13, 0x26, 0x13 });
            RunMain(path);
            Assert.Equal("Hello, save file!", File.ReadAllText(path));
        }

        [Fact]
        public void WithoutExactlyOneArgumentPrintsUsageAndChangesNoFile()
        {
            string path = WriteTempFile(Encoding.ASCII.GetBytes("Hello, save file!"));
            Assert.Equal("d3savedecrypt.exe <file>", RunMain().Trim());
            Assert.Equal("d3savedecrypt.exe <file>", RunMain(path, path).Trim());
            // Plain text is used here, so any rewrite by the program would break this comparison.
            Assert.Equal("Hello, save file!", File.ReadAllText(path));
        }
    }
}
