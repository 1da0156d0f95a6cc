/*
 * Identity provider kinds; Google and Azure get special refresh-token handling.
 */
namespace Auth.Models.Enums;

public enum ProviderType
{
    Other,
    Google,
    Azure
}
