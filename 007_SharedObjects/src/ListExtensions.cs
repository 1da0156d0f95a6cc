/*
 * Adds two list helpers: a ForEach that passes each item with its index, and a conversion that
 * turns a null sequence into an empty one.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Shared.Objects
{
  public static class ListExtensions
  {
    public static void ForEach<T>(this IList<T> list, Action<T, int> action)
    {
      if (list == null)
      {
        throw new ArgumentNullException("list");
      }

      if (action == null)
      {
        throw new ArgumentNullException("action");
      }

      // Count is read again on every pass, so items the action appends are also visited.
      for (var index = 0; index < list.Count; index++)
      {
        var item = list[index];
        action(item, index);
      }
    }

    /// <summary>
    /// Lets a null sequence be enumerated as an empty one.
    /// </summary>
    public static IEnumerable<T> OrEmptyIfNull<T>(this IEnumerable<T> source)
    {
      return source ?? Enumerable.Empty<T>();
    }
  }
}
