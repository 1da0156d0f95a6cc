/*
 * One prompt choice: a stored value and its description.
 */
namespace BICoreModels.BusinessEntities
{
    public class PromptValueEntity
    {
        public string Value { get; set; }
        public string Description { get; set; }
    }
}
