/*
 * Proxy SSL modes; AUTO is 0 and so the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum ProxySSLType
    {
        AUTO,
        ALWAYS,
        NEVER,
        TUNNEL
    }
}
