#pragma warning disable S101 // Types should be named in PascalCase
#pragma warning disable CA1050 // Declare types in namespaces
#pragma warning disable S1104 // Fields should not have public accessibility
#pragma warning disable S3442  // "abstract" classes should not have "public" constructors
#pragma warning disable S4136 // Method overloads should be grouped together
#pragma warning disable CA1019 // Define accessors for attribute arguments

using System;

namespace System.Runtime.CompilerServices {
  [AttributeUsage( AttributeTargets.Module, AllowMultiple = false,
    Inherited                                              = false )]
  internal sealed partial class RefSafetyRulesAttribute
    : Attribute {
    /// <summary>
    /// The one int argument is stored in Version with no range check, so any value, zero or
    /// negative included, is kept as given.
    /// </summary>
    public RefSafetyRulesAttribute( int version ) => Version = version;
  }
}

#pragma warning restore CA1019 // Define accessors for attribute arguments
#pragma warning restore S1104 // Fields should not have public accessibility
#pragma warning restore S101 // Types should be named in PascalCase
#pragma warning restore CA1050 // Declare types in namespaces
#pragma warning restore S2364 //Override out modifiers so only a <T> can be returned
#pragma warning restore S3442  // "abstract" classes should not have "public" constructors
#pragma warning restore S4136 // Method overloads should be grouped together
