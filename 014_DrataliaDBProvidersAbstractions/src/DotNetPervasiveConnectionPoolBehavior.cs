/*
 * Pool reuse policies for the Pervasive provider. NONE has no Description, while every other
 * member carries display text.
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions
{
    public enum DotNetPervasiveConnectionPoolBehavior
    {
        NONE,
        [Description("Most Recently Used")]
        MOST_RECENTLY_USED,
        [Description("Least Recently Used")]
        LEAST_RECENTLY_USED,
        [Description("Most Frequently Used")]
        MOST_FREQUENTLY_USED,
        [Description("Least Frequently Used")]
        LEAST_FREQUENTLY_USED        
    }
}
