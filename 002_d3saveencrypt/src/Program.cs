/*
 * Encrypts the named file in place, XORing each byte with the low byte of a 64-bit key that
 * changes after every byte, then overwrites the file.
 */
using System;
using System.IO;
namespace d3saveencrypt
{
    internal class Program
    {
        private static void Main(string[] args)
        {
            if (args.Length != 1)
            {
                Console.WriteLine("d3saveencrypt.exe <file>");
                return;
            }
            byte[] data = File.ReadAllBytes(args[0]);
            ulong key = 0x305F92D82EC9A01B;
            for (int i = 0; i < data.Length; i++)
            {
                byte plain = data[i];
                data[i] = (byte)(data[i] ^ (key & 255UL));
                // Rotates the key right by eight with its low byte XORed by the plaintext byte, so
                // that byte comes back into use eight positions later.
                key = ((key ^ plain) << 56 | key >> 8);
            }
            File.WriteAllBytes(args[0], data);
        }
    }
}
