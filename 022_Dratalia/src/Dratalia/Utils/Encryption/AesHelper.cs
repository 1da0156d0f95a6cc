/*
 * Wraps the platform AES implementation for byte-level encryption and decryption, with string
 * helpers on top that encode text as UTF-16LE, take keys as hex and return Base64. Encrypt and
 * Decrypt apply the same key-size and IV rules, and Decrypt must be given the key, IV, mode and
 * padding that Encrypt used. The BI helpers fix CBC, PKCS7 and the shared all-zero IV. Their
 * password variants prepend a salt or take a caller IV, and the Verify methods re-encrypt a
 * candidate and compare the Base64, which works because a fixed key and IV always give the same
 * ciphertext.
 */
using System;
using System.Security.Cryptography;
using System.IO;
using System.Linq;
using System.Text;

namespace Dratalia.Utils.Encryption
{
    public static class AesHelper
    {
        /// <summary>
        /// AES defines only a 128-bit block, so Encrypt and Decrypt set it before the key and IV,
        /// and any IV must then be 16 bytes.
        /// </summary>
        private const int BLOCKSIZE = 128;
        /// <summary>
        /// Sixteen bytes to match the block size; every BI method reads this one array, so changing
        /// its contents would change all their ciphertexts.
        /// </summary>
        private static readonly byte[] BIIV = new byte[16]; // Use an IV of all zeros
        public static readonly PaddingMode BIPADDINGMODE = PaddingMode.PKCS7;
        public static readonly int BIKEYSIZE = 256;
        public static readonly CipherMode BICIPHERMODE = CipherMode.CBC;

        /// <summary>
        /// Returns the ciphertext together with the key and IV actually used, so a generated key or
        /// IV reaches the caller. A null key yields a fresh 256-bit key, and a null IV in any mode
        /// but ECB yields a fresh random IV.
        /// </summary>
        public static AesCrypt Encrypt(byte[] message,
                                       byte[] key = null,
                                       byte[] iv = null,
                                       CipherMode cipherMode = CipherMode.CBC,
                                       PaddingMode paddingMode = PaddingMode.PKCS7)
        {
            if (message == null) throw new ArgumentNullException("message");

            AesCrypt crypt = null;

            using (var algo = Aes.Create("AES"))
            {
                // Set the algo arguments before changing the key & IV
                algo.Padding = paddingMode;
                algo.BlockSize = BLOCKSIZE;

                // If the caller didn't supply a key, generate one for them
                if (key == null)
                {
                    algo.KeySize = 256;
                    algo.GenerateKey();
                }
                else
                {
                    // This should match the else in Decrypt
                    switch (key.Length * 8)
                    {
                        // Key length in bits picks the size: 16, 24 or 32 bytes give 128, 192 or
                        // 256, so a 24-byte key sets KeySize to 192; any other length throws
                        // before the key is assigned.
                        case 128:
                            algo.KeySize = 128;
                            break;

                        case 192:
                            algo.KeySize = 192;
                            break;

                        case 256:
                            algo.KeySize = 256;
                            break;

                        default:
                            throw new CryptographicException("Key must be either 16, 24 or 32 byte long");
                    }

                    algo.Key = key;
                }

                // If the caller opted for no IV (allowed) then set a null - otherwise generate/set the IV based on caller input params
                if (cipherMode == CipherMode.ECB)
                {
                    // ECB takes no IV, so a supplied one is rejected rather than ignored.
                    if (iv != null)
                    {
                        throw new CryptographicException("CipherMode.ECB can not use an IV, IV must be set to null in this mode");
                    }

                    algo.Mode = cipherMode;
                }
                else
                {
                    algo.Mode = cipherMode;

                    if (iv == null)
                    {
                        algo.GenerateIV();
                    }
                    else
                    {
                        // The IV must be 16 bytes to match the block size; the AES IV setter
                        // throws otherwise.
                        algo.IV = iv;
                    }
                }

                // Write the output ciphertext to memorystream
                using (var encryptor = algo.CreateEncryptor())
                using (MemoryStream ms2 = new MemoryStream())
                {
                    using (var writer = new CryptoStream((Stream)ms2, encryptor, CryptoStreamMode.Write))
                    {
                        writer.Write(message, 0, message.Length);
                        // Writes the last, padded block so ms2 holds the whole ciphertext before
                        // ToArray; with PKCS7 the length rounds up to the next 16-byte boundary,
                        // so 20 bytes in gives 32 out and 16 in also gives 32.
                        writer.FlushFinalBlock();

                        // Reads back algo.Key and algo.IV so that generated values are returned
                        // instead of the null arguments.
                        crypt = new AesCrypt(ms2.ToArray(), algo.Key, algo.IV);
                    }
                }
            }

            return crypt;
        }

