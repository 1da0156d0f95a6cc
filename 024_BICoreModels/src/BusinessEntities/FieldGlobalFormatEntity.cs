using Shared.Objects;
using System.ComponentModel;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Display format settings for a field. Which members apply depends on CategoryType.
    /// </summary>
    public class FieldGlobalFormatEntity
    {

        /// <summary>
        /// Gets or sets the CategoryType.
        /// </summary>
        public GlobalFormatCategoryType CategoryType { get; set; }

        /// <summary>
        /// Gets or sets the CountrySymbolCode.
        /// e.g. EUR
        /// </summary>
        public string CountrySymbolCode { get; set; }

        /// <summary>
        /// Gets or sets the DateFormat.
        /// `d.M.yyyy` example: 20.05.2020 
        /// DateFormat values see: https://docs.microsoft.com/en-us/dotnet/api/system.globalization.datetimeformatinfo.shortdatepattern?view=netcore-3.1
        /// </summary>
        public string DateFormat { get; set; }

        /// <summary>
        /// Gets or sets the TimeFormat.
        /// </summary>
        public string TimeFormat { get; set; }

        /// <summary>
        /// Gets or sets the ImageFormat.
        /// </summary>
        public ImageFormat ImageFormat { get; set; }

        /// <summary>
        /// Gets or sets the DecimalPlaces.
        /// </summary>
        /// <value>The decimal places.</value>
        public int DecimalPlaces { get; set; }

        /// <summary>
        /// Gets or sets the LeadingZero.
        /// </summary>
        /// <value>The leading zero.</value>
        public int LeadingZero { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether this instance is century.
        /// </summary>
        /// <value><c>true</c> if this instance is century; otherwise, <c>false</c>.</value>
        public bool IsCentury { get; set; }

        /// <summary>
        /// Gets or sets the NegativeFormat.
        /// </summary>
        public NegativeFormat NegativeFormat { get; set; }

        /// <summary>
        /// Free-form format text, kept alongside the category-based settings above.
        /// </summary>
        public string CustomFormat { get; set; }

        /// <summary>
        /// CategoryType need to set Number for DisplayUnits
        /// </summary>
        [Description("The CategoryType need to be set to Number to use DisplayUnits")]
        public DisplayUnits DisplayUnits { get; set; }
    }
}
