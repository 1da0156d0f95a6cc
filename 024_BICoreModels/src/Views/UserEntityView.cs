using System;

namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the user information
    /// </summary>
    public class UserEntityView
    {
        /// <summary>
        /// Id of the user
        /// </summary>
        public string UserID { get; set; }

        /// <summary>
        /// User name property
        /// </summary>
        public string UserName { get; set; }

        /// <summary>
        /// Name of the user property
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Description of the user property
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Email address of the user property
        /// </summary>
        public string Email { get; set; }

        /// <summary>
        /// The language code
        /// </summary>
        public string LanguageCode { get; set; }

        /// <summary>
        /// The culture code
        /// </summary>
        public string CultureCode { get; set; }

        /// <summary>
        /// Is approved property
        /// </summary>
        public bool IsApproved { get; set; }

        /// <summary>
        /// Is locked out property
        /// </summary>
        public bool IsLockedOut { get; set; }

        /// <summary>
        /// Is active directory user
        /// </summary>
        public bool IsActiveDirectoryUser { get; set; }

        /// <summary>
        /// The user Type
        /// </summary>
        public UserType UserType { get; set; }

        /// <summary>
        /// The windows domain name for Windows users
        /// </summary>
        public string WindowsDomainName { get; set; }
    }
}
