/*
 * Holds a resource credential whose decrypted text packs several fields separated by '|'. Password
 * reads field 0, Path reads field 2, and the write-only DecryptedUsername setter stores field 0 of
 * its value as the user name. Identity rests on Guid alone. Equals and GetHashCode use only Guid,
 * and the operators pass non-null cases to Equals or CompareTo. Two entries with different
 * passwords but the same Guid therefore count as equal.
 */
using BICoreModels.Interfaces;

using System;

namespace BICoreModels.BusinessEntities
{
    public class ResourcePasswordEntity : IResourcePassword, IComparable
    {
        public string Username
        {
            get
            {
                string usrname = _username;
                if (_username.Contains("necpass:"))
                {
                    usrname = "necpass:" + _username;
                }

                return usrname;
            }
            set
            {
                _username = value;
            }
        }
        /// <summary>
        /// Backs Username and is overwritten by the DecryptedUsername setter.
        /// </summary>
        private string _username = string.Empty;
        private string _decryptedUsername = string.Empty;
        /// <summary>
        /// Used by Password, Path and DecryptedUsername to split their text, so changing it changes
        /// how all three parse.
        /// </summary>
        private char _separator = '|';
        public string Password
        {
            get
            {
                var pwrd = string.Empty;
                // A null or empty DecryptedPassword yields an empty string. Otherwise field 0 is
                // returned, so "pw|x|y" gives "pw", and text with no separator comes back whole.
                if (!string.IsNullOrEmpty(DecryptedPassword))
                {
                    pwrd = DecryptedPassword.Split(_separator)[0];
                }
                return pwrd;
            }
        }
        /// <summary>
        /// Field 2 of DecryptedPassword, empty when it has fewer than three fields. For
        /// example, "pw|x|C:\\img" gives "C:\\img".
        /// </summary>
        public string Path
        {
            get
            {
                var path = string.Empty;
                if (!string.IsNullOrEmpty(DecryptedPassword))
                {
                    var fields = DecryptedPassword.Split(_separator);
                    path = fields.Length > 2 ? fields[2] : string.Empty;
                }
                return path;
            }
        }

        public string Guid { get; set; } = string.Empty;
        public string EncryptedPassword { get; set; } = string.Empty;
        public string DecryptedPassword { get; set; } = string.Empty;
        public string EncryptionKeyGuid { get; set; } = string.Empty;

        public string DecryptedUsername
        {
            set
            {
                _decryptedUsername = value;
                // A null or empty value leaves the current user name unchanged; "admin|extra" sets
                // it to "admin".
                if (!string.IsNullOrEmpty(_decryptedUsername))
                {
                    _username = _decryptedUsername.Split(_separator)[0];
                }
            }
        }

        public override string ToString() => Username;

        public override bool Equals(object obj)
        {
            // A null obj, or one that does not implement IResourcePassword, is never equal.
            if (!(obj is IResourcePassword objKey))
            {
                return false;
            }
            // string.Compare here is culture-sensitive and case-sensitive under the current
            // culture, the same culture GetHashCode hashes with, so equal Guids hash alike.
            return string.Compare(Guid, objKey.Guid) == 0;
        }

        public override int GetHashCode() => Guid == null ? 0 : StringComparer.CurrentCulture.GetHashCode(Guid);

        /// <summary>
        /// Hides object.Equals(object, object) for calls made through this class. It casts both
        /// arguments and dispatches to objA's own Equals.
        /// </summary>
        public static bool Equals(object objA, object objB)
        {
            IResourcePassword valueA = objA as IResourcePassword;
            IResourcePassword valueB = objB as IResourcePassword;
            return valueA.Equals(valueB);
        }

        public int CompareTo(object obj)
        {
            // Returns 0 for a matching Guid and -1 for anything else, including null or a
            // non-IResourcePassword object, so the result only tells equal from not equal.
            if (Equals(obj) != true)
            {
                return -1;
            }

            return 0;
        }
        public static bool operator ==(ResourcePasswordEntity left, ResourcePasswordEntity right)
        {
            // Two nulls are equal, and a null left with a non-null right is not; otherwise
            // left.Equals decides.
            if (left is null)
            {
                return right is null;
            }

            return left.Equals(right);
        }
        public static bool operator !=(ResourcePasswordEntity left, ResourcePasswordEntity right) => !(left == right);

        /// <summary>
        /// With a null left operand, &lt; holds only for a non-null right, &gt;= only for a null
        /// right, &lt;= always holds and &gt; never does.
        /// </summary>
        public static bool operator <(ResourcePasswordEntity left, ResourcePasswordEntity right) => left is null ? right is object : left.CompareTo(right) < 0;

        public static bool operator <=(ResourcePasswordEntity left, ResourcePasswordEntity right) => left is null || left.CompareTo(right) <= 0;

        public static bool operator >(ResourcePasswordEntity left, ResourcePasswordEntity right) => left is object && left.CompareTo(right) > 0;

        public static bool operator >=(ResourcePasswordEntity left, ResourcePasswordEntity right) => left is null ? right is null : left.CompareTo(right) >= 0;
    }
}
