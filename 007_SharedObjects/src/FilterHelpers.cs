/*
 * Rewrites the AND that closes each BETWEEN range in a filter string as [AND], leaving later ANDs
 * untouched.
 */
using System;

namespace Shared.Objects
{
    public static class FilterHelpers
    {

        /// <summary>
        /// Escapes the " AND " part of BETWEEN clauses into " [AND] ".
        /// </summary>
        public static string EscapeBetweenAnds(string filterText)
        {
            if (string.IsNullOrEmpty(filterText))
                return filterText;

            var position = 0;
            int nextPosition;
            // IndexOf returns -1 when no BETWEEN remains, making the relative offset negative and
            // ending the loop.
            while ((nextPosition = filterText.IndexOf(" BETWEEN ", position, StringComparison.OrdinalIgnoreCase) - position) >= 0)
            {
                position += nextPosition;
                var indexOfFirstAnd = filterText.Substring(position).IndexOf(" AND ", StringComparison.OrdinalIgnoreCase);
                var indexOfEscapedFirstAnd = filterText.Substring(position).IndexOf(" [AND] ", StringComparison.OrdinalIgnoreCase);

                // Only an unescaped AND before any [AND] is replaced, so a second pass leaves the
                // text alone: "x BETWEEN 1 AND 2 AND y" becomes "x BETWEEN 1 [AND] 2 AND y".
                if (indexOfFirstAnd >= 0 && (indexOfEscapedFirstAnd < 0 || indexOfFirstAnd < indexOfEscapedFirstAnd))
                {
                    // Escape AND
                    filterText = filterText.Substring(0, position + indexOfFirstAnd) + " [AND] " + filterText.Substring(position + indexOfFirstAnd + " AND ".Length);
                }

                position += " BETWEEN ".Length;
            }
            return filterText;
        }

    }
}
