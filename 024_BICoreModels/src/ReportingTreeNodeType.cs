/*
 * Whether a reporting tree node is a group or a filter.
 */
namespace BICoreModels
{
    public enum ReportingTreeNodeType
    {
        Group,
        Filter
    }
}
