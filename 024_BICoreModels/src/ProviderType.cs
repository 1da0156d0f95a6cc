/*
 * Provider kind: Google, Azure, or Other for any different provider.
 */
namespace BICoreModels
{
    public enum ProviderType
    {
        Other,
        Google,
        Azure
    }
}
