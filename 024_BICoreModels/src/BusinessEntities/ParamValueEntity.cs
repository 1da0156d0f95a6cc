/*
 * One parameter value applied to a sheet, with flags for code-list use and one sheet per reporting
 * tree node.
 */
namespace BICoreModels.BusinessEntities
{
    public class ParamValueEntity
    {
        public string Id { get; set; }
        public string Sheet { get; set; }
        public string Param { get; set; }
        public string Value { get; set; }
        public bool IsCodeListEnabled { get; set; }
        public bool IsOneSheetByReportingTreeNodeEnabled { get; set; }
    }
}
