/*
 * OData payload format choice; ATOM is 0 and the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum ODataDataFormat
    {
        ATOM,
        JSON
    }
}
