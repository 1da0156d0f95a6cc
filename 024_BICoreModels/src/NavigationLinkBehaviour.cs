/*
 * Chooses which fields a navigation link passes: all, grouped only, with a converted filter, or
 * the filter alone.
 */
namespace BICoreModels
{
    public enum NavigationLinkBehaviour
    {
        UseAllFields,
        UseGroupedFieldsOnly,
        UseAllFieldsAndConvertedFilter,
        UseGroupedFieldsOnlyAndConvertedFilter,
        UseConvertedFilterOnly
    }
}
