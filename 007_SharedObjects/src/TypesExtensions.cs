/*
 * Resolves types from assembly-qualified names and memoizes each lookup in a process-wide
 * concurrent dictionary keyed by the exact name string. BuildFullyQualifiedName produces
 * 'Namespace.Class, Assembly'; the three-part GetType builds that string and delegates to the
 * cached overload.
 */
using System;
using System.Collections.Concurrent;

namespace Shared.Objects
{
    public static class TypesExtensions
    {
        public static Type GetType(string fullyQualifiedName)
        {
            // A name that Type.GetType cannot resolve is stored as null, so later calls return
            // null without retrying.
            return _types.GetOrAdd(fullyQualifiedName, (callback) =>
             {
                 return Type.GetType(fullyQualifiedName);
             });
        }

        public static string BuildFullyQualifiedName(string assemblyName,
           string @namespace, string className)
        {
            return string.Concat(@namespace, ".", className, ", ", assemblyName);
        }

        public static Type GetType(string assemblyName, string @namespace, string className)
        {
            return GetType(BuildFullyQualifiedName(assemblyName, @namespace, className));
        }

        private static readonly ConcurrentDictionary<string, Type> _types = new ConcurrentDictionary<string, Type>();
    }
}
