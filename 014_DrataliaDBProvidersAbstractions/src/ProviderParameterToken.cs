/*
 * A query parameter token and its type. A token counts as defined only when its value has a
 * non-whitespace character.
 */
namespace Dratalia.DBProviders.Abstractions;
public class ProviderParameterToken
{
    public string Value { get; set; } = string.Empty;
    public QueryParameterType ParameterType { get; set; }
    public bool IsTokenDefined => !string.IsNullOrWhiteSpace(Value);
}
