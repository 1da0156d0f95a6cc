/*
 * Two schemas, REST and Analytics, each with a matching Description attribute.
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions;

public enum CDataAzureDevOpsSchema
{
    [Description("REST")]
    REST,
    [Description("Analytics")]
    Analytics
}
