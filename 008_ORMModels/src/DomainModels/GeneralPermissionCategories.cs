/*
 * Names the areas of the application that general permissions are grouped under.
 */
namespace ORMModels.DomainModels
{
    public enum GeneralPermissionCategories
    {
        ADMINISTRATION,
        COMMAND_CENTER,
        DASHBOARD,
        REPORT,
        FOLDER,
        EXCEL_ADD_IN,
        WORKBOOK,
        OLAP_MANAGER,
        AI_MANAGER
    }
}
