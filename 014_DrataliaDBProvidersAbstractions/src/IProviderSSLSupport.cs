/*
 * SSL settings a provider can carry: on or off, invalid certificate allowance, and a client
 * certificate.
 */
using Dratalia.DBProviders.Abstractions;

namespace Dratalia.DBProviders.Abstractions
{
    public interface IProviderSSLSupport
    {
        bool UseSSL { get; set; }

        bool AllowsInvalidServerCert { get; set; }

        SSLCertificateFile SSLClientCert { get; set; }
    }
}
