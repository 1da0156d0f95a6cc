/*
 * Declares a string-to-string encrypt and decrypt pair for cipher implementations.
 */
namespace Dratalia.Utils.Encryption
{
    public interface ICipherService
    {
        string Encrypt(string input);

        string Decrypt(string cipherText);
    }
}
