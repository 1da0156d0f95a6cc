/*
 * Whether a language dictionary mapping targets a table or a field.
 */
namespace BICoreModels
{
    public enum MappingLanguageDictionaryType
    {
        Table,
        Field
    }
}
