/*
 * Holds display formatting for one custom calculation field: category, currency symbol code, date
 * and time patterns, decimals, leading zero, century, display units, negative style and a custom
 * pattern. Its record id spans three columns: ID, ReportId and CustomCalculId. ID is also the
 * parent link, which matches because ReportCustomCalculField builds its format with its own id.
 */
using BICoreModels;
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class ReportCustomCalculFieldFormat : Entity<string>, IAggregateRoot
    {
        private int _leadingZero;
        private GlobalFormatCategoryType _categoryType;
        private int _decimalPlaces;
        private bool _isCentury;
        private DisplayUnits _displayUnits;
        private string _reportId = string.Empty;
        private string _customCalculId = string.Empty;
        private string _countrySymbolCode = string.Empty;
        private string _dateFormat = string.Empty;
        private string _timeFormat = string.Empty;
        /// <summary>
        /// Defaults to NegativeFormat.Parenthesis; _displayUnits has no initializer, so it starts
        /// at its enum's default value.
        /// </summary>
        private NegativeFormat _negativeFormat = NegativeFormat.Parenthesis;
        private string _customFormat = string.Empty;

        public ReportCustomCalculFieldFormat()
        {
        }

        /// <summary>
        /// Takes only the core settings; CustomFormat, DisplayUnits and NegativeFormat keep their
        /// defaults unless they are set afterwards through their properties.
        /// </summary>
        public ReportCustomCalculFieldFormat(string id, string reportId, string customCalculId,
            GlobalFormatCategoryType categoryType, string countrySymbolCode, string dateFormat, string timeFormat,
                    int decimalPlaces, int leadingZero, bool isCentury)
        {
            this.ID = id;
            this.ReportId = reportId;
            this.CustomCalculId = customCalculId;
            this.CategoryType = categoryType;
            this.CountrySymbolCode = countrySymbolCode;
            this.DateFormat = dateFormat;
            this.TimeFormat = timeFormat;
            this.DecimalPlaces = decimalPlaces;
            this.LeadingZero = leadingZero;
            this.IsCentury = isCentury;
        }

        /// <summary>
        /// Position 0 of the composite record id and also the ParentRecordId, matching the owning
        /// field's ID. The setter runs Asserter.AssertArgumentNotNull before storing.
        /// </summary>
        [RecordId(0), ParentRecordId]
        public string ID
        {
            get => base.Id;
            set
            {
                Asserter.AssertArgumentNotNull(value, "ID can not be null.");
                base.Id = value;
            }
        }

        /// <summary>
        /// Positions 1 and 2 complete the composite record id together with ID.
        /// </summary>
        [RecordId(1)]
        public string ReportId { get => _reportId; set => _reportId = value; }

        [RecordId(2)]
        public string CustomCalculId { get => _customCalculId; set => _customCalculId = value; }

        public GlobalFormatCategoryType CategoryType { get => this._categoryType; set => this._categoryType = value; }

        public string CountrySymbolCode { get => this._countrySymbolCode; set => this._countrySymbolCode = value; }


        public string DateFormat { get => this._dateFormat; set => this._dateFormat = value; }

        public string TimeFormat { get => this._timeFormat; set => this._timeFormat = value; }

        public int DecimalPlaces { get => this._decimalPlaces; set => this._decimalPlaces = value; }

        public string CustomFormat { get => this._customFormat; set => this._customFormat = value; }

        public DisplayUnits DisplayUnits { get => this._displayUnits; set => this._displayUnits = value; }

        public int LeadingZero { get => this._leadingZero; set => this._leadingZero = value; }

        public bool IsCentury { get => _isCentury; set => _isCentury = value; }

        public NegativeFormat NegativeFormat { get => this._negativeFormat; set => this._negativeFormat = value; }
    }
}
