/*
 * Describes a custom calculation block in a report: a ReportItem with text styling, border lines
 * and a list of calculated fields. Its copying constructor hands the shared item data to the
 * ReportItem constructor and then sets the styling. It then rebuilds each field through
 * ReportCustomCalculField's constructor, so the fields, their formats and their translations all
 * point to the new report and to this calculation's id.
 */
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.BusinessEntities;
using Insight.Database;
using Shared.Objects;

namespace ORMModels.DomainModels
{
    /// <summary>
    /// The field initializers give the default style used after the parameterless constructor; the
    /// long constructor overwrites every one of them.
    /// </summary>
    public class ReportCustomCalcul : ReportItem
    {
        private bool horizontalLine;

        private bool verticalLine;

        private bool underline;

        private string _borderColor = "#000000";

        private string backgroundColor = "#FFFFFF";

        private int height = 30;

        private string foregroundColor = "#000000";

        private int fontSize = 12;

        private string fontFamily = "sans-serif";

        private int fontWeight = 600;

        private string fontStyle = "normal";

        private int verticalThickness = 1;

        private int horizontalThickness = 1;

        private List<ReportCustomCalculField> fields = new();

        public ReportCustomCalcul()
        {
        }

        /// <summary>
        /// The ReportItem constructor runs first, so ID, ReportId, order, break flag and translated
        /// descriptions are set before the body copies the styling. Each field is rebuilt with id
        /// as its customCalculId. For example, calculation C7 copied into report R2 gets fields
        /// whose CustomCalculId is C7 and ReportId is R2, and their formats carry the same pair.
        /// </summary>
        public ReportCustomCalcul(string backgroundColor, int height, string foregroundColor, int fontSize, string fontFamily, int fontWeight, string fontStyle, bool horizontalLine, bool verticalLine, int horizontalThickness, int verticalThickness, string borderColor, bool underline, List<ReportCustomCalculField> fields, string id, string reportId, string oldReportId, string description, int itemOrder, int topMargin, bool isBreakPage, ContentType itemType, List<MultilangResourceEntity> multilangResources) : base(id, reportId, oldReportId, description, itemOrder, topMargin, isBreakPage, itemType, multilangResources)
        {
            this.BackgroundColor = backgroundColor;
            this.Height = height;
            this.ForegroundColor = foregroundColor;
            this.FontSize = fontSize;
            this.FontFamily = fontFamily;
            this.FontWeight = fontWeight;
            this.FontStyle = fontStyle;
            this.HorizontalLine = horizontalLine;
            this.HorizontalThickness = horizontalThickness;
            this.VerticalLine = verticalLine;
            this.VerticalThickness = verticalThickness;
            this.BorderColor = borderColor;
            this.Underline = underline;
            // New field objects go into this instance's own list, so the caller's list and field
            // objects are not shared with the copy.
            foreach (ReportCustomCalculField field in fields.OrEmptyIfNull())
            {
                this.Fields.Add(new ReportCustomCalculField(field.ID, field.FieldKey, field.Description, reportId,
                   oldReportId, id, field.IsDescriptionColumn, field.Alignement, field.Type, field.Width,
                   field.DisplayedCalcul, field.ResolvedCalcul, field.Format, field.MultiLangResources));
            }
        }

        public string? BackgroundColor { get => this.backgroundColor; set => this.backgroundColor = value; }

        public int Height { get => this.height; set => this.height = value; }

        public string? ForegroundColor { get => this.foregroundColor; set => this.foregroundColor = value; }

        public int FontSize { get => this.fontSize; set => this.fontSize = value; }

        public string? FontFamily { get => this.fontFamily; set => this.fontFamily = value; }

        public int FontWeight { get => this.fontWeight; set => this.fontWeight = value; }

        public string? FontStyle { get => this.fontStyle; set => this.fontStyle = value; }

        public bool HorizontalLine { get => this.horizontalLine; set => this.horizontalLine = value; }

        public bool VerticalLine { get => this.verticalLine; set => this.verticalLine = value; }

        public int VerticalThickness { get => this.verticalThickness; set => this.verticalThickness = value; }

        public int HorizontalThickness { get => this.horizontalThickness; set => this.horizontalThickness = value; }

        public string? BorderColor { get => this._borderColor; set => this._borderColor = value; }

        public bool Underline { get => this.underline; set => this.underline = value; }

        /// <summary>
        /// ChildRecords lets Insight.Database fill this list as child records; the nullable setter
        /// accepts null, so code reading it after mapping should not assume a list.
        /// </summary>
        [ChildRecords]
        public List<ReportCustomCalculField>? Fields { get => this.fields; set => this.fields = value; }
    }
}
