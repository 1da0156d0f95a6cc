using BICoreModels.BusinessEntities;
using System;

namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents a column format model 
    /// </summary>
    public class ColumnFormatViewModel
    { 
        /// <summary>
        /// Holds the category enum's name as text; ToFormatEntity parses it back, so it must be a
        /// valid member name.
        /// </summary>
        public string FormatCategoryType { get; set; }

        public string CountrySymbolCode { get; set; }

        public string DateFormat { get; set; }

        public string TimeFormat { get; set; }

        public int DecimalPlaces { get; set; }

        public int Leadingzero { get; set; }

        public bool IsCentury { get; set; }

        public ColumnFormatViewModel() { }

        /// <summary>
        /// A null entity leaves every other field at its default and sets the category to the enum's
        /// default member, so a field without a format still gets
        /// a non-null model.
        /// </summary>
        public ColumnFormatViewModel(FieldGlobalFormatEntity format) 
        {
            if (format != null)
            {
                FormatCategoryType = format.CategoryType.ToString();
                CountrySymbolCode = format.CountrySymbolCode;
                DateFormat = format.DateFormat;
                TimeFormat = format.TimeFormat;
                DecimalPlaces = format.DecimalPlaces;
                Leadingzero = format.LeadingZero;
                IsCentury = format.IsCentury;
            } 
            else
            {
                FormatCategoryType = default(GlobalFormatCategoryType).ToString();
            }
        }

        /// <summary>
        /// Enum.Parse throws when FormatCategoryType is null or not a member name, for example on a
        /// model made by the parameterless constructor and never filled.
        /// </summary>
        public FieldGlobalFormatEntity ToFormatEntity() 
        {
            return new FieldGlobalFormatEntity()
            {
                CategoryType = (GlobalFormatCategoryType)Enum.Parse(typeof(GlobalFormatCategoryType), FormatCategoryType),
                CountrySymbolCode = CountrySymbolCode,
                DateFormat = DateFormat,
                TimeFormat = TimeFormat,
                DecimalPlaces = DecimalPlaces,
                IsCentury = IsCentury,
                LeadingZero = Leadingzero
            };
        }
    }
}
