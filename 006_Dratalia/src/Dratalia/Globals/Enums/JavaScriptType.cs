using System;
using System.Diagnostics.CodeAnalysis;

namespace Dratalia.Globals.Enums
{
  /// <summary>
  /// The type of javascript data
  /// </summary>
  public enum JavaScriptType
  {
    /// <summary>
    /// Unsupported is the first member and so takes value 0, which is also default(JavaScriptType).
    /// </summary>
    Unsupported,
    String,
    Integer,
    Number,
    DateTime,
    Date,
    Boolean,
    Time
  }
}
