/*
 * Holds a central point's full configuration: its shortcuts, data sources, languages, resource
 * files, external URLs, mail (SMTP) settings and feature switches, on top of the shortcut data it
 * inherits. The two dictionaries are also offered as arrays of key/value entities, built fresh on
 * each read. Helper lookups fall back to null for resources and to an empty string for URLs. Clone
 * builds a new instance, copying the shortcut, language and resource collections element by
 * element through each element's own Clone, while ExternalUrls, Features and OptInFeatures are
 * handed over as the same references. GetSmtpConfig and SetSmtpConfig move the mail fields to and
 * from an SmtpConfig object, field for field.
 */
using Shared.Objects;
using System;
using System.Collections.Generic;

using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class CentralPointEntity : CentralPointShortcutEntity, ICentralPoint
    {
        /// <summary>
        /// base() runs the shortcut constructor first, which gives the instance its own settings
        /// entity. CachedTime is then stamped with the local clock; Clone overwrites it with the
        /// source's value, so a clone keeps the original's timestamp.
        /// </summary>
        public CentralPointEntity() : base()
        {
            CachedTime = DateTime.Now;
        }
        public List<ICentralPointShortcut> CentralPointShortcutList { get; set; }

        public DateTime CachedTime { get; set; }

        public string Version { get; set; }

        public IDataSource DataSource { get; set; }
        public IDataSource LicDataSource { get; set; }

        /// <summary>
        /// The default language is the ID of the first entry, so the order of Languages matters.
        /// For example, Languages [de, fr] gives "de", and a null or empty list gives "en".
        /// </summary>
        public string LanguageDefaultId => Languages != null && Languages.Count > 0 ? Languages[0].ID : "en";

        public List<ILanguageCode> Languages { get; set; }

        public List<ILanguageCode> HiddenLanguages { get; set; }

        public IDictionary<string, string> ExternalUrls { get; set; }
        public string UserName { get; set; }

        public IDictionary<CentralPointResourceType, ICentralPointResource> ResourcePathsFiles { get; set; }
        public SmtpAuthenticationType AuthenticationType { get; set; }
        public string SenderEmail { get; set; }
        public string SmtpServer { get; set; }
        public string SmtpUserName { get; set; }
        public string SmtpPassword { get; set; }
        public bool SmtpEnableSsl { get; set; }
        public int SmtpPort { get; set; }
        public bool Credential { get; set; }
        public string SmtpClientSecret { get; set; }
        public bool SmtpClientSecretExpirationNotification { get; set; }
        public DateTime SmtpClientSecretExpiration { get; set; }
        public string SmtpClientID { get; set; }
        public string SmtpScopes { get; set; }
        public string SmtpTokenEndpoint { get; set; }
        public float DatabaseVersion { get; set; }
        public List<FeatureEnum> Features { get; set; }
        public List<OptInFeature> OptInFeatures { get; set; }
        public bool SqlExecutionLogEnabled { get; set; }
        public bool ProductNotificationEnabled { get; set; }
        public bool UseSenderEmail { get; set; }
        public bool HideSmtpPanel { get; set; }
        public float DashboardResolutionScaling { get; set; }
        public bool ViewUsageLogEnabled { get; set; }
        public bool WorkbookFrontendExport { get; set; }
        public bool IsEnabledBasicLogin { get; set; } = true;
        public bool EnableOlapSliceLoadParallellism { get; set; }

        #region Helpers

        /// <summary>
        /// Starts as an empty set rather than null, so callers can add to it straight away.
        /// </summary>
        public HashSet<string> DomainOrgUnits { get; set; } = new HashSet<string>();

        /// <summary>
        /// Each read copies CentralPointShortcutList into a new array, or returns null when the
        /// list is null. The array is a snapshot: later additions to the list do not show in it,
        /// but its elements are the same shortcut objects. Assignments to this property are
        /// discarded.
        /// </summary>
        public ICentralPointShortcut[] ShortcutList
        {
            get
            {
                ICentralPointShortcut[] result = null;

                if (CentralPointShortcutList != null)
                {
                    result = CentralPointShortcutList.ToArray();
                }
                return result;

            }
            set
            {

            }
        }
        /// <summary>
        /// Each read wraps every dictionary entry in a new KeyValueCentralPointResourceEntity. It
        /// returns null when ResourcePathsFiles is null and an empty array when it is empty. The
        /// values are the same resource objects held in the dictionary, not copies, and assignments
        /// to this property are discarded.
        /// </summary>
        public IKeyValueCentralPointResource[] ResourcePathsFilesKV
        {
            get
            {
                IKeyValueCentralPointResource[] result = null;

                if (ResourcePathsFiles != null)
                {
                    var count = ResourcePathsFiles.Count;
                    var list = new List<IKeyValueCentralPointResource>();

                    foreach (var kv in ResourcePathsFiles)
                    {
                        var keyValueCentralPointResourceEntity = new KeyValueCentralPointResourceEntity();
                        keyValueCentralPointResourceEntity.Key = kv.Key;
                        keyValueCentralPointResourceEntity.Value = kv.Value;
                        list.Add(keyValueCentralPointResourceEntity);
                    }
                    result = list.ToArray();
                }
                return result;
            }
            set
            {

            }
        }
        /// <summary>
        /// Returns null both when ResourcePathsFiles is null and when the type has no entry, so
        /// callers must check for null either way.
        /// </summary>
        public ICentralPointResource GetResourcePathFile(CentralPointResourceType resourceType)
        {
            ICentralPointResource result = null;
            if (ResourcePathsFiles != null)
            {
                if (!ResourcePathsFiles.TryGetValue(resourceType, out result))
                {
                    result = null;
                }
            }
            return result;
        }
        /// <summary>
        /// Follows the same pattern as ResourcePathsFilesKV: a new pair entity per URL on each
        /// read, null for a null dictionary, and assignments discarded.
        /// </summary>
        public IKeyValueExternalUrl[] ExternalUrlsKV
        {
            get
            {
                IKeyValueExternalUrl[] result = null;

                if (ExternalUrls != null)
                {
                    var count = ExternalUrls.Count;
                    var list = new List<IKeyValueExternalUrl>();

                    foreach (var kv in ExternalUrls)
                    {
                        var keyValueExternalUrlEntity = new KeyValueExternalUrlEntity();
                        keyValueExternalUrlEntity.Key = kv.Key;
                        keyValueExternalUrlEntity.Value = kv.Value;
                        list.Add(keyValueExternalUrlEntity);
                    }
                    result = list.ToArray();
                }
                return result;
            }
            set
            {

            }
        }

        /// <summary>
        /// Returns an empty string when ExternalUrls is null or the tag is absent; a tag stored
        /// with a null value is returned as null.
        /// </summary>
        public string GetExternalUrl(string urltag)
        {
            string result = string.Empty;
            if (ExternalUrls != null)
            {
                // A failed TryGetValue leaves result null, so it is reset here to keep the
                // empty-string result on a miss.
                if (!ExternalUrls.TryGetValue(urltag, out result))
                {
                    result = string.Empty;
                }
            }
            return result;
        }
        #endregion

        #region Base

        /// <summary>
        /// Only the members assigned below carry over. Every other property keeps the value a new
        /// instance gets from its constructor and initialisers; for example, CachedTime is
        /// overwritten but DomainOrgUnits starts empty.
        /// </summary>
        public override object Clone()
        {
            CentralPointEntity cpe = new CentralPointEntity();

            cpe.ID = this.ID;
            cpe.Description = this.Description;
            cpe.SenderEmail = SenderEmail;
            cpe.SmtpServer = SmtpServer;
            cpe.ExternalUrls = this.ExternalUrls;
            cpe.Version = Version;
            cpe.CachedTime = CachedTime;
            cpe.AuthenticationType = AuthenticationType;
            cpe.Credential = Credential;
            cpe.SmtpUserName = SmtpUserName;
            cpe.SmtpPassword = SmtpPassword;
            cpe.SmtpEnableSsl = SmtpEnableSsl;
            cpe.SmtpClientID = SmtpClientID;
            cpe.SmtpClientSecret = SmtpClientSecret;
            cpe.SmtpPort = SmtpPort;
            cpe.SmtpClientSecretExpiration = SmtpClientSecretExpiration;
            cpe.SmtpClientSecretExpirationNotification = SmtpClientSecretExpirationNotification;
            cpe.SmtpTokenEndpoint = SmtpTokenEndpoint;
            cpe.SmtpScopes = SmtpScopes;
            cpe.DatabaseVersion = DatabaseVersion;
            cpe.Features = Features;
            cpe.OptInFeatures = OptInFeatures;
            cpe.IsEnabledBasicLogin = IsEnabledBasicLogin;
            cpe.UseSenderEmail = UseSenderEmail;
            cpe.HideSmtpPanel = HideSmtpPanel;
            cpe.WorkbookFrontendExport = WorkbookFrontendExport;

            // The shortcut list is rebuilt from each shortcut's Clone, so the copy does not share
            // shortcut objects with the source.
            if (CentralPointShortcutList != null)
            {
                cpe.CentralPointShortcutList = new List<ICentralPointShortcut>();
                foreach (var centralPointShortcut in CentralPointShortcutList)
                {
                    cpe.CentralPointShortcutList.Add(centralPointShortcut.Clone() as ICentralPointShortcut);
                }
            }

            cpe.IsDefault = this.IsDefault;
            // Path is stored in Location.PathName, and its setter writes only when a Location is
            // present. The clone's path therefore arrives with the Location copy below.
            cpe.Path = this.Path.Clone() as string;

            cpe.ShortDescription = this.ShortDescription.Clone() as string;
            // Location and both data sources are copied through their own Clone, so the new
            // instance owns separate objects.
            cpe.Location = this.Location.Clone() as ILocation;
            cpe.DataSource = this.DataSource.Clone() as IDataSource;
            cpe.LicDataSource = this.LicDataSource.Clone() as IDataSource;

            if (CentralPointShortcutList != null)
            {
                cpe.CentralPointShortcutList = new List<ICentralPointShortcut>();
                foreach (CentralPointShortcutEntity shortcut in CentralPointShortcutList)
                {
                    cpe.CentralPointShortcutList.Add(shortcut.Clone() as ICentralPointShortcut);
                }
            }
            // Both language lists are copied element by element through each language's Clone. A
            // null list stays null in the copy.
            if (Languages != null)
            {
                cpe.Languages = new List<ILanguageCode>();
                foreach (ILanguageCode language in Languages)
                {
                    cpe.Languages.Add(language.Clone() as ILanguageCode);
                }
            }
            if (HiddenLanguages != null)
            {
                cpe.HiddenLanguages = new List<ILanguageCode>();
                foreach (ILanguageCode language in HiddenLanguages)
                {
                    cpe.HiddenLanguages.Add(language.Clone() as ILanguageCode);
                }
            }
            if (ResourcePathsFiles != null)
            {
                // The dictionary is rebuilt with the same keys and a cloned value for each entry.
                cpe.ResourcePathsFiles = new Dictionary<CentralPointResourceType, ICentralPointResource>();
                Dictionary<CentralPointResourceType, ICentralPointResource> _resourcePathsFiles = new Dictionary<CentralPointResourceType, ICentralPointResource>();
                foreach (var resourcePathFile in ResourcePathsFiles)
                {
                    cpe.ResourcePathsFiles.Add(resourcePathFile.Key, resourcePathFile.Value.Clone() as ICentralPointResource);
                }
            }

            return cpe;
        }

        public bool UsePasswordExpiration { get; set; }
        public int QtyDaysPasswordExpiration { get; set; }

        public int QueryTimeout { get; set; }

        /// <summary>
        /// Each call returns a new snapshot; editing it has no effect on this entity until it is
        /// passed to SetSmtpConfig. Credential and HideSmtpPanel are not part of the exchange.
        /// </summary>
        public SmtpConfig GetSmtpConfig()
        {
            return new SmtpConfig()
            {
                AuthenticationType = AuthenticationType,
                ClientSecret = SmtpClientSecret,
                ClientID = SmtpClientID,
                Password = SmtpPassword,
                Port = SmtpPort,
                Scope = SmtpScopes,
                Server = SmtpServer,
                SenderEmail = SenderEmail,
                SslEnabled = SmtpEnableSsl,
                TokenEndpoint = SmtpTokenEndpoint,
                UserName = SmtpUserName,
                UseSenderEmail = UseSenderEmail,
                ClientSecretExpiration = SmtpClientSecretExpiration,
                ClientSecretExpirationNotification = SmtpClientSecretExpirationNotification
            };
        }

        /// <summary>
        /// A null argument throws before any field changes. Otherwise all fourteen mail fields are
        /// overwritten, null values included, mirroring GetSmtpConfig so that a get/set round trip
        /// keeps them.
        /// </summary>
        public void SetSmtpConfig(SmtpConfig smtpConfig)
        {
            if (smtpConfig == null)
            {
                throw new ArgumentNullException(nameof(smtpConfig));
            }

            AuthenticationType = smtpConfig.AuthenticationType;
            SmtpClientSecret = smtpConfig.ClientSecret;
            SmtpClientID = smtpConfig.ClientID;
            SmtpPassword = smtpConfig.Password;
            SmtpPort = smtpConfig.Port;
            SmtpScopes = smtpConfig.Scope;
            SmtpServer = smtpConfig.Server;
            SenderEmail = smtpConfig.SenderEmail;
            SmtpEnableSsl = smtpConfig.SslEnabled;
            SmtpTokenEndpoint = smtpConfig.TokenEndpoint;
            SmtpUserName = smtpConfig.UserName;
            UseSenderEmail = smtpConfig.UseSenderEmail;
            SmtpClientSecretExpiration = smtpConfig.ClientSecretExpiration;
            SmtpClientSecretExpirationNotification = smtpConfig.ClientSecretExpirationNotification;
        }

        #endregion
    }
}
