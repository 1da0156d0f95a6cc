/*
 * Separates extraction views from pivot views in a workbook.
 */
namespace BICoreModels.Enums.Workbook
{
    public enum WorkbookViewFeatureType
    {
        Extraction,
        Pivot
    }
}
