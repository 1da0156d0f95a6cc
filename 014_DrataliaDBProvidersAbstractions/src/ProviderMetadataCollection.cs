/*
 * Names a provider metadata collection, with its restriction count and identifier part count.
 */
namespace Dratalia.DBProviders.Abstractions;

public class ProviderMetadataCollection
{
    public string CollectionName { get; set; } = string.Empty;
    public int NumberOfRestrictions { get; set; }
    public int NumberOfIdentifierParts { get; set; }
}
