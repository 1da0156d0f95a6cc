namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface that define a resource password object. Most of the time, this is stored in encrypted fashion
    /// </summary>
    public interface IResourcePassword
    {
        /// <summary>
        /// Guid names the stored record; EncryptionKeyGuid names the key used for
        /// EncryptedPassword.
        /// </summary>
        public string Guid { get; set; }

        public string Username { get; }

        public string Password { get; }

        public string Path { get; }

        public string EncryptedPassword { get; set; }

        public string DecryptedPassword { get; set; }

        /// <summary>
        /// Set-only, so the plain user name can be written but read back only through Username.
        /// </summary>
        public string DecryptedUsername { set; }

        public string EncryptionKeyGuid { get; set; }
    }
}
