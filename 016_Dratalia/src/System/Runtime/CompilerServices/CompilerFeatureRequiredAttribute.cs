/*
 * Supplies the attribute that flags members needing a named compiler feature. The compiler matches
 * it by full name, so the namespace must stay.
 */
namespace System.Runtime.CompilerServices;

[global::System.AttributeUsage(global::System.AttributeTargets.All, AllowMultiple = true, Inherited = false)]
internal sealed class CompilerFeatureRequiredAttribute : global::System.Attribute
{
    /// <summary>
    /// Each constant is a nameof string, so it equals its own identifier.
    /// </summary>
    public const string RefStructs = nameof(RefStructs);
    public const string RequiredMembers = nameof(RequiredMembers);

    public CompilerFeatureRequiredAttribute(string featureName) => FeatureName = featureName;
    public string FeatureName { get; }
    public bool IsOptional { get; init; }
}
