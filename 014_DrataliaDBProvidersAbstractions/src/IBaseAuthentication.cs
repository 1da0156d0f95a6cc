/*
 * Authentication model contract that exposes its type, connection type and scheme, and builds a
 * credentials string.
 */
using Dratalia.DBProviders.Abstractions;

namespace Dratalia.DBProviders.Abstractions
{
    public interface IBaseAuthentication
    {
        AuthenticationType AuthenticationType { get; }

        ProviderConnectionType ConnectionType { get; }

        AuthScheme AuthScheme { get; }

        string BuildCredentialsString();
    }
}
