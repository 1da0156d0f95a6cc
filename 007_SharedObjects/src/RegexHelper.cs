/*
 * Removes a fixed set of punctuation from field keys, or encodes every run of characters other
 * than ASCII letters, digits and underscore as a number.
 */
using System;
using System.Text;
using System.Text.RegularExpressions;

namespace Shared.Objects
{
    public static class RegexHelper
    {
        public static string GetFieldKeyInScript(string fieldKey)
        {
            string pattern = @"[@&\/\#,+()$~%':?<>{}]";
            return Regex.Replace(fieldKey, pattern, string.Empty);
        }

        /// <summary>
        /// Replace each run of special non-alphanumeric characters by the first byte of its unicode encoding
        /// </summary>
        public static string ReplaceSpecialCharacters(string value)
        {
            if (string.IsNullOrEmpty(value)) throw new ArgumentException("Value cannot be empty", "value");

            var matched = Regex.Matches(value, @"[^a-zA-Z0-9_]+");
            while (matched.Count > 0)
            {
                // Replace swaps every copy of that run at once, and digits never match again, so
                // the loop ends: "a b" becomes "a32b".
                value = value.Replace(matched[0].Value, Encoding.Unicode.GetBytes(matched[0].Value)[0].ToString());

                matched = Regex.Matches(value, @"[^a-zA-Z0-9_]+");
            }

            return value;
        }
    }
}
