/*
 * Describes one process parameter: its name, default value, description, the field it prompts on
 * and a JavaScriptType data type.
 */
namespace BICoreModels.BusinessEntities
{
    public class ProcessParameterEntity
    {
        public ProcessParameterEntity()
        {
        }

        public Dratalia.Globals.Enums.JavaScriptType DataType { get; set; }

        public string Name { get; set; } = string.Empty;

        public string DefaultValue { get; set; } = string.Empty;

        public string PromptOnField { get; set; } = string.Empty;

        public string Description { get; set; } = string.Empty;

        /// <summary>
        /// Copies each of the five members. All are strings or an enum value, so the copy shares no
        /// mutable state with the original.
        /// </summary>
        public ProcessParameterEntity DeepCopy()
        {
            return new ProcessParameterEntity
            {
                DefaultValue = DefaultValue,
                Name = Name,
                PromptOnField = PromptOnField,
                DataType = DataType,
                Description = Description
            };
        }
    }
}
