/*
 * Declares password generation, salt generation, salted encryption and decryption, plus a decrypt
 * overload that takes no salt.
 */
namespace BICoreModels.Interfaces
{
    public interface ICryptoProcessor
    {
        string GeneratePassword();
        string GenerateSalt();
        string EncryptPassowrd(string plainpassword, string salt);
        string DecriptPassword(string cipherText, string salt);
        string DecryptPassword(string cipherText);
    }
}
