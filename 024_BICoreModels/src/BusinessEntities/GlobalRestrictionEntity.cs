/*
 * Holds one restriction as text: a parameter, an operator, a value, the ID of the element it
 * applies to, and a combination option.
 */
namespace BICoreModels.BusinessEntities
{
    public class GlobalRestrictionEntity
    {
        public string Parameter { get; set; }
        public string Operator { get; set; }
        public string Value { get; set; }
        public string AppliedElementId { get; set; }
        public string CombinationOption { get; set; }
    }
}
