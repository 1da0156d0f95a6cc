/*
 * Whether a query filter node is a single filter or a group.
 */
namespace BICoreModels
{
    public enum QueryFilterType
    {
        Filter,
        Group
    }
}
