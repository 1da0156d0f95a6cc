/*
 * Provides the module attribute recording which ref safety rules version the module was compiled
 * under.
 */
namespace System.Runtime.CompilerServices
{
    [global::System.AttributeUsageAttribute(global::System.AttributeTargets.Module, AllowMultiple = false, Inherited = false)]
    internal sealed class RefSafetyRulesAttribute : global::System.Attribute
    {
        /// <summary>
        /// Holds the rules version number passed to the constructor.
        /// </summary>
        public readonly int Version;

        public RefSafetyRulesAttribute(int version)
        {
            this.Version = version;
        }
    }
}
