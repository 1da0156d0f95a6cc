/*
 * Names one field key that triggers a calculation, defaulting to an empty string when built
 * without arguments.
 */
namespace BICoreModels.BusinessEntities
{
    public class EditCalculationTriggerEntity
    {
        public string FieldKey { get; set; } = string.Empty;

        public EditCalculationTriggerEntity() { }

        public EditCalculationTriggerEntity(string fieldKey)
        {
            FieldKey = fieldKey;
        }
    }
}
