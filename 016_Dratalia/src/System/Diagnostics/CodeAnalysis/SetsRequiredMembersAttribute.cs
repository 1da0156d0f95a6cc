namespace System.Diagnostics.CodeAnalysis;

/// <summary>Specifies that this constructor sets all required members for the current type, and therefore the compiler does not require this constructor to set them.</summary>

[AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
public sealed class SetsRequiredMembersAttribute : Attribute
{
    /// <summary>
    /// Lets a constructor satisfy required members so callers need not set them in an initializer.
    /// </summary>
    public SetsRequiredMembersAttribute() { }
}
