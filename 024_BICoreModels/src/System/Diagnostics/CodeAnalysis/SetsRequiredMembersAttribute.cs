/*
 * Defines SetsRequiredMembersAttribute for constructors only, at most one per constructor and not
 * inherited. C# matches it by its full name, so a constructor marked with it satisfies the type's
 * required members.
 */
namespace System.Diagnostics.CodeAnalysis
{
    [AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
    public sealed class SetsRequiredMembersAttribute : Attribute
    {
        public SetsRequiredMembersAttribute()
        {
        }
    }
}
