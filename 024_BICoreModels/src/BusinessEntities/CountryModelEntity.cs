/*
 * Holds one country's code and name with its language and currency codes, the currency symbol and
 * an integer Order.
 */
namespace BICoreModels.BusinessEntities
{
    public class CountryModelEntity
    {
        public string CountryCode { get; set; }
        public string CountryName { get; set; }
        public string LanguageName { get; set; }
        public string LanguageCode { get; set; }
        public string CurrencyCode { get; set; }
        public string CurrencySymbol { get; set; }
        public int Order { get; set; }
    }
}
