namespace System.Runtime.CompilerServices;

/// <summary>
/// Lets init accessors and records compile for a target framework that lacks this type.
/// </summary>
internal static class IsExternalInit
{
}
