/*
 * Versions the license model; V1 is pinned to 0, the default value.
 */
namespace BICoreModels.Enums.License
{
    public enum DrataliaLicenseModelVersion
    {
        V1 = 0
    }
}
