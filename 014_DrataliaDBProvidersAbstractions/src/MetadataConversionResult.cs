/*
 * Metadata conversion outcomes; Valid is 0 and Invalid has the highest value.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum MetadataConversionResult
    {
        Valid,
        PrecisionLoss,
        Warning,
        Invalid
    }
}
