/*
 * Stores the header styling of one report, such as background and foreground colors, font size and
 * weight, and links it to that report through ReportId.
 */
using BICoreModels;
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class ReportHeaderProperties : Entity<string>, IAggregateRoot
    {
        private string reportId = string.Empty;
        /// <summary>
        /// These defaults apply only after the parameterless constructor; the six-argument
        /// constructor overwrites all of them.
        /// </summary>
        private string backgroundColor = "#4d4f53";
        private string foregroundColor = "#ffffff";
        private int fontSize = 14;
        private int fontWeight = 100;

        public ReportHeaderProperties()
        {
        }

        /// <summary>
        /// Report's copying constructor calls this with the source header's ID and the new report
        /// id, so the header keeps its id but moves to the new report.
        /// </summary>
        public ReportHeaderProperties(string id, string reportId, string backgroundColor, string foregroundColor, int fontSize, int fontWeight)
        {
            ID = id;
            ReportId = reportId;
            BackgroundColor = backgroundColor;
            ForegroundColor = foregroundColor;
            FontSize = fontSize;
            FontWeight = fontWeight;
        }

        [RecordId]
        public string ID { get => base.Id; set => base.Id = value; }

        [ParentRecordId]
        public string ReportId { get => reportId; set => reportId = value; }

        public string BackgroundColor { get => backgroundColor; set => backgroundColor = value; }

        public string ForegroundColor { get => foregroundColor; set => foregroundColor = value; }

        public int FontSize { get => fontSize; set => fontSize = value; }

        public int FontWeight { get => fontWeight; set => fontWeight = value; }
    }
}
