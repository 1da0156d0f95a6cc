/*
 * Whether a path is absolute or relative, using lowercase member names.
 */
namespace BICoreModels
{
    public enum PathType
    {
        absolute,
        relative
    }
}
