/*
 * Rewrites the named file in place, XORing each byte with the low byte of a 64-bit state that
 * changes after every byte.
 */
using System;
using System.IO;

namespace d3savedecrypt {
    class Program {
        static void Main(string[] args) {
            if (args.Length != 1) {
                Console.WriteLine("d3savedecrypt.exe <file>");
                return;
            }
            byte[] data = File.ReadAllBytes(args[0]);
            ulong seed = 0x305F92D82EC9A01B;
            for (int i=0; i < data.Length; i++) {
                data[i] ^= (byte)(seed & 0xFF);
                // The new top byte equals the input byte (low state byte XOR output), and the
                // other bytes shift down, so earlier input bytes feed later keys.
                seed = ((seed ^ data[i]) << 56) | (seed >> 8);
            }
            File.WriteAllBytes(args[0], data);
        }
    }
}
