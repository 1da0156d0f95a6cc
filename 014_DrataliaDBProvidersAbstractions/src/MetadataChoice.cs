/*
 * Metadata source choice; Column is 0 and therefore the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum MetadataChoice
    {
        Column,
        Source,
        Hybrid
    }
}
