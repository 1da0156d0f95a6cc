using System;
using Shared.Objects;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The SMTP settings of a central point as one value; CentralPointEntity keeps them as flat
    /// Smtp* fields.
    /// </summary>
    public class SmtpConfig
    {
        public SmtpAuthenticationType AuthenticationType { get; set; }
        public string Server { get; set; }
        public int Port { get; set; }
        public bool SslEnabled { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
        public string SenderEmail { get; set; }
        public bool UseSenderEmail { get; set; }
        public string ClientID { get; set; }
        public string ClientSecret { get; set; }
        public string Scope { get; set; }
        public string TokenEndpoint { get; set; }
        public DateTime ClientSecretExpiration { get; set; }
        public bool ClientSecretExpirationNotification { get; set; }
    }
}
