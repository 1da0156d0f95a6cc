namespace LoginWPF.LicenseWebClientCall
{
    /// <summary>
    /// What WebClientCall sends to the local licence service, as query-string values.
    /// </summary>
    public class LicenseActionModel
    {
        public string User { get; set; }

        public string Password { get; set; }

        public string CPPath { get; set; }

        public string TcpAddr { get; set; }

        public string LoginToken { get; set; }
    }
}
