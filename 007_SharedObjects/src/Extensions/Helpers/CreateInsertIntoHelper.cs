/*
 * Builds a parameterized SQL INSERT INTO statement from an object's public properties and caches
 * the text per runtime type and table name. InsertIntoString checks its arguments, then on a cache
 * miss reflects the properties and hands them to CreateInsertIntoString, which writes a column
 * list and a parameter list. Columns are property names turned into upper snake case by
 * AddUnderscoreBeforeCapitalLetter, and parameters are '@' plus the upper-cased name. Both lists
 * come from the same property array, so each column lines up with its parameter.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Text;

namespace Shared.Objects.Extensions.Helpers
{
    public static class CreateInsertIntoHelper
    {
        /// <summary>
        /// Keyed by the runtime type rather than T, so a derived object gets its own statement; the
        /// cached text holds only names, never the object's values.
        /// </summary>
        private static readonly ConcurrentDictionary<(Type, string), string> _insertIntoCache
            = new ConcurrentDictionary<(Type, string), string>();

        public static string InsertIntoString<T>(T obj, string tableName)
        {
            if (string.IsNullOrEmpty(tableName))
            {
                throw new ArgumentException($"'{nameof(tableName)}' cannot be null or empty.", nameof(tableName));
            }

            // For value types this also rejects default values, such as an int of 0 or a struct
            // whose fields are all default.
            if (EqualityComparer<T>.Default.Equals(obj, default(T)))
            {
                throw new ArgumentException($"'{nameof(obj)}' cannot be null or empty.", nameof(obj));
            }

            Type type = obj.GetType();

            return _insertIntoCache.GetOrAdd(
                (type, tableName),
                (keys) =>
                {
                    // Runs only on a cache miss; if it throws, nothing is stored, so a type with
                    // no properties throws on every call.
                    PropertyInfo[] members = obj.GetType().GetProperties();

                    if (members != null && !members.Any())
                    {
                        throw new Exception("The obj has no members");
                    }

                    StringBuilder strBuilder = CreateInsertIntoString(members, tableName);

                    return strBuilder.ToString();
                });
        }

        private static StringBuilder CreateInsertIntoString(PropertyInfo[] members, string tableName)
        {
            StringBuilder query = new StringBuilder();

            query.Append("INSERT INTO ");
            query.Append(tableName);
            query.AppendLine("(");

            // Passing false yields the converted column names and true yields the @-parameters.
            StringBuilder valuesList = CreateListOfFieldsForQuery(false, members);
            StringBuilder variablesList = CreateListOfFieldsForQuery(true, members);

            query.AppendLine(valuesList.ToString());
            query.AppendLine(") values (");

            query.AppendLine(variablesList.ToString());
            query.Append(");");

            return query;
        }

        private static StringBuilder CreateListOfFieldsForQuery(
            bool isValue,
            PropertyInfo[] members)
        {
            StringBuilder stringBuilder = new StringBuilder();
            foreach ((PropertyInfo member, int index) in members.WithIndex())
            {
                if (isValue)
                {
                    stringBuilder.Append($"@{member.Name.ToUpperInvariant()}");
                }
                else
                {
                    stringBuilder.Append($"{AddUnderscoreBeforeCapitalLetter(member.Name)}");
                }

                // A comma and newline follow every entry except the last, so a single property
                // gets no separator.
                if (index < members.Length - 1)
                {
                    stringBuilder.AppendLine(",");
                }
            }

            return stringBuilder;
        }

        public static IEnumerable<(T item, int index)> WithIndex<T>(this IEnumerable<T> source)
        {
            return source.Select((item, index) => (item, index));
        }

        /// <summary>
        /// Adds an underscore before a capital that follows a character other than an underscore or
        /// capital, or that ends a run of capitals before a lowercase letter; 'HTTPServerId'
        /// becomes 'HTTP_SERVER_ID', 'UserID' becomes 'USER_ID', and 'A_B' is unchanged.
        /// </summary>
        private static string AddUnderscoreBeforeCapitalLetter(string text)
        {
            if (string.IsNullOrWhiteSpace(text))
            {
                return string.Empty;
            }

            StringBuilder stringBuilder = new StringBuilder();

            stringBuilder.Append(text[0]);

            for (int i = 1; i < text.Length; i++)
            {
                if (char.IsUpper(text[i]))
                {
                    if ((text[i - 1] != '_' && !char.IsUpper(text[i - 1])) ||
                        (char.IsUpper(text[i - 1]) && i < text.Length - 1 && !char.IsUpper(text[i + 1])))
                    {
                        stringBuilder.Append('_');
                    }
                }

                stringBuilder.Append(text[i]);
            }

            // Upper-casing comes last because the checks above depend on the original casing.
            return stringBuilder.ToString().ToUpperInvariant();
        }
    }
}
