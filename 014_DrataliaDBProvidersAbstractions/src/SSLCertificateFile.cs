namespace Dratalia.DBProviders.Abstractions;

/// <summary>
/// The client certificate a provider presents over SSL.
/// </summary>
public class SSLCertificateFile
{
}
