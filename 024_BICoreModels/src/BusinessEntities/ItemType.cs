/*
 * Separates folders from reports among stored items.
 */
namespace BICoreModels.BusinessEntities
{
    public enum ItemType
    {
        Folder,
        Report
    }
}
