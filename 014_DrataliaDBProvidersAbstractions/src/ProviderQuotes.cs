namespace Dratalia.DBProviders.Abstractions;

/// <summary>
/// The beginning and ending characters that a provider delimits names or string constants with.
/// </summary>
public class ProviderQuotes
{
}
