/*
 * Encryption level: none, fully encrypted or semi-encrypted.
 */
namespace BICoreModels
{
    public enum SecurityMode
    {
        None,
        FullEncrypted,
        SemiEncrypted
    }
}
