using System;

namespace BICoreModels.Interfaces
{    
    // Maintained to keep Backward compatibility with VB6 IDs of Central Point
    public interface ICentralPoint4Vb6
    {
        /// <summary>
        /// Same members as the current contract, kept with their old names for older callers.
        /// </summary>
        string ID { get; set; }
        string Description { get; set; }        
        string Path { get; }
        bool IsDefault { get; set; }
        string GetSettings();

        string ShortDescription { get; set; }

        /// <summary>
        /// Physical Location
        /// </summary>
        ILocation Location { get; set; }

        /// <summary>
        /// Central Point Database
        /// </summary>
        IDataSource DataSource { get; set; }

        /// <summary>
        /// Central Point Database
        /// </summary>
        IDataSource LicDataSource { get; set; }

        /// <summary>
        /// Dratalia Version
        /// </summary>
        string Version { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        string SmtpServer { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        string SmtpUserName { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        string SmtpPassword { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        bool SmtpEnableSsl { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        bool Credential { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        int SmtpPort { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        string SenderEmail { get; set; }

        bool UsePasswordExpiration { get; set; }

        int QtyDaysPasswordExpiration { get; set; }

        #region external urls
        /// <summary>
        /// Looks up one external URL by its tag.
        /// </summary>
        string GetExternalUrl(string urltag);
        #endregion external urls
    }
}
