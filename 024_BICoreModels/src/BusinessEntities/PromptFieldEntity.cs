/*
 * Pairs a field key with a filter string for a prompt.
 */
namespace BICoreModels.BusinessEntities
{
    public class PromptFieldEntity
    {
        public string FieldKey { get; set; }
        public string Filter { get; set; }
    }
}
