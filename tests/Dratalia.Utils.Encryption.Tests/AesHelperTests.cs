/*
 * Round-trips a BI user password through AesHelper and checks that Verify accepts the right
 * plaintext and rejects another.
 */
using Dratalia.Utils.Encryption;
using Xunit;

namespace Dratalia.Utils.Encryption.Tests
{
    public class AesHelperTests
    {
        [Fact]
        public void BIUserPasswordRoundTripsAndVerifies()
        {
            string keyHex = AesHelper.ByteArrayToHexString(new byte[32]);
            // The key is the hex of 32 bytes, 64 characters. The same fresh base64 salt must go to
            // encrypt, decrypt and verify.
            string salt = AesHelper.GenerateSaltBase64();
            string cipher = AesHelper.EncryptBIUserPassword("S3cret!", keyHex, salt);

            Assert.Equal("S3cret!", AesHelper.DecryptBIUserPassword(cipher, keyHex, salt));
            Assert.True(AesHelper.VerifyBIUserPassword("S3cret!", cipher, keyHex, salt));
            Assert.False(AesHelper.VerifyBIUserPassword("other", cipher, keyHex, salt));
        }
    }
}
