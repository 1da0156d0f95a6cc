/*
 * Lets any object check itself for null, throwing ArgumentNullException with the given name.
 */
using System;

namespace Shared.Objects
{
  public static class ObjectExtensions
  {
    public static void ThrowIfNull(this object obj, string argumentName)
    {
      if (obj == null)
      {
        throw new ArgumentNullException(argumentName);
      }
    }
  }
}
