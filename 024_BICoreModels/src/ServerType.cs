/*
 * Server platform kind: ISERIES or WINDOWS.
 */
namespace BICoreModels
{
    public enum ServerType
    {
        ISERIES,
        WINDOWS
    }
}
