/*
 * Holds page settings for an export: layout, paper size, and dimensions and margins as strings
 * with a separate Unit string, plus a header text and boolean flags such as ProcessName,
 * PageNumber and DateTime; none of these values is parsed or checked here.
 */
namespace BICoreModels.BusinessEntities
{
    public class ExportView
    {
        public string Layout { get; set; }
        public string Unit { get; set; }
        public string PaperSize { get; set; }
        public string Width { get; set; }
        public string Height { get; set; }
        public string Top { get; set; }
        public string Bottom { get; set; }
        public string Right { get; set; }
        public string Left { get; set; }
        public bool ProcessName { get; set; }
        public bool ViewName { get; set; }
        public bool Filter { get; set; }
        public string TextHeader { get; set; }
        public bool PageNumber { get; set; }
        public bool DateTime { get; set; }
        public bool TextFooter { get; set; }
    }
}