        /// <summary>
        /// Reverses Encrypt and returns the plaintext with its padding removed. The key is always
        /// required and the IV is required in every mode except ECB.
        /// </summary>
        public static byte[] Decrypt(byte[] ciphertext,
                                  byte[] key,
                                  byte[] iv,
                                  CipherMode cipherMode = CipherMode.CBC,
                                  PaddingMode paddingMode = PaddingMode.PKCS7)
        {
            if (ciphertext == null) throw new ArgumentNullException("ciphertext");

            if (key == null) throw new ArgumentNullException("key");

            byte[] plaintext = null;

            using (var algo = Aes.Create("AES"))
            {
                // Set the algo arguments before changing the key & IV
                algo.Padding = paddingMode;
                algo.BlockSize = BLOCKSIZE;

                // This should match the else in Encrypt
                int keysize = key.Length * 8;
                switch (keysize)
                {
                    case 128:
                        algo.KeySize = 128;
                        break;
                    case 192:
                        algo.KeySize = 192;
                        break;
                    case 256:
                        algo.KeySize = 256;
                        break;
                    default:
                        throw new CryptographicException("Key must be either 16, 24 or 32 byte long");
                }

                algo.Key = key;

                // ECB takes no IV; every other mode needs one
                if (cipherMode == CipherMode.ECB)
                {
                    if (iv != null)
                    {
                        throw new CryptographicException("CipherMode.ECB can not use an IV, IV must be set to null in this mode");
                    }

                    algo.Mode = cipherMode;
                }
                else
                {
                    // Unlike Encrypt, no IV can be generated here, because decryption needs the
                    // exact IV that was used to encrypt.
                    if (iv == null)
                    {
                        throw new CryptographicException(cipherMode.ToString() + "needs an IV. IV was null and can not be null in this mode");
                    }

                    algo.Mode = cipherMode;
                    algo.IV = iv;
                }

                using (var decryptor = algo.CreateDecryptor())
                using (MemoryStream ms = new MemoryStream(ciphertext))
                using (var reader = new CryptoStream((Stream)ms, decryptor, CryptoStreamMode.Read))
                {
                    // ReadFully drains the CryptoStream, which decrypts while it is read and
                    // strips the padding at the end; a wrong key, IV or padding mode can make this
                    // throw a CryptographicException.
                    plaintext = ReadFully(reader);
                }
            }

            return plaintext;
        }

        /// <summary>
        /// Encrypts text as UTF-16LE bytes under a hex key, and DecryptBI reverses it. The same
        /// text and key always give the same Base64: "ab" is 4 bytes, which pads to one 16-byte
        /// block, or 24 Base64 characters.
        /// </summary>
        public static string EncryptBI(string messageUtf16LittleEndian,
                               string keyHex)
        {
            var m = Encoding.Unicode.GetBytes(messageUtf16LittleEndian);
            var k = HexStringToByteArray(keyHex);
            var cipher = Encrypt(m, k, iv: BIIV, cipherMode: BICIPHERMODE, paddingMode: BIPADDINGMODE);
            return cipher.CiphertextBase64;
        }

