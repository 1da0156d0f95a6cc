using System;

// Shim SetsRequiredMembersAttribute to allow consuming required members on older frameworks
namespace System.Diagnostics.CodeAnalysis
{
    [AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
    public sealed class SetsRequiredMembersAttribute : Attribute
    { }
}
