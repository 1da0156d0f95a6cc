/*
 * String helpers that quote a list into one comma-separated text, turn empty text into null, read
 * a "yes" flag case-insensitively, detect characters above 255 and parse XML into an XDocument.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using System.Text;
using System.IO;
using System.Xml;

namespace BICoreModels
{
    public static class StringExtensions
    {
        public static string JoinWithSingleQuotes(List<string> strings)
        {
            if (strings == null)
            {
                throw new ArgumentNullException("strings");
            }

            string result = string.Empty;

            foreach (string currentString in strings)
            {
                // Each item is wrapped in single quotes and followed by a comma, so [a, b] builds
                // 'a','b', once the trailing comma is trimmed; an empty list returns an empty
                // string.
                result += "'" + currentString + "',";
            }

            // remove last comma
            if (result.Length > 0)
                result = result.Remove(result.Length - 1);

            return result;
        }

        public static string ReturnNullIfEmpty(this string str)
        {
            return string.IsNullOrEmpty(str) ? null : str;
        }

        public static bool GetBooleanFromYes(string yesOrNo)
        {
            return String.Equals(yesOrNo, "yes", StringComparison.OrdinalIgnoreCase);
        }

        public static bool ContainsUnicodeCharacter(this string input)
        {
            // Only chars above 255 count, so Latin-1 letters such as é (233) return false.
            return input.Any(c => c > 255);
        }

        public static XDocument ToXDocument(this string xml)
        {
            using var stream = new MemoryStream(Encoding.UTF8.GetBytes(xml));
            // The reader has no resolver, so external entities and DTD references are not fetched
            // while loading.
            using var reader = new XmlTextReader(stream) { XmlResolver = null };
            return XDocument.Load(reader);
        }
    }

}
