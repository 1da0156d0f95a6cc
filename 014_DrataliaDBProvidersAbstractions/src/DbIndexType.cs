/*
 * Index kinds with explicit values; Unspecified is 0, the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum DbIndexType
    {
        Unspecified = 0,
        Clustered = 1,
        NonClustered = 2,
        ClusteredColumnStore = 3,
        NonClusteredColumnStore = 4
    }
}
