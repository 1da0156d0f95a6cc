/*
 * Features a user can opt into; besides None, it holds converting basic filters.
 */
namespace BICoreModels
{
    public enum OptInFeature
    {
        None,
        CONVERT_BASIC_FILTERS
    }
}
