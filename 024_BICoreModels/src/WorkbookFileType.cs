/*
 * Workbook file format: SJS, SSJson or Undefined, with SJS as the default.
 */
namespace BICoreModels
{
    public enum WorkbookFileType
    {
        SJS,
        SSJson,
        Undefined
    }
}
