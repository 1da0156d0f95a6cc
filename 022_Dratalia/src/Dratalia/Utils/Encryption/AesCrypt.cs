/*
 * Holds the result of one AES encryption: the ciphertext, key and IV, each readable as raw bytes,
 * Base64 or lowercase hex.
 */
using System;

namespace Dratalia.Utils.Encryption
{
    public class AesCrypt
    {
        public AesCrypt(byte[] ciphertext, byte[] key, byte[] iv = null)
        {
            Ciphertext = ciphertext;
            Key = key;

            // A null IV is not stored, so Iv stays null and IvBase64 and IvHex then throw
            // ArgumentNullException.
            if (iv != null)
            {
                Iv = iv;
            }
        }

        public byte[] Ciphertext { get; private set; }
        public byte[] Key { get; private set; }
        public byte[] Iv { get; private set; }

        public string CiphertextBase64 { get { return Convert.ToBase64String(Ciphertext); } }

        public string KeyBase64 { get { return Convert.ToBase64String(Key); } }

        public string IvBase64 { get { return Convert.ToBase64String(Iv); } }

        public string CiphertextHex { get { return AesHelper.ByteArrayToHexString(Ciphertext); } }

        public string KeyHex { get { return AesHelper.ByteArrayToHexString(Key); } }

        public string IvHex { get { return AesHelper.ByteArrayToHexString(Iv); } }
    }
}
