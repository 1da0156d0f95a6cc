/*
 * Computes a table-driven CRC-32 of a string. The lookup table is built once, so each input byte
 * costs one shift, one XOR and one table read.
 */
using System.Text;

namespace CRC32Hashing
{
    /// <summary>
    /// CRC-32 (IEEE 802.3, reflected polynomial 0xEDB88320) of a text's UTF-8 bytes, written as
    /// eight lower-case hex digits.
    /// </summary>
    public static class CRC32
    {
        private static readonly uint[] _table = CreateTable();

        public static string GetCrc32Hash(string text)
        {
            uint crc = 0xFFFFFFFF;
            foreach (byte b in Encoding.UTF8.GetBytes(text))
            {
                crc = (crc >> 8) ^ _table[(crc ^ b) & 0xFF];
            }

            // Empty text leaves crc at 0xFFFFFFFF, so ~crc is 0 and the result is 00000000; x8
            // keeps the leading zeros.
            return (~crc).ToString("x8");
        }

        private static uint[] CreateTable()
        {
            var table = new uint[256];
            for (uint i = 0; i < 256; i++)
            {
                uint c = i;
                for (int k = 0; k < 8; k++)
                {
                    c = (c & 1) != 0 ? 0xEDB88320 ^ (c >> 1) : c >> 1;
                }

                table[i] = c;
            }

            return table;
        }
    }
}
