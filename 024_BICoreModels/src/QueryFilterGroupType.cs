/*
 * How the filters in a group combine: And or Or.
 */
namespace BICoreModels
{
    public enum QueryFilterGroupType
    {
        And,
        Or
    }
}
