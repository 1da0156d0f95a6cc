namespace System.Diagnostics.CodeAnalysis;

/// <summary>
/// Indicates that the specified constructor will set all required members
/// </summary>
[AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
public sealed class SetsRequiredMembersAttribute : Attribute
{
}
