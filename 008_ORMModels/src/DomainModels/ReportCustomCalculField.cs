/*
 * Represents one column of a custom calculation, with its formula text, width, alignment, format
 * and translated labels. The copying constructor ties the field to a report and to its
 * calculation. It builds a matching ReportCustomCalculFieldFormat under the field's own id and
 * rebuilds the translations with fresh ids. The constructor does not set Value; only its setter
 * writes it.
 */
using System;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.DomainModel;
using Insight.Database;
using Shared.Objects;

namespace ORMModels.DomainModels
{
    public class ReportCustomCalculField : Entity<string>, IAggregateRoot
    {
        private double _width;
        private bool isDescriptionColumn;

        private CustomCalculFieldType type;

        private string fieldKey = string.Empty;

        private string description = string.Empty;

        private string reportId = string.Empty;

        private string customCalculId = string.Empty;

        private string alignement = string.Empty;

        private string displayedCalcul = string.Empty;

        private string resolvedCalcul = string.Empty;

        private string _value = string.Empty;

        private ReportCustomCalculFieldFormat format = new();

        private List<MultilangResourceEntity> multiLangResources = new();

        public ReportCustomCalculField()
        {
        }

        /// <summary>
        /// oldReportId is used only to rewrite translation text and is not stored. format must be
        /// non-null because its members are read directly.
        /// </summary>
        public ReportCustomCalculField(string id, string fieldKey, string description, string reportId,
            string oldReportId, string customCalculId, bool isDescriptionColumn, string alignment,
            CustomCalculFieldType type, double width, string displayedCalcul, string resolvedCalcul,
            ReportCustomCalculFieldFormat format, List<MultilangResourceEntity> resources)
        {
            this.ID = id;
            this.FieldKey = fieldKey;
            this.Description = description;
            this.ReportId = reportId;
            this.CustomCalculId = customCalculId;
            this.IsDescriptionColumn = isDescriptionColumn;
            this.Alignement = alignment;
            this.Type = type;
            this.Width = width;
            this.DisplayedCalcul = displayedCalcul;
            this.ResolvedCalcul = resolvedCalcul;
            // The format reuses the field's id, so there is one format per field. CustomFormat,
            // DisplayUnits and NegativeFormat are copied as well.
            this.Format = new ReportCustomCalculFieldFormat(id, reportId, customCalculId, format.CategoryType, format.CountrySymbolCode, format.DateFormat,
                format.TimeFormat, format.DecimalPlaces, format.LeadingZero, format.IsCentury)
            {
                CustomFormat = format.CustomFormat,
                DisplayUnits = format.DisplayUnits,
                NegativeFormat = format.NegativeFormat
            };
            // A null list is treated as empty. A null Description stays null, as in ReportItem.
            foreach (MultilangResourceEntity res in resources.OrEmptyIfNull())
            {
                // Each translation gets a new GUID, with ProcessId set to the report and RefId set
                // to this field's id. For oldReportId R1 and reportId R2, "R1 margin" becomes "R2
                // margin". A null or empty oldReportId makes String.Replace throw for any non-null
                // Description.
                MultiLangResources.Add(new MultilangResourceEntity
                {
                    ID = Guid.NewGuid().ToString(),
                    Description = res.Description?.Replace(oldReportId, reportId),
                    LanguageId = res.LanguageId,
                    ProcessId = reportId,
                    RefId = id,
                    ResourceType = res.ResourceType
                });
            }
        }

        /// <summary>
        /// The Insight.Database record id; the setter passes the value to
        /// Asserter.AssertArgumentNotNull before storing it in the Entity base.
        /// </summary>
        [RecordId]
        public string ID
        {
            get => base.Id;
            set
            {
                Asserter.AssertArgumentNotNull(value, "ID can not be null.");
                base.Id = value;
            }
        }

        public string? FieldKey { get => fieldKey; set => fieldKey = value; }

        public string? Description { get => description; set => description = value; }

        public string? ReportId { get => reportId; set => reportId = value; }

        public string? CustomCalculId { get => customCalculId; set => customCalculId = value; }

        public bool IsDescriptionColumn { get => isDescriptionColumn; set => isDescriptionColumn = value; }

        public string? Alignement { get => alignement; set => alignement = value; }

        public CustomCalculFieldType Type { get => type; set => type = value; }

        public double Width { get => this._width; set => this._width = value; }

        public string? DisplayedCalcul { get => displayedCalcul; set => displayedCalcul = value; }

        public string? ResolvedCalcul { get => resolvedCalcul; set => resolvedCalcul = value; }

        /// <summary>
        /// Unlike the other string properties, this one is non-nullable. The copying constructor
        /// does not set it, so a copy starts with an empty Value.
        /// </summary>
        public string Value { get => this._value; set => this._value = value; }

        /// <summary>
        /// The copying constructor replaces this with a new format, so the default instance from
        /// the field initializer remains only after the parameterless constructor.
        /// </summary>
        public ReportCustomCalculFieldFormat Format { get => this.format; set => this.format = value; }

        public List<MultilangResourceEntity> MultiLangResources { get => this.multiLangResources; set => this.multiLangResources = value; }
        
    }
}
