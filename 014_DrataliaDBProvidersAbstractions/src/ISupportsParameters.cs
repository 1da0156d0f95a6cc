using Dratalia.DBProviders.Abstractions;

namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// The parameter prefix token is set by each provider, with @ as the default.
    /// </summary>
    public interface ISupportsParameters
    {
        /// <summary>
        /// Named parameters must begin with a token. Default is @
        /// </summary>
        ProviderParameterToken Tokens { get; set; }
    }
}
