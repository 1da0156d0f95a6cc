/*
 * Declares an empty, internal EmbeddedAttribute in Microsoft.CodeAnalysis, with analyzer naming
 * and layout rules switched off for this file.
 */
#pragma warning disable S101 // Types should be named in PascalCase
#pragma warning disable CA1050 // Declare types in namespaces
#pragma warning disable S2364 //Override out modifiers so only a <T> can be returned
#pragma warning disable S3442  // "abstract" classes should not have "public" constructors
#pragma warning disable S4136 // Method overloads should be grouped together

using System;

namespace Microsoft.CodeAnalysis {
  /// <summary>
  /// Sealed and memberless, so it works only as a marker.
  /// </summary>
  internal sealed class EmbeddedAttribute : Attribute { }
}
