namespace System.Runtime.CompilerServices;

/// <summary>
/// Specifies the metadata format of a method's parameters, return value, and local variables, with regards to ref safety analysis.
/// </summary>
[AttributeUsage(AttributeTargets.Module, AllowMultiple = false, Inherited = false)]
internal sealed class RefSafetyRulesAttribute : Attribute
{
    /// <param name="version">The RefSafetyRules version.</param>
    public RefSafetyRulesAttribute(int version) => Version = version;

    /// <summary>
    /// Ref safety rules version passed to the constructor, stored as given.
    /// </summary>
    public readonly int Version;
}
