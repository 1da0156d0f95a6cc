/*
 * Declares the attribute under the full name the C# compiler looks for. A constructor marked with
 * it counts as setting all required members, so callers need not initialize them.
 */
namespace System.Diagnostics.CodeAnalysis;

[AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
public sealed class SetsRequiredMembersAttribute : Attribute
{
    public SetsRequiredMembersAttribute()
    {
    }
}
