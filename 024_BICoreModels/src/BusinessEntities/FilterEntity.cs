/*
 * Represents a filter tree in which each node is either a group of child filters or a leaf that
 * compares one field with a value through one operator. A leaf keeps its value text as given and
 * turns it into SQL form only when Value is read, while SqlOperator supplies the matching keyword.
 * BuildSqlString walks the tree recursively, joining the non-empty children of a group with each
 * child's Logic and wrapping child groups in parentheses. SqlString writes field keys and
 * SqlDisplayString writes field labels. With BypassParsing set, the stored text is returned
 * unchanged as Value and as both SQL strings.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Represents a filter entitiy
    /// </summary>
    public class FilterEntity
    {
        /// <summary>
        /// Stored value text; the Value getter returns a rewritten form of it, while RawValue
        /// returns it unchanged.
        /// </summary>
        private string _value;
        /// <summary>
        /// A parameterless instance is a group with an empty value; its Filters stays null until
        /// assigned, and BuildSqlString then renders it as empty.
        /// </summary>
        public FilterEntity()
        {
            Type = FilterTypeEnum.Group;
            _value = string.Empty;
        }

        /// <summary>
        /// Creates a case filter from the given case filter expression.
        /// </summary>
        /// <param name="value">A filter expression.</param>
        public FilterEntity(string value, bool bypassParsing = false)
        {
            // An instance built from a value is always a leaf; with bypassParsing true, that text
            // comes back verbatim as Value and as both SQL strings.
            Type = FilterTypeEnum.Filter;
            _value = value;
            BypassParsing = bypassParsing;
        }
        public FilterTypeEnum Type { get; set; }
        /// <summary>
        /// Logic is the connective written before this node when it follows a sibling that produced
        /// text; the Logic of the first written child is never emitted.
        /// </summary>
        public LogicEnum Logic { get; set; }
        public IEnumerable<FilterEntity> Filters { get; set; }
        public OperatorEnum Operator { get; set; }
        /// <summary>
        /// The bracket flags affect leaf output only, each adding one parenthesis before or after
        /// the leaf text.
        /// </summary>
        public bool LeftBracket { get; set; }
        public bool RightBracket { get; set; }
        public string FieldKey { get; set; } // Column Key + Column Guid
        public string FieldName { get; set; } // Label
        public string Parameter { get; set; }
        public string Guid { get; set; }

        public string Value
        {
            get
            {
                if (BypassParsing)
                {
                    return _value;
                }
                else
                {
                    switch (Operator)
                    {
                        case OperatorEnum.BETWEEN:
                        case OperatorEnum.NOTBETWEEN:
                            string v1 = string.Empty, v2 = string.Empty;
                            // Bounds may be separated by " [AND] ", " AND " or ";" and are
                            // rejoined with " AND ", so "1;5" gives "1 AND 5". Parts after the
                            // second are dropped, and text without any separator, such as "1",
                            // gives "1 AND ".
                            var valParts = _value.Split(new string[] { " [AND] ", " AND ", ";" }, StringSplitOptions.None);
                            if (valParts.Length > 0)
                            {
                                v1 = valParts[0];
                            }
                            if (valParts.Length > 1)
                            {
                                v2 = valParts[1];
                            }
                            return v1 + " AND " + v2;
                        case OperatorEnum.IN:
                        case OperatorEnum.NOTIN:
                            // Trim strips every leading and trailing parenthesis; the items split
                            // on ';' or ',' are then rejoined with commas, so "(a;b,c)" gives
                            // "(a,b,c)".
                            var restedString = _value.Trim(new char[] { '(', ')' });
                            var parts = restedString.Split(new char[] { ';', ',' });
                            return "(" + string.Join(",", parts) + ")";
                        case OperatorEnum.ISNULL:
                        case OperatorEnum.ISNOTNULL:
                            // The IS NULL keywords already form the whole test, so no value text
                            // is written.
                            return string.Empty;
                        case OperatorEnum.LIKE:
                        case OperatorEnum.NOTLIKE:
                            // Asterisks become %; question marks become _ only when there is no
                            // asterisk, so "a*?" gives "a%?".
                            if (_value.Contains("*"))
                            {
                                return _value.Replace("*", "%");
                            }
                            else if (_value.Contains("?"))
                            {
                                return _value.Replace("?", "_");
                            }
                            else
                            {
                                return _value;
                            }
                        default:
                            return _value;
                    }
                }
            }

            set
            {
                _value = value;
            }
        }

        public string SqlOperator
        {
            get
            {
                // Each keyword is padded with spaces so that field, operator and value can be
                // joined directly; an operator outside these cases yields an empty string.
                var sqlOperator = string.Empty;
                switch (Operator)
                {
                    case OperatorEnum.BETWEEN:
                        sqlOperator = " BETWEEN ";
                        break;
                    case OperatorEnum.NOTBETWEEN:
                        sqlOperator = " NOT BETWEEN ";
                        break;
                    case OperatorEnum.EQUALS:
                        sqlOperator = " = ";
                        break;
                    case OperatorEnum.NOTEQUALS:
                        sqlOperator = " <> ";
                        break;
                    case OperatorEnum.GREATERTHAN:
                        sqlOperator = " > ";
                        break;
                    case OperatorEnum.GREATEREQUALS:
                        sqlOperator = " >= ";
                        break;
                    case OperatorEnum.LESSTHAN:
                        sqlOperator = " < ";
                        break;
                    case OperatorEnum.LESSEQUALS:
                        sqlOperator = " <= ";
                        break;
                    case OperatorEnum.IN:
                        sqlOperator = " IN ";
                        break;
                    case OperatorEnum.NOTIN:
                        sqlOperator = " NOT IN ";
                        break;
                    case OperatorEnum.ISNOTNULL:
                        sqlOperator = " IS NOT NULL ";
                        break;
                    case OperatorEnum.ISNULL:
                        sqlOperator = " IS NULL ";
                        break;
                    case OperatorEnum.LIKE:
                        sqlOperator = " LIKE ";
                        break;
                    case OperatorEnum.NOTLIKE:
                        sqlOperator = " NOT LIKE ";
                        break;
                }
                return sqlOperator;
            }
        }

        private string BuildSqlString(bool forDisplay)
        {
            if (BypassParsing)
            {
                return _value;
            }
            var filterBuilder = string.Empty;

            if (Type == FilterTypeEnum.Group)
            {
                // first stays true until a child produces text. As a result, connectives go only
                // between written children, and a child that renders empty adds neither text nor
                // connective. Example: children "a = 1" and a group of "b = 2" and "c = 3" (c with
                // Logic OR), where the group has Logic OR, give "a = 1 OR (b = 2 OR c = 3)".
                var first = true;
                if (Filters != null && Filters.Any())
                {
                    foreach (var filter in Filters)
                    {
                        // Each child renders through its own SqlString or SqlDisplayString, which
                        // calls this method again on that child.
                        var filterString = forDisplay ? filter.SqlDisplayString : filter.SqlString;
                        if (!string.IsNullOrEmpty(filterString))
                        {
                            if (!first)
                            {
                                filterBuilder += " " + filter.Logic.ToString() + " ";
                            }
                            if (filter.Type == FilterTypeEnum.Group)
                            {
                                filterBuilder += "(";
                            }
                            filterBuilder += filterString;
                            if (filter.Type == FilterTypeEnum.Group)
                            {
                                filterBuilder += ")";
                            }
                            first = false;
                        }
                    }
                }
            }
            else
            {
                if (LeftBracket)
                {
                    filterBuilder += "(";
                }
                // For example FieldKey "Price", GREATERTHAN and value "5" give "Price > 5"; with
                // LeftBracket also set the result is "(Price > 5".
                filterBuilder += (forDisplay ? FieldName : FieldKey) + SqlOperator + Value;
                if (RightBracket)
                {
                    filterBuilder += ")";
                }
            }
            return filterBuilder;
        }


        /// <summary>
        /// Assignments to these setters are discarded; the text is always rebuilt from the current
        /// tree.
        /// </summary>
        public string SqlString { get { return BuildSqlString(false); } set { /* Do Nothing */ } }
        public string SqlDisplayString { get { return BuildSqlString(true); } set { /* Do Nothing */ } }

        public bool BypassParsing { get; set; }//only used for filters from query designer

        /// <summary>
        /// Reads and writes the stored text without the operator-specific rewriting that Value
        /// applies.
        /// </summary>
        public string RawValue { get { return _value; } set { _value = value; } }
    }
}
