/*
 * Pervasive encryption strength levels; NONE is 0 and the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum DotNetPervasiveEncryption
    {
        NONE,
        Low,
        Medium,
        High
    }
}
