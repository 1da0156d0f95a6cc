/*
 * Gets hub clients for the current caller, for a connection id, or for all central-point users;
 * failed Try calls may yield null.
 */
using System.Diagnostics.CodeAnalysis;

namespace BICoreModels.Interfaces
{
    public interface ISignalRClientProvider
    {
        bool TryGetCurrentSignalRClient([MaybeNullWhen(false)] out ISyncHub client);
        ISyncHub GetSignalRClient(string connectionId);

        bool TryGetAllCentralPointUsers([MaybeNullWhen(false)] out ISyncHub client);
    }
}
