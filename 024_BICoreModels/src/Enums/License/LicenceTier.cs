/*
 * Lists license tiers, with None first, so it is the default value.
 */
namespace BICoreModels.Enums.License
{
    public enum LicenceTier
    {
        None,
        Essentials,
        Professional
    }
}
