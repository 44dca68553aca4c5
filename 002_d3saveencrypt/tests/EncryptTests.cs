/*
 * Tests the encryption program by loading its assembly by name, invoking its entry point with
 * chosen arguments and capturing what it prints. One test checks the rewritten bytes of a
 * temporary file against a fixed hex value. The other checks that zero or two arguments print only
 * the usage line and leave the file unchanged.
 */
using System;
using System.IO;
using System.Reflection;
using System.Text;
using Xunit;

namespace d3saveencrypt.Tests
{
    public class EncryptTests
    {
        private static string RunMain(params string[] args)
        {
            var output = new StringWriter();
            var previous = Console.Out;
            // Redirecting output lets the printed text be returned; the finally block restores the
            // earlier writer even if the entry point throws.
            Console.SetOut(output);
            try
            {
                Assembly.Load("d3saveencrypt").EntryPoint.Invoke(null, new object[] { args });
            }
            finally
            {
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
        public void EncryptsTheFileInPlace()
        {
            string path = WriteTempFile(Encoding.ASCII.GetBytes("Hello, save file!"));
            RunMain(path);
            // BitConverter joins bytes with hyphens, which are stripped to match the expected hex;
            // 17 input characters give 17 bytes, so the file keeps its length.
            Assert.Equal("53C5A542B7BE7F4332B3C062D1D7132613", BitConverter.ToString(File.ReadAllBytes(path)).Replace("-", ""));
        }

        [Fact]
        public void WithoutExactlyOneArgumentPrintsUsageAndChangesNoFile()
        {
            string path = WriteTempFile(Encoding.ASCII.GetBytes("Hello, save file!"));
            Assert.Equal("d3saveencrypt.exe <file>", RunMain().Trim());
            Assert.Equal("d3saveencrypt.exe <file>", RunMain(path, path).Trim());
            Assert.Equal("Hello, save file!", File.ReadAllText(path));
        }
    }
}
