namespace System.Diagnostics.CodeAnalysis { [AttributeUsage(AttributeTargets.Constructor,AllowMultiple =false,Inherited =false)] public sealed class SetsRequiredMembersAttribute : Attribute { }}
