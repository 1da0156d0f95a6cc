/*
 * Enabled or disabled state, with Enabled as the default value.
 */
namespace BICoreModels
{
    public enum StatusType
    {
        Enabled,
        Disabled
    }
}
