/*
 * Supplies the attribute the compiler puts on types and members with required members. It carries
 * no data, so only its presence matters.
 */
namespace System.Runtime.CompilerServices;

[global::System.AttributeUsage(global::System.AttributeTargets.Class | global::System.AttributeTargets.Struct | global::System.AttributeTargets.Field | global::System.AttributeTargets.Property, Inherited = false)]
internal sealed class RequiredMemberAttribute : global::System.Attribute
{
    public RequiredMemberAttribute()
    {
    }
}
