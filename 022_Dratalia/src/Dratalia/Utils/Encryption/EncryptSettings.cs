/*
 * Supplies a fixed key string through a read-only static property.
 */
namespace Dratalia.Utils.Encryption
{
    public static class EncryptSettings
    {
        public static string KEY
        {
            get
            {
                return "YOUR_ENCRYPTION_KEY_HEX";
            }
        }
    }
}
