/*
 * Categorizes connection string parameters; Password is 0 and the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum ConnectionStringParameterType
    {
        Password,
        Option,
        ConnectionTimeout,
        CustomHeaders
    }
}
