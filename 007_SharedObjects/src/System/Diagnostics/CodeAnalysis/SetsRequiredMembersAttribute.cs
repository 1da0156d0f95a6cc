namespace System.Diagnostics.CodeAnalysis
{
    /// <summary>
    ///     Marks a constructor as setting all required members of its type.
    /// </summary>
    [AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
    public sealed class SetsRequiredMembersAttribute : Attribute
    {
        /// <summary>
        /// The constructor has no body; applying the attribute is all the information it carries,
        /// and it records nothing else at run time.
        /// </summary>
        public SetsRequiredMembersAttribute()
        {
        }
    }
}
