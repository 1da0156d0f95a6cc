using BICoreModels.BusinessEntities;
using Shared.Objects;
using System;
using System.Collections.Generic;

namespace BICoreModels.Interfaces
{
    /// <summary>
    /// Full environment settings: data sources, mail, URLs, languages and features.
    /// </summary>
    public interface ICentralPoint : ICentralPointShortcut, ICloneable, ICentralPointSettings
    {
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
        /// Selects which SMTP fields apply: the basic credentials or the OAuth client fields.
        /// </summary>
        SmtpAuthenticationType AuthenticationType { get; set; }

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
        /// Oauth, Secret Token for authentication.
        /// </summary>
        string SmtpClientSecret { get; set; }

        /// <summary>
        /// Oauth, ID Token for authentication.
        /// </summary>
        string SmtpClientID { get; set; }

        /// <summary>
        /// Oauth, Scopes for authentication.
        /// </summary>
        string SmtpScopes { get; set; }

        /// <summary>
        /// Oauth, Token Endpoint for authentication.
        /// </summary>
        string SmtpTokenEndpoint { get; set; }

        /// <summary>
        /// Oauth, Secret Token for authentication expiration date
        /// </summary>
        DateTime SmtpClientSecretExpiration { get; set; }

        /// <summary>
        /// Oauth, Secret Token for authentication expiration notification (30 days in advance)
        /// </summary>
        bool SmtpClientSecretExpirationNotification { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        bool SmtpEnableSsl { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        int SmtpPort { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        bool Credential { get; set; }

        /// <summary>
        /// Attribute File
        /// </summary>
        string SenderEmail { get; set; }

        bool UsePasswordExpiration { get; set; }
        bool SqlExecutionLogEnabled { get; set; }
        bool ProductNotificationEnabled { get; set; }
        bool UseSenderEmail { get; set; }
        bool HideSmtpPanel { get; set; }
        /// <summary>
        /// Scale factor applied to dashboard resolution.
        /// </summary>
        float DashboardResolutionScaling { get; set; }
        bool ViewUsageLogEnabled { get; set; }
        bool EnableOlapSliceLoadParallellism { get; set; }
        bool IsEnabledBasicLogin { get; set; }
        bool WorkbookFrontendExport { get; set; }

        /// <summary>
        /// Used together with UsePasswordExpiration.
        /// </summary>
        int QtyDaysPasswordExpiration { get; set; }

        /// <summary>
        /// Attribute SQL Timeout
        /// </summary>
        int QueryTimeout { get; set; }

        /// <summary>
        /// URLs PATH ITEM
        /// </summary>
        IDictionary<string, string> ExternalUrls { get; set; }

        /// <summary>
        /// Paths FILES ITEM
        /// </summary>
        IDictionary<CentralPointResourceType, ICentralPointResource> ResourcePathsFiles { get; set; }

        /// <summary>
        /// Shortcuts to the environments that are available.
        /// </summary>
        List<ICentralPointShortcut> CentralPointShortcutList { get; set; }

        /// <summary>
        /// Time the settings were cached.
        /// </summary>
        DateTime CachedTime { get; set; }

        List<ILanguageCode> Languages { get; set; }

        List<ILanguageCode> HiddenLanguages { get; set; }

        /// <summary>
        /// Read-only; derived by the implementation, not set directly.
        /// </summary>
        string LanguageDefaultId { get; }

        /// <summary>
        /// Stores the User name to eanble support for multiple users
        /// </summary>
        string UserName { get; set; }

        /// <summary>
        /// Stored as a float.
        /// </summary>
        float DatabaseVersion { get; set; }

        List<FeatureEnum> Features { get; set; }

        List<OptInFeature> OptInFeatures { get; set; }

        HashSet<string> DomainOrgUnits { get; set; }

        /// <summary>
        /// Get and Set move the SMTP fields as one SmtpConfig value.
        /// </summary>
        SmtpConfig GetSmtpConfig();
        void SetSmtpConfig(SmtpConfig smtpConfig);
    }
}
