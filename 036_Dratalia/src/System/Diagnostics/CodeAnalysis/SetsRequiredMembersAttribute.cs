#if !NET6_0_OR_GREATER
namespace System.Diagnostics.CodeAnalysis
{
    /// <summary>
    /// Indicates that certain members on a specified <see cref="Type"/> should be set by any consumers. This is used
    /// by the compiler to implement the <see langword="required"/> feature. Note: this type is for language use
    /// only. It can be used to trigger C# compiler logic, but is not honored by the runtime.
    /// </summary>
    [AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
    public sealed class SetsRequiredMembersAttribute : Attribute { }
}
#endif
