/*
 * Pervasive parameter binding modes; ANSI is 0 and the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum DotNetPervasiveParameterMode
    {
        ANSI,
        BindByOrdinal,
        BindByName
    }
}
