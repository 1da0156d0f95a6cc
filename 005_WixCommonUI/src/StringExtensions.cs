/*
 * String helpers that capitalise the first character and substitute a WiX variable's value for its
 * bracketed name.
 */
using System;

namespace Wix.Common.UI
{
    public static class StringExtensions
    {
        public static string FirstCharToUpper(this string input)
        {
            if (string.IsNullOrEmpty(input))
                return string.Empty;
            var inputArr = input.ToCharArray();
            inputArr[0] = char.ToUpper(inputArr[0]);
            return new string(inputArr);
        }

        public static string ResolveWixVariable(this string value, IWixVariable wixVariable)
        {
            if (wixVariable == null)
            {
                throw new ArgumentNullException("wixVariable");
            }

            if (value != null)
            {
                // Example: for a variable named InstallDir whose value is C:\App, "Path:
                // [InstallDir]" becomes "Path: C:\App"; every occurrence is replaced with the
                // variable's ToString result.
                value = value.Replace($"[{wixVariable.VariableName}]", wixVariable.ToString());
            }
            return value;
        }
    }
}
