/*
 * Item kinds when organizing: sheets, columns, groups, pivots and their grouped forms.
 */
namespace BICoreModels
{
    public enum OrgTypeItem
    {
        Sheet,
        Column,
        Group,
        Pivot,
        GroupSheet,
        GroupColumn,
        GroupGroup,
        GroupPivot
    }
}
