/*
 * Declares a class with no members and only a parameterless constructor.
 */
namespace BICoreModels.BusinessEntities
{
    public class ImportExportEntity
    {
        public ImportExportEntity()
        {
        }
    }
}
