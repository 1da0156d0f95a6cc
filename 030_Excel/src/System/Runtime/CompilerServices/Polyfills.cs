/*
 * Declares, in the framework's own namespaces, attributes the C# compiler finds by full name, so
 * features such as readonly members and ref safety rules build where the runtime library lacks
 * them.
 */
#nullable enable
using System;

namespace System.Runtime.CompilerServices
{
    internal sealed class IsReadOnlyAttribute : Attribute
    {
        public IsReadOnlyAttribute() { }
    }

    [AttributeUsage(
        AttributeTargets.Module,
        AllowMultiple = false, Inherited = false)]
    internal sealed class RefSafetyRulesAttribute : Attribute
    {
        /// <summary>
        /// Holds the rules version number passed to the constructor.
        /// </summary>
        public readonly int Version;

        public RefSafetyRulesAttribute(int o)
        {
            Version = o;
        }
    }
}

namespace Microsoft.CodeAnalysis
{
    internal sealed class EmbeddedAttribute : System.Attribute
    {
        public EmbeddedAttribute()
        {
        }
    }
}
