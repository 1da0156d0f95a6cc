/*
 * Module kinds: Olap, Distribution and DataSync, with None as zero.
 */
namespace Shared.Objects
{
    public enum ModuleType
    {
        None = 0,
        Olap = 1,
        Distribution = 2,
        DataSync = 3
    }
}
