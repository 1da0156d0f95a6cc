/*
 * Decides whether the current context counts as a security officer: it matches either of two fixed
 * user IDs, or the ADMIN_User or System_Manager_User type.
 */
using BICoreModels;

namespace Dratalia.Interfaces;

public static class ContextManagerExtensions
{
    public static bool IsSecurityOfficer(this IContextManager contextManager)
    {
        // String == is ordinal and case-sensitive, so a lowercase user ID does not match.
        return contextManager.UserId == "ADMIN" ||
               contextManager.UserId == "ADMCA" ||
               contextManager.UserType == UserType.ADMIN_User ||
               contextManager.UserType == UserType.System_Manager_User;
    }
}
