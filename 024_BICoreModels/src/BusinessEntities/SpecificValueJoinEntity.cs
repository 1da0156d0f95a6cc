/*
 * Describes a fixed-value condition added to a join and renders it as SQL text. ToSqlString writes
 * the field through ProcessEntity.ReplaceReservedWords, then the operator and the resolved values.
 * When no resolved text has been set, it falls back to the raw Value and SecondValue. Equality and
 * hashing look only at FromField, Value, SecondValue and Operator, and treat null and empty values
 * alike.
 */
#region

using System.Text;
using BICoreModels.Interfaces;
using Dratalia.DBProviders.Abstractions;
using Dratalia.Globals;
using Shared.Objects;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class SpecificValueJoinEntity : IProcessSpecificValueJoin
    {
        public SpecificValueJoinEntity()
        {
        }

        /// <summary>
        /// Copies the five defining members; ValueResolved and SecondValueResolved are not copied
        /// and start null.
        /// </summary>
        public SpecificValueJoinEntity(IProcessSpecificValueJoin specificValueJoin)
        {
            FromTableAlias = specificValueJoin.FromTableAlias;
            FromField = specificValueJoin.FromField;
            Operator = specificValueJoin.Operator;
            Value = specificValueJoin.Value;
            SecondValue = specificValueJoin.SecondValue;
        }

        public string FromField { get; set; } = string.Empty;

        public string FromTableAlias { get; set; } = string.Empty;

        public string Value { get; set; } = string.Empty;

        public string SecondValue { get; set; } = string.Empty;

        public CaltetixFilterOperator Operator { get; set; }

        public string ValueResolved { get; set; }

        public string SecondValueResolved { get; set; }

        public string ToSqlString(DataSourceType dataSourceType, FieldDelimiter delimiter)
        {
            var sql = new StringBuilder();
            sql.Append(ProcessEntity.ReplaceReservedWords(FromTableAlias.Trim(), FromField, dataSourceType, delimiter));
            sql.Append(' ');

            // The fallback is written back to the properties, so after the first call they hold
            // Value and SecondValue until other resolved text is assigned.
            if (string.IsNullOrEmpty(ValueResolved))
                ValueResolved = Value;

            if (string.IsNullOrEmpty(SecondValueResolved))
                SecondValueResolved = SecondValue;

            // Values are inserted as given, with no quoting added except the quotes around LIKE
            // patterns. BETWEEN with Value 1 and SecondValue 5 gives "<field> BETWEEN 1 AND 5",
            // and CONTAINS with abc gives "<field> LIKE '%abc%'". An operator not listed here
            // leaves only the field followed by a trailing space.
            switch (Operator)
            {
                case CaltetixFilterOperator.ISNOTNULL:
                    sql.Append("IS NOT NULL");
                    break;
                case CaltetixFilterOperator.ISNULL:
                    sql.Append("IS NULL");
                    break;
                case CaltetixFilterOperator.BETWEEN:
                case CaltetixFilterOperator.NOTBETWEEN:
                    if (Operator == CaltetixFilterOperator.NOTBETWEEN)
                        sql.Append("NOT ");
                    sql.Append("BETWEEN ");
                    sql.Append(ValueResolved);
                    sql.Append(" AND ");
                    sql.Append(SecondValueResolved);
                    break;
                case CaltetixFilterOperator.DIFFERENT:
                    sql.Append("<> ");
                    sql.Append(ValueResolved);
                    break;
                case CaltetixFilterOperator.EQUAL:
                    sql.Append("= ");
                    sql.Append(ValueResolved);
                    break;
                case CaltetixFilterOperator.GREATEROREQUALTHAN:
                    sql.Append(">= ");
                    sql.Append(ValueResolved);
                    break;
                case CaltetixFilterOperator.GREATERTHAN:
                    sql.Append("> ");
                    sql.Append(ValueResolved);
                    break;
                case CaltetixFilterOperator.LESSOREQUALTHAN:
                    sql.Append("<= ");
                    sql.Append(ValueResolved);
                    break;
                case CaltetixFilterOperator.LESSTHAN:
                    sql.Append("< ");
                    sql.Append(ValueResolved);
                    break;
                case CaltetixFilterOperator.CONTAINS:
                case CaltetixFilterOperator.NOTCONTAINS:
                    if (Operator == CaltetixFilterOperator.NOTCONTAINS)
                        sql.Append("NOT ");
                    sql.Append("LIKE '%");
                    sql.Append(ValueResolved);
                    sql.Append("%'");
                    break;
                case CaltetixFilterOperator.STARTWITH:
                    sql.Append("LIKE '");
                    sql.Append(ValueResolved);
                    sql.Append("%'");
                    break;
                case CaltetixFilterOperator.ENDWITH:
                    sql.Append("LIKE '%");
                    sql.Append(ValueResolved);
                    sql.Append('\'');
                    break;
                // ValueResolved is placed inside the parentheses unchanged, so it must already be
                // the full item list, such as 1,2,3.
                case CaltetixFilterOperator.IN:
                case CaltetixFilterOperator.NOTIN:
                    if (Operator == CaltetixFilterOperator.NOTIN)
                        sql.Append("NOT ");
                    sql.Append("IN (");
                    sql.Append(ValueResolved);
                    sql.Append(')');
                    break;
            }

            return sql.ToString();
        }

        /// <summary>
        /// FromTableAlias and the resolved values are ignored, so two conditions on the same field
        /// name under different aliases compare equal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null || GetType() != obj.GetType()) return false;

            var other = (SpecificValueJoinEntity)obj;

            if (FromField != other.FromField) return false;

            // Differing values still count as equal when both are null or empty, so null matches
            // "".
            if (Value != other.Value)
                if (!string.IsNullOrEmpty(Value) || !string.IsNullOrEmpty(other.Value))
                    return false;

            if (SecondValue != other.SecondValue)
                if (!string.IsNullOrEmpty(SecondValue) || !string.IsNullOrEmpty(other.SecondValue))
                    return false;

            if (Operator != other.Operator) return false;

            return true;
        }

        public override int GetHashCode()
        {
            unchecked
            {
                int hash = 17;
                hash = hash * 23 + FromField.GetHashCode();
                // Null values hash as the empty string, keeping the hash consistent with Equals,
                // where null and empty compare equal.
                hash = hash * 23 + (Value ?? string.Empty).GetHashCode();
                hash = hash * 23 + (SecondValue ?? string.Empty).GetHashCode();
                hash = hash * 23 + Operator.GetHashCode();
                return hash;
            }
        }
    }
}
