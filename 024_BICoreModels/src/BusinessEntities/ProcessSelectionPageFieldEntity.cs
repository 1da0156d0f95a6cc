/*
 * Holds one selection-page field: its name, prompt settings, current value and its description,
 * two default values and a default filter operator.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessSelectionPageFieldEntity : IProcessSelectionPageField
    {
        public ProcessSelectionPageFieldEntity()
        {
        }

        #region Implementation of IProcessSelectionPageField

        public string FieldName { get; set; }
        public string PromptOption { get; set; }
        public string PromptId { get; set; }
        public string Value { get; set; }
        public string ValueDescription { get; set; }
        public string DefaultValue { get; set; }
        public string SecondDefaultValue { get; set; }
        public CaltetixFilterOperator DefaultOperator { get; set; }

        #endregion

        /// <summary>
        /// Copies all eight members. They are strings and an enum value, so the new object can
        /// change without affecting this one, which is what ProcessSelectionPageEntity.DeepCopy
        /// needs for independent pages.
        /// </summary>
        public ProcessSelectionPageFieldEntity DeepCopy()
        {
            return new ProcessSelectionPageFieldEntity
            {
                DefaultOperator = DefaultOperator,
                DefaultValue = DefaultValue,
                FieldName = FieldName,
                PromptId = PromptId,
                PromptOption = PromptOption,
                SecondDefaultValue = SecondDefaultValue,
                Value = Value,
                ValueDescription = ValueDescription
            };
        }
    }
}
