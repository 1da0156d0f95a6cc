/*
 * Describes one stored procedure parameter: its field name and description, two default values, a
 * prompt id and a StoredProcedureOperator.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessStoredProcedureParameterEntity : IProcessStoredProcedureParameter
    {
        public ProcessStoredProcedureParameterEntity()
        {
        }

        public string FieldName { get; set; } = string.Empty;

        public string FieldDescription { get; set; } = string.Empty;

        public string DefaultValue { get; set; } = string.Empty;

        public string SecondDefaultValue { get; set; } = string.Empty;

        public string PromptId { get; set; } = string.Empty;

        public StoredProcedureOperator Operator { get; set; }

        /// <summary>
        /// Copies all six members. As strings and an enum value, none of them is shared in a
        /// mutable way, which keeps the parameter lists made by
        /// ProcessStoredProcedureEntity.DeepCopy independent.
        /// </summary>
        public ProcessStoredProcedureParameterEntity DeepCopy()
        {
            return new ProcessStoredProcedureParameterEntity
            {
                DefaultValue = DefaultValue,
                FieldName = FieldName,
                FieldDescription = FieldDescription,
                Operator = Operator,
                PromptId = PromptId,
                SecondDefaultValue = SecondDefaultValue
            };
        }
    }
}