        public static string DecryptBI(string ciphertextBase64,
                               string keyHex)
        {
            // BI used a fixed IV of all-zero bytes.

            var c = Convert.FromBase64String(ciphertextBase64);
            var k = HexStringToByteArray(keyHex);
            var plainBytes = Decrypt(c, k, iv: BIIV, cipherMode: BICIPHERMODE, paddingMode: BIPADDINGMODE);

            return Encoding.Unicode.GetString(plainBytes);
        }

        public static string EncryptBIUserPassword(string passwordUtf16LittleEndian, string keyHex, string saltBase64)
        {
            // - Encode password as UTF-16LE, then prefix it with the base64-decoded salt
            // - Encrypt using AES, zero IV (all zeros), PKCS7 padding, CBC mode
            // - Return base64 ciphertext

            byte[] passwordData = Encoding.Unicode.GetBytes(passwordUtf16LittleEndian);
            byte[] key = HexStringToByteArray(keyHex);

            // Decode base64 salt
            byte[] salt = Convert.FromBase64String(saltBase64);

            // Concat salt + password
            byte[] data = Combine(salt, passwordData);

            // A 16-byte salt plus the password "abc" (6 bytes) gives 22 bytes to encrypt; that
            // pads to two blocks, 32 bytes, or 44 Base64 characters.
            var result = Encrypt(data, key, iv: BIIV, cipherMode: BICIPHERMODE, paddingMode: BIPADDINGMODE);

            return result.CiphertextBase64;
        }

        public static string EncryptBIUserPasswordIv(string passwordUtf16LittleEndian, string keyHex, string ivBase64)
        {
            // - Encode password as UTF-16LE
            // - Encrypt using AES, the supplied IV, PKCS7 padding, CBC mode
            // - Return base64 ciphertext

            byte[] passwordData = Encoding.Unicode.GetBytes(passwordUtf16LittleEndian);
            byte[] key = HexStringToByteArray(keyHex);

            // Decode base64 IV
            byte[] iv = Convert.FromBase64String(ivBase64);

            // The decoded IV must be 16 bytes or Encrypt's IV assignment throws; this variant adds
            // no salt.
            var result = Encrypt(passwordData, key, iv: iv, cipherMode: BICIPHERMODE, paddingMode: BIPADDINGMODE);

            return result.CiphertextBase64;
        }

        public static string DecryptBIUserPassword(string ciphertextBase64, string keyHex, string saltBase64)
        {
            byte[] decodedSalt = Convert.FromBase64String(saltBase64);
            // The salt length is counted in UTF-16 characters because the decrypted result is a
            // string; an even-length salt of 16 bytes decodes to 8 characters, and those 8 are cut
            // from the front.
            int saltLength = Encoding.Unicode.GetString(decodedSalt).Length;
            // DecryptBI applies, since the salt only prefixes the plaintext and encryption used
            // the same zero IV and settings.
            var passwordSaltDecrypted = DecryptBI(ciphertextBase64, keyHex);
            var passwordDecrypted = passwordSaltDecrypted.Substring(saltLength);

            return passwordDecrypted;
        }

        /// <summary>
        /// Inverse of EncryptBIUserPasswordIv: the same IV must be supplied, and there is no salt
        /// to strip.
        /// </summary>
        public static string DecryptBIUserPasswordIv(string ciphertextBase64, string keyHex, string ivBase64)
        {
            byte[] c = Convert.FromBase64String(ciphertextBase64);
            byte[] key = HexStringToByteArray(keyHex);
            byte[] iv = Convert.FromBase64String(ivBase64);
            var plainBytes = Decrypt(c, key, iv: iv, cipherMode: BICIPHERMODE, paddingMode: BIPADDINGMODE);

            return Encoding.Unicode.GetString(plainBytes);
        }

