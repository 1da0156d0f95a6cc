/*
 * Selects which storage notice email applies: warning, grace active or grace expired.
 */
namespace BICoreModels.Enums.License
{
    public enum StorageEmailType
    {
        Warning,
        GraceActive,
        GraceExpired
    }
}
