#pragma warning disable IDE1006, SA1300, SA1636

namespace Microsoft.CodeAnalysis
{
    /// <summary>
    /// Lists every declaration kind as a target so the marker can go on any of them.
    /// </summary>
    [global::System.AttributeUsage(
        global::System.AttributeTargets.Assembly |
        global::System.AttributeTargets.Class |
        global::System.AttributeTargets.Constructor |
        global::System.AttributeTargets.Delegate |
        global::System.AttributeTargets.Enum |
        global::System.AttributeTargets.Event |
        global::System.AttributeTargets.Field |
        global::System.AttributeTargets.GenericParameter |
        global::System.AttributeTargets.Interface |
        global::System.AttributeTargets.Method |
        global::System.AttributeTargets.Module |
        global::System.AttributeTargets.Parameter |
        global::System.AttributeTargets.Property |
        global::System.AttributeTargets.ReturnValue |
        global::System.AttributeTargets.Struct)]
    internal sealed class EmbeddedAttribute : global::System.Attribute
    {
    }
}
