/*
 * Culture settings: a language code defaulting to BIConstants.DefaultLanguage, a NumberFormatInfo
 * and a full date-time pattern.
 */
using System.Globalization;

namespace BICoreModels.BusinessEntities
{
    public class CaltetixCultureInfo
    {
        public string LanguageCode { get; set; } = BIConstants.DefaultLanguage;
        public NumberFormatInfo NumberFormat { get; set; }
        public string FullDateTimePattern { get; set; }
    }
}
