/*
 * Separates a node value that is null, empty, or set.
 */
namespace BICoreModels
{
    public enum ReportingTreeNodeValueStatus
    {
        Null,
        Empty,
        Set
    }
}
