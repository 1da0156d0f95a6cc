/*
 * Schedules schema file generation; an unset value equals Never.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum GenerateSchemaFile
    {
        Never,
        OnUse,
        OnStart
    }
}
