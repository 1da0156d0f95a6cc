/*
 * Holds one field restriction and checks its value against its operator.
 */
using System;

namespace BICoreModels.ViewModels
{
    public class GlobalRestrictionViewModel
    {
        public string Field { get; set; }

        public OperatorViewModel Operator { get; set; }

        public string Value { get; set; }

        public bool IsRestricted { get; set; }

        /// <summary>
        /// Unrestricted entries always pass, and a null Value fails with the empty-value key.
        /// Between and NotBetween need exactly one semicolon, counted as the length lost when all
        /// semicolons are removed: "10;20" gives 5-4=1 and passes, while "10" or "1;2;3" fails.
        /// </summary>
        public bool IsValid(out string errorResourceKey)
        {
            errorResourceKey = string.Empty;
            if (!IsRestricted)
            {
                return true;
            }

            if (this.Value == null)
            {
                errorResourceKey = "ERROR_EMPTY_VALUE";
                return false;
            }

            switch (this.Operator.Operator)
            {
                case GlobalRestrictionOperator.Between:
                case GlobalRestrictionOperator.NotBetween:
                    // The key is assigned before the check, so it stays set even when the value
                    // passes. Read the return value, not the key.
                    errorResourceKey = "ERROR_NEED_MAX_1_SEMICOLON";
                    return (this.Value.Length - this.Value.Replace(";", string.Empty).Length) == 1;
            }
            return true;
        }
    }
}
