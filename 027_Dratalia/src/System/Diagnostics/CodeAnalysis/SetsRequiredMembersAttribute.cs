#if !NET7_0_OR_GREATER && !NET8_0_OR_GREATER
namespace System.Diagnostics.CodeAnalysis
{
    /// <summary>Specifies that this constructor sets all required members for the current type, and callers do not need to set any required members themselves.</summary>
    [AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
    public sealed class SetsRequiredMembersAttribute : Attribute
    {
        /// <summary>Initializes a new instance of the <see cref="SetsRequiredMembersAttribute" /> class.</summary>
        public SetsRequiredMembersAttribute()
        {
        }
    }
}
#endif
