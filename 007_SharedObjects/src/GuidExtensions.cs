using System;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Security.Cryptography;

namespace Shared.Objects
{
    /// <summary>
    /// These extensions are used to generate short string id from guids
    /// </summary>
    public static class GuidExtensions
    {
        /// <summary>
        /// Gets the short code representation of a guid
        /// </summary>
        public static string GenerateShortGuid(string guid)
        {
            if (string.IsNullOrWhiteSpace(guid))
            {
                throw new ArgumentException("the string guid should not be null or empty.", nameof(guid));
            }

            return GenerateShortGuid(Guid.Parse(guid));
        }

        /// <summary>
        /// Gets the short code representation of a guid
        /// </summary>
        public static string GenerateShortGuid(Guid guid)
        {
            // The 16 GUID bytes give 24 Base64 characters ending in "==". Stripping '/', '+' and
            // '=' leaves 22 or fewer characters, so lengths vary and the original GUID cannot be
            // rebuilt.
            return Regex.Replace(Convert.ToBase64String(guid.ToByteArray()), "[/+=]", string.Empty);
        }

        /// <summary>
        /// Gets the short code representation of a guid of MD5 from a string value.
        /// </summary>
        /// <param name="value">the string value that will be md5'ed and shortguid'ed</param>
        public static string GenerateShortGuidUsingMD5(string value)
        {
            // Null and "" hash identically, so they produce the same short id.
            if (value == null)
            {
                value = string.Empty;
            }

            // step 1, calculate MD5 hash from input
            byte[] inputBytes = Encoding.Default.GetBytes(value);
            using (MD5 md5 = MD5.Create())
            {
                // MD5 yields exactly 16 bytes, which is the length the Guid byte[] constructor
                // requires.
                byte[] hash = md5.ComputeHash(inputBytes);
                // convert back to Guid
                Guid newGuid = new Guid(hash);
                return GenerateShortGuid(newGuid);
            }
        }
    }
}
