namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Culture-specific number and currency formatting that can be applied to a .NET
    /// NumberFormatInfo.
    /// </summary>
    public class NumberFormat
    {
        /// <summary>
        /// Example: "en-US"
        /// </summary>
        public string CultureName { get; set; }

        /// <summary>
        /// Check here https://learn.microsoft.com/en-us/dotnet/api/system.globalization.numberformatinfo.currencynegativepattern?view=net-8.0#system-globalization-numberformatinfo-currencynegativepattern
        /// </summary>
        public int CurrencyNegativePattern { get; set; }

        /// <summary>
        /// Check here https://learn.microsoft.com/en-us/dotnet/api/system.globalization.numberformatinfo.currencypositivepattern?view=net-8.0#system-globalization-numberformatinfo-currencypositivepattern
        /// </summary>
        public int CurrencyPositivePattern { get; set; }

        /// <summary>
        /// Check here https://learn.microsoft.com/en-us/dotnet/api/system.globalization.numberformatinfo.numbernegativepattern?view=net-8.0#system-globalization-numberformatinfo-numbernegativepattern
        /// </summary>
        public int NumberNegativePattern { get; set; }

        /// <summary>
        /// Example: "."
        /// </summary>
        public string CurrencyDecimalSeparator { get; set; }

        /// <summary>
        /// Example: ","
        /// </summary>
        public string CurrencyGroupSeparator { get; set; }

        /// <summary>
        /// Example: "."
        /// </summary>
        public string NumberDecimalSeparator { get; set; }

        /// <summary>
        /// Example: ","
        /// </summary>
        public string NumberGroupSeparator { get; set; }
    }
}
