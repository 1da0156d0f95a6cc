/*
 * Pervasive encryption usage choices; IfNeeded is 0 and the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum DotNetPervasiveEncryptOption
    {
        IfNeeded,
        Always,
        Never
    }
}