        public static bool VerifyBIUserPassword(string plainTextPassword, string cipherPassword, string keyHex, string saltBase64)
        {
            var testPassword = EncryptBIUserPassword(plainTextPassword, keyHex, saltBase64);

            // Re-encrypts the candidate with the stored salt and compares the Base64; with key and
            // IV fixed, equal output means equal salt and password bytes.
            return testPassword.Equals(cipherPassword, StringComparison.InvariantCulture);
        }

        public static bool VerifyBIUserPasswordIv(string plainTextPassword, string cipherPassword, string keyHex, string ivBase64)
        {
            var testPassword = EncryptBIUserPasswordIv(plainTextPassword, keyHex, ivBase64);

            // Same check for the IV variant, so the caller must pass the IV that the stored
            // password was encrypted with.
            return testPassword.Equals(cipherPassword, StringComparison.InvariantCulture);
        }

        public static string GenerateIvBase64()
        {
            return Convert.ToBase64String(GenerateIv());
        }

        /// <summary>
        /// Takes a fresh random IV from the platform AES object, 16 bytes for its 128-bit block;
        /// GenerateIvBase64 turns it into 24 Base64 characters.
        /// </summary>
        public static byte[] GenerateIv()
        {
            byte[] iv = null;
            using (var algo = Aes.Create("AES"))
            {
                algo.GenerateIV();
                iv = algo.IV;
            }
            return iv;
        }

        public static string GenerateSaltBase64(int numberOfBytes = 16)
        {
            return Convert.ToBase64String(GenerateSalt(numberOfBytes));
        }

        /// <summary>
        /// Fills numberOfBytes with cryptographic random bytes; the default of 16 gives a
        /// 24-character Base64 salt through GenerateSaltBase64.
        /// </summary>
        public static byte[] GenerateSalt(int numberOfBytes = 16)
        {
            var salt = new byte[numberOfBytes];
            using (var provider = new RNGCryptoServiceProvider())
            {
                provider.GetBytes(salt);
            }
            return salt;
        }

        public static byte[] HexStringToByteArray(string hex)
        {
            if (hex == null) throw new ArgumentNullException("hex");

            int numChars = hex.Length;
            byte[] bytes = new byte[numChars / 2];

            // Each pair of characters becomes one byte, in either case, so "0aFF" gives {0x0A,
            // 0xFF}; a non-hex character throws FormatException, and an odd length fails on the
            // last two-character substring.
            for (int i = 0; i < numChars; i += 2)
            {
                bytes[i / 2] = Convert.ToByte(hex.Substring(i, 2), 16);
            }

            return bytes;
        }

        public static string ByteArrayToHexString(byte[] ba)
        {
            if (ba == null) throw new ArgumentNullException("ba");

            StringBuilder hex = new StringBuilder(ba.Length * 2);
            // Writes two lowercase digits per byte, so {0x0A, 0xFF} gives "0aff", which
            // HexStringToByteArray reads back.
            foreach (byte b in ba)
                hex.AppendFormat("{0:x2}", b);

            return hex.ToString();
        }

        public static byte[] ReadFully(Stream input)
        {
            if (input == null) throw new ArgumentNullException("input");

            using (MemoryStream ms = new MemoryStream())
            {
                // Copies from the current position to the end, so a CryptoStream is decrypted in
                // full here.
                input.CopyTo(ms);
                return ms.ToArray();
            }
        }

        private static byte[] Combine(params byte[][] arrays)
        {
            if (arrays == null) throw new ArgumentNullException("arrays");

            // The output length is the sum of all inputs, filled in argument order, so {1,2} and
            // {3} give {1,2,3}; EncryptBIUserPassword relies on this order to put the salt first.
            byte[] rv = new byte[arrays.Sum(a => a.Length)];
            int offset = 0;
            foreach (byte[] array in arrays)
            {
                System.Buffer.BlockCopy(array, 0, rv, offset, array.Length);
                offset += array.Length;
            }
            return rv;
        }
    }
}
