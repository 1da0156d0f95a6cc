/*
 * Wraps a GlobalRestrictionOperator and converts it to and from its text token. A string converts
 * implicitly into a model through the first switch, and ToString turns the enum back into the same
 * token, so the two switches must stay in step: "<>" becomes NotEqualTo and prints as "<>" again.
 */
namespace BICoreModels.ViewModels
{
    public class OperatorViewModel
    {
        public GlobalRestrictionOperator Operator { get; set; }

        /// <summary>
        /// Neither conversion fills TranslatedOperator, so a converted model leaves it null until a
        /// caller sets it.
        /// </summary>
        public string TranslatedOperator { get; set; }

        /// <summary>
        /// Matching is exact and case-sensitive. Any string not listed, including null or "between"
        /// in lower case, keeps the EqualTo start value, so unknown input becomes "=" without an
        /// error.
        /// </summary>
        public static implicit operator OperatorViewModel(string value)
        {
            GlobalRestrictionOperator operatorValue = GlobalRestrictionOperator.EqualTo;
            switch (value)
            {
                case "=":
                    operatorValue = GlobalRestrictionOperator.EqualTo;
                    break;
                case "<>":
                    operatorValue = GlobalRestrictionOperator.NotEqualTo;
                    break;
                case ">":
                    operatorValue = GlobalRestrictionOperator.GreaterThan;
                    break;
                case ">=":
                    operatorValue = GlobalRestrictionOperator.GreaterThanOrEqualTo;
                    break;
                case "<":
                    operatorValue = GlobalRestrictionOperator.LessThan;
                    break;
                case "<=":
                    operatorValue = GlobalRestrictionOperator.LessThanOrEqualTo;
                    break;
                // Word tokens such as Between are spelled exactly like the enum members, and
                // ToString returns the same words.
                case "Between":
                    operatorValue = GlobalRestrictionOperator.Between;
                    break;
                case "NotBetween":
                    operatorValue = GlobalRestrictionOperator.NotBetween;
                    break;
                case "Containing":
                    operatorValue = GlobalRestrictionOperator.Containing;
                    break;
                case "NotContaining":
                    operatorValue = GlobalRestrictionOperator.NotContaining;
                    break;
                case "BeginningWith":
                    operatorValue = GlobalRestrictionOperator.BeginningWith;
                    break;
                case "EndingWith":
                    operatorValue = GlobalRestrictionOperator.EndingWith;
                    break;
                case "In":
                    operatorValue = GlobalRestrictionOperator.In;
                    break;
                case "NotIn":
                    operatorValue = GlobalRestrictionOperator.NotIn;
                    break;
            }

            return new OperatorViewModel() { Operator = operatorValue };
        }

        /// <summary>
        /// Returns, for each listed operator, the token the implicit conversion accepts. Any other
        /// enum value gives an empty string, which would convert back to EqualTo.
        /// </summary>
        public override string ToString()
        {
            switch (this.Operator)
            {
                case GlobalRestrictionOperator.EqualTo:
                    return "=";
                case GlobalRestrictionOperator.NotEqualTo:
                    return "<>";
                case GlobalRestrictionOperator.GreaterThan:
                    return ">";
                case GlobalRestrictionOperator.GreaterThanOrEqualTo:
                    return ">=";
                case GlobalRestrictionOperator.LessThan:
                    return "<";
                case GlobalRestrictionOperator.LessThanOrEqualTo:
                    return "<=";
                case GlobalRestrictionOperator.Between:
                    return "Between";
                case GlobalRestrictionOperator.NotBetween:
                    return "NotBetween";
                case GlobalRestrictionOperator.Containing:
                    return "Containing";
                case GlobalRestrictionOperator.NotContaining:
                    return "NotContaining";
                case GlobalRestrictionOperator.BeginningWith:
                    return "BeginningWith";
                case GlobalRestrictionOperator.EndingWith:
                    return "EndingWith";
                case GlobalRestrictionOperator.In:
                    return "In";
                case GlobalRestrictionOperator.NotIn:
                    return "NotIn";
                // Reached only for values not named above, for example an integer cast to the
                // enum.
                default:
                    return string.Empty;
            }
        }
    }
}
