namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The metadata a workbook carries for distribution and refresh.
    /// </summary>
    public class WorkbookMetaData
    {
    }
}
