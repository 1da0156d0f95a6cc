namespace System.Diagnostics.CodeAnalysis;

/// <summary>Specifies that an output may be <see langword="null"/> even if the corresponding type disallows it.</summary>
/// <remarks>Initializes the attribute with the specified return value condition.</remarks>
[AttributeUsage(AttributeTargets.Parameter, Inherited = false)]
internal sealed class MaybeNullWhenAttribute(bool returnValue) : Attribute
{
    /// <summary>
    /// The parameter may be null when the method returns this value.
    /// </summary>
    public bool ReturnValue { get; } = returnValue;
}
