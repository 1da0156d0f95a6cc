/*
 * Masks an SFTP location's password, private key and passphrase with fixed placeholders, and puts
 * the stored values back where an incoming model still holds those placeholders. It builds on
 * FileServerSanitizer for the password. The base-typed overrides run the SFTP logic only when both
 * models are SFTP locations.
 */
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Security;
using System.Text;

namespace BICoreModels.ViewModels
{
    public class SftpSanitizer : FileServerSanitizer, IExternalLocationSanitizer<SftpExternalLocationViewModel>
    {
        /// <summary>
        /// Placeholder key bytes, encoded from a fixed string once for the class.
        /// </summary>
        private static readonly byte[] _dummyKey = Encoding.UTF8.GetBytes("c594f104-1b46-ZALLANIX-88f4-a7181255209e");
        private static readonly string _dummyPassPhrase = "cebb7d8b-11bb-ZALLANIX-a004-549674523271";

        /// <summary>
        /// A field is restored only when the incoming value equals its placeholder. A new value
        /// sent by the client is kept.
        /// </summary>
        public void Desanitize(SftpExternalLocationViewModel to, SftpExternalLocationViewModel from)
        {
            // this should handle ftp password
            base.Desanitize(to, from);

            if (to.PassPhrase == _dummyPassPhrase)
            {
                to.PassPhrase = from.PassPhrase;
            }

            // SequenceEqual compares the bytes, so a key that only has the placeholder's content
            // still matches.
            if (to.PrivateKey.SequenceEqual(_dummyKey))
            {
                to.PrivateKey = from.PrivateKey;
            }
        }

        public void Sanitize(SftpExternalLocationViewModel location)
        {
            // this should handle ftp password
            base.Sanitize(location);

            // An empty key stays empty instead of turning into the placeholder.
            if (location.PrivateKey.Length > 0)
            {
                location.PrivateKey = _dummyKey;
            }

            // A null or empty passphrase is left as it is. Only a real one is masked.
            if (!string.IsNullOrEmpty(location.PassPhrase))
            {
                location.PassPhrase = _dummyPassPhrase;
            }
        }

        /// <summary>
        /// If either model is not an SFTP location, nothing is restored.
        /// </summary>
        public override void Desanitize(BaseExternalLocationViewModel to, BaseExternalLocationViewModel from)
        {
            if (to is SftpExternalLocationViewModel toAsFileServerLocation)
            {
                if (from is SftpExternalLocationViewModel fromAsFileServerLocation)
                {
                    Desanitize(toAsFileServerLocation, fromAsFileServerLocation);
                }
            }
        }

        public override void Sanitize(BaseExternalLocationViewModel location)
        {
            if (location is SftpExternalLocationViewModel fileServerLocation)
            {
                Sanitize(fileServerLocation);
            }
        }
    }
}
