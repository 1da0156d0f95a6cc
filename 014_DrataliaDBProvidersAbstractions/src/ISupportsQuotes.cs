using Dratalia.DBProviders.Abstractions;

namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// Providers that quote identifiers use the same character on both sides.
    /// </summary>
    public interface ISupportsQuotes
    {
        /// <summary>
        /// Beginning and ending characters to delimit column names and table names. Ex. 1,1
        /// Left and Right are equal
        /// </summary>
        ProviderQuotes Delimiters { get; set; }
    }

    /// <summary>
    /// Named parameters are matched by token and name; positional ones by their order.
    /// </summary>
    public enum QueryParameterType
    {
        Named,
        Positional
    }
}
