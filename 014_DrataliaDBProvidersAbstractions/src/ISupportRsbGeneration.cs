/*
 * Holds the RSB generator choice plus a location string.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public interface ISupportRsbGeneration
    {
        RsbGeneratorType RsbGenerator { get; set; }

        string Location { get; set; }
    }
}
