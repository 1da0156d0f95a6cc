/*
 * Client certificate formats; None is 0 and PEM the only format.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum SSLCertificateType
    {
        None,
        PEM
    }
}
