/*
 * Describes one field on a process selection page: the page and process it belongs to, its name,
 * prompt settings, two default values, a default operator and its position. All strings default to
 * empty, so a new field has no null text.
 */
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels

{
    public class ProcessSelectionPageField : IAggregateRoot
    {
        public string PageId { get; set; } = string.Empty;
        public string ProcessId { get; set; } = string.Empty;
        public string FieldName { get; set; } = string.Empty;
        public string PromptOption { get; set; } = string.Empty;
        public string PromptId { get; set; } = string.Empty;
        public string DefaultValue { get; set; } = string.Empty;
        public string SecondDefaultValue { get; set; } = string.Empty;
        /// <summary>
        /// DefaultOperator stays EQUAL unless it is set, and FieldSequence starts at 0.
        /// </summary>
        private CaltetixFilterOperator _defaultOperator = CaltetixFilterOperator.EQUAL;

        public CaltetixFilterOperator DefaultOperator
        {
            get
            {
                return _defaultOperator;
            }
            set
            {
                _defaultOperator = value;
            }
        }
        public int FieldSequence { get; set; }
    }
}
