/*
 * Declares an empty internal sealed attribute type with no members and no usage restrictions.
 */
namespace Microsoft.CodeAnalysis;

internal sealed class EmbeddedAttribute : global::System.Attribute { }
