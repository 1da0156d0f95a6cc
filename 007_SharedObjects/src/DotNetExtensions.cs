/*
 * Independent helpers for strings, sequences, enums and expressions, sharing only null-check
 * helpers such as ThrowIfNull. TrimStart, TrimEnd and Truncate return the input unchanged when it
 * is null or does not match. DistinctBy and FlattenNonRecursive are lazy iterators, so their
 * argument checks and work run only when the result is enumerated.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Text;

namespace Shared.Objects
{
    public static class DotNetExtensions
    {
        public static TResult IfNotNull<TSource, TResult>(this TSource source, Func<TSource, TResult> accessor,
            TResult @default = default(TResult))
            where TSource : class
        {
            if (accessor == null)
            {
                throw new ArgumentNullException(nameof(accessor));
            }

            // accessor runs only for a non-null source; a null source returns @default, which is
            // the type's default unless a value is passed.
            return source == null ? @default : accessor(source);
        }

        public static bool IsValidGuid(string str)
        {
            // Only the success flag is kept and the parsed value is discarded; a null string gives
            // false.
            return Guid.TryParse(str, out Guid ss);
        }

        public static T ToEnum<T>(this string value, T defaultValue)
        {
            if (string.IsNullOrEmpty(value))
            {
                return defaultValue;
            }

            try
            {
                // Parsing ignores case and also accepts numeric text; any exception, including an
                // unknown name or a T that is not an enum, falls back to defaultValue.
                var result = (T) Enum.Parse(typeof(T), value, true);
                return result;
            }
            catch
            {
                return defaultValue;
            }
        }

        public static IEnumerable<TSource> DistinctBy<TSource, TKey>(this IEnumerable<TSource> source,
            Func<TSource, TKey> keySelector)
        {
            source.ThrowIfNull(nameof(source));
            keySelector.ThrowIfNull(nameof(keySelector));

            var seenKeys = new HashSet<TKey>();
            foreach (var element in source)
            {
                // HashSet.Add returns false for a key already seen, so only the first element for
                // each key is yielded, in source order.
                if (seenKeys.Add(keySelector(element)))
                {
                    yield return element;
                }
            }
        }

        public static int? ToNullableInt32(this string s)
        {
            // Null, empty, non-numeric or out-of-range text such as "2147483648" all give null.
            if (Int32.TryParse(s, out int result))
            {
                return result;
            }

            return null;
        }

        public static string GetPropertyName<TSource, TProperty>(this TSource source,
            Expression<Func<TSource, TProperty>> accessor)
            where TSource : class
        {
            if (accessor == null)
            {
                throw new ArgumentNullException(nameof(accessor));
            }

            // Only a direct member access is accepted. A value-type property read as object is
            // wrapped in a conversion node and is rejected.
            if (!(accessor.Body is MemberExpression body))
            {
                throw new ArgumentException(
                    "You must pass a lambda of the form: '() => Class.Property' or '() => object.Property'");
            }

            return body.Member.Name;
        }

        public static string TrimEnd(this string input, string suffixToRemove)
        {
            // Only one copy of the suffix is removed: "abcc" with "c" gives "abc".
            if (input != null && suffixToRemove != null && input.EndsWith(suffixToRemove, StringComparison.InvariantCulture))
            {
                return input.Substring(0, input.Length - suffixToRemove.Length);
            }

            return input;
        }

        public static string TrimStart(this string input, string prefixToRemove)
        {
            if (input != null && prefixToRemove != null && input.StartsWith(prefixToRemove, StringComparison.InvariantCulture))
            {
                // Only one copy of the prefix is removed: "xxa" with "x" gives "xa".
                return input.Substring(prefixToRemove.Length, input.Length - prefixToRemove.Length);
            }

            return input;
        }

        public static string Truncate(this string value, int maxLength)
        {
            if (string.IsNullOrEmpty(value)) return value;
            // For a non-empty value, maxLength must not be negative, because Substring would throw
            // ArgumentOutOfRangeException.
            return value.Length > maxLength ? value.Substring(0, maxLength) : value;
        }

        public static string AddPostFixBasedOnFixedLength(this string input, string postFix)
        {
            // The result is at most 30 characters: the kept characters plus postFix. For example, a
            // 40-character input with "_TK" becomes 27 characters followed by "_TK".
            input = input.Truncate(Math.Max(0, 30 - (postFix?.Length ?? 0)));
            // A null input ends up as postFix alone, because Truncate returns null and
            // concatenation treats null as empty.
            input = input + postFix;
            return input;
        }

        public static T1 MaxObject<T1, T2>(this IEnumerable<T1> source, Func<T1, T2> selector)
            where T2 : IComparable<T2>
        {
            if (source == null)
            {
                throw new ArgumentNullException(nameof(source));
            }

            if (selector == null)
            {
                throw new ArgumentNullException(nameof(selector));
            }

            // first stays true until an item is seen, so it marks whether maxKey holds a real key
            // and, after the loop, whether the sequence was empty.
            bool first = true;
            T1 maxObj = default(T1);
            T2 maxKey = default(T2);

            foreach (var item in source)
            {
                if (first)
                {
                    maxObj = item;
                    maxKey = selector(maxObj);
                    first = false;
                }
                else
                {
                    T2 currentKey = selector(item);
                    // The test is strictly greater, so among equal keys the earliest item is kept:
                    // keys 3, 7, 7 return the first item with key 7.
                    if (currentKey.CompareTo(maxKey) > 0)
                    {
                        maxKey = currentKey;
                        maxObj = item;
                    }
                }
            }

            if (first)
            {
                throw new InvalidOperationException("Sequence is empty.");
            }

            return maxObj;
        }

        public static string Replace(this string str, string oldValue, string newValue, StringComparison comparison)
        {
            if (str == null)
            {
                throw new ArgumentNullException(nameof(str));
            }

            if (oldValue == null)
            {
                throw new ArgumentNullException(nameof(oldValue));
            }

            if (oldValue.Length == 0)
            {
                throw new ArgumentException("String cannot be of zero length.", nameof(oldValue));
            }

            StringBuilder sb = new StringBuilder();
            int firstIndex = 0;
            // The search resumes after the inserted text, so a newValue that contains oldValue is
            // not replaced again. An empty oldValue is rejected above.
            for (int currentIndex = str.IndexOf(oldValue, comparison);
                currentIndex != -1;
                currentIndex = str.IndexOf(oldValue, currentIndex, comparison)
            )
            {
                sb.Append(str.Substring(firstIndex, currentIndex - firstIndex));
                sb.Append(newValue);
                // Skips past the match: "aXbX" with "X" replaced by "YY" matches at 1 and 3 and
                // gives "aYYbYY".
                currentIndex += oldValue.Length;
                firstIndex = currentIndex;
            }

            sb.Append(str.Substring(firstIndex)); // Append rest of the string
            return sb.ToString();
        }

        public static int NthIndexOf(this string s, char t, int n)
        {
            if (s == null)
            {
                throw new ArgumentNullException(nameof(s));
            }

            int count = 0;
            for (int i = 0; i < s.Length; i++)
            {
                if (s[i] == t)
                {
                    count++;
                    // n counts from 1: "a,b,c" with ',' and n 2 returns 3. An n of 0 or less, or
                    // above the number of matches, returns -1.
                    if (count == n)
                        return i;
                }
            }

            return -1;
        }

        public static int OccurrencesOf(this string s, string search)
        {
            if (s == null)
            {
                throw new ArgumentNullException(nameof(s));
            }

            // Characters removed, divided by the search length: "aXXbXX" with "XX" gives 2.
            return (s.Length - s.Replace(search, string.Empty).Length) / search.Length;
        }

        public static int TryParseStringToInt(this string stringToConvert, int defaultValue)
        {
            return int.TryParse(stringToConvert, out int outputValue) ? outputValue : defaultValue;
        }

        /// <summary>
        /// Convert a collection with children to a flat list non-recursively.
        /// </summary>
        /// <typeparam name="T">The type of the object in the collection.</typeparam>
        /// <param name="source">The collection that will be converted.</param>
        /// <param name="childrenSelector">A function to return the children of the type T.</param>
        public static IEnumerable<T> FlattenNonRecursive<T>(this IEnumerable<T> source, Func<T, IEnumerable<T>> childrenSelector)
        {
            childrenSelector.ThrowIfNull(nameof(childrenSelector));

            // The list holds the pending elements. Children are inserted ahead of the remaining
            // ones, which gives depth-first pre-order: roots A, B with A having child C yield A,
            // C, B.
            var list = new LinkedList<T>(source);
            while (list.Count > 0)
            {
                var element = list.First.Value;
                yield return element;
                list.RemoveFirst();

                // current is taken once, so all children of element go before it and keep their
                // own order: children C1, C2 become C1, C2, B.
                var current = list.First;
                foreach (var child in childrenSelector(element))
                {
                    if (current != null)
                    {
                        list.AddBefore(current, child);
                    }
                    else
                    {
                        list.AddLast(child);
                    }
                }
            }
        }

        /// <summary>
        /// Simple param check.
        /// </summary>
        public static T CheckNotNull<T>(this T value, string argumentName) where T : class
        {
            if (value == null)
            {
                throw new ArgumentNullException(argumentName);
            }

            // Returning the value lets the check sit inline inside an assignment or expression.
            return value;
        }
    }
}
