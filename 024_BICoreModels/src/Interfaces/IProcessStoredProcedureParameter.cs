/*
 * One stored procedure parameter: field name and description, two default values, a prompt ID and
 * a StoredProcedureOperator.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;

    public interface IProcessStoredProcedureParameter
    {
        string FieldName { get; set; }

        string FieldDescription { get; set; }

        string DefaultValue { get; set; }

        string SecondDefaultValue { get; set; }

        string PromptId { get; set; }

        StoredProcedureOperator Operator { get; set; }
    }
}
