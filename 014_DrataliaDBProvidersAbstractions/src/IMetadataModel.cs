/*
 * Metadata models expose only the provider type they belong to.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public interface IMetadataModel
    {
        ProviderConnectionType Type { get; }
    }
}
