/*
 * Gathers everything for an add-in login in one object: CpPath, domain, user, password, a TCP/IP
 * address, the product id, the IsSageMode flag, the url, the host name and a license-agreement
 * flag. It can be filled property by property after the empty constructor, or in one step through
 * the ten-argument constructor.
 */
namespace BICoreModels.ServiceModels
{
    public class ConnectForExcelAddInRequest
    {
        public ConnectForExcelAddInRequest()
        {
        }

        /// <summary>
        /// signLicenseAgreement is optional and defaults to false, so callers that omit it leave
        /// SignLicenseAgreement false. Every other argument is required and copied one to one.
        /// </summary>
        public ConnectForExcelAddInRequest(string cpPath,
                                           string domain,
                                           string user,
                                           string password,
                                           string tcpIpAddress,
                                           string productId,
                                           bool isSageMode,
                                           string url,
                                           string hostName,
                                           bool signLicenseAgreement = false)
        {
            CpPath = cpPath;
            Domain = domain;
            User = user;
            Password = password;
            TcpIpAddress = tcpIpAddress;
            ProductId = productId;
            IsSageMode = isSageMode;
            Url = url;
            HostName = hostName;
            SignLicenseAgreement = signLicenseAgreement;
        }

        public string CpPath { get; set; }

        public string Domain { get; set; }

        public string User { get; set; }

        public string Password { get; set; }

        public string TcpIpAddress { get; set; }

        public string ProductId { get; set; }

        public bool IsSageMode { get; set; }

        public string Url { get; set; }

        public string HostName { get; set; }

        public bool SignLicenseAgreement { get; set; }
    }
}
