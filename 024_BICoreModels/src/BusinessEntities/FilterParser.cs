/*
 * Converts SQL-like condition text into a FilterEntity tree. ConvertFilter first rewrites the text
 * so it can be split on spaced keywords: it collapses whitespace, swaps each CASE ... END
 * expression for a placeholder key recorded in _filterSqlTokens, escapes the AND of BETWEEN as
 * [AND], and puts spaces around comparison operators. ConvertFilterRecursive then peels off groups
 * opened by a double bracket. SplitAndParseFilterClauses cuts the rest at AND/OR and nests
 * single-bracket runs. ParseFilterClause builds each leaf and puts the CASE text back. The
 * placeholder state belongs to the instance and is reset on each ConvertFilter call.
 */
using Shared.Objects;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Converts string to filter entity
    /// </summary>
    public class FilterParser
    {
        #region Regular Expressions
        /// <summary>
        /// The captured connective makes Regex.Split return " AND " and " OR " as separate items;
        /// this regex only serves to find bracketed parts before the real split.
        /// </summary>
        private static Regex _filterSplitterRegexNoSeparator = new Regex("( AND | OR )", RegexOptions.IgnoreCase);
        /// <summary>
        /// Regex used to split ad-hoc filter string based 
        /// on concatenator AND or OR before parsing it 
        /// into filter entity
        /// </summary>
        private static Regex _filterSplitterRegex = new Regex("(?= AND | OR )", RegexOptions.IgnoreCase);
        private static string[] _operatorSplitter = new string[] { " <= ", " >= ", " = ", " <> ", " < ", " > ", " NOT IN ", " IN ", " NOT LIKE ", " LIKE ", " NOT BETWEEN ", " BETWEEN ", " IS NOT NULL", " IS NULL" };
        #endregion

        #region Optimized Regular Expressions
        private const string CASE = " CASE ";
        private const string END = " END ";

        /// <summary>
        /// Maps each placeholder key to the CASE ... END text it replaced. ConvertFilter fills it,
        /// and ParseFilterClause removes each entry once it has restored it.
        /// </summary>
        private Dictionary<string, string> _filterSqlTokens;
        private int _tokenCounter;
        #endregion

        /// <summary>
        /// Finds the end of the complexPart starting at startIndex
        /// </summary>
        /// <param name="filterText"></param>
        /// <param name="startIndex"></param>
        /// <returns></returns>
        private static int FindComplexEndIndex(string filterText, int startIndex)
        {
            //assumption is startIndex to be on first of the two opening brackets of the complexpart here
            var bracketCounter = 2;
            // Returns the index of the ')' that closes the outer of the two opening brackets, or 0
            // when startIndex is negative or no ')' follows. For "((a = 1) AND b = 2)" from index
            // 0, the counter drops to 1 at index 7 and to 0 at index 18, so 18 is returned. If the
            // brackets never balance, the last ')' seen is returned.
            int endIdx = 0;
            if (startIndex >= 0)
            {
                startIndex += 2;
                while ((bracketCounter > 0) && startIndex < filterText.Length)
                {
                    if (filterText[startIndex] == '(')
                    {
                        bracketCounter++;
                    }
                    else if (filterText[startIndex] == ')')
                    {
                        bracketCounter--;
                        endIdx = startIndex;
                    }
                    startIndex++;
                }
            }
            return endIdx;
        }

        private static FilterEntity GetLastLeafFilter(FilterEntity filter)
        {
            // Follows the last child at each level down to a node without children; null or an
            // empty group is returned as is.
            if (filter != null && (filter.Filters?.Count() ?? 0) > 0)
            {
                return GetLastLeafFilter(filter.Filters.Last());
            }
            return filter;
        }

        public static string EscapeBetweenAnds(string filterText)
        {
            // For each " BETWEEN " (in any case, including inside NOT BETWEEN), the first " AND "
            // after it is rewritten as " [AND] ", unless an escaped one comes earlier. This keeps
            // the range's own AND from being split as a connective. "X BETWEEN 1 AND 5 AND Y = 2"
            // becomes "X BETWEEN 1 [AND] 5 AND Y = 2", and a second run leaves it unchanged.
            var indexOfBetween = 0;
            var globalOffset = 0;
            while ((indexOfBetween = filterText.Substring(globalOffset).IndexOf(" BETWEEN ", StringComparison.InvariantCultureIgnoreCase)) >= 0)
            {
                globalOffset = globalOffset + indexOfBetween;
                var firstIndexOfAnd = filterText.Substring(globalOffset).IndexOf(" AND ", StringComparison.InvariantCultureIgnoreCase);
                var firstIndexOfEscapedAnd = filterText.Substring(globalOffset).IndexOf(" [AND] ", StringComparison.InvariantCultureIgnoreCase);
                if (firstIndexOfAnd >= 0)
                {
                    if (firstIndexOfEscapedAnd < 0 || firstIndexOfAnd < firstIndexOfEscapedAnd)
                    {
                        filterText = filterText.Substring(0, globalOffset + firstIndexOfAnd) + " [AND] " + filterText.Substring(globalOffset + firstIndexOfAnd + " AND ".Length);
                    }
                }
                globalOffset = globalOffset + " BETWEEN ".Length;
            }
            return filterText;
        }

        /// <summary>
        /// Creates a filter parser
        /// </summary>
        public FilterParser()
        {
            _filterSqlTokens = new Dictionary<string, string>();
            _tokenCounter = 0;
        }

        /// <summary>
        /// Converts a filter expression to an filter entity
        /// </summary>
        /// <param name="filterText">A filter expression</param>
        /// <returns>A filter entity</returns>
        public FilterEntity ConvertFilter(string filterText)
        {
            // Null or empty text returns null, while whitespace-only text passes this check and
            // ends up as an empty group.
            if (!string.IsNullOrEmpty(filterText))
            {
                filterText = filterText.Trim().Replace("\n", " ");
                //multiple blanks need to be replaced
                Regex regex = new Regex(@"\s{2,}");
                // Each run of two or more whitespace characters becomes one space, so the
                // space-padded keywords matched later find exactly one space on each side.
                Match match = regex.Match(filterText);
                while (match.Success)
                {
                    filterText = filterText.Replace(match?.IfNotNull(e => e.Value), " ");
                    match = regex.Match(filterText);
                }

                // The padding lets " CASE " and " END " match next to brackets. The doubled space
                // matters because replacing an inner CASE also consumes the space after its END;
                // with a single space, the outer END would lose its leading space and no longer be
                // found.
                filterText = filterText.Replace("(CASE ", "( CASE ", StringComparison.InvariantCultureIgnoreCase).
                    Replace(" END)", " END )", StringComparison.InvariantCultureIgnoreCase).
                    Replace(" END END ", " END  END ", StringComparison.InvariantCultureIgnoreCase);
                _filterSqlTokens.Clear();
                _tokenCounter = 0;
                var caseIndex = -1;
                var caseEndOffset = -1;
                string tokenKey = null, tokenValue = null;
                // LastIndexOf takes the last CASE first, and the first END after it closes that
                // CASE. Nested expressions are therefore replaced innermost first, and an outer
                // expression's stored text still contains the inner key.
                while ((caseIndex = filterText.LastIndexOf(CASE, StringComparison.InvariantCultureIgnoreCase)) >= 0)
                {
                    caseEndOffset = filterText.Substring(caseIndex).IndexOf(END, StringComparison.InvariantCultureIgnoreCase);
                    // When the expression is wrapped as "( CASE ... END )", the start moves back
                    // one and the length grows by two, so the brackets go into the placeholder as
                    // well: "A = ( CASE x END ) AND B = 1" becomes "A = ", the key and " AND B =
                    // 1".
                    if (
                            filterText[caseIndex - 1] == '(' &&
                            filterText[caseIndex + caseEndOffset + END.Length] == ')'
                        )
                    {
                        caseIndex--;
                        caseEndOffset += 2;
                    }
                    // The running counter makes every key unique within one conversion, so Add
                    // never meets a duplicate.
                    tokenKey = $"֍TOKEN{_tokenCounter++}֍";// use the (remove carefull) - symbol as token identifier
                    tokenValue = filterText.Substring(caseIndex, caseEndOffset + END.Length);
                    // The cut resumes right after the END's trailing space, because CASE.Length -
                    // 1 equals END.Length.
                    filterText = filterText.Substring(0, caseIndex) + tokenKey + filterText.Substring(caseIndex + caseEndOffset + CASE.Length - 1);
                    _filterSqlTokens.Add(tokenKey, tokenValue);
                }
                //first, so we not get bitten to escape an in clause (which can have multiple commas in it)
                //second, so we don't escape a complex expression


                #region Escaping [AND] in BETWEEN
                filterText = EscapeBetweenAnds(filterText); // Some Field BETWEEN A [AND] B
                #endregion
                #region Combine Bracket
                // Spaced brackets such as "( (" are joined into "((" because
                // ConvertFilterRecursive looks for that exact pair to find nested groups.
                Regex regex1 = new Regex(@"\(\s+\(");
                Regex regex2 = new Regex(@"\)\s+\)");
                match = regex1.Match(filterText);
                while (match.Success)
                {
                    filterText = filterText.Replace(match?.IfNotNull(e => e.Value), "((");
                    match = regex1.Match(filterText);
                }
                match = regex2.Match(filterText);
                while (match.Success)
                {
                    filterText = filterText.Replace(match?.IfNotNull(e => e.Value), "))");
                    match = regex2.Match(filterText);
                }
                #endregion
                #region Normalize <=, >=, <>
                // Two-character operators get spaces on both sides so that the padded splitter
                // entries match: "a<=5" becomes "a <= 5". Text that was already spaced gains extra
                // spaces, which the later trimming removes.
                var ignores = new string[] { "<=", ">=", "<>" };
                for (var i = 0; i < ignores.Length; i++)
                {
                    var ignore = ignores[i];
                    filterText = filterText.Replace(ignore, " " + ignore + " ");
                }
                #endregion

                #region Validate </>/= operators
                var operatorChars = new string[] { "=", "<", ">" };
                // validOpChar matches a character that is neither an operator character nor
                // whitespace; invalidOpChar matches any character that is not an operator
                // character.
                var validOpChar = "[^\\" + string.Join("\\", operatorChars) + "\\s]";
                var invalidOpChar = "[^\\" + string.Join("\\", operatorChars) + "]";
                ignores = operatorChars;
                for (var i = 0; i < ignores.Length; i++)
                {
                    var oper = ignores[i];
                    // These find a single =, < or > glued to a neighbour and insert the missing
                    // space: "Price>5" becomes "Price> 5" through the first pattern and then
                    // "Price > 5" through the second. Because neither neighbour may be an operator
                    // character, the padded <=, >= and <> are left untouched.
                    var regexIllegalBegin = new Regex(invalidOpChar + oper + validOpChar);
                    var regexIllegalEnd = new Regex(validOpChar + oper + invalidOpChar);
                    match = regexIllegalBegin.Match(filterText);
                    while (match.Success)
                    {
                        // The operator is the second character of the three-character match, hence
                        // match.Index + 1.
                        filterText = filterText.Substring(0, match.Index + 1) + oper + " " + filterText.Substring(match.Index + 2);
                        match = regexIllegalBegin.Match(filterText);
                    }
                    match = regexIllegalEnd.Match(filterText);
                    while (match.Success)
                    {
                        filterText = filterText.Substring(0, match.Index + 1) + " " + oper + filterText.Substring(match.Index + 2);
                        match = regexIllegalEnd.Match(filterText);
                    }
                }
                #endregion
                return ConvertFilterRecursive(filterText);
            }
            return null;
        }

        private FilterEntity ConvertFilterRecursive(string filterText)
        {
            var startIndex = 0;
            var endIndex = 0;
            // The result starts as a group whose list is filled in text order: plain clauses
            // before a nested group, then the group, then whatever follows it.
            var group = new FilterEntity();
            var groupList = new List<FilterEntity>();
            group.Filters = groupList;

            //find groups
            startIndex = filterText.IndexOf("((");
            endIndex = FindComplexEndIndex(filterText, startIndex);
            while (startIndex >= 0 && endIndex > 0)
            {
                //split it
                var sub = filterText.Substring(startIndex + 1, endIndex - startIndex - 1);
                // sub is the text inside the outer bracket, still starting with the inner '('. For
                // "x = 0 AND ((a = 1) OR b = 2)", sub is "(a = 1) OR b = 2" and remainder is "x =
                // 0 AND ".
                var remainder = filterText.Substring(0, startIndex);
                var operatorsConcatenated = "(" + string.Join("|", _operatorSplitter) + ")";
                // Only a bracket whose content holds an operator counts as a group; otherwise the
                // loop stops and the rest goes to clause parsing.
                if (Regex.IsMatch(sub, operatorsConcatenated, RegexOptions.IgnoreCase))
                {
                    filterText = filterText.Substring(endIndex + 1);
                    //determin wether its an and or an or
                    if (remainder.EndsWith(" AND ", StringComparison.InvariantCultureIgnoreCase))
                    {
                        // The connective before the group is moved to the start of sub. The nested
                        // group's first leaf receives it, and the recursive call then copies it to
                        // the group's own Logic.
                        remainder = remainder.Substring(0, remainder.LastIndexOf(" AND ", StringComparison.InvariantCultureIgnoreCase)).TrimEnd();
                        sub = " AND " + sub;
                    }
                    else if (remainder.EndsWith(" OR ", StringComparison.InvariantCultureIgnoreCase))
                    {
                        remainder = remainder.Substring(0, remainder.LastIndexOf(" OR ", StringComparison.InvariantCultureIgnoreCase)).TrimEnd();
                        sub = " OR " + sub;
                    }
                    if (!string.IsNullOrEmpty(remainder))
                    {
                        SplitAndParseFilterClauses(groupList, remainder);
                    }
                    groupList.Add(ConvertFilterRecursive(sub));
                }
                else
                {
                    break;
                }
                startIndex = filterText.IndexOf("((");
                endIndex = FindComplexEndIndex(filterText, startIndex);
            }

            if (!string.IsNullOrEmpty(filterText))
            {
                // A leftover made only of ')' characters is appended to the last leaf's value.
                // Value is read through its rewriting getter and written back raw, so the stored
                // text becomes the rewritten value followed by these brackets.
                if (filterText.OccurrencesOf(")") == filterText.Length)
                {
                    var lastFilter = GetLastLeafFilter(groupList.LastOrDefault());
                    if (lastFilter != null)
                    {
                        lastFilter.Value += filterText;
                    }
                }
                else
                {
                    SplitAndParseFilterClauses(groupList, filterText);
                }
            }

            // A list that holds a single group is unwrapped level by level. As a result, "((a = 1
            // OR b = 2))" ends as one group of two leaves rather than groups nested inside groups.
            while (groupList.Count == 1 && groupList[0].Type == FilterTypeEnum.Group)
            {
                group = groupList[0];
                groupList = group.Filters.ToList();
            }

            // The group takes its Logic from its first child; an empty group keeps its current
            // Logic.
            group.Logic = group.Filters.FirstOrDefault()?.Logic ?? group.Logic;
            return group;
        }

        private void SplitAndParseFilterClauses(List<FilterEntity> groupList, string filterText)
        {
            // Kept so that the list can return to the caller's level after the outermost bracket
            // closes.
            List<FilterEntity> originalGroupList = groupList;

            var bracketGroupStack = new Stack<FilterEntity>();
            FilterEntity filter = null;
            FilterEntity bracketFilterGroup = null;

            // Escape bracket filters that are singular.
            var stringParts = _filterSplitterRegexNoSeparator.Split(filterText);
            // A part that is a single clause in its own brackets, like "(y = 2)", or that ends in
            // "))", like "(a IN (1,2))", loses its outer bracket pair in filterText. It then
            // parses as a plain clause instead of opening a bracket group. Replace changes every
            // occurrence of that part's text.
            foreach (var filterPart in stringParts.Where(s => !string.IsNullOrEmpty(s)).ToArray())
            {
                if (filterPart.StartsWith("("))
                {
                    // Dont split the filter clause if the filter is just one singular new filtergroup.
                    if (filterPart.EndsWith(")") && filterPart.OccurrencesOf("(") <= 1
                        || filterPart.EndsWith("))"))
                    {
                        filterText = filterText.Replace(filterPart, filterPart.Substring(1, filterPart.Length - 2));
                    }
                }
            }

            // Splitting before each connective keeps it at the start of the following clause: "a =
            // 1 AND (b = 2 OR c = 3)" gives "a = 1", " AND (b = 2" and " OR c = 3)".
            var filterClauses = _filterSplitterRegex.Split(filterText).Where(s => !string.IsNullOrEmpty(s)).ToArray();
            for (var clauseIndex = 0; clauseIndex < filterClauses.Length; clauseIndex++)
            {
                FilterEntity pf;
                // A clause without an operator that comes before any parsed leaf is dropped.
                if (ParseFilterClause(filterClauses[clauseIndex], out pf))
                {
                    filter = pf;
                    // A leaf starting with a bracket opens a new bracket group that takes the
                    // leaf's Logic; any enclosing bracket group is pushed so that nested runs can
                    // return to it. For the example above, the result is "a = 1" followed by a
                    // group of "b = 2" and "c = 3". A leaf flagged with both brackets takes only
                    // this branch.
                    if (filter.LeftBracket)
                    {
                        if (bracketFilterGroup != null)
                        {
                            bracketGroupStack.Push(bracketFilterGroup);
                        }
                        bracketFilterGroup = new FilterEntity
                        {
                            Type = FilterTypeEnum.Group,
                            Logic = filter.Logic
                        };
                        groupList.Add(bracketFilterGroup);
                        groupList = new List<FilterEntity>();
                        bracketFilterGroup.Filters = groupList;
                        groupList.Add(filter);
                    }
                    else if (filter.RightBracket)
                    {
                        groupList.Add(filter);
                        // Closing a bracket returns to the enclosing bracket group or, at the
                        // outermost level, to the caller's list; the leaf keeps its bracket flags.
                        if (bracketGroupStack.Count > 0)
                        {
                            bracketFilterGroup = bracketGroupStack.Pop();
                            groupList = (List<FilterEntity>)bracketFilterGroup.Filters;
                        }
                        else
                        {
                            bracketFilterGroup = null;
                            groupList = originalGroupList;
                        }
                    }
                    else
                    {
                        groupList.Add(filter);
                    }
                }
                else if (filter != null)
                {
                    // Special scenario: Name IN (a,b,c) gets splitted because of the "words" in there, we just need to merge it up again
                    filter.Value += filterClauses[clauseIndex];
                }
            }
        }

        private bool ParseFilterClause(string clause, out FilterEntity filter)
        {
            // Logic defaults to AND, so a clause without a leading connective, such as the first
            // one, is treated as AND.
            var logic = LogicEnum.AND;
            if (clause.StartsWith(" AND ", StringComparison.InvariantCultureIgnoreCase))
            {
                clause = clause.Replace(" AND ", string.Empty, StringComparison.InvariantCultureIgnoreCase);
                logic = LogicEnum.AND;
            }
            else if (clause.StartsWith(" OR ", StringComparison.InvariantCultureIgnoreCase))
            {
                clause = clause.Replace(" OR ", string.Empty, StringComparison.InvariantCultureIgnoreCase);
                logic = LogicEnum.OR;
            }

            // We need to remove " [AND] " because that has not the same meaning as " BETWEEN ... AND ..." (it was a escaped one)
            // we don't need to revert it, as we have already the "between pattern"
            clause = clause.Replace(" [AND] ", ";", StringComparison.InvariantCultureIgnoreCase);
            string[] splitByOperator;
            string value, fieldKey;


            var operatorsConcatenated = "(" + string.Join("|", _operatorSplitter) + ")";
            // Because the operator is captured, Split returns field, operator and value as items
            // 0, 1 and 2. "Price > 5" gives "Price", " > " and "5", and "x IS NULL" gives an empty
            // value. A clause without an operator yields a single item and an empty value.
            splitByOperator = Regex.Split(clause, operatorsConcatenated, RegexOptions.IgnoreCase);
            value = splitByOperator.Length > 1 ? splitByOperator[2].Trim(' ') : string.Empty;
            fieldKey = splitByOperator[0].Trim(' ');
            if (fieldKey.StartsWith("(") && fieldKey.EndsWith(")") && fieldKey.OccurrencesOf("(") == fieldKey.OccurrencesOf(")"))
            {
                // Arguments are evaluated left to right, so the old field text in the clause is
                // replaced by the unbracketed one while fieldKey is updated in the same call: "(a)
                // = 1" becomes "a = 1".
                clause = clause.Replace(fieldKey, fieldKey = fieldKey.Substring(1, fieldKey.Length - 2));
            }
            if (value.StartsWith("(") && value.EndsWith(")") && value.OccurrencesOf("(") == value.OccurrencesOf(")"))
            {
                clause = clause.Replace(value, value = value.Substring(1, value.Length - 2));
            }

            // Outside BETWEEN, one leading and one trailing bracket are dropped from the value;
            // they still count for RightBracket, which looks at the clause. "c = 3)" gives the
            // value "3".
            if (clause.IndexOf(" BETWEEN ", StringComparison.InvariantCultureIgnoreCase) < 0)
            {
                if (value.EndsWith(")"))
                {
                    value = value.Substring(0, value.Length - 1);
                }
                if (value.StartsWith("("))
                {
                    value = value.Substring(1);
                }
            }

            // This is a case-insensitive text search, so NOT IN is covered too, and the list is
            // re-wrapped after the step above stripped it. For "x IN (1,2))" the value ends as
            // "(1,2)", and the next steps set RightBracket.
            if (clause.IndexOf(" IN ", StringComparison.InvariantCultureIgnoreCase) >= 0)
            {
                if (!value.StartsWith("("))
                {
                    value = "(" + value;
                }
                if (!value.EndsWith(")"))
                {
                    value += ")";
                }
            }

            // LeftBracket is set when the clause without its field text starts with "(", or when
            // the field itself starts with one. In the second case the bracket is cut from the
            // field, so "(b = 2" gives field "b" and LeftBracket.
            var leftBracket = clause.Replace(fieldKey, string.Empty).StartsWith("(");
            if (!leftBracket && fieldKey.StartsWith("("))
            {
                leftBracket = true;
                fieldKey = fieldKey.Substring(1);
            }
            // With a value, the clause minus the value text must end with ")"; with no value, as
            // for IS NULL, the clause itself must end with ")".
            var rightBracket = (!string.IsNullOrEmpty(value)) ? clause.Replace(value, string.Empty).EndsWith(")") : clause.EndsWith(")");
            filter = new FilterEntity(value);
            filter.Logic = logic;
            filter.FieldKey = fieldKey;

            // Placeholders are restored in reverse order so that an outer CASE, added after the
            // CASE nested in it, is expanded first; the inner key still present in its text is
            // then expanded by a later entry. This relies on the dictionary listing keys in the
            // order they were added. Reverse buffers the entries, so removing used ones inside the
            // loop is allowed.
            foreach (var tokenPair in _filterSqlTokens.Reverse())
            {
                if (filter.FieldKey.Contains(tokenPair.Key))
                {
                    filter.FieldKey = filter.FieldKey.Replace(tokenPair.Key, tokenPair.Value);
                    _filterSqlTokens.Remove(tokenPair.Key);
                }
                if (value.Contains(tokenPair.Key))
                {
                    filter.Value = value = value.Replace(tokenPair.Key, tokenPair.Value);
                    _filterSqlTokens.Remove(tokenPair.Key);
                }
            }

            filter.LeftBracket = leftBracket;
            filter.RightBracket = rightBracket;
            // The operator is the first array entry found anywhere in the clause, chosen by array
            // order rather than by position. This is why NOT IN, NOT LIKE and NOT BETWEEN come
            // before IN, LIKE and BETWEEN, whose text they contain.
            var sqlOperator = _operatorSplitter.FirstOrDefault(o => clause.IndexOf(o, StringComparison.InvariantCultureIgnoreCase) >= 0);
            switch (sqlOperator)
            {
                case " BETWEEN ":
                    filter.Operator = OperatorEnum.BETWEEN;
                    break;
                case " NOT BETWEEN ":
                    filter.Operator = OperatorEnum.NOTBETWEEN;
                    break;
                case " = ":
                    filter.Operator = OperatorEnum.EQUALS;
                    break;
                case " <> ":
                    filter.Operator = OperatorEnum.NOTEQUALS;
                    break;
                case " > ":
                    filter.Operator = OperatorEnum.GREATERTHAN;
                    break;
                case " >= ":
                    filter.Operator = OperatorEnum.GREATEREQUALS;
                    break;
                case " < ":
                    filter.Operator = OperatorEnum.LESSTHAN;
                    break;
                case " <= ":
                    filter.Operator = OperatorEnum.LESSEQUALS;
                    break;
                case " IN ":
                    filter.Operator = OperatorEnum.IN;
                    break;
                case " NOT IN ":
                    filter.Operator = OperatorEnum.NOTIN;
                    break;
                case " IS NOT NULL":
                case " IS NOT NULL ":
                    filter.Operator = OperatorEnum.ISNOTNULL;
                    break;
                case " IS NULL":
                case " IS NULL ":
                    filter.Operator = OperatorEnum.ISNULL;
                    break;
                case " LIKE ":
                    filter.Operator = OperatorEnum.LIKE;
                    break;
                case " NOT LIKE ":
                    filter.Operator = OperatorEnum.NOTLIKE;
                    break;
                default:
                    return false;// we could not find a concatenator i.e. there was no operator in the filterexpression
            }
            return true;
        }
    }
}
