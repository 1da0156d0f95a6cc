/*
 * Defines REST brand and RSB generator choices; None is 0 in both enums.
 */
using Dratalia.DBProviders.Abstractions;

namespace Dratalia.DBProviders.Abstractions
{
    public enum RestBrand
    {
        None,
        X3
    }
    public enum RsbGeneratorType
    {
        None,
        Default,
        X3,
        HTTP,
        FTP,
        SharePoint
    }
}
