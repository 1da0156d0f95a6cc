namespace System.Diagnostics.CodeAnalysis
{
    /// <summary>Indicates that the specified method sets required members</summary>
    [System.AttributeUsage(System.AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
    public sealed class SetsRequiredMembersAttribute : Attribute
    {
    }
}
