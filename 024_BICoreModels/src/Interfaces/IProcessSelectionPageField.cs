/*
 * One field on a selection page: prompt option and ID, current value and its description, two
 * default values and a default filter operator.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;

    public interface IProcessSelectionPageField
    {
        string FieldName { get; set; }

        string PromptOption { get; set; }

        string PromptId { get; set; }

        string Value { get; set; }

        string ValueDescription { get; set; }

        string DefaultValue { get; set; }

        string SecondDefaultValue { get; set; }

        CaltetixFilterOperator DefaultOperator { get; set; }
    }
}
