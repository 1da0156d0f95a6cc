/*
 * Replaces a file server location's password with a fixed placeholder before the location is sent
 * out. When the location comes back, the placeholder is swapped for the stored password. The
 * base-typed overloads act only when the models are file server locations.
 */
using System.Diagnostics.CodeAnalysis;
using System.Security;

namespace BICoreModels.ViewModels
{
    public class FileServerSanitizer : IExternalLocationSanitizer<FileServerExternalLocationViewModel>
    {
        /// <summary>
        /// A fixed placeholder. A password equal to it is treated as unchanged.
        /// </summary>
        private static readonly string _dummyPassword = "f03c1dce-e8de-ZALLANIX-acc1-1a6cf0207572";

        // restore values from <from> where <to> holds the placeholder values
        public virtual void Desanitize(FileServerExternalLocationViewModel to, FileServerExternalLocationViewModel from)
        {
            // For example, if the client sends the placeholder back, the stored password is
            // restored. A new password is kept as sent.
            if (to.Password == _dummyPassword)
            {
                to.Password = from.Password;
            }
        }

        public virtual void Sanitize(FileServerExternalLocationViewModel location)
        {
            location.Password = _dummyPassword;
        }

        /// <summary>
        /// Does nothing unless both models are file server locations.
        /// </summary>
        public virtual void Desanitize(BaseExternalLocationViewModel to, BaseExternalLocationViewModel from)
        {
            if (to is FileServerExternalLocationViewModel toAsFileServerLocation)
            {
                if (from is FileServerExternalLocationViewModel fromAsFileServerLocation)
                {
                    Desanitize(toAsFileServerLocation, fromAsFileServerLocation);
                }
            }
        }

        /// <summary>
        /// Other location types pass through without change.
        /// </summary>
        public virtual void Sanitize(BaseExternalLocationViewModel location)
        {
            if (location is FileServerExternalLocationViewModel fileServerLocation)
            {
                Sanitize(fileServerLocation);
            }
        }
    }
}
