/*
 * Creates and reads a combined AES key string. GenerateKey packs a random IV and key into one
 * Base64 value, and Decrypt unpacks that same value to set up a CBC/PKCS7 decryptor for Base64
 * cipher text. Both methods must agree on block size, mode and padding, so a change to one needs
 * the same change to the other.
 */
using System;
using System.Security.Cryptography;
using System.Text;

namespace Shared.Objects
{
    public static class AesManagedHelper
    {
        public static string GenerateKey(int iKeySize)
        {
            // KeySize must be a size AES accepts, such as 128, 192 or 256 bits; any other value
            // makes the setter throw CryptographicException.
            using var myAes = new AesManaged
            {
                KeySize = iKeySize,
                BlockSize = 128,
                Mode = CipherMode.CBC,
                Padding = PaddingMode.PKCS7
            };

            myAes.GenerateIV();
            string strIV = Convert.ToBase64String(myAes.IV);
            myAes.GenerateKey();
            string strKey = Convert.ToBase64String(myAes.Key);
            // A comma is a usable separator because Base64 output never contains one, so Decrypt's
            // Split gives exactly two parts for a key made here.
            string strIVandKey = strIV + "," + strKey;

            return Convert.ToBase64String(Encoding.UTF8.GetBytes(strIVandKey));
        }

        /// <summary>
        /// Decrypts Base64 cipher text with a key in the form GenerateKey gives (Base64 of "IV,Key")
        /// and returns the UTF-8 text. A key in any other form throws FormatException.
        /// </summary>
        public static string Decrypt(string cipherText, string key)
        {
            string[] ivAndKey = Encoding.UTF8.GetString(Convert.FromBase64String(key)).Split(',');
            if (ivAndKey.Length != 2)
            {
                throw new FormatException("The key is not in the form \"IV,Key\".");
            }

            using var myAes = new AesManaged
            {
                BlockSize = 128,
                Mode = CipherMode.CBC,
                Padding = PaddingMode.PKCS7,
                IV = Convert.FromBase64String(ivAndKey[0]),
                Key = Convert.FromBase64String(ivAndKey[1])
            };
            using var decryptor = myAes.CreateDecryptor();
            byte[] cipherBytes = Convert.FromBase64String(cipherText);
            return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(cipherBytes, 0, cipherBytes.Length));
        }
    }
}
