/*
 * Names the groups that process permissions fall into.
 */
namespace ORMModels.DomainModels
{
    public enum ProcessPermissionCategories
    {
        PROCESS,
        VIEW,
        CALCULATED_COLUMN,
        FILTER,
    }
}
